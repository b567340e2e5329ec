Option Explicit On

Imports System.Text

Partial Public Class InteropNotes
  Inherits System.Windows.Forms.UserControl

  ' Set while a dead key is composing its character, and cleared by the next key without Shift.
  Dim m_NoUnicode As Boolean
  ' The external file that the text was last saved to.
  Dim m_FileName As String

#Region "Editing"

  ''' <summary>
  ''' Shared by the Underline toolbar button and the context-menu item, so both change the style
  ''' through this one path.
  ''' </summary>
  Private Sub Underline_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Underline.Click, mnuUnderline.Click

    ' A selection that mixes fonts has no SelectionFont, so the toggle is skipped rather than
    ' applied to Nothing.
    If rtbEdit.SelectionFont Is Nothing Then Exit Sub
    ' ...then toggle the underline property on the current selection.
    Dim CurrentStyle As FontStyle
    CurrentStyle = rtbEdit.SelectionFont.Style ' make a copy of the current style (otherwise we can't see what it is...)
    'Toggle the underline field.

    If rtbEdit.SelectionFont.Underline = True Then ' if the current selection is underlined then remove the underline
      ' Clearing only the Underline bit keeps the other flags; for example Bold Or Underline
      ' becomes Bold.
      CurrentStyle = CurrentStyle And Not FontStyle.Underline
    Else ' underline it
      CurrentStyle = CurrentStyle Or FontStyle.Underline
    End If

    rtbEdit.SelectionFont = New Font(rtbEdit.SelectionFont, CurrentStyle)

  End Sub

  ''' <summary>
  ''' One handler serves all three alignment buttons and makes them act as a radio group, with
  ''' exactly one left checked. The button is identified by its designer Name, so renaming a button
  ''' breaks its match.
  ''' </summary>
  Private Sub btnLeftRightCentre(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEditRight.Click, btnEditLeft.Click, btnEditCentre.Click
    ' Every button is made checkable again first, so whichever button the previous click locked
    ' can be toggled again.
    btnEditLeft.CheckOnClick = True
    btnEditCentre.CheckOnClick = True
    btnEditRight.CheckOnClick = True

    If CType(sender, ToolStripButton).Name = "btnEditLeft" Then
      ' The clicked button was just checked by CheckOnClick. Turning CheckOnClick off for it means
      ' a second click leaves it checked instead of unchecking it.
      btnEditLeft.CheckOnClick = False
      btnEditCentre.Checked = False
      btnEditRight.Checked = False
      AlignSubtitleHorizontal(0)

    ElseIf CType(sender, ToolStripButton).Name = "btnEditCentre" Then
      btnEditCentre.CheckOnClick = False
      btnEditLeft.Checked = False
      btnEditRight.Checked = False
      AlignSubtitleHorizontal(2)

    ElseIf CType(sender, ToolStripButton).Name = "btnEditRight" Then
      btnEditRight.CheckOnClick = False
      btnEditLeft.Checked = False
      btnEditCentre.Checked = False
      AlignSubtitleHorizontal(1)
    End If

  End Sub

  ''' <summary>
  ''' Sets the horizontal alignment of the selected text. (Interop)
  ''' </summary>
  ''' <param name="Align">0 = Left, 1 = Right, 2 = Centre</param>
  Public Sub AlignSubtitleHorizontal(ByVal Align As Integer)
    ' The integer is cast straight to HorizontalAlignment, so a caller, including a COM host, must
    ' pass 0, 1 or 2.
    rtbEdit.SelectionAlignment = CType(Align, Global.System.Windows.Forms.HorizontalAlignment)
  End Sub

#End Region

#Region "Text handling"

  ''' <summary>
  ''' Only the first dropped file is loaded, and only when its name ends in .doc, .docx, .rtf or
  ''' .txt. The match is case-sensitive, so FILE.DOC is ignored. A loaded file replaces the whole
  ''' editor text.
  ''' </summary>
  Private Sub rtbEdit_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles rtbEdit.DragDrop
    If e.Data.GetDataPresent("FileDrop", True) Then
      Cursor.Current = Cursors.WaitCursor
      Dim filesDropped() As String
      filesDropped = CType(e.Data.GetData("FileDrop"), String())
      If filesDropped.Length > 0 Then
        If IO.File.Exists(filesDropped(0)) Then
          ' A Word file is first converted into a sibling named after the original plus .rtf, for
          ' example notes.docx.rtf. That file is loaded and then deleted.
          If filesDropped(0).EndsWith(".doc") Or filesDropped(0).EndsWith(".docx") Then
            SaveWordDOCAsRTF(filesDropped(0), filesDropped(0) & ".rtf")
            rtbEdit.LoadFile(filesDropped(0) & ".rtf", RichTextBoxStreamType.RichText)
            Try
              ' A failed delete is ignored, which can leave the temporary RTF file beside the
              ' original.
              IO.File.Delete(filesDropped(0) & ".rtf")
            Catch ex As Exception

            End Try
          ElseIf filesDropped(0).EndsWith(".rtf") Then
            Try
              rtbEdit.LoadFile(filesDropped(0), RichTextBoxStreamType.RichText)
            Catch ex As Exception

            End Try
          ElseIf filesDropped(0).EndsWith(".txt") Then
            Try
              ' Only a file whose first two bytes are 255 then 254 is read as Unicode plain text.
              ' Any other .txt file goes through the PlainText stream type.
              If IsUnicode(filesDropped(0)) Then
                rtbEdit.LoadFile(filesDropped(0), RichTextBoxStreamType.UnicodePlainText)
              Else
                rtbEdit.LoadFile(filesDropped(0), RichTextBoxStreamType.PlainText)
              End If
            Catch ex As Exception

            End Try
          End If
        End If
        Cursor.Current = Cursors.Default
      End If
    End If
  End Sub

  ''' <summary>
  ''' Reads up to four bytes but tests only the first two. A file shorter than two bytes leaves them
  ''' zero. With no match the function reaches its end and returns Boolean's default, False.
  ''' </summary>
  Private Function IsUnicode(ByVal fileName As String) As Boolean
    Dim fs As New IO.FileStream(fileName, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
    Dim bytes(3) As Byte
    fs.Read(bytes, 0, 4)
    fs.Close()
    If bytes(0) = 255 AndAlso bytes(1) = 254 Then
      Return True
    End If
  End Function

  ''' <summary>
  ''' Decides the drop effect as the drag enters. For files, automatic drag-and-drop is switched off
  ''' so the box does not insert the file itself and DragDrop loads it instead. Any other data, such
  ''' as dragged text, turns it back on so the box inserts it.
  ''' </summary>
  Private Sub rtbEdit_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles rtbEdit.DragEnter
    If e.Data.GetDataPresent(DataFormats.FileDrop) Then
      Dim filesDropped() As String
      filesDropped = CType(e.Data.GetData("FileDrop"), String())
      If filesDropped.Length > 0 Then
        If IO.File.Exists(filesDropped(0)) Then
          ' These extensions must match the ones DragDrop handles, otherwise a file would be
          ' accepted here and then ignored on drop.
          If filesDropped(0).EndsWith(".docx") Or filesDropped(0).EndsWith(".doc") Or filesDropped(0).EndsWith(".rtf") Or filesDropped(0).EndsWith(".txt") Then
            rtbEdit.EnableAutoDragDrop = False
            e.Effect = DragDropEffects.Copy
          Else
            ' An existing file of any other type shows the no-drop cursor.
            e.Effect = DragDropEffects.None
          End If
        End If
      End If
    Else
      rtbEdit.EnableAutoDragDrop = True
      e.Effect = DragDropEffects.Copy
    End If

  End Sub

  ''' <summary>
  ''' Handles shortcuts first and then, while m_enableKeycodeToUnicode is True, replaces the box's
  ''' own typing with text from KeyCodeToUnicode. The shortcut branch does not return, so every key
  ''' also reaches the conversion block. Ctrl combinations and the F keys are excluded there.
  ''' </summary>
  Private Sub rtbEdit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles rtbEdit.KeyDown
    If e.Control = True AndAlso e.KeyCode = Keys.K Then
      RaiseEvent CtrlKKeyPress()
    ElseIf e.Control = True AndAlso e.KeyCode = Keys.F Then
      OpenCloseFindPanel()
    ElseIf e.Alt = True AndAlso e.KeyCode = Keys.NumPad0 Then
      ' Handled and SuppressKeyPress stop the RichTextBox from also acting on the key, so
      ' Alt+NumPad0 itself types nothing into the text.
      e.Handled = True
      e.SuppressKeyPress = True
      RaiseEvent TimecodeInsertRequest()
    ElseIf e.KeyCode = Keys.F4 Then
      InternalSpellCheck()
      e.Handled = True
      e.SuppressKeyPress = True
    End If

    ' With MAPVK_VK_TO_CHAR, MapVirtualKey returns the unshifted character for the key in its low
    ' word and sets the top bit for a dead key.
    Dim unicodeKeyVal As UInt32 = MapVirtualKey(CUInt(e.KeyCode), MapType.MAPVK_VK_TO_CHAR)
    If m_enableKeycodeToUnicode Then
      ' Padding to 32 binary digits makes the first character the top bit. For example, any value
      ' of &H80000000 or more gives a string starting with 1.
      Dim convertedToBinString As String = Convert.ToString(CType(unicodeKeyVal, Long), 2).PadLeft(32, "0"c)

      ' A dead key is left to Windows so it can compose the character. Handled is set but the key
      ' press is not suppressed, and the flag makes the next key skip conversion too.
      If convertedToBinString.StartsWith("1") Then
        e.Handled = True
        m_NoUnicode = True
        Exit Sub
      End If

      ' The key after a dead key is not converted, so Windows' composed character is kept. Holding
      ' Shift keeps the flag set, because pressing Shift itself arrives as a KeyDown with Shift
      ' true and must not use up the wait.
      If m_NoUnicode = True Then
        If e.Shift = True Then
          m_NoUnicode = True
          e.Handled = True
          Exit Sub
        Else
          m_NoUnicode = False
          Exit Sub
        End If
      End If


      If Not e.Control Then

        ' Editing, navigation, function, space and Alt keys keep their normal behaviour and never
        ' go through KeyCodeToUnicode.
        If Not (e.KeyCode = Keys.Back OrElse e.KeyCode = Keys.Right OrElse
                e.KeyCode = Keys.Left OrElse e.KeyCode = Keys.Up OrElse
                e.KeyCode = Keys.Down OrElse e.KeyCode = Keys.Home OrElse
                e.KeyCode = Keys.End OrElse e.KeyCode = Keys.Return OrElse
                e.KeyCode = Keys.Escape OrElse e.KeyCode = Keys.Menu OrElse
                e.KeyCode = Keys.Delete OrElse (e.KeyCode >= Keys.F1 AndAlso
                 e.KeyCode <= Keys.F12) OrElse e.KeyCode = Keys.Space OrElse
               e.KeyCode = Keys.Alt) Then
          Dim keyText As String
          keyText = KeyCodeToUnicode(e.KeyCode)

          ' Empty text and the listed punctuation are left for the box to type normally. Any other
          ' result is written over the selection, and suppressing the key press stops the box from
          ' inserting its own character as well.
          Select Case keyText
            Case "", ".", ".", "?", Chr(34)

            Case Else
              rtbEdit.SelectedText = keyText
              e.Handled = True
              e.SuppressKeyPress = True
          End Select

        End If
      End If
    End If
  End Sub

  ''' <summary>
  ''' Characters inserted by the conversion in KeyDown had their key press suppressed, so they never
  ''' reach this event; only characters the box types itself are reported.
  ''' </summary>
  Private Sub rtbEdit_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles rtbEdit.KeyPress
    RaiseEvent KeyPressed(CType(AscW(e.KeyChar), Short))
  End Sub

  Private Sub rtbEdit_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles rtbEdit.Resize

  End Sub

  ''' <summary>
  ''' Keeps the toolbar in step with the selection: Copy and Cut need selected text, and Paste needs
  ''' text on the clipboard. The clipboard is only checked here, so Paste can lag behind a clipboard
  ''' change made while the selection stays put.
  ''' </summary>
  Private Sub rtbEdit_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rtbEdit.SelectionChanged
    If Len(rtbEdit.SelectedText) = 0 Then
      btnEditCopy.Enabled = False
      btnEditCut.Enabled = False
    Else
      btnEditCopy.Enabled = True
      btnEditCut.Enabled = True
    End If

    If My.Computer.Clipboard.ContainsText = True Then
      btnEditPaste.Enabled = True
    Else
      btnEditPaste.Enabled = False
    End If

    ' With a mixed-font selection or an empty box, the style and alignment buttons keep their
    ' previous checked states.
    If rtbEdit.SelectionFont Is Nothing Then Exit Sub
    If Len(rtbEdit.Text) = 0 Then Exit Sub

    If rtbEdit.SelectionFont.Bold = True Then
      Bold.Checked = True
    Else
      Bold.Checked = False
    End If
    '/* italic
    If rtbEdit.SelectionFont.Italic = True Then
      Italic.Checked = True
    Else
      Italic.Checked = False
    End If

    If rtbEdit.SelectionFont.Underline = True Then
      Underline.Checked = True
    Else
      Underline.Checked = False
    End If

    ' Each alignment button is set only by its own comparison, so at most one of the three ends up
    ' checked.
    If rtbEdit.SelectionAlignment = HorizontalAlignment.Left Then
      btnEditLeft.Checked = True
    Else
      btnEditLeft.Checked = False
    End If

    If rtbEdit.SelectionAlignment = HorizontalAlignment.Center Then
      btnEditCentre.Checked = True
    Else
      btnEditCentre.Checked = False
    End If

    If rtbEdit.SelectionAlignment = HorizontalAlignment.Right Then
      btnEditRight.Checked = True
    Else
      btnEditRight.Checked = False
    End If
  End Sub

  ''' <summary>
  ''' Every change marks the file dirty, including LoadFile and text set by the host through
  ''' rtbText. The open routine resets the flag after loading for that reason.
  ''' </summary>
  Private Sub rtbEdit_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rtbEdit.TextChanged
    Dim hasText As Boolean = rtbEdit.Text.Length > 0
    btnFind.Enabled = hasText

    m_fileIsDirty = True
    RaiseEvent RTBTextChanged()
  End Sub

  Private Sub Bullet_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Bullet.Click
    rtbEdit.SelectionBullet = Not rtbEdit.SelectionBullet
  End Sub

  ''' <summary>
  ''' One handler serves every colour item and picks the colour by the sender's designer Name, so
  ''' renaming an item breaks its match.
  ''' </summary>
  Private Sub ColorMenuItem_Click(ByVal sender As System.Object,
         ByVal e As System.EventArgs) Handles RedToolStripMenuItem.Click,
         GreenToolStripMenuItem.Click, BlueToolStripMenuItem.Click,
         YellowToolStripMenuItem.Click, AquaToolStripMenuItem.Click,
         FuchsiaToolStripMenuItem.Click,
         LimeToolStripMenuItem.Click, SilverToolStripMenuItem.Click,
         PurpleToolStripMenuItem.Click,
         NavyToolStripMenuItem.Click, GreyToolStripMenuItem.Click,
         TealToolStripMenuItem.Click,
         OliveToolStripMenuItem.Click, MaroonToolStripMenuItem.Click,
         BlackToolStripMenuItem.Click

    Dim col As Color = New Color
    If CType(sender, ToolStripMenuItem).Name = "RedToolStripMenuItem" Then
      col = System.Drawing.Color.Red
    ElseIf CType(sender, ToolStripMenuItem).Name = "GreenToolStripMenuItem" Then
      col = System.Drawing.Color.Green
    ElseIf CType(sender, ToolStripMenuItem).Name = "BlueToolStripMenuItem" Then
      col = System.Drawing.Color.Blue
    ElseIf CType(sender, ToolStripMenuItem).Name = "YellowToolStripMenuItem" Then
      col = System.Drawing.Color.Yellow
    ElseIf CType(sender, ToolStripMenuItem).Name = "CyanToolStripMenuItem" Then
      col = System.Drawing.Color.Cyan
    ElseIf CType(sender, ToolStripMenuItem).Name = "MagentaToolStripMenuItem" Then
      col = System.Drawing.Color.Magenta
    ElseIf CType(sender, ToolStripMenuItem).Name = "MaroonToolStripMenuItem" Then
      col = System.Drawing.Color.Maroon
    ElseIf CType(sender, ToolStripMenuItem).Name = "OliveToolStripMenuItem" Then
      col = System.Drawing.Color.Olive
    ElseIf CType(sender, ToolStripMenuItem).Name = "NavyToolStripMenuItem" Then
      col = System.Drawing.Color.Navy
    ElseIf CType(sender, ToolStripMenuItem).Name = "PurpleToolStripMenuItem" Then
      col = System.Drawing.Color.Purple
    ElseIf CType(sender, ToolStripMenuItem).Name = "TealToolStripMenuItem" Then
      col = System.Drawing.Color.Teal
    ElseIf CType(sender, ToolStripMenuItem).Name = "GreyToolStripMenuItem" Then
      col = System.Drawing.Color.Gray
    ElseIf CType(sender, ToolStripMenuItem).Name = "SilverToolStripMenuItem" Then
      col = System.Drawing.Color.Silver
    ElseIf CType(sender, ToolStripMenuItem).Name = "LimeToolStripMenuItem" Then
      col = System.Drawing.Color.Lime
    ElseIf CType(sender, ToolStripMenuItem).Name = "FuchsiaToolStripMenuItem" Then
      col = System.Drawing.Color.Fuchsia
    ElseIf CType(sender, ToolStripMenuItem).Name = "AquaToolStripMenuItem" Then
      col = System.Drawing.Color.Aqua
    End If

    ' The colour applies to the selected text or, when nothing is selected, to text typed next at
    ' the caret.
    rtbEdit.SelectionColor = col

  End Sub

  ''' <summary>
  ''' The dialog opens on the selection's current font, and the chosen font replaces the selection's
  ''' whole font, not just its style. Cancel leaves the text unchanged, and focus returns to the
  ''' editor either way.
  ''' </summary>
  Private Sub btnFont_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFont.Click, mnuFont.Click
    Dim fontdialog1 As FontDialog = New FontDialog

    fontdialog1.Font = rtbEdit.SelectionFont
    If fontdialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
      rtbEdit.SelectionFont = fontdialog1.Font
    End If

    fontdialog1.Dispose()

    rtbEdit.Focus()

  End Sub

#Region "Saving and Opening"

  Private Sub btnOpen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOpen.ButtonClick
    Dim ofdOpen As New OpenFileDialog

    ofdOpen.Filter = "Rich text file|*.rtf|Unicode text file|*.txt|Plain text file|*.txt|XML file|*.xml"
    ofdOpen.FilterIndex = 1

    Dim d As DialogResult = ofdOpen.ShowDialog
    If d = System.Windows.Forms.DialogResult.OK Then
      Dim streamType As RichTextBoxStreamType = RichTextBoxStreamType.RichText
      ' FilterIndex is one-based and follows the order of the entries in Filter. The two *.txt
      ' entries differ only by the stream type chosen here, so changing the Filter string means
      ' changing these cases too.
      Select Case ofdOpen.FilterIndex
        Case 1
          streamType = RichTextBoxStreamType.RichText
        Case 2
          streamType = RichTextBoxStreamType.UnicodePlainText
        Case 3
          streamType = RichTextBoxStreamType.PlainText
        Case 4
          ' XML is read as raw text with no RTF parsing and skips the LoadFile call below.
          rtbEdit.Text = GetXMLText(ofdOpen.FileName)
      End Select
      If ofdOpen.FilterIndex <> 4 Then
        rtbEdit.LoadFile(ofdOpen.FileName, streamType)
      End If

      ' Cleared after loading, because the load itself raised TextChanged and set the flag.
      m_fileIsDirty = False
    End If

    ofdOpen.Dispose()

    rtbEdit.Focus()
  End Sub

  Private Sub btnOpen_DropDownItemClicked(ByVal sender As Object, ByVal e As ToolStripItemClickedEventArgs) Handles btnOpen.DropDownItemClicked
    RaiseEvent OpenDropDownClicked(e.ClickedItem.Name)
  End Sub

#Region "Save"


  Private Sub mnuSaveAsExternalTextFile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSaveAsExternalTextFile.Click
    SaveTextFile()
  End Sub

#End Region

  ''' <summary>
  ''' Reads the whole file as UTF-8. This StreamReader constructor still honours a byte order mark,
  ''' which takes precedence over the encoding given.
  ''' </summary>
  Private Function GetXMLText(ByVal fileName As String) As String
    Dim retValue As String

    Using f As New System.IO.StreamReader(fileName, Encoding.UTF8)
      retValue = f.ReadToEnd()
    End Using

    Return retValue
  End Function


  ''' <summary>
  ''' Public, so the host can call it as well as the menu item. The dialog starts on the last file
  ''' name saved, and that name is updated only when the user confirms.
  ''' </summary>
  Public Sub SaveTextFile()
    Dim sfdSave As SaveFileDialog

    sfdSave = New SaveFileDialog

    sfdSave.Filter = "Rich text file|*.rtf|Unicode text file|*.txt|UTF-8 text file|*.txt|Plain text file|*.txt"
    sfdSave.FileName = m_FileName

    Dim d As DialogResult = sfdSave.ShowDialog
    If d = System.Windows.Forms.DialogResult.OK Then
      m_FileName = sfdSave.FileName

      Dim encoding As System.Text.Encoding

      ' FilterIndex again follows the Filter order: 1 saves RTF with formatting, and 2 to 4 save
      ' plain lines in UTF-16, UTF-8 or the system default encoding, dropping all formatting.
      If sfdSave.FilterIndex = 1 Then
        rtbEdit.SaveFile(sfdSave.FileName, RichTextBoxStreamType.RichText)
      ElseIf sfdSave.FilterIndex = 2 Then
        encoding = System.Text.Encoding.Unicode
      ElseIf sfdSave.FilterIndex = 3 Then
        encoding = System.Text.Encoding.UTF8
      ElseIf sfdSave.FilterIndex = 4 Then
        encoding = System.Text.Encoding.[Default]
      End If

      If sfdSave.FilterIndex <> 1 Then
        ' WriteAllLines ends every line with Environment.NewLine, the last line included, so the
        ' file gains a trailing line break.
        IO.File.WriteAllLines(m_FileName, rtbEdit.Lines, encoding)
      End If
    End If

    sfdSave.Dispose()
    rtbEdit.Focus()
  End Sub

  ''' <summary>
  ''' The chosen filter entry picks the encoding: the first uses the system default, the second
  ''' UTF-16 and the third UTF-8.
  ''' </summary>
  Private Sub SubRipSRTToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Dim sfdSave As SaveFileDialog
    sfdSave = New SaveFileDialog

    sfdSave.Filter = "SubRip SRT file|*.srt|SubRip Unicode file|*.srt|SubRip UTF-8 file|*.srt"

    Dim d As DialogResult = sfdSave.ShowDialog
    If d = System.Windows.Forms.DialogResult.OK Then

      Select Case sfdSave.FilterIndex
        Case 1
          ExportToSRT(sfdSave.FileName, Encoding.Default)
        Case 2
          ExportToSRT(sfdSave.FileName, Encoding.Unicode)
        Case 3
          ExportToSRT(sfdSave.FileName, Encoding.UTF8)
      End Select

    End If

    sfdSave.Dispose()
    rtbEdit.Focus()
  End Sub

  ''' <summary>
  ''' Converts the editor text to SubRip. Cues are separated by a blank line. In each cue the first
  ''' line holds a start and an end timecode separated by a tab or a space, and the remaining lines
  ''' are the cue text. Any exception, such as a cue with fewer than two timecodes, is shown in a
  ''' message box.
  ''' </summary>
  Public Sub ExportToSRT(ByVal fileName As String, ByVal encoding As Encoding)
    Try
      Me.Cursor = Cursors.WaitCursor

      Dim txt() As String
      ' RichTextBox text uses a bare line feed between lines, so two line feeds mark a blank line,
      ' and empty entries from extra blank lines are dropped. For example, "A" & vbLf & vbLf & "B"
      ' gives two cues, numbered 1 and 2.
      txt = rtbEdit.Text.Split(New String() {ChrW(10) & ChrW(10)}, StringSplitOptions.RemoveEmptyEntries)
      Dim srtText As New System.Text.StringBuilder

      Dim i As Int32
      For i = 0 To txt.Length - 1
        srtText.Append((i + 1) & ChrW(13) & ChrW(10))

        Dim cueLines() As String

        cueLines = txt(i).Split(New String() {ChrW(10)}, StringSplitOptions.RemoveEmptyEntries)

        Dim delim As String

        delim = ""

        ' A tab wins over a space, so a timing line split by a tab still splits correctly when it
        ' also contains spaces.
        If cueLines(0).Contains(ChrW(9)) Then
          delim = ChrW(9)
        ElseIf cueLines(0).Contains(" ") Then
          delim = " "
        End If

        Dim sTC As String
        Dim eTC As String

        Dim timecodes() As String

        timecodes = cueLines(0).Split(New String() {delim}, StringSplitOptions.RemoveEmptyEntries)

        ' Only the first two tokens are used, so anything after the end timecode on that line is
        ' ignored.
        sTC = SMPTECuesToSRTCues(timecodes(0))
        eTC = SMPTECuesToSRTCues(timecodes(1))

        srtText.Append(sTC & " --> " & eTC & ChrW(13) & ChrW(10))

        Dim j As Int32
        For j = 1 To cueLines.Length - 1
          srtText.AppendLine(cueLines(j))
        Next

        ' The separator is skipped after the last cue, so the file does not end with extra blank
        ' lines.
        If i <> txt.Length - 1 Then
          srtText.Append(ChrW(13) & ChrW(10) & ChrW(13) & ChrW(10))
        End If

      Next

      ' False overwrites any existing file, and the chosen encoding decides the bytes written.
      Using writer As New System.IO.StreamWriter(fileName, False, encoding)
        writer.Write(srtText)
      End Using


      Me.Cursor = Cursors.Default

      MsgBox("File successfully exported.", MsgBoxStyle.Information)
    Catch ex As Exception
      ' The cursor is reset here as well because the Try covers the whole export.
      Me.Cursor = Cursors.Default
      MsgBox(ex.Message)
    End Try
  End Sub

#Region "Context menu"

  ''' <summary>
  ''' Refreshed each time the context menu opens, so Cut, Copy and Paste reflect the selection and
  ''' clipboard at that moment.
  ''' </summary>
  Private Sub AutoVerbMenu_Opened(ByVal sender As Object, ByVal e As System.EventArgs) Handles AutoVerbMenu.Opened
    If rtbEdit.SelectedText <> "" Then
      mnuCut.Enabled = True
      mnuCopy.Enabled = True
    Else
      mnuCut.Enabled = False
      mnuCopy.Enabled = False
    End If

    If My.Computer.Clipboard.ContainsText = True Then
      mnuPaste.Enabled = True
    Else
      mnuPaste.Enabled = False
    End If
  End Sub

  ''' <summary>
  ''' Shared by the menu and the toolbar. The guard makes the command do nothing on an empty
  ''' selection even if the item is still enabled.
  ''' </summary>
  Private Sub Cut_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCut.Click, btnEditCut.Click
    If rtbEdit.SelectedText <> "" Then
      rtbEdit.Cut()
    End If
  End Sub

  Private Sub Copy_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCopy.Click, btnEditCopy.Click
    If rtbEdit.SelectedText <> "" Then
      rtbEdit.Copy()
    End If
  End Sub

  Private Sub Paste_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuPaste.Click, btnEditPaste.Click
    If My.Computer.Clipboard.ContainsText = True Then
      rtbEdit.Paste()
    End If
  End Sub

  Private Sub mnuSelectAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSelectAll.Click
    rtbEdit.SelectAll()
  End Sub

  ''' <summary>
  ''' Assigning an empty SelectedText removes the text without touching the clipboard, unlike Cut.
  ''' </summary>
  Private Sub Delete_Click(ByVal sender As Object, ByVal e As EventArgs)
    If rtbEdit.SelectedText <> "" Then
      rtbEdit.SelectedText = ""
    End If

  End Sub

#End Region

#Region "Zoom"

  ''' <summary>
  ''' Each click changes the zoom by 0.05. RichTextBox accepts zoom factors only between 1/64 and 64
  ''' and throws outside that range; the exception is swallowed, so zooming simply stops at the
  ''' limit.
  ''' </summary>
  Private Sub btnZoomOut_Click(sender As Object, e As EventArgs)
    Try
      rtbEdit.ZoomFactor = rtbEdit.ZoomFactor - 0.05F
    Catch ex As Exception

    End Try

  End Sub

  Private Sub btnZoomIn_Click(sender As Object, e As EventArgs)
    Try
      rtbEdit.ZoomFactor = rtbEdit.ZoomFactor + 0.05F
    Catch ex As Exception

    End Try
  End Sub

#End Region

#End Region

  ''' <summary>
  ''' Starts a new Word instance on each call, opens fileNameIn, saves it to fileNameOut with the
  ''' format value below and quits Word. The drop handler loads fileNameOut as soon as this returns.
  ''' </summary>
  Public Sub SaveWordDOCAsRTF(ByVal fileNameIn As String, ByVal fileNameOut As String)
    Dim format As Integer = 6

    ' instantiate the Word Application object
    Dim wordApplication As New Microsoft.Office.Interop.Word.Application()
    wordApplication.WindowState = Microsoft.Office.Interop.Word.WdWindowState.wdWindowStateMinimize

    ' Make a local reference to the Word DocumentsClass
    Dim wordDocuments As Microsoft.Office.Interop.Word.Documents = wordApplication.Documents

    ' Declared as Object, so SaveAs is resolved by late binding at run time.
    Dim wordDocument As Object

    ' Open and create an instance of the Word document
    wordDocument = wordDocuments.Open(fileNameIn)

    ' Assign the document file name to the Word document by 
    ' using the SaveAs method
    wordDocument.SaveAs(fileNameOut, format)

    ' Close the Word document
    wordApplication.ActiveDocument.Close()
    ' Quitting closes the Word instance that this call started, and the references are cleared
    ' afterwards.
    wordApplication.Quit()

    wordApplication = Nothing
    wordDocument = Nothing
  End Sub

#End Region

#Region "Find and Replace"

  Private Sub btnFind_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFind.Click
    OpenCloseFindPanel()
  End Sub

  ''' <summary>
  ''' Toggles the find panel. Opening it moves focus into the search box only when there is text to
  ''' search. Closing it returns focus to the editor, so Ctrl+F and the button act as one on-off
  ''' switch.
  ''' </summary>
  Private Sub OpenCloseFindPanel()
    SplitContainer1.Panel1Collapsed = Not SplitContainer1.Panel1Collapsed
    If Not SplitContainer1.Panel1Collapsed Then
      If rtbEdit.Text.Length > 0 Then
        txtFind.Focus()
      End If
    Else
      rtbEdit.Focus()
    End If
  End Sub

  Private Sub btnFindNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFindNext.Click
    FindNext()
  End Sub

  ''' <summary>
  ''' Searches forward from LastFoundLocation and selects the match. After a forward search the
  ''' field holds the position just after the match, so repeated calls step through the matches and
  ''' wrap to the start. Example: in abcabc, searching bc selects 1 to 3, then 4 to 6, then wraps
  ''' back to 1.
  ''' </summary>
  Private Sub FindNext()
    If txtFind.Text.Length = 0 Then Exit Sub

    ' A failed search leaves -1, which is reset here so the next search starts from the beginning.
    If LastFoundLocation < 0 Then LastFoundLocation = 0
    ' After FindLast the field holds the match start minus the search length. Adding the length
    ' back gives the start of the match FindLast selected, and the forward search resumes from
    ' there.
    If (LastButtonWasNext = False) And (LastFoundLocation + txtFind.Text.Length - 1 < rtbEdit.Text.Length) Then LastFoundLocation += txtFind.Text.Length

    Dim findOptions As RichTextBoxFinds = RichTextBoxFinds.None

    If chkMatchCase.Checked = True Then findOptions = findOptions Or RichTextBoxFinds.MatchCase
    If chkFindWholeWords.Checked = True Then findOptions = findOptions Or RichTextBoxFinds.WholeWord

    ' Find returns the start of the match, or -1 when there is none from that point on.
    LastFoundLocation = rtbEdit.Find(txtFind.Text, LastFoundLocation, findOptions)

    If LastFoundLocation >= 0 Then
      LastFoundLocation += txtFind.Text.Length
    Else
      ' With no match ahead, the search restarts at the beginning of the text. If it still fails,
      ' the field stays -1 and the selection is left as it was.
      LastFoundLocation = 0
      LastFoundLocation = rtbEdit.Find(txtFind.Text, LastFoundLocation, findOptions)
      If LastFoundLocation >= 0 Then LastFoundLocation += txtFind.Text.Length
    End If
    ' Find selects the match on Windows but not under Mono, so the match is selected here.
    If LastFoundLocation >= 0 Then rtbEdit.Select(LastFoundLocation - txtFind.Text.Length, txtFind.Text.Length)
    ' Records the direction, so the next FindLast knows the field holds an end position.
    LastButtonWasNext = True
  End Sub

  Private Sub btnFindLast_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFindLast.Click
    FindLast()
  End Sub

  ''' <summary>
  ''' Searches backwards within the text up to the current position and selects the match found.
  ''' There is no wrap: when nothing is found the field becomes -1 and the selection stays.
  ''' </summary>
  Private Sub FindLast()
    If txtFind.Text.Length = 0 Then Exit Sub

    If LastFoundLocation < 0 Then LastFoundLocation = 0
    ' After FindNext the field holds the end of the selected match, so subtracting the length
    ' gives its start and the reverse search looks only before that match. For example, in abab
    ' searching ab after FindNext selected 2 to 4, the 4 becomes 2 and the match at 0 is found.
    If (LastButtonWasNext = True) And (LastFoundLocation > txtFind.Text.Length - 1) Then LastFoundLocation -= txtFind.Text.Length

    Dim findOptions As RichTextBoxFinds = RichTextBoxFinds.None

    If chkMatchCase.Checked = True Then findOptions = findOptions Or RichTextBoxFinds.MatchCase
    If chkFindWholeWords.Checked = True Then findOptions = findOptions Or RichTextBoxFinds.WholeWord

    LastFoundLocation = rtbEdit.Find(txtFind.Text, 0, LastFoundLocation, findOptions Or RichTextBoxFinds.Reverse)

    If LastFoundLocation >= 0 Then
      rtbEdit.Select(LastFoundLocation, txtFind.Text.Length)
      ' Leaves the field at the match start minus the search length, the form that FindNext
      ' adjusts for.
      LastFoundLocation -= txtFind.Text.Length
    End If
    LastButtonWasNext = False
  End Sub

#End Region

End Class

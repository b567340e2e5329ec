Imports System.IO
Imports System.Text
Imports Xunit
Imports Notes = InteropNotes.InteropNotes

''' <summary>
''' Drives one notes editor per test: xUnit makes a new instance for each test, the field
''' initializer places a fresh control on a shown form, and Dispose closes that form. Every event
''' the control raises is recorded in raised as a label, in order, so tests can compare the exact
''' sequence a host would see.
''' </summary>
Public Class NotesTests
    Implements IDisposable

    ''' <summary>
    ''' Field initializers run before the constructor body, so the control is already on a shown
    ''' form when the handlers are attached.
    ''' </summary>
    Private ReadOnly notes As Notes = Host.Place(New Notes())
    Private ReadOnly raised As New List(Of String)
    ' One folder that stays: the file dialogs remember the last folder they were in.
    Private ReadOnly folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "notes-tests")).FullName

    ''' <summary>
    ''' The folder is shared by every run, so emptying it first keeps files left by an earlier test
    ''' from satisfying an assertion. Tests do not run in parallel, so no other test is using the
    ''' folder meanwhile.
    ''' </summary>
    Public Sub New()
        For Each old In Directory.GetFiles(folder)
            File.Delete(old)
        Next
        AddHandler notes.ButtonClicked, Sub(name) raised.Add("Button " & name)
        AddHandler notes.SaveClicked, Sub() raised.Add("Save")
        AddHandler notes.SaveDropDownClicked, Sub(name) raised.Add("SaveDropDown " & name)
        AddHandler notes.OpenDropDownClicked, Sub(name) raised.Add("OpenDropDown " & name)
        AddHandler notes.CtrlKKeyPress, Sub() raised.Add("CtrlK")
        AddHandler notes.TimecodeInsertRequest, Sub() raised.Add("TimecodeInsertRequest")
        AddHandler notes.TimecodeFormatClicked, Sub() raised.Add("TimecodeFormat")
        AddHandler notes.InternalSpellCheckStarted, Sub() raised.Add("InternalSpellCheckStarted")
        AddHandler notes.InternalSpellCheckEnded, Sub() raised.Add("InternalSpellCheckEnded")
        AddHandler notes.SpellCheckStarted, Sub() raised.Add("SpellCheckStarted")
        AddHandler notes.SpellCheckEnded, Sub() raised.Add("SpellCheckEnded")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Host.Close(notes)
    End Sub

    Private Function FileIn(ByVal name As String) As String
        Return Path.Combine(folder, name)
    End Function

    ''' <summary>
    ''' The editor needs both the focus and the pointer over it for the X server's key events to
    ''' reach rtbEdit rather than another window.
    ''' </summary>
    Private Sub Type(ByVal xdotoolArgs As String)
        notes.rtbEdit.Focus()
        Keyboard.Send(notes.rtbEdit, xdotoolArgs)
    End Sub

    ''' <summary>
    ''' Calls the protected OnKeyDown directly, so no KeyPress or text change follows, only the
    ''' control's key-down handling.
    ''' </summary>
    Private Sub PressKey(ByVal control As Control, ByVal key As Keys)
        Host.Invoke(control, "OnKeyDown", New KeyEventArgs(key))
    End Sub

    <Fact>
    Public Sub TypedKeysEndInTheirCharactersWithAndWithoutShift()
        Dim keys As New List(Of Short)
        AddHandler notes.KeyPressed, Sub(k) keys.Add(k)
        ' Shift is held over b and 1 and again over slash, giving "aB! x?"; the 100 ms delays let
        ' each key be handled before the next.
        Type("key --delay 100 a keydown shift key --delay 100 b 1 keyup shift key --delay 100 space x keydown shift key --delay 100 slash keyup shift")
        Assert.Equal("aB! x?", notes.rtbText)
        Assert.True(notes.fileIsDirty)
        ' KeyPressed carries character codes, and the space must arrive as 32.
        Assert.Contains(AscW(" "c), keys)
        notes.ClearText()
        ' With the conversion turned off, typed text must still reach the editor unchanged.
        notes.EnableKeyCodetoUnicode = False
        Type("keydown shift key --delay 100 c keyup shift key --delay 100 d")
        Assert.Equal("Cd", notes.rtbText)
    End Sub

    <Fact>
    Public Sub KeyCodeToUnicodeFollowsTheShiftKeyHeld()
        ' KeyCodeToUnicode reads the live Shift state: OemQuestion gives "/" alone and "?" with
        ' Shift held, and a key with no character, such as F5, gives an empty string.
        Assert.Equal("/", notes.KeyCodeToUnicode(Windows.Forms.Keys.OemQuestion))
        Assert.Equal("q", notes.KeyCodeToUnicode(Windows.Forms.Keys.Q))
        Keyboard.Send(notes.rtbEdit, "keydown shift")
        Try
            Assert.Equal("?", notes.KeyCodeToUnicode(Windows.Forms.Keys.OemQuestion))
            Assert.Equal("Q", notes.KeyCodeToUnicode(Windows.Forms.Keys.Q))
        Finally
            Keyboard.Send(notes.rtbEdit, "keyup shift")
        End Try
        Assert.Equal("", notes.KeyCodeToUnicode(Windows.Forms.Keys.F5))
    End Sub

    <Fact>
    Public Sub SelectionPropertiesEditTheText()
        Dim changes = 0
        AddHandler notes.RTBTextChanged, Sub() changes += 1
        notes.rtbText = "Hello big world"
        ' Start 6, length 3 selects "big" in "Hello big world", and assigning selText replaces
        ' just those three characters.
        notes.selStart = 6
        notes.selLength = 3
        Assert.Equal("big", notes.selText)
        notes.selText = "small"
        Assert.Equal("Hello small world", notes.rtbText)
        Assert.Equal("small", notes.GetLastWord())
        notes.selStart = 6
        ' With the caret at 6, right after the space, there is no word before it, so GetLastWord
        ' returns an empty string.
        notes.selLength = 0
        Assert.Equal("", notes.GetLastWord())
        ' The timecode goes in at the caret, position 6.
        notes.InsertTimecode("00:00:05:00 ")
        Assert.Equal("Hello 00:00:05:00 small world", notes.rtbText)
        Assert.True(changes > 0)
        ' rtbRTFText takes RTF markup, and the plain text drops the formatting; TrimEnd removes
        ' the paragraph mark.
        notes.rtbRTFText = "{\rtf1\ansi {\b Bold} text\par}"
        Assert.Equal("Bold text", notes.rtbText.TrimEnd())
        notes.ClearText()
        Assert.Equal("", notes.rtbText)
    End Sub

    <Fact>
    Public Sub StyleButtonsToggleOneStyleAndKeepTheOthers()
        notes.rtbText = "Hello world"
        notes.selStart = 0
        notes.selLength = 5
        ' Each style button toggles one flag of the selection's font. Italic then Bold give
        ' Bold|Italic; Italic again and Underline give Bold|Underline; Bold again leaves
        ' Underline. Text outside the selection, "world" at 6, stays Regular.
        Host.Click(notes.Italic)
        Host.Click(notes.Bold)
        Assert.Equal(FontStyle.Bold Or FontStyle.Italic, notes.rtbEdit.SelectionFont.Style)
        Host.Click(notes.Italic)
        Host.Click(notes.Underline)
        Assert.Equal(FontStyle.Bold Or FontStyle.Underline, notes.rtbEdit.SelectionFont.Style)
        Host.Click(notes.Bold)
        Assert.Equal(FontStyle.Underline, notes.rtbEdit.SelectionFont.Style)
        notes.selStart = 6
        notes.selLength = 5
        Assert.Equal(FontStyle.Regular, notes.rtbEdit.SelectionFont.Style)
    End Sub

    <Fact>
    Public Sub AlignmentAndColoursApplyToTheSelection()
        notes.rtbText = "Hello world"
        notes.selStart = 0
        notes.selLength = 5
        ' Index 2 means centred here, and clicking an alignment button also unchecks the other
        ' two.
        notes.AlignSubtitleHorizontal(2)
        Assert.Equal(HorizontalAlignment.Center, notes.rtbEdit.SelectionAlignment)
        Host.Click(notes.btnEditRight)
        Assert.Equal(HorizontalAlignment.Right, notes.rtbEdit.SelectionAlignment)
        Assert.False(notes.btnEditLeft.Checked Or notes.btnEditCentre.Checked)
        Host.Click(notes.btnEditLeft)
        Assert.Equal(HorizontalAlignment.Left, notes.rtbEdit.SelectionAlignment)
        For Each pair In {Tuple.Create(notes.RedToolStripMenuItem, System.Drawing.Color.Red), Tuple.Create(notes.AquaToolStripMenuItem, System.Drawing.Color.Aqua)}
            ' The drop-down is reopened on each pass because Host.Click needs the item laid out on
            ' its shown owner, and a click closes it.
            notes.Color.ShowDropDown()
            Host.Click(pair.Item1)
            Assert.Equal(pair.Item2.ToArgb(), notes.rtbEdit.SelectionColor.ToArgb())
        Next
    End Sub

    <Fact>
    Public Sub TheFontDialogSetsTheSelectionFont()
        notes.rtbText = "Hello"
        notes.rtbEdit.SelectAll()
        notes.rtbEdit.SelectionFont = New Font(FontFamily.GenericSansSerif, 11)
        ' Answer must be armed before the click, since the modal font dialog blocks Click until
        ' the timer presses OK. The 11-point size must survive the round trip, and exactly one
        ' dialog must have shown.
        Dim seen = Dialogs.Answer()
        Host.Click(notes.btnFont)
        Assert.Single(seen)
        Assert.Equal(11, notes.rtbEdit.SelectionFont.Size)
    End Sub

    <Fact>
    Public Sub CutCopyPasteAndSelectAllWorkFromButtonsAndTheContextMenu()
        notes.rtbText = "Hello world"
        ' With the caret at 11, the end, five Shift+Left select "world", which Cut removes.
        notes.rtbEdit.Select(11, 0)
        Type("key --delay 50 shift+Left shift+Left shift+Left shift+Left shift+Left")
        Host.Click(notes.btnEditCut)
        Assert.Equal("Hello ", notes.rtbText)
        Type("key End")
        Host.Click(notes.btnEditPaste)
        ' Mono pastes rich text with a paragraph mark at its end.
        Assert.Equal("Hello world", notes.rtbText.Replace(vbLf, ""))
        ' Home then five Shift+Right select "Hello". The context menu enables Cut only while there
        ' is a selection, as the later check after End shows.
        Type("key --delay 50 Home shift+Right shift+Right shift+Right shift+Right shift+Right")
        notes.AutoVerbMenu.Show(notes.rtbEdit, New Point(5, 5))
        Assert.True(notes.mnuCut.Enabled)
        Host.Click(notes.mnuCopy)
        Type("key End")
        notes.AutoVerbMenu.Show(notes.rtbEdit, New Point(5, 5))
        Assert.False(notes.mnuCut.Enabled)
        Host.Click(notes.mnuPaste)
        ' Pasting the copied "Hello" at the end gives "Hello worldHello".
        Assert.Equal("Hello worldHello", notes.rtbText.Replace(vbLf, ""))
        notes.AutoVerbMenu.Show(notes.rtbEdit, New Point(5, 5))
        Host.Click(notes.mnuSelectAll)
        Assert.Equal(notes.rtbText.Length, notes.selLength)
    End Sub

    <Fact>
    Public Sub FindNextWrapsAndFindPreviousGoesBack()
        ' "cat" matches at 0 and 8. The third Find Next wraps back to 0, Return in the find box
        ' searches forward to 8, and Shift+Return searches back to 0.
        notes.rtbText = "cat dog cat"
        Type("key ctrl+f")
        Assert.False(notes.SplitContainer1.Panel1Collapsed)
        notes.txtFind.Text = "cat"
        Dim found As New List(Of Integer)
        For i = 1 To 3
            Host.Click(notes.btnFindNext)
            found.Add(notes.selStart)
        Next
        PressKey(notes.txtFind, Keys.Return)
        found.Add(notes.selStart)
        PressKey(notes.txtFind, Keys.Return Or Keys.Shift)
        found.Add(notes.selStart)
        Assert.Equal({0, 8, 0, 8, 0}, found)
        Assert.Equal(3, notes.selLength)
        ' Escape in the find box collapses the find panel again.
        PressKey(notes.txtFind, Keys.Escape)
        Assert.True(notes.SplitContainer1.Panel1Collapsed)
    End Sub

    <Fact>
    Public Sub ReplaceChangesTheMatchAndReplaceAllReportsItsCount()
        notes.rtbText = "cat dog cat cat"
        Host.Click(notes.btnFind)
        notes.txtFind.Text = "cat"
        notes.txtReplace.Text = "cow"
        Host.Click(notes.btnFindNext)
        ' Replace changes the current match at 0 and then selects the next one, at 8.
        Host.Click(notes.btnReplace)
        Assert.Equal("cow dog cat cat", notes.rtbText)
        Assert.Equal(8, notes.selStart)
        ' Each Answer handles one dialog, so one is armed before each Replace All. The counts are
        ' 2, then 1 for the single "dog", then none once it is gone, with a singular "replacement"
        ' for 1.
        Dim seen = Dialogs.Answer()
        Host.Click(notes.btnReplaceAll)
        Assert.Equal("cow dog cow cow", notes.rtbText)
        notes.txtReplace.Text = "cat"
        notes.txtFind.Text = "dog"
        Dim once = Dialogs.Answer()
        Host.Click(notes.btnReplaceAll)
        Dim none = Dialogs.Answer()
        Host.Click(notes.btnReplaceAll)
        Assert.Equal("cow cat cow cow", notes.rtbText)
        seen.AddRange(once.Concat(none))
        Assert.Equal({"Spot has finished searching the document and has made 2 replacements.",
                      "Spot has finished searching the document and has made 1 replacement.",
                      "Spot has finished searching the document. The search string was not found."}, seen)
    End Sub

    <Fact>
    Public Sub OpenReadsEachListedFormat()
        Dim rtf = FileIn("a.rtf")
        Using writer As New RichTextBox With {.Text = "Rich café"}
            writer.SaveFile(rtf, RichTextBoxStreamType.RichText)
        End Using
        File.WriteAllText(FileIn("u.txt"), "Unicode café", Encoding.Unicode)
        File.WriteAllText(FileIn("p.txt"), "Plain text", Encoding.ASCII)
        File.WriteAllText(FileIn("x.xml"), "<a>Ωmega</a>", New UTF8Encoding(False))
        ' Each tuple holds the file, its filter index in the Open dialog and the expected text.
        ' The four files use RTF, UTF-16, ASCII and UTF-8 without a byte-order mark.
        For Each item In {Tuple.Create("a.rtf", 1, "Rich café"), Tuple.Create("u.txt", 2, "Unicode café"),
                          Tuple.Create("p.txt", 3, "Plain text"), Tuple.Create("x.xml", 4, "<a>Ωmega</a>")}
            ' The editor is marked dirty before each open, so the assertion shows that opening a
            ' file clears it.
            notes.fileIsDirty = True
            Dialogs.Answer(Dialogs.ChooseFile(FileIn(item.Item1), item.Item2, "Open"))
            Host.Click(notes.btnOpen)
            Assert.Equal(item.Item3, notes.rtbText.TrimEnd())
            Assert.False(notes.fileIsDirty)
        Next
    End Sub

    <Fact>
    Public Sub SavedFilesOpenAgainWithTheSameText()
        ' Each tuple holds the file, the Save filter index, the Open filter index and the text.
        ' The last two show that the save and open filter lists order those types differently,
        ' with 3 and 4 swapped.
        For Each item In {Tuple.Create("s.rtf", 1, 1, "First café"), Tuple.Create("s16.txt", 2, 2, "First café"),
                          Tuple.Create("s8.xml", 3, 4, "First Ωmega" & vbLf & "Second"), Tuple.Create("s.txt", 4, 3, "First line" & vbLf & "Second")}
            Dim text = item.Item4
            notes.rtbText = text
            notes.btnSaveFile.ShowDropDown()
            Dialogs.Answer(Dialogs.ChooseFile(FileIn(item.Item1), item.Item2, "Save"))
            Host.Click(notes.mnuSaveAsExternalTextFile)
            notes.ClearText()
            Dialogs.Answer(Dialogs.ChooseFile(FileIn(item.Item1), item.Item3, "Open"))
            Host.Click(notes.btnOpen)
            Assert.Equal(text, notes.rtbText.TrimEnd())
        Next
        ' Distinct folds the four identical events into one, because saving through the drop-down
        ' item is the only thing raised.
        Assert.Equal({"SaveDropDown mnuSaveAsExternalTextFile"}, raised.Distinct())
    End Sub

    Private Sub Drop(ByVal file As String)
        Dim data As New DataObject(DataFormats.FileDrop, New String() {file})
        ' The effect starts as None with Copy allowed, and the drop is delivered only if
        ' OnDragEnter accepted it by setting Copy, as the windowing system would.
        Dim e As New DragEventArgs(data, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.None)
        Host.Invoke(notes.rtbEdit, "OnDragEnter", e)
        If e.Effect = DragDropEffects.Copy Then Host.Invoke(notes.rtbEdit, "OnDragDrop", e)
    End Sub

    <Fact>
    Public Sub DroppedRtfTextAndWordFilesAreLoaded()
        Using writer As New RichTextBox With {.Text = "Dropped rich"}
            writer.SaveFile(FileIn("d.rtf"), RichTextBoxStreamType.RichText)
        End Using
        File.WriteAllText(FileIn("d16.txt"), "Dropped café", Encoding.Unicode)
        File.WriteAllText(FileIn("d.txt"), "Dropped plain", Encoding.ASCII)
        File.WriteAllText(FileIn("d.doc"), "Dropped document")
        File.WriteAllText(FileIn("d.png"), "not text")
        For Each item In {Tuple.Create("d.rtf", "Dropped rich"), Tuple.Create("d16.txt", "Dropped café"),
                          Tuple.Create("d.txt", "Dropped plain"), Tuple.Create("d.doc", "Dropped document"),
                          Tuple.Create("d.png", "Dropped document")}
            ' The .png is not loaded, so the text from the .doc dropped before it stays.
            Drop(FileIn(item.Item1))
            Assert.Equal(item.Item2, notes.rtbText.TrimEnd())
        Next
        ' No converted copy of the Word file is left next to it.
        Assert.False(File.Exists(FileIn("d.doc.rtf")))
    End Sub

    <Fact>
    Public Sub ExportToSRTWritesCuesAtTheProjectFrameRate()
        ' There are two cues, the first with a space between its times and the second with a tab.
        ' A blank line ends the first cue, and its two text lines stay together.
        notes.rtbText = "00:00:01:00 00:00:02:12" & vbLf & "First line" & vbLf & "Line two" & vbLf & vbLf &
                        "00:00:03:00" & vbTab & "00:00:04:05" & vbLf & "Second"
        Dim cues As New List(Of String)
        ' Frames turn into milliseconds at the project rate: frame 12 is 480 ms at 25 and 400 ms
        ' at 30, and frame 5 is 200 ms at 25 and 166.7, written as 167, at 30.
        For Each frameRate In {25.0F, 30.0F}
            notes.ProjectFrameRate = frameRate
            Dim seen = Dialogs.Answer()
            notes.ExportToSRT(FileIn("out.srt"), Encoding.UTF8)
            Assert.Equal({"File successfully exported."}, seen)
            cues.AddRange(File.ReadAllLines(FileIn("out.srt")).Where(Function(l) l <> ""))
        Next
        Assert.Equal({"1", "00:00:01,000 --> 00:00:02,480", "First line", "Line two", "2", "00:00:03,000 --> 00:00:04,200", "Second",
                      "1", "00:00:01,000 --> 00:00:02,400", "First line", "Line two", "2", "00:00:03,000 --> 00:00:04,167", "Second"}, cues)
    End Sub

    <Fact>
    Public Sub KeysAndTheInsertMenuAskTheHostForTimecodes()
        ' Ctrl+K and Alt with keypad 0 only raise events; the editor inserts nothing itself, so
        ' the text stays empty.
        Type("key ctrl+k")
        Type("keydown alt key --delay 100 KP_0 keyup alt")
        ' The Insert drop-down is reopened before each item click, as a click closes it.
        notes.btnInsert.ShowDropDown()
        Host.Click(notes.mnuInsertTimecode)
        notes.btnInsert.ShowDropDown()
        Host.Click(notes.mnuTimecodeFormat)
        Assert.Equal({"CtrlK", "TimecodeInsertRequest", "TimecodeInsertRequest", "TimecodeFormat"}, raised)
        Assert.Equal("", notes.rtbText)
    End Sub

    <Fact>
    Public Sub SpellCheckRunsThroughWordAndKeepsTheText()
        ' The Word Document here finds no spelling errors and its CheckSpelling does nothing, so
        ' the text comes back unchanged.
        Assert.True(notes.IsWordInstalled())
        notes.rtbText = "Speling line"
        ' F4 runs the internal check and raises its start and end events. The button raises its
        ' ButtonClicked name first and then the same pair.
        Type("key F4")
        Host.Click(notes.btnSpellCheck)
        Assert.Equal("Speling line", notes.rtbText)
        ' SpellCheck splits the text into lines at CR LF or at a lone CR, and the empty line
        ' between two CRs gives no entry. Each call raises SpellCheckStarted and SpellCheckEnded
        ' once.
        Assert.Equal({"one", "two"}, notes.SpellCheck("one" & vbCrLf & "two", 2057))
        Assert.Equal({"one", "two"}, notes.SpellCheck("one" & vbCr & vbCr & "two", 1033))
        Assert.Equal({"InternalSpellCheckStarted", "InternalSpellCheckEnded", "Button btnSpellCheck",
                      "InternalSpellCheckStarted", "InternalSpellCheckEnded", "SpellCheckStarted", "SpellCheckEnded", "SpellCheckStarted", "SpellCheckEnded"}, raised)
    End Sub

    <Fact>
    Public Sub ButtonsReachTheHostByName()
        ' Plain buttons report their own name. The save button's main part raises SaveClicked and
        ' clears the dirty flag, and drop-down items report their item name.
        Host.Click(notes.btnClose)
        Host.Click(notes.btnSwitchPosition)
        notes.fileIsDirty = True
        Host.Click(notes.btnSaveFile)
        Assert.False(notes.fileIsDirty)
        notes.btnOpen.ShowDropDown()
        Host.Click(notes.ImportCurrentSubtitleFileToolStripMenuItem)
        Assert.Equal({"Button btnClose", "Button btnSwitchPosition", "Save", "OpenDropDown ImportCurrentSubtitleFileToolStripMenuItem"}, raised)
        ' ButtonEnabled is indexed by the button's name.
        notes.ButtonEnabled("btnFind") = False
        Assert.False(notes.btnFind.Enabled)
        notes.SaveEnabled = False
        Assert.False(notes.btnSaveFile.Enabled)
    End Sub

    <Fact>
    Public Sub TheImeMenuSetsTheEditorsImeMode()
        ' The IME submenu items set rtbEdit's ImeMode: Hiragana, half-width alphanumeric as Alpha,
        ' and ToolStripMenuItem5 as Off. Both the context menu and its submenu are shown again on
        ' each pass.
        For Each pair In {Tuple.Create(notes.HiraganaToolStripMenuItem, ImeMode.Hiragana), Tuple.Create(notes.HalfwidthAlphanumericToolStripMenuItem, ImeMode.Alpha),
                          Tuple.Create(notes.ToolStripMenuItem5, ImeMode.Off)}
            notes.AutoVerbMenu.Show(notes.rtbEdit, New Point(5, 5))
            notes.IMEMoeToolStripMenuItem.ShowDropDown()
            Host.Click(pair.Item1)
            Assert.Equal(pair.Item2, notes.rtbEdit.ImeMode)
        Next
    End Sub

    <Fact>
    Public Sub EncodingTypeTellsTheEncodingOfAFile()
        ' Byte-order marks decide three results: EF BB BF is UTF-8, FF FE is UTF-16 little-endian
        ' and FE FF is big-endian. UTF-8 Greek text without a mark is still found to be UTF-8, and
        ' the last case, with no mark, is expected as Encoding.Default.
        Dim cases = {Tuple.Create(New Byte() {&HEF, &HBB, &HBF, &H41}, Encoding.UTF8),
                     Tuple.Create(Encoding.UTF8.GetBytes("Ωmega άλφα"), Encoding.UTF8),
                     Tuple.Create(New Byte() {&HFF, &HFE, &H42, 0}, Encoding.Unicode),
                     Tuple.Create(New Byte() {&HFE, &HFF, &H4, &H10}, Encoding.BigEndianUnicode),
                     Tuple.Create(New Byte() {&HE1, &HEB, &HF6, &HE1}, Encoding.Default)}
        For Each item In cases
            File.WriteAllBytes(FileIn("e.txt"), item.Item1)
            Assert.Equal(item.Item2, InteropNotes.InteropNotes.EncodingType.GetType(FileIn("e.txt")))
        Next
    End Sub
End Class

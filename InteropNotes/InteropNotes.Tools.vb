' Adds find-and-replace, Word-based spell checking, timecode formatting, IME mode switching,
' keystroke-to-character translation and file encoding detection to the InteropNotes user control,
' all working on the rtbEdit rich text box. Find and replace is driven by the txtFind and
' txtReplace boxes and their buttons. Spell checking starts a Microsoft Word instance through
' Office interop, copies text into a new document, reads results back and quits Word without
' saving. Each Word-based routine raises its Started event before opening Word and its Ended event
' after quitting it. The cue helpers turn "HH:MM:SS:FF" frame timecodes into "HH:MM:SS,mmm"
' millisecond cues using the project frame rate.
Imports Microsoft.Office.Interop
Imports System.Text
Imports System.IO
Imports System.ComponentModel

Partial Public Class InteropNotes
    Inherits UserControl

    ''' <summary>
    ''' One record per Word spelling error; errorStart and errorEnd are the Word Range character
    ''' offsets, and errorSuggestions holds the names from Word's suggestion list for that word.
    ''' </summary>
    Private Structure SpellingErrorStructure
        Public errorText As String
        Public errorType As Integer
        Public errorStart As Integer
        Public errorEnd As Integer
        Public errorSuggestions() As String
    End Structure

    ''' <summary>
    ''' Signatures for the events this control raises; the parameterless ones only signal that
    ''' something happened, and the string ones pass the name of the button involved.
    ''' </summary>
    Public Delegate Sub ButtonClickedEventHandler(ByVal ButtonName As String)
    Public Delegate Sub ClickEventHandler()
    Public Delegate Sub CtrlKKeyPressEventHandler()
    Public Delegate Sub DblClickEventHandler()
    Public Delegate Sub InternalSpellCheckEndedEventHandler()
    Public Delegate Sub InternalSpellCheckStartedEventHandler()
    Public Delegate Sub KeyPressedEventHandler(ByVal KeyAscii As Short)
    Public Delegate Sub OpenDropDownClickedEventHandler(ByVal ButtonName As String)
    Public Delegate Sub RTBTextChangedEventHandler()
    Public Delegate Sub SaveClickedEventHandler()
    Public Delegate Sub SaveDropDownClickedEventHandler(ByVal ButtonName As String)
    Public Delegate Sub SpellCheckEndedEventHandler()
    Public Delegate Sub SpellCheckStartedEventHandler()
    Public Delegate Sub TimecodeFormatClickedEventHandler()
    Public Delegate Sub TimecodeInsertRequestEventHandler()

    Private Sub txtFind_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFind.KeyDown
        ' Enter searches forward, Shift+Enter searches backward, and Escape opens or closes the
        ' find panel.
        If e.KeyCode = Keys.Return Then
            If Not e.Shift Then
                FindNext()
            Else
                FindLast()
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            OpenCloseFindPanel()
        End If
    End Sub

    Private Sub txtReplace_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtReplace.TextChanged
    End Sub

    Private Sub txtFind_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFind.TextChanged
        ' The find, find-last and replace buttons are enabled only while there is text to search
        ' for, so none of them can run with an empty search string.
        Dim hasText As Boolean = txtFind.Text.Length > 0
        btnFindLast.Enabled = hasText
        btnFindNext.Enabled = hasText
        btnReplace.Enabled = hasText
        btnReplaceAll.Enabled = hasText
    End Sub

    Private Sub btnReplaceAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReplaceAll.Click
        ReplaceAll(txtFind.Text, txtReplace.Text, chkMatchCase.Checked, chkFindWholeWords.Checked)
    End Sub

    ''' <summary>
    ''' Replaces every match from the start of rtbEdit and then reports the count; the search text,
    ''' replacement text and options are read from the find panel controls.
    ''' </summary>
    Private Sub ReplaceAll(ByVal szFind As String, ByVal szReplace As String, ByVal MatchCase As Boolean, ByVal WholeWords As Boolean)
        Dim count As Integer
        Dim findOptions As RichTextBoxFinds
        Dim position As Integer = 0
        count = 0
        ' NoHighlight stops Find from selecting each match; the loop sets the selection itself
        ' before replacing.
        findOptions = RichTextBoxFinds.NoHighlight
        If chkMatchCase.Checked Then
            findOptions = findOptions Or RichTextBoxFinds.MatchCase
        End If
        If chkFindWholeWords.Checked Then
            findOptions = findOptions Or RichTextBoxFinds.WholeWord
        End If
        ' The selection is hidden while replacements are made and shown again once the loop ends.
        rtbEdit.HideSelection = True
        Do While position <> -1
            position = rtbEdit.Find(txtFind.Text, position, findOptions)
            If position <= -1 Then
                Exit Do
            End If
            rtbEdit.SelectionStart = position
            rtbEdit.SelectionLength = txtFind.Text.Length
            rtbEdit.SelectedText = txtReplace.Text
            ' Searching resumes after the inserted text, so a replacement that contains the search
            ' string is not matched again; e.g. replacing "a" with "aa" at 0 resumes at 2.
            position += txtReplace.Text.Length
            count += 1
        Loop
        rtbEdit.HideSelection = False
        ' Tells the user how many replacements were made, using the singular wording when exactly
        ' one was made.
        If count = 0 Then
            MsgBox("Spot has finished searching the document. The search string was not found.", MsgBoxStyle.Information)
        Else
            Dim suffix As String = " replacements."
            If count = 1 Then
                suffix = " replacement."
            End If
            MsgBox("Spot has finished searching the document and has made " & CStr(count) & suffix, MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub btnReplace_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReplace.Click
        ' Acts only when text is selected, normally the match left selected by the last find.
        If rtbEdit.SelectionLength > 0 Then
            ' Computed before the selection is overwritten, so it points just past the inserted
            ' text; a selection at 10 replaced by "cat" gives 13.
            LastFoundLocation = rtbEdit.SelectionStart + txtReplace.Text.Length
            rtbEdit.SelectedText = txtReplace.Text
            FindNext()
        End If
    End Sub

    Private Sub InteropNotes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Escape acts only while Panel1 of SplitContainer1 is expanded.
        If e.KeyCode = Keys.Escape AndAlso Not SplitContainer1.Panel1Collapsed Then
            OpenCloseFindPanel()
        End If
    End Sub

    Private Sub mnuTimecodeFormat_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTimecodeFormat.Click
        RaiseEvent TimecodeFormatClicked()
    End Sub

    Public Sub InsertTimecode(ByVal timeCode As String)
        ' Replaces the current selection, or inserts at the caret when nothing is selected.
        rtbEdit.SelectedText = timeCode
    End Sub

    Private Sub SpellCheck_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSpellCheck.Click
        InternalSpellCheck()
    End Sub

    ''' <summary>
    ''' Tests for Word by starting an instance and quitting it straight away; any failure, such as
    ''' COM being unable to create the object, returns False.
    ''' </summary>
    Public Function IsWordInstalled() As Boolean
        Dim wordApp As Word.Application
        Try
            wordApp = New Word.Application()
            ' The cast to _Application is needed because Word.Application has both a Quit method
            ' and a Quit event, which VB cannot tell apart.
            CType(wordApp, Word._Application).Quit()
            wordApp = Nothing
            IsWordInstalled = True
        Catch ex As Exception
            IsWordInstalled = False
        End Try
    End Function

    ''' <summary>
    ''' Runs Word's interactive spelling check over the whole rtbEdit text and writes the corrected
    ''' text back into the editor.
    ''' </summary>
    Private Sub InternalSpellCheck()
        Dim trimChars() As Char
        Dim doc As Word.Document
        Dim saveChanges As Object = False
        If Not IsWordInstalled() Then
            MsgBox("Microsost Word does not appear to be installed on this machine. Cannot run spell check.", MsgBoxStyle.Information)
            Exit Sub
        End If
        Dim wordRange As Word.Range
        Dim wordApp As Word.Application
        RaiseEvent InternalSpellCheckStarted()
        wordApp = New Word.Application()
        ' Word is shown maximized and activated because CheckSpelling opens Word's own spelling
        ' dialog, which the user must work through.
        wordApp.Visible = True
        wordApp.WindowState = Word.WdWindowState.wdWindowStateMaximize
        wordApp.Activate()
        doc = wordApp.Documents.Add()
        wordRange = doc.Range()
        wordRange.Text = rtbEdit.Text
        ' Sets the proofing language from m_LanguageID, so the dictionary used follows that field
        ' rather than the document default.
        wordRange.LanguageID = CType(m_LanguageID, Word.WdLanguageID)
        doc.Activate()
        doc.CheckSpelling()
        trimChars = New Char() {ControlChars.Cr, ControlChars.Lf}
        ' Leading and trailing CR and LF characters are stripped, which removes the final
        ' paragraph mark Word keeps at the end of every document.
        rtbEdit.Text = doc.Range().Text.Trim(trimChars)
        ' saveChanges is False, so Word closes the scratch document without prompting to save it.
        CType(wordApp, Word._Application).Quit(saveChanges)
        wordApp = Nothing
        RaiseEvent InternalSpellCheckEnded()
    End Sub

    ''' <summary>
    ''' Same interactive Word check as InternalSpellCheck, but for the given text and language ID,
    ''' returning the corrected text split into lines instead of changing the editor.
    ''' </summary>
    Public Function SpellCheck(ByVal text As String, ByVal langId As Integer) As String()
        Dim trimChars() As Char
        Dim doc As Word.Document
        Dim saveChanges As Object
        Dim wordRange As Word.Range
        Dim lines() As String
        Dim resultText As String
        Dim wordApp As Word.Application
        Try
            saveChanges = False
            resultText = ""
            RaiseEvent SpellCheckStarted()
            wordApp = New Word.Application()
            wordApp.Visible = True
            wordApp.WindowState = Word.WdWindowState.wdWindowStateMaximize
            wordApp.Activate()
            doc = wordApp.Documents.Add()
            wordRange = doc.Range()
            wordRange.Text = text
            wordRange.LanguageID = CType(langId, Word.WdLanguageID)
            doc.Activate()
            doc.CheckSpelling()
            trimChars = New Char() {ControlChars.Cr, ControlChars.Lf}
            resultText = doc.Range().Text.Trim(trimChars)
            ' Only pairs of CRs become line breaks before the split; e.g. "a" CR CR "b" becomes
            ' {"a", "b"}, while a single CR stays inside its line.
            resultText = resultText.Replace(vbCr & vbCr, vbCrLf)
            lines = resultText.Split(New String() {vbCrLf}, StringSplitOptions.None)
            CType(wordApp, Word._Application).Quit(saveChanges)
            wordApp = Nothing
            RaiseEvent SpellCheckEnded()
            SpellCheck = lines
        Catch ex As Exception
            ' On any error Word is shut down if it was started and the inner exception, when
            ' present, is shown; the function then returns Nothing and SpellCheckEnded is not
            ' raised.
            If wordApp IsNot Nothing Then CType(wordApp, Word._Application).Quit(saveChanges)
            MsgBox("Interop: " & If(ex.InnerException IsNot Nothing, ex.InnerException.ToString(), ex.ToString()), MsgBoxStyle.OkOnly)
        End Try
    End Function

    ''' <summary>
    ''' Linear search comparing each element with item using "=", returning False for an empty
    ''' array.
    ''' </summary>
    Private Function IsInArray(ByVal item As String, ByVal theArray As Array) As Boolean
        For i As Integer = 0 To theArray.Length - 1
            If theArray(i) = item Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Runs on the BackgroundWorker thread; the text to check arrives as e.Argument and the error
    ''' count becomes e.Result.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim worker As BackgroundWorker = CType(sender, BackgroundWorker)
        e.Result = GetSpellingErrors(worker, e)
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
    End Sub

    ''' <summary>
    ''' Checks the given text in a hidden Word document without user interaction, fills spellError
    ''' with one entry per error and returns the number of errors.
    ''' </summary>
    Private Function GetSpellingErrors(worker As BackgroundWorker, e As DoWorkEventArgs) As Integer
        Dim wordApp = New Microsoft.Office.Interop.Word.Application()
        wordApp.Visible = False
        Dim doc = wordApp.Documents.Add()
        doc.Words.First.InsertBefore(e.Argument.ToString)
        doc.Activate()
        ' The language is set on the whole document content before SpellingErrors is read, so
        ' errors are judged in SpellCheckLanguage.
        doc.Content.LanguageID = SpellCheckLanguage
        Dim spellingErrors = doc.SpellingErrors
        Dim errorNum = doc.SpellingErrors.Count
        If errorNum <> 0 Then
            Dim counter = 0
            Dim wdCount = 0
            ' spellError is resized to exactly the error count, so counter indexes it from 0 to
            ' count minus 1.
            ReDim spellError(doc.SpellingErrors.Count - 1)
            ' From here any failed statement in the loop is skipped and the next one runs, so one
            ' bad error entry leaves that entry partly filled instead of stopping the scan.
            On Error Resume Next
            For Each wdError As Microsoft.Office.Interop.Word.Range In spellingErrors
                spellError(counter).errorText = wdError.Text
                spellError(counter).errorStart = wdError.Start
                spellError(counter).errorEnd = wdError.End
                Dim spellingSuggestions = wordApp.GetSpellingSuggestions(wdError.Text)
                ReDim spellError(counter).errorSuggestions(spellingSuggestions.Count - 1)
                ' The error type comes from Word's suggestion list for the word, not from the
                ' error range.
                spellError(counter).errorType = spellingSuggestions.SpellingErrorType
                wdCount = 0
                For Each suggestion In spellingSuggestions
                    spellError(counter).errorSuggestions(wdCount) = suggestion.Name
                    wdCount += 1
                Next
                counter += 1
            Next
        End If
        ' Word is quit without saving, whether or not any errors were found.
        CType(wordApp, Microsoft.Office.Interop.Word._Application).Quit(False)
        Return errorNum
    End Function

    ''' <summary>
    ''' Returns the text between the caret and the nearest space to its left; e.g. with "hello wor"
    ''' and the caret at 9 it returns "wor". Only a space counts as a break, not a tab or a line
    ''' end.
    ''' </summary>
    Public Function GetLastWord() As String
        Dim origIndex As Integer
        origIndex = rtbEdit.SelectionStart
        While origIndex > 0 AndAlso rtbEdit.Text(origIndex - 1) <> " "
            origIndex -= 1
        End While
        GetLastWord = rtbEdit.Text.Substring(origIndex, rtbEdit.SelectionStart - origIndex)
    End Function

    ''' <summary>
    ''' Converts a frame count to milliseconds using the per-frame duration for m_projectFrameRate,
    ''' formatted with at least three digits; e.g. 12 frames at 25 fps gives 480, and 1 frame gives
    ''' "040".
    ''' </summary>
    Public Function FramesToMilliseconds(ByVal frames As Integer) As String
        Select Case m_projectFrameRate
            ' The cases compare Single values, so only these exact rates match; any other rate
            ' uses 40 ms per frame, which is 25 fps.
            Case 23.976F
                Return Format(frames * 41.708, "000")
            Case 24.0F
                Return Format(frames * 41.666, "000")
            Case 25.0F
                Return Format(frames * 40, "000")
            Case 30.0F
                Return Format(frames * 33.333, "000")
            Case 59.94F
                Return Format(frames * 16.683, "000")
            Case 60.0F
                Return Format(frames * 16.666, "000")
            Case Else '25 is default
                Return Format(frames * 40, "000")
        End Select
    End Function

    ''' <summary>
    ''' Rebuilds a cue as "HH:MM:SS:FF" from characters 0-1, 3-4 and 6-7 and the last two
    ''' characters; e.g. "01:02:03:12" comes back unchanged. Nothing or strings shorter than 8 give
    ''' "".
    ''' </summary>
    Public Function FormatCues(ByVal szTime As String) As String

        If szTime Is Nothing Then
            Return ""
        Else
            If szTime.Length < 8 Then
                Return ""
            End If

            FormatCues = szTime.Substring(0, 2) & ":" & szTime.Substring(3, 2) & ":" & szTime.Substring(6, 2) & ":" & szTime.Substring(szTime.Length - 2, 2)
        End If
    End Function

    Public Function SMPTECuesToSRTCues(ByVal cue As String) As String
        'Converts 00:00:00:00 to 00:00:00,000

        'First check to see if the source is already in SRT format
        'if so then just return it, otherwise we get double comma
        'format.
        If cue.Length = 12 AndAlso cue.Substring(8, 1) = "," Then
            ' A 12-character cue with a comma at index 8 and numeric last three characters is
            ' taken as already being an SRT cue and returned unchanged.
            If IsNumeric(cue.Substring(cue.Length - 3, 3)) Then
                Return cue
            End If
        End If

        Dim msFrame As Integer
        cue = FormatCues(cue)
        ' Input that FormatCues rejects becomes a zero cue.
        If cue = "" Then
            Return "00:00:00,000"
        End If
        ' The last two characters are the frame number; e.g. "01:02:03:12" at 25 fps becomes
        ' "01:02:03,480".
        msFrame = CType(cue.Substring(cue.Length - 2, 2), Integer)
        Return cue.Substring(0, 8) & "," & FramesToMilliseconds(msFrame)
    End Function

    Private Sub mnuInsertTimecode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuInsertTimecode.Click
        RaiseEvent TimecodeInsertRequest()
    End Sub

    Private Sub btnSaveFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveFile.Click
    End Sub

    Private Sub HiraganaToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HiraganaToolStripMenuItem.Click
        ' Each of these menu items sets the IME conversion mode used while typing in rtbEdit.
        rtbEdit.ImeMode = ImeMode.Hiragana
    End Sub

    Private Sub FullwidthKatakanaToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FullwidthKatakanaToolStripMenuItem.Click
        rtbEdit.ImeMode = ImeMode.Katakana
    End Sub

    Private Sub FullwidthAlphanumericToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FullwidthAlphanumericToolStripMenuItem.Click
        rtbEdit.ImeMode = ImeMode.AlphaFull
    End Sub

    Private Sub HalfwidthKatakanaToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HalfwidthKatakanaToolStripMenuItem.Click
        rtbEdit.ImeMode = ImeMode.KatakanaHalf
    End Sub

    Private Sub HalfwidthAlphanumericToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HalfwidthAlphanumericToolStripMenuItem.Click
        rtbEdit.ImeMode = ImeMode.Alpha
    End Sub

    Private Sub ToolStripMenuItem4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        rtbEdit.ImeMode = ImeMode.On
    End Sub

    Private Sub ToolStripMenuItem5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click
        rtbEdit.ImeMode = ImeMode.Off
    End Sub

    ''' <summary>
    ''' Wraps m_enableKeycodeToUnicode for use from outside the control.
    ''' </summary>
    Public Property EnableKeyCodetoUnicode() As Boolean
        Get
            Return m_enableKeycodeToUnicode
        End Get
        Set(ByVal value As Boolean)
            m_enableKeycodeToUnicode = value
        End Set
    End Property

    ''' <summary>
    ''' Translation modes for the Win32 MapVirtualKey function; KeyCodeToUnicode uses the
    ''' virtual-key to scan-code mode.
    ''' </summary>
    Public Enum MapType As UInteger
        MAPVK_VK_TO_VSC = &H0
        MAPVK_VSC_TO_VK = &H1
        MAPVK_VK_TO_CHAR = &H2
        MAPVK_VSC_TO_VK_EX = &H3
    End Enum

    ''' <summary>
    ''' Translates a key into the characters the current keyboard layout would produce for it,
    ''' taking into account the modifier and dead-key state returned by GetKeyboardState.
    ''' </summary>
    Public Function KeyCodeToUnicode(ByVal key As System.Windows.Forms.Keys) As String
        Dim keyboardState(255) As Byte

        Dim keyboardStateStatus = GetKeyboardState(keyboardState)
        ' If the keyboard state cannot be read, "" is returned and no translation is tried.
        If Not keyboardStateStatus Then
            Return ""
        End If

        Dim virtualKeyCode = CUInt(key)

        Dim scanCode = MapVirtualKey(virtualKeyCode, MapType.MAPVK_VK_TO_VSC)
        ' Passing 0 asks for the layout of the calling thread, so the result follows the input
        ' language active in this UI thread.
        Dim inputLocaleIdentifier = GetKeyboardLayout(0)

        Dim result As New StringBuilder
        ' Up to 5 characters are written into result; when the key produces no character it stays
        ' empty and "" is returned.
        ToUnicodeEx(virtualKeyCode, scanCode, keyboardState, result, 5, 0, inputLocaleIdentifier)

        Return result.ToString()
    End Function

    Public Class EncodingType
        ''' <summary> 
        ''' Given file name returns the encoding
        ''' </summary> 
        ''' <param name="FILE_NAME">File Path</param> 
        Public Shared Function [GetType](ByVal FILE_NAME As String) As Encoding
            ' Opens the file read-only and closes it after detection, also when detection throws.
            Using fs As New FileStream(FILE_NAME, FileMode.Open, FileAccess.Read)
                Return [GetType](fs)
            End Using
        End Function

        ''' <summary> 
        ''' Determine the text encoding type based on the binary data read from the FileStream object 
        ''' </summary> 
        ''' <param name="fs">FileStream object</param> 
        Public Shared Function [GetType](ByVal fs As FileStream) As Encoding
            ' Byte-order marks compared against the start of the data; only the first two bytes of
            ' the two UTF-16 marks are tested.
            Dim UNICODE_CODE As Byte() = New Byte(2) {&HFF, &HFE, &H41}
            Dim BIG_ENDIAN_UNICODE_CODE As Byte() = New Byte(2) {&HFE, &HFF, &H0}
            Dim UTF8_BOM As Byte() = New Byte(2) {&HEF, &HBB, &HBF}

            Dim result As Encoding = Encoding.Default
            Dim reader As BinaryReader = New BinaryReader(fs, Encoding.Default)
            Dim byteCount As Integer
            ' The whole stream length is read when it fits in an Integer; if it doesn't, TryParse
            ' leaves byteCount at 0.
            Int32.TryParse(fs.Length.ToString, byteCount)
            Dim bytes As Byte() = reader.ReadBytes(byteCount)
            ' UTF-8 is tested first, so any data that forms valid UTF-8 sequences, including plain
            ' ASCII, is reported as UTF-8; only other data goes on to the UTF-16 mark checks, and
            ' data matching none of them keeps Encoding.Default.
            If IsUTF8Bytes(bytes) OrElse (bytes(0) = UTF8_BOM(0) AndAlso bytes(1) = UTF8_BOM(1) AndAlso bytes(2) = UTF8_BOM(2)) Then
                result = Encoding.UTF8
            ElseIf bytes.Length > 1 AndAlso bytes(0) = BIG_ENDIAN_UNICODE_CODE(0) AndAlso bytes(1) = BIG_ENDIAN_UNICODE_CODE(1) Then
                result = Encoding.BigEndianUnicode
            ElseIf bytes.Length > 1 AndAlso bytes(0) = UNICODE_CODE(0) AndAlso bytes(1) = UNICODE_CODE(1) Then
                result = Encoding.Unicode
            End If
            ' Closing the BinaryReader also closes fs, so the stream cannot be read again after
            ' detection.
            reader.Close()
            Return result
        End Function

        ''' <summary>
        ''' Checks that data forms complete UTF-8 sequences, with charByteCounter holding how many
        ''' bytes of the current character are still expected, counting the byte being read.
        ''' </summary>
        Private Shared Function IsUTF8Bytes(ByVal data As Byte()) As Boolean
            Dim charByteCounter As Integer = 1
            'The count variable is to count how many unit with 10 you need to move to the left.
            Dim curByte As Byte
            For i As Integer = 0 To data.Length - 1
                curByte = data(i)
                If charByteCounter = 1 Then
                    If curByte >= &H80 Then
                        'Judge which byte of UTF-8 count needs to be
                        While charByteCounter < 8 AndAlso ((curByte << charByteCounter) And &H80) <> 0
                            charByteCounter += 1
                        End While
                        'No UTF-8 character string starts with 10.
                        If charByteCounter = 1 OrElse charByteCounter > 6 Then
                            Return False
                        End If
                    End If
                Else
                    'Rule of UTF-8 format.
                    If (curByte And &HC0) <> &H80 Then
                        Return False
                    End If
                    charByteCounter -= 1
                End If
            Next
            ' Data that ends in the middle of a multi-byte sequence throws instead of returning
            ' False, so callers of GetType see this exception.
            If charByteCounter > 1 Then
                Throw New Exception("Error byte format")
            End If
            Return True
        End Function
    End Class
End Class

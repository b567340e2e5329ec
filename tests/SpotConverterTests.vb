Imports System.IO
Imports System.Text
Imports Xunit
Imports spotcvt

''' <summary>Writes Spot subtitle files with FilePut, in the records that clsSpotFile reads.</summary>
Friend Module SpotFiles
    ' The layout of clsSpotFile's private SPOTFILEHEADER.
    Public Structure Header
        ''' <summary>
        ''' This is written as the structure's own byte length plus headerLengthError, so a reader
        ''' that checks it can reject a file whose value is off.
        ''' </summary>
        Public HeaderLen As Integer
        Public VersionNumber As Integer
        Public FileCharSet As Integer
        Public FileLanguage As Integer
        Public FrameRate As Integer
        Public DropFrame As Boolean
        Public TotalSubtitles As Integer
        Public LastEditedTitle As Integer
        ''' <summary>
        ''' VBFixedString makes FilePut always write 128 characters here, padding the empty string,
        ''' so Len and the written header agree.
        ''' </summary>
        <VBFixedString(128)> Public Reserved As String
    End Structure

    Public Class Subtitle
        Public InCue, OutCue, Text As String
        Public Align, Italics, Outline, Row As Integer
        Public Colour As Double
    End Class

    ''' <summary>
    ''' Italics and colour default to 0, as for a plain uncoloured cue.
    ''' </summary>
    Public Function Cue(ByVal inCue As String, ByVal outCue As String, ByVal text As String, ByVal align As Integer, ByVal outline As Integer, ByVal row As Integer,
                        Optional ByVal italics As Integer = 0, Optional ByVal colour As Double = 0) As Subtitle
        Return New Subtitle With {.InCue = inCue, .OutCue = outCue, .Text = text, .Align = align, .Outline = outline, .Row = row, .Italics = italics, .Colour = colour}
    End Function

    Public Sub Write(ByVal fileName As String, ByVal charSet As Integer, ByVal subtitles() As Subtitle,
                     Optional ByVal version As Integer = 7, Optional ByVal headerLengthError As Integer = 0)
        ' The file is deleted first because Binary mode does not truncate an existing file, so a
        ' shorter rewrite would keep stale bytes past its end.
        File.Delete(fileName)
        Dim n As Integer = FreeFile()
        FileOpen(n, fileName, OpenMode.Binary)
        Dim h As New Header With {.VersionNumber = version, .FileCharSet = charSet, .FrameRate = 25, .TotalSubtitles = subtitles.Length, .Reserved = ""}
        ' Len gives the number of bytes FilePut writes for the header; the broken-file test passes
        ' 4.
        h.HeaderLen = Len(h) + headerLengthError
        FilePut(n, h)
        For Each s In subtitles
            ' The extension picks the record form. A .sptx file carries the UTF-16 text and an
            ' empty comment inside the record, while other files write a record holding only the
            ' length, followed by the text's bytes.
            If fileName.EndsWith(".sptx") Then
                Dim bytes = Encoding.Unicode.GetBytes(s.Text)
                Dim record As New clsSpotFile.SPOTXSUBTITLE With {.InCue = s.InCue, .OutCue = s.OutCue, .Align = s.Align, .Italics = s.Italics, .Outline = s.Outline,
                    .Row = s.Row, .SubtitleLen = bytes.Length, .SubtitleBytes = bytes, .CommentsLen = 0, .CommentBytes = New Byte() {}, .Color = s.Colour}
                FilePut(n, record)
            Else
                ' The character set picks the code page: 161 gives 1253, 177 gives 1255, and
                ' anything else gives 1252.
                Dim codePage = If(charSet = 161, 1253, If(charSet = 177, 1255, 1252))
                Dim bytes = Encoding.GetEncoding(codePage).GetBytes(s.Text)
                Dim record As New clsSpotFile.SPOTSUBTITLE With {.InCue = s.InCue, .OutCue = s.OutCue, .Align = s.Align, .Italics = s.Italics, .Outline = s.Outline,
                    .Row = s.Row, .SubtitleLen = bytes.Length, .CommentsLen = 0}
                FilePut(n, record)
                ' Each FilePut writes one byte, exactly SubtitleLen of them, so the next record
                ' starts straight after the text.
                For Each b In bytes
                    FilePut(n, b)
                Next
            End If
        Next
        FileClose(n)
    End Sub
End Module

''' <summary>
''' Each test writes a Spot file with SpotFiles and converts it. Constructing clsSpotFile does the
''' conversion and writes to whatever internalSubtitleFilename names at that moment.
''' </summary>
Public Class SpotConverterTests
    Private ReadOnly folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "spot-tests")).FullName

    ''' <summary>
    ''' The four cues cover three alignments, outline codes 128, 130 and 132, rows 0, 3 and 12, an
    ''' italic cue, a word in angle brackets, and a last cue whose out cue is blank.
    ''' </summary>
    Private Shared ReadOnly western As Subtitle() = {
        Cue("00000100", "00000212", "Hello" & vbCrLf & "world", 1, 128, 0),
        Cue("00000300", "00000400", "Line one" & vbCrLf & "Line two", 0, 130, 3, italics:=1),
        Cue("00000500", "00000600", "Mixed <word> here", 2, 132, 12),
        Cue("00000700", Space(8), "No out cue", 1, 128, 0)}

    Private Function Convert(ByVal name As String, ByVal charSet As Integer, ByVal subtitles() As Subtitle, Optional ByVal version As Integer = 7) As clsSpotFile
        Dim spt = Path.Combine(folder, name)
        SpotFiles.Write(spt, charSet, subtitles, version)
        ' The output name is set before the constructor, which reads it, and the stale file is
        ' deleted so later assertions see only the new output.
        internalSubtitleFilename = Path.ChangeExtension(spt, ".ass")
        File.Delete(internalSubtitleFilename)
        Return New clsSpotFile(spt)
    End Function

    Private Function Dialogues(ByVal assFile As String) As String()
        Return File.ReadAllLines(assFile).Where(Function(l) l.StartsWith("Dialogue:")).ToArray()
    End Function

    <Fact>
    Public Sub AWesternFileBecomesAssWithItsTimesRowsAlignmentsAndStyles()
        Convert("western.spt", 0, western)
        Dim lines = File.ReadAllLines(Path.Combine(folder, "western.ass"))
        Assert.Contains("PlayResX: 720", lines)
        Assert.Contains("Style:StyleDefault,Arial,32,&H00FFFFFF,&H00000000,&H0000000,&H0000000,0,0,0,0,100,100,0,0,1,2,0,2,72,72,58,0", lines)
        Assert.Contains("Style:StyleGhostBoxed,Arial,32,&H00FFFFFF,&H00000000,&H80000000,&H0000000,0,0,0,0,100,100,0,0,3,2,0,2,72,72,58,0", lines)
        ' Frame 12 at 25 fps ends at 2.48 s. Outline codes 128, 130 and 132 choose StyleDefault,
        ' StyleBoxed and StyleStripe, with Stripe adding \xbord360. Rows 0, 3 and 12 give margins
        ' 58, 196 and 518, and alignment 0 adds \an1 while 2 adds \an3. The cue with a blank out
        ' cue gives no line.
        Assert.Equal({"Dialogue: 0,0:00:01.00,0:00:02.48,StyleDefault,,0,0,58,,Hello\Nworld",
                      "Dialogue: 0,0:00:03.00,0:00:04.00,StyleBoxed,,0,0,196,,{\an1}{\i1}Line one{\i0}\N{\i1}Line two{\i0}",
                      "Dialogue: 0,0:00:05.00,0:00:06.00,StyleStripe,,0,0,518,,{\an3}{\xbord360}Mixed {\i1} word {\i0} here"},
                     Dialogues(Path.Combine(folder, "western.ass")))
        ' The .ass file starts with the UTF-8 byte-order mark.
        Assert.Equal(New Byte() {&HEF, &HBB, &HBF}, File.ReadAllBytes(Path.Combine(folder, "western.ass")).Take(3))
        ' A file with no subtitles still converts, to a file without Dialogue lines.
        Convert("empty.spt", 0, New Subtitle() {})
        Assert.Empty(Dialogues(Path.Combine(folder, "empty.ass")))
    End Sub

    <Fact>
    Public Sub GreekAndHebrewTextIsDecodedFromItsCodePage()
        Convert("greek.spt", 161, {Cue("00000100", "00000200", "Καλημέρα κόσμε", 1, 131, 0)})
        Assert.Equal({"Dialogue: 0,0:00:01.00,0:00:02.00,StyleGhostBoxed,,0,0,58,,Καλημέρα κόσμε"}, Dialogues(Path.Combine(folder, "greek.ass")))
        ' The last style field differs by character set: 0 for the Greek file, and 178 for every
        ' style of the Hebrew one.
        Assert.EndsWith(",0", File.ReadAllLines(Path.Combine(folder, "greek.ass")).First(Function(l) l.StartsWith("Style:")))
        Convert("hebrew.spt", 177, {Cue("00000100", "00000200", "שלום עולם", 1, 133, 0)})
        Dim hebrew = File.ReadAllLines(Path.Combine(folder, "hebrew.ass"))
        Assert.Contains("Dialogue: 0,0:00:01.00,0:00:02.00,StyleGhostStripe,,0,0,58,,{\xbord360}שלום עולם", hebrew)
        Assert.All(hebrew.Where(Function(l) l.StartsWith("Style:")), Sub(l) Assert.EndsWith(",178", l))
    End Sub

    <Fact>
    Public Sub AColouredUnicodeFileGetsAColourTagForEachLine()
        ' Each line of a coloured cue gets its own \c tag, and the italic cue's tags wrap the
        ' angle-bracket word's tags inside them. Row 1 gives margin 104.
        Convert("colour.sptx", 0, {Cue("00000100", "00000200", "Red line" & vbCrLf & "Green line", 1, 128, 0, colour:=12000000000.0),
                                    Cue("00000300", "00000400", "Ωmega <plain>", 0, 128, 1, italics:=1)})
        Assert.Equal({"Dialogue: 0,0:00:01.00,0:00:02.00,StyleDefault,,0,0,58,,{\c&H0000FF&}Red line\N{\c&H008000&}Green line",
                      "Dialogue: 0,0:00:03.00,0:00:04.00,StyleDefault,,0,0,104,,{\an1}{\i1}Ωmega {\i1} plain {\i0}{\i0}"},
                     Dialogues(Path.Combine(folder, "colour.ass")))
    End Sub

    <Fact>
    Public Sub AFileThatIsNotValidGivesTheCodesMessageAndNoOutput()
        Dim spt = Path.Combine(folder, "broken.spt")
        SpotFiles.Write(spt, 0, western, headerLengthError:=4)
        internalSubtitleFilename = Path.Combine(folder, "broken.ass")
        ' Answer is armed before the constructor because the error message box is modal, and the
        ' rejected file leaves no output.
        Dim seen = Dialogs.Answer()
        Dim converted As New clsSpotFile(spt)
        Assert.False(File.Exists(internalSubtitleFilename))
        Dim unicode = Dialogs.Answer()
        ' A .sptx file with version 6 is refused with the Unicode message.
        Convert("old.sptx", 0, western, version:=6)
        Assert.False(File.Exists(Path.Combine(folder, "old.ass")))
        ' A file that ends inside its records.
        Dim truncated = Dialogs.Answer()
        SpotFiles.Write(spt, 0, western)
        ' Keeping the first 200 bytes cuts the file inside its records.
        File.WriteAllBytes(spt, File.ReadAllBytes(spt).Take(200).ToArray())
        internalSubtitleFilename = Path.Combine(folder, "broken.ass")
        converted = New clsSpotFile(spt)
        Assert.False(File.Exists(internalSubtitleFilename))
        Assert.Equal({"This is not a valid Spot file", "This is not a valid Spot Unicode file", "This is not a valid Spot file"}, seen.Concat(unicode).Concat(truncated))
    End Sub

    <Fact>
    Public Sub ConvertToSRTWritesNumberedCuesWithAClosedTagBlock()
        Dim spot = Convert("western.spt", 0, western)
        ' ConvertToSRT also writes to internalSubtitleFilename, so it is pointed at the .srt
        ' first.
        internalSubtitleFilename = Path.Combine(folder, "western.srt")
        spot.ConvertToSRT()
        ' Every cue opens with an alignment tag and this closed block, and alignments 1, 0 and 2
        ' map to \an2, \an1 and \an9 here. Plain line breaks become real lines, while the italic
        ' cue keeps \N. The cue with a blank out cue is not written.
        Const tags As String = " \q2 \fnArial \fs32 \1a&H0 \fscx100 \fscy100 \fsp0 \bord2 \3a&H0 \shad0 }"
        Assert.Equal({"1", "00:00:01,000 --> 00:00:02,480", "{\an2" & tags & "Hello", "world", "",
                      "2", "00:00:03,000 --> 00:00:04,000", "{\an1" & tags & "{\i1}Line one{\i0}\N{\i1}Line two{\i0}", "",
                      "3", "00:00:05,000 --> 00:00:06,000", "{\an9" & tags & "Mixed {\i1} word {\i0} here", ""},
                     File.ReadAllLines(internalSubtitleFilename, Encoding.UTF8))
    End Sub

    <Fact>
    Public Sub TheMainWindowConvertsWritesAndShowsTheSubtitles()
        Dim spt = Path.Combine(folder, "window.spt")
        SpotFiles.Write(spt, 0, western)
        File.Delete(Path.ChangeExtension(spt, ".ass"))
        File.Delete(Path.ChangeExtension(spt, ".srt"))
        Dim main As New Form1()
        main.Show()
        Application.DoEvents()
        ' File type 1 is chosen in the Open dialog, and opening writes the .ass file beside the
        ' source.
        Dialogs.Answer(Dialogs.ChooseFile(spt, 1, "Open"))
        Host.Click(main.btnOpen)
        Assert.True(File.Exists(Path.ChangeExtension(spt, ".ass")))
        Host.Click(main.btnWriteSRT)
        Assert.True(File.Exists(Path.ChangeExtension(spt, ".srt")))
        Dim rows As New List(Of String)
        ' The quick view is modal, so its rows are read from inside the timer's handler before OK
        ' closes it. The cue with a blank out cue does appear here, with an empty out time, and
        ' line breaks show as ¶.
        Dialogs.Answer(Sub(view)
                           For Each item As ListViewItem In CType(view, frmQuickView).SubtitleListView.Items
                               rows.Add(String.Join("|", item.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text)))
                           Next
                           Dialogs.Press(view, "OK")
                       End Sub)
        Host.Click(main.btnView)
        Assert.Equal({"1|00:00:01:00|00:00:02:12|Hello¶world|Centre|10|None|0",
                      "2|00:00:03:00|00:00:04:00|{\i1}Line one{\i0}\N{\i1}Line two{\i0}|Left|8|Boxed outline|0",
                      "3|00:00:05:00|00:00:06:00|Mixed {\i1} word {\i0} here|Right|1|Stripe outline|0",
                      "4|00:00:07:00||No out cue|Centre|11|None|0"}, rows)
        main.Dispose()
    End Sub

    <Fact>
    Public Sub TheAudioPlayerOpensSelectsAStreamPlaysAndPauses()
        Dim media = Path.Combine(folder, "av.mkv")
        ' ffmpeg makes a one-second 64x48 video with a sine tone as PCM audio; -nostdin keeps it
        ' from reading the console, and -y overwrites an earlier file.
        Using ffmpeg = Process.Start("ffmpeg", "-nostdin -v error -y -f lavfi -i testsrc=d=1:s=64x48 -f lavfi -i sine=d=1 -c:v mpeg4 -c:a pcm_s16le " & media)
            ffmpeg.WaitForExit()
        End Using
        Dim player As New clsAudioPlayer(media)
        Assert.False(player.failed)
        ' The file has one audio stream, so index 0 is accepted and 1 is refused.
        Assert.True(player.SetAudioStream(0))
        Assert.False(player.SetAudioStream(1))
        Assert.True(player.Play())
        Assert.True(player.Playing)
        Assert.True(player.Pause())
        Assert.False(player.Playing)
        ' A text file, a missing file and a video with no audio stream each leave failed set.
        File.WriteAllText(Path.Combine(folder, "text.mkv"), "not media")
        Assert.True(New clsAudioPlayer(Path.Combine(folder, "text.mkv")).failed)
        Assert.True(New clsAudioPlayer(Path.Combine(folder, "missing.mkv")).failed)
        Dim silent = Path.Combine(folder, "video-only.mkv")
        Using ffmpeg = Process.Start("ffmpeg", "-nostdin -v error -y -f lavfi -i testsrc=d=1:s=64x48 -c:v mpeg4 " & silent)
            ffmpeg.WaitForExit()
        End Using
        Assert.True(New clsAudioPlayer(silent).failed)
    End Sub
End Class

' Reads a Spot subtitle file into a list of clsSubtitleTemplate entries. It handles both the
' byte-text kind and the .sptx UTF-16 kind, and can then write the entries out as an ASS script or
' a SubRip file, or show them in a quick-view list. The constructor opens the file and, if the
' read succeeds, writes the ASS script at once; ConvertToSRT and ShowSubtitles can be called
' afterwards on the same list. Both readers fill the shared fields the same way: the header's
' character set sets isRTL, and its frame rate sets OneFrame, the frame length in milliseconds
' that the cue conversions use. Italic markers and per-line colour codes become ASS tags or
' control characters 1 to 7 while reading, and ConvertToAss turns those control characters into
' colour tags.
Option Explicit On
Imports System.IO
Imports System.Text
Imports System.Collections.Generic
Public Class clsSpotFile
    Public Structure TCDFILE
        <VBFixedString(11)> Public TC As String
        Public SC As Boolean
        Public SCGraphData As Integer
        Public Offset As Integer
        Public OffsetMarker As Boolean
        Public PositionFlag As Boolean
        Public AudioLeft As Short
        Public AudioRight As Short
    End Structure
    ''' <summary>
    ''' Fixed-layout record read whole by FileGet for each subtitle in a plain Spot file;
    ''' SubtitleLen and CommentsLen give how many text bytes, and then how many comment bytes,
    ''' follow it in the file.
    ''' </summary>
    Public Structure SPOTSUBTITLE
        ''' <summary>
        ''' VBFixedString keeps each cue at exactly eight characters so the record has the same size
        ''' on every read; the readers trim the cue afterwards.
        ''' </summary>
        <VBFixedString(8)> Public InCue As String
        <VBFixedString(8)> Public OutCue As String
        Public Align As Integer
        Public Italics As Integer
        Public Outline As Integer
        Public Row As Integer
        Public XOffset As Integer
        Public SubtitleLen As Integer
        Public CommentsLen As Integer
        Public Colour As Double
    End Structure
    ''' <summary>
    ''' Record for .sptx files; the text arrives as a byte array of UTF-16 little-endian text, and
    ''' Color is a number whose eleven padded digits hold one colour code per line.
    ''' </summary>
    Public Structure SPOTXSUBTITLE
        <VBFixedString(8)> Public InCue As String
        <VBFixedString(8)> Public OutCue As String
        Public Align As Integer
        Public Italics As Integer
        Public Outline As Integer
        Public Row As Integer
        Public XOffset As Integer
        Public SubtitleLen As Integer
        Public SubtitleBytes() As Byte
        Public CommentsLen As Integer
        Public CommentBytes() As Byte
        Public Color As Double
    End Structure
    Private Structure SPOTFILEHEADER
        ''' <summary>
        ''' Must equal Len of the whole structure, which is how both readers tell a Spot file from
        ''' any other file.
        ''' </summary>
        Public HeaderLen As Integer
        Public VersionNumber As Integer
        ''' <summary>
        ''' A Windows charset number matching the CHARSET_ constants; it picks the code page for
        ''' decoding the text and whether the text runs right to left.
        ''' </summary>
        Public FileCharSet As Integer
        Public FileLanguage As Integer
        Public FrameRate As Integer
        Public DropFrame As Boolean
        Public TotalSubtitles As Integer
        Public LastEditedTitle As Integer
        ''' <summary>
        ''' If this begins with ForcedAlign=1, a block of ExtraSpotData records, one per subtitle,
        ''' follows all the subtitle records.
        ''' </summary>
        <VBFixedString(128)> Public Reserved As String
    End Structure
    ''' <summary>
    ''' Buffers filled by FileGet and reused for every record, so each value is copied into the list
    ''' before the next read.
    ''' </summary>
    Private SpotHeader As SPOTFILEHEADER
    Private SubtitleRecord As SPOTSUBTITLE
    Private SubtitleXRecord As SPOTXSUBTITLE
    ''' <summary>
    ''' Windows charset numbers as stored in FileCharSet; CharsetToCodepage maps each one to a code
    ''' page.
    ''' </summary>
    Private Const CHARSET_WESTERN As Integer = 0
    Private Const CHARSET_JAPANESE As Integer = 128
    Private Const CHARSET_KOREAN As Integer = 129
    Private Const CHARSET_JOHAB As Integer = 130
    Private Const CHARSET_CHINESE_SIMPLIFIED As Integer = 134
    Private Const CHARSET_CHINESE_TRADITIONAL As Integer = 136
    Private Const CHARSET_GREEK As Integer = 161
    Private Const CHARSET_TURKISH As Integer = 162
    Private Const CHARSET_VIETNAMESE As Integer = 163
    Private Const CHARSET_HEBREW As Integer = 177
    Private Const CHARSET_ARABIC As Integer = 178
    Private Const CHARSET_BALTIC As Integer = 186
    Private Const CHARSET_CYRILLIC As Integer = 204
    Private Const CHARSET_THAI As Integer = 222
    Private Const CHARSET_CENTRAL_EUROPEAN As Integer = 238
    ''' <summary>
    ''' Used by RowCodeReadable to turn a row code and a line count into a readable row number.
    ''' </summary>
    Private Const MAX_LINES As Integer = 11
    ''' <summary>
    ''' One per subtitle, read only when the header's Reserved field asks for it; its ForcedAlign
    ''' replaces the default of eleven zeros.
    ''' </summary>
    Public Structure ExtraSpotData
        <VBFixedString(11)> Public ForcedAlign As String
        Public KaraokeData As Integer
        Public KaraokeGenTimeIn As Integer
        Public KaraokeGenTimeOut As Integer
        <VBFixedString(89)> Public Reserved As String
    End Structure
    Private ExtraData As ExtraSpotData
    ''' <summary>
    ''' Milliseconds per frame, set from the header's frame rate and passed to the cue conversions
    ''' for both output formats.
    ''' </summary>
    Private OneFrame As Single
    Private lstSubtitle As List(Of clsSubtitleTemplate)
    Private clsSubtitle As New clsSubtitleTemplate
    ''' <summary>
    ''' True for Hebrew and Arabic files; ConvertToAss then writes the Arabic charset value into
    ''' every style.
    ''' </summary>
    Private isRTL As Boolean = False
    Public srtFileName As String
    ''' <summary>
    ''' Reading and converting both happen here, so creating the object writes the ASS file. Any
    ''' exception from ConvertToAss is swallowed, and a file that fails to open or parse writes
    ''' nothing.
    ''' </summary>
    Public Sub New(fileName As String)
        lstSubtitle = New List(Of clsSubtitleTemplate)
        If OpenSpotFile(fileName) Then
            Try
                ConvertToAss()
            Catch ex As Exception

            End Try

        End If


    End Sub
    ''' <summary>
    ''' Returns False with nothing read if the file cannot be opened. The .sptx check looks only at
    ''' the end of the name, ignoring case, and sends such files to the Unicode reader.
    ''' </summary>
    Private Function OpenSpotFile(filename As String) As Boolean
        isRTL = False
        If filename.ToLower.EndsWith("sptx") Then
            Return OpenSpotXFile(filename)
        End If
        ' FreeFile gives an unused file number; every exit path after the open closes it again.
        Dim fileNo As Integer = FreeFile()
        Try
            FileOpen(fileNo, filename, OpenMode.Binary)
        Catch ex As Exception
            Return False
        End Try
        Dim tmpcharacter As Byte
        Dim tmpString, tmpcomment As String
        Dim tmpCue As String
        Dim i, k As Integer
        Try
            ' Reads the whole header structure in one call at the start of the file; the
            ' fixed-length strings keep the record size constant.
            FileGet(fileNo, SpotHeader)

            If SpotHeader.HeaderLen <> Len(SpotHeader) Then
                MsgBox("This is not a valid Spot file")
                FileClose(fileNo)
                Return False
            End If
            If SpotHeader.FileCharSet = CHARSET_HEBREW Or SpotHeader.FileCharSet = CHARSET_ARABIC Then
                isRTL = True
            Else
                isRTL = False
            End If
            ' Frame rates 23 and 30 get fixed frame lengths, with 30 taking a separate value when
            ' DropFrame is set. Any other rate uses 1000 divided by the rate, so 25 gives 40 ms.
            Select Case SpotHeader.FrameRate
                Case 23
                    OneFrame = 41.708374
                Case 30
                    If SpotHeader.DropFrame = True Then
                        OneFrame = 33.3667
                    Else
                        OneFrame = 33.333332
                    End If
                Case Else
                    OneFrame = 1000 / SpotHeader.FrameRate
            End Select
            ' Both strings are built up with &= and cleared after each record, so each subtitle
            ' starts empty.
            tmpString = ""
            tmpcomment = ""
            ' The file is strictly sequential: each record is followed by its text bytes and then
            ' its comment bytes, so these reads must stay in this order. A TotalSubtitles of 0 or
            ' less skips the loop.
            For i = 0 To SpotHeader.TotalSubtitles - 1
                ' The new entry sits at index i because the list starts empty in the constructor
                ' and one entry is added per pass.
                lstSubtitle.Add(New clsSubtitleTemplate)

                FileGet(fileNo, SubtitleRecord)
                tmpCue = SubtitleRecord.InCue
                lstSubtitle(i).TimeIn = Trim(tmpCue)
                tmpCue = SubtitleRecord.OutCue
                lstSubtitle(i).AllItalics = CBool(SubtitleRecord.Italics)
                lstSubtitle(i).TimeOut = Trim(tmpCue)
                lstSubtitle(i).Outline = SubtitleRecord.Outline
                lstSubtitle(i).HAlign = SubtitleRecord.Align
                lstSubtitle(i).Row = SubtitleRecord.Row
                ' Default of eleven zeros, replaced later only if the ExtraSpotData block is
                ' present.
                lstSubtitle(i).ForcedAlign = "00000000000"
                ' Row is stored both as Row, which ShowSubtitles displays, and as VAlign, which
                ' ConvertToAss uses for vertical placement.
                lstSubtitle(i).VAlign = SubtitleRecord.Row

                ' Each byte becomes one character via Chr, so the string holds one character per
                ' byte for CharsetTextToUnicode to turn back into bytes.
                For k = 1 To SubtitleRecord.SubtitleLen
                    FileGet(fileNo, tmpcharacter)
                    tmpString &= Chr(tmpcharacter)
                Next

                tmpString = CharsetTextToUnicode(tmpString, SpotHeader.FileCharSet)

                Dim sArr As String() 'array for holding split lines
                Dim c As String = ""
                ' When the whole subtitle is italic, each line is wrapped in its own italic on and
                ' off tags and the lines are joined with the ASS break \N. Two lines A and B give
                ' {\i1}A{\i0}\N{\i1}B{\i0}, and RemoveEmptyEntries drops blank lines.
                If SubtitleRecord.Italics <> 0 Then
                    sArr = tmpString.Split(New String() {vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
                    For s = 0 To sArr.Length - 1
                        c &= "{\i1}" & sArr(s) & "{\i0}" & IIf(s <> sArr.Length - 1, "\N", "")
                    Next
                    ' Strips any bare line feeds left inside a line after splitting on CR LF.
                    c = c.Replace(vbLf, "")
                    tmpString = c
                End If
                ' Spot marks inline italics with < and >, which become ASS italic tags here, each
                ' padded with a space.
                tmpString = Replace(tmpString, "<", "{\i1} ")
                tmpString = Replace(tmpString, ">", " {\i0}")
                lstSubtitle(i).Text = tmpString
                tmpString = ""

                ' Comment bytes are kept as read, one character per byte, without the code-page
                ' step used for the text.
                For k = 1 To SubtitleRecord.CommentsLen
                    FileGet(fileNo, tmpcharacter)
                    tmpcomment &= Chr(tmpcharacter)

                Next

                lstSubtitle(i).Comment = tmpcomment

                tmpcomment = ""


            Next

            ' The extra block is reached only after every subtitle and its bytes are read. If it
            ' holds fewer than TotalSubtitles records, the exception is swallowed and the entries
            ' not yet reached keep the eleven-zero default.
            If Left(SpotHeader.Reserved, 13) = "ForcedAlign=1" Then
                Try


                    For i = 0 To SpotHeader.TotalSubtitles - 1
                        FileGet(fileNo, ExtraData)
                        lstSubtitle(i).ForcedAlign = ExtraData.ForcedAlign
                    Next
                Catch ex As Exception

                End Try
            End If
        Catch ex As Exception
            ' A file that ends before its records do is not a valid Spot file either.
            MsgBox("This is not a valid Spot file")
            FileClose(fileNo)
            Return False
        End Try
        FileClose(fileNo)
        ' Runs only after a complete read, since it looks at the last entries of the list.
        GetLastSubtitleOutTime()
        Return True
    End Function
    ''' <summary>
    ''' Follows the same flow as OpenSpotFile, but the record carries its text as UTF-16 bytes, so
    ''' no code-page step is needed. No comment is stored on the entries and no ExtraSpotData block
    ''' is read.
    ''' </summary>
    Private Function OpenSpotXFile(filename As String) As Boolean
        Dim fileNo As Integer = FreeFile()
        Try
            FileOpen(fileNo, filename, OpenMode.Binary)
        Catch ex As Exception
            Return False
        End Try
        Dim tmpString, subtitleText As String
        Dim arrStr() As String
        Dim i As Integer
        Try
            FileGet(fileNo, SpotHeader)
            If SpotHeader.HeaderLen <> Len(SpotHeader) Then
                MsgBox("This is not a valid Spot file")
                FileClose(fileNo)
                Return False
            End If
            ' Only version 7 headers are accepted for this format, even when the header length
            ' matches.
            If SpotHeader.VersionNumber <> 7 Then
                MsgBox("This is not a valid Spot Unicode file")
                FileClose(fileNo)
                Return False
            End If

            If SpotHeader.FileCharSet = CHARSET_HEBREW Or SpotHeader.FileCharSet = CHARSET_ARABIC Then
                isRTL = True
            Else
                isRTL = False
            End If

            Select Case SpotHeader.FrameRate
                Case 23
                    OneFrame = 41.708374
                Case 30
                    If SpotHeader.DropFrame = True Then
                        OneFrame = 33.3667
                    Else
                        OneFrame = 33.333332
                    End If
                Case Else
                    OneFrame = 1000 / SpotHeader.FrameRate
            End Select
            subtitleText = ""
            tmpString = ""
            For i = 0 To SpotHeader.TotalSubtitles - 1
                lstSubtitle.Add(New clsSubtitleTemplate)

                FileGet(fileNo, SubtitleXRecord)
                tmpString = SubtitleXRecord.InCue
                lstSubtitle(i).TimeIn = Trim(tmpString)
                tmpString = SubtitleXRecord.OutCue
                lstSubtitle(i).AllItalics = CBool(SubtitleXRecord.Italics)

                lstSubtitle(i).TimeOut = Trim(tmpString)
                lstSubtitle(i).Outline = SubtitleXRecord.Outline
                lstSubtitle(i).HAlign = SubtitleXRecord.Align
                lstSubtitle(i).Row = SubtitleXRecord.Row
                lstSubtitle(i).ForcedAlign = "00000000000"
                lstSubtitle(i).Color = SubtitleXRecord.Color.ToString("00000000000")
                lstSubtitle(i).VAlign = SubtitleXRecord.Row
                ' The subtitle text is decoded as UTF-16 little-endian.
                subtitleText = System.Text.Encoding.Unicode.GetString(SubtitleXRecord.SubtitleBytes)

                Dim c As String = ""
                ' Eleven zeros means no colour was set, and the text is left as it is. Otherwise
                ' each line gets its digit as a control character in front, so a line with digit 2
                ' starts with Chr(2), which ConvertToAss later turns into a green colour tag.
                If lstSubtitle(i).Color <> "00000000000" Then
                    arrStr = subtitleText.Split(New String() {vbCrLf}, StringSplitOptions.RemoveEmptyEntries)

                    For j = 0 To arrStr.Length - 1
                        c &= Chr(CInt(lstSubtitle(i).Color.Substring(j, 1))) & arrStr(j) & IIf(j <> arrStr.Length - 1, "\N", "")
                    Next
                    ' Digit 0 would give Chr(0); it is mapped to Chr(7), which ConvertToAss
                    ' renders as white.
                    c = c.Replace(Chr(0), Chr(7))
                    c = c.Replace(vbLf, "")
                    subtitleText = c
                End If

                ' This runs after the colour step, so when colour was set the lines are already
                ' joined with \N and no CR LF remains. The split then yields one piece, and the
                ' whole text gets a single italic on and off pair.
                If SubtitleXRecord.Italics <> 0 Then
                    arrStr = subtitleText.Split(New String() {vbCrLf}, StringSplitOptions.RemoveEmptyEntries)

                    c = ""
                    For j = 0 To arrStr.Length - 1
                        c &= "{\i1}" & arrStr(j) & "{\i0}" & IIf(j <> arrStr.Length - 1, "\N", "")
                    Next

                    c = c.Replace(vbLf, "")
                    subtitleText = c
                End If
                subtitleText = Replace(subtitleText, "<", "{\i1} ")
                subtitleText = Replace(subtitleText, ">", " {\i0}")
                lstSubtitle(i).Text = subtitleText

            Next
        Catch ex As Exception
            ' A file that ends before its records do is not a valid Spot file either.
            MsgBox("This is not a valid Spot file")
            FileClose(fileNo)
            Return False
        End Try
        FileClose(fileNo)
        GetLastSubtitleOutTime()
        Return True
    End Function
    Private Function RowColorsToSingleColors(txt As String, colorData As String) As String
    End Function
    ''' <summary>
    ''' Sets videoDurationInMinutes from the hours and minutes digits of the last out cue, plus one
    ''' minute. For an out cue of 01234500, hours 01 give 60 and minutes 23 are added, so the result
    ''' is 60 + 23 + 1 = 84.
    ''' </summary>
    Private Sub GetLastSubtitleOutTime()
        Dim lastOutTime As String
        Try
            ' If the last subtitle has no out cue, the one before it is used. Any parse error,
            ' or a file with no subtitles, leaves videoDurationInMinutes unchanged.
            lastOutTime = lstSubtitle(lstSubtitle.Count - 1).TimeOut
            If lastOutTime = "" Then
                lastOutTime = lstSubtitle(lstSubtitle.Count - 2).TimeOut
            End If
            Dim tmpH, tmpM As Integer
            tmpH = CInt(lastOutTime.Substring(0, 2)) * 60
            tmpM = CInt(lastOutTime.Substring(2, 2))
            videoDurationInMinutes = tmpH + tmpM + 1
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Writes the entries as SubRip blocks to internalSubtitleFilename, overwriting that file; it
    ''' does nothing if FileIsWritable returns False.
    ''' </summary>
    Public Sub ConvertToSRT()
        Dim outFile As String = internalSubtitleFilename
        If Not FileIsWritable(outFile) Then Exit Sub

        Dim outStr As New StringBuilder
        For i = 0 To lstSubtitle.Count - 1
            ' Entries missing either cue are skipped, but numbering follows list position, so a
            ' skipped entry leaves a gap in the sequence numbers.
            If lstSubtitle(i).TimeIn.Length <> 0 AndAlso lstSubtitle(i).TimeOut.Length <> 0 Then
                outStr.Append(CStr(i + 1) & vbCrLf)
                ' Both cues go through FormatCues and then TimeToSubripMS with OneFrame, the same
                ' frame length the reader derived from the header.
                outStr.Append(TimeToSubripMS(FormatCues(lstSubtitle(i).TimeIn), OneFrame) & " --> " & TimeToSubripMS(FormatCues(lstSubtitle(i).TimeOut), OneFrame) & vbCrLf)
                ' Each block's text starts with an ASS-style override block built from the entry's
                ' alignment and the render settings.
                outStr.Append(SettingsToSRTTag(lstSubtitle(i).HAlign, lstSubtitle(i).VAlign))
                outStr.Append(lstSubtitle(i).Text & vbCrLf)
                outStr.Append(vbCrLf)
            End If
        Next

        ' The False argument overwrites any existing file, and System.Text.Encoding.UTF8 writes a
        ' byte-order mark at the start.
        Using writer As New System.IO.StreamWriter(outFile, False, System.Text.Encoding.UTF8)
            writer.Write(outStr)
            writer.Close()

        End Using
    End Sub

    ''' <summary>
    ''' Builds one brace-enclosed override block from the alignment and the render settings, with
    ''' tags separated by spaces. Alpha values are written in hexadecimal, so an alpha of 128
    ''' becomes \1a&amp;H80.
    ''' </summary>
    Public Function SettingsToSRTTag(hAlign As Integer, vAlign As Integer) As String
        Dim tags As New StringBuilder
        tags.Append("{" & AlignmentToSubRipMeaning(hAlign, vAlign) & " ")
        ' \q2 turns off automatic wrapping, so lines break only where the text itself has breaks.
        tags.Append("\q2 ")
        tags.Append("\fn" & My.Settings.RenderFontName & " \fs" & CStr(My.Settings.RenderFontSize) & " ")
        tags.Append("\1a&H" & Hex(My.Settings.RenderTextAlpha) & " ")
        tags.Append("\fscx" & CStr(My.Settings.RenderFontScaleX) & " ")
        tags.Append("\fscy" & CStr(My.Settings.RenderFontScaleY) & " ")
        tags.Append("\fsp" & CStr(My.Settings.RenderTextCharacterSpacing) & " ")
        tags.Append("\bord" & CStr(My.Settings.RenderBorderSize) & " ")
        tags.Append("\3a&H" & Hex(My.Settings.RenderBorderAlpha) & " ")
        tags.Append("\shad" & CStr(My.Settings.RenderShadowSize) & " ")
        tags.Append("}")
        Return tags.ToString
    End Function
    ''' <summary>
    ''' Builds a complete ASS script in memory: a script-info section, five styles that share the
    ''' render settings, and one Dialogue line per entry that has both cues. It writes the script to
    ''' internalSubtitleFilename, or returns without writing if FileIsWritable returns False.
    ''' </summary>
    Public Sub ConvertToAss()
        Log("In ConvertToAss")
        Dim outFile As String = internalSubtitleFilename
        Log("ConvertToAss::Got outFile")
        If Not FileIsWritable(outFile) Then Exit Sub
        Dim videoWidth As Integer = GlobalAppVariables.videoWidth
        Dim videoHeight As Integer = GlobalAppVariables.videoHeight
        ' A video size of 0 falls back to 720 by 576; this size also sets PlayResX, PlayResY and
        ' the pixel margins below.
        If videoWidth = 0 Then videoWidth = 720
        If videoHeight = 0 Then videoHeight = 576

        Dim script As New StringBuilder
        Log("ConvertToAss::Stringbuilder")
        script.AppendLine("[Script Info]")
        script.AppendLine("; Script generated by Spot 6")
        script.AppendLine("ScriptType: v4.00+")

        script.AppendLine("PlayResX: " & CStr(videoWidth))
        script.AppendLine("PlayResY:" & CStr(videoHeight))
        script.AppendLine()
        script.AppendLine("[V4+ Styles]")
        script.AppendLine("Format: Name, Fontname, Fontsize, PrimaryColour, SecondaryColour, OutlineColour, BackColour, Bold, Italic, Underline, StrikeOut, ScaleX, ScaleY, Spacing, Angle, BorderStyle, Outline, Shadow, Alignment, MarginL, MarginR, MarginV, Encoding")

        Dim backColor As String
        Dim fName As String
        Dim fSize As Single
        Dim fScaleX, fScaleY, fCharSpace As Integer
        Dim pColor, sColor, oColor, bColor As String
        Dim fWeight, strikeout, underline, italic As Integer
        Dim borderStyle, oSize, shadowSize, alignValue, HorzMarginL, HorzMarginR, VertMarginv, charset, angle As Integer
        Log("ConvertToAss::GetSettings")

        fName = My.Settings.RenderFontName
        fSize = My.Settings.RenderFontSize
        ' ASS writes a colour as &H with the alpha byte before the colour bytes, which is why the
        ' alpha comes first here.
        pColor = "&H" & Format(Hex(My.Settings.RenderTextAlpha), "00") & GetASSABGR(Hex(My.Settings.RenderFontColor.ToArgb))
        sColor = "&H00000000"
        oColor = "&H" & Hex(My.Settings.RenderBorderAlpha) & GetASSABGR(Hex(My.Settings.RenderBorderColor.ToArgb))
        ' Used as OutlineColour by the boxed and stripe styles, with its alpha fixed at 00.
        bColor = "&H00" & GetASSABGR(Hex(My.Settings.RenderOutlineColor.ToArgb))

        ' Same colour as bColor but with the outline alpha from settings; only the two ghost
        ' styles use it.
        Dim oColor2 As String = "&H" & Hex(My.Settings.RenderOutlineAlpha) & GetASSABGR(Hex(My.Settings.RenderOutlineColor.ToArgb))
        ' The BackColour of every style is the border colour.
        backColor = oColor
        fWeight = My.Settings.RenderFontWeight
        alignValue = 2
        italic = 0
        strikeout = 0
        underline = 0
        fScaleX = My.Settings.RenderFontScaleX
        fScaleY = My.Settings.RenderFontScaleY
        fCharSpace = My.Settings.RenderTextCharacterSpacing
        Dim lineSpacing As Integer = My.Settings.RenderTextLineSpacing
        oSize = My.Settings.RenderBorderSize
        shadowSize = My.Settings.RenderShadowSize
        angle = 0
        borderStyle = 1
        ' Margins in settings are percentages of the video size, so 10 percent of a 720-pixel
        ' width gives 72.
        HorzMarginL = CInt((My.Settings.RenderMarginL / 100) * videoWidth)
        HorzMarginR = CInt((My.Settings.RenderMarginR / 100) * videoWidth)
        VertMarginv = CInt((My.Settings.RenderMarginV / 100) * videoHeight)
        ' Written as the Encoding field of every style: 178 for Hebrew or Arabic files, 0
        ' otherwise.
        charset = CHARSET_WESTERN
        If isRTL Then
            charset = CHARSET_ARABIC
        End If
        Dim defaultStyle As String = ""
        ' Boxed outline in settings makes the default style an opaque box (border style 3).
        ' Zeroing shadowSize also removes the shadow from all five styles, since each style line
        ' reads the same variable.
        If My.Settings.RenderBoxedOutline = True Then
            borderStyle = 3
            shadowSize = 0
        End If
        Log("ConvertToAss::Got Settings")
        script.AppendLine("Style:StyleDefault," & fName & "," & CStr(fSize) & "," & pColor & "," & sColor & "," & oColor & "," & backColor & "," & fWeight & "," & strikeout & "," & underline & "," & italic & "," & fScaleX & "," & fScaleY & "," & fCharSpace & "," & angle & "," & borderStyle & "," & oSize & "," & shadowSize & ",2," & HorzMarginL & "," & HorzMarginR & "," & VertMarginv & "," & charset)
        script.AppendLine("Style:StyleBoxed," & fName & "," & CStr(fSize) & "," & pColor & "," & sColor & "," & bColor & "," & backColor & "," & fWeight & "," & strikeout & "," & underline & "," & italic & "," & fScaleX & "," & fScaleY & "," & fCharSpace & "," & angle & ",3," & oSize & "," & shadowSize & ",2," & HorzMarginL & "," & HorzMarginR & "," & VertMarginv & "," & charset)
        ' Stripe styles have left and right margins of 0 so the box can span the full width.
        script.AppendLine("Style:StyleStripe," & fName & "," & CStr(fSize) & "," & pColor & "," & sColor & "," & bColor & "," & backColor & "," & fWeight & "," & strikeout & "," & underline & "," & italic & "," & fScaleX & "," & fScaleY & "," & fCharSpace & "," & angle & ",3," & oSize & "," & shadowSize & ",2,0,0," & VertMarginv & "," & charset)
        script.AppendLine("Style:StyleGhostBoxed," & fName & "," & CStr(fSize) & "," & pColor & "," & sColor & "," & oColor2 & "," & backColor & "," & fWeight & "," & strikeout & "," & underline & "," & italic & "," & fScaleX & "," & fScaleY & "," & fCharSpace & "," & angle & ",3," & oSize & "," & shadowSize & ",2," & HorzMarginL & "," & HorzMarginR & "," & VertMarginv & "," & charset)
        script.AppendLine("Style:StyleGhostStripe," & fName & "," & CStr(fSize) & "," & pColor & "," & sColor & "," & oColor2 & "," & backColor & "," & fWeight & "," & strikeout & "," & underline & "," & italic & "," & fScaleX & "," & fScaleY & "," & fCharSpace & "," & angle & ",3," & oSize & "," & shadowSize & ",2,0,0," & VertMarginv & "," & charset)
        script.AppendLine()
        script.AppendLine("[Events]")
        script.AppendLine("Format: Layer, Start, End, Style, Name, MarginL, MarginR, MarginV, Effect, Text")
        defaultStyle = "StyleDefault"
        Log("ConvertToAss::Start loop")
        Dim tStart, tEnd As String
        Dim alignTag As String
        Dim lastV As Integer = 0
        ' Splits the height between the top and bottom margins into ten steps; with a 576-pixel
        ' height and a margin of 29, the step is CInt(518 / 10) = 52.
        Dim betweenHeight As Integer = CInt((videoHeight - (VertMarginv * 2)) / 10)
        Dim lineSp As String = ""
        Dim isStripe As Boolean
        ' Spacing above 100 percent is produced by inserting, at each break, an empty line
        ' squeezed to the extra percentage in height and zero in width. A spacing of 120 gives a
        ' spacer line at 20 percent height; values of 100 or less leave breaks unchanged.
        If lineSpacing > 100 Then
            lineSpacing -= 100
            lineSp = "\N{\fscy" & lineSpacing.ToString & "\fscx0}\h{\fscy\fscx}\N"
        End If
        Try
            isStripe = False
            For i = 0 To lstSubtitle.Count - 1

                Dim hasColor As Boolean = False

                If lstSubtitle(i).TimeIn.Length <> 0 AndAlso lstSubtitle(i).TimeOut.Length <> 0 Then
                    defaultStyle = "StyleDefault"
                    ' Outline codes below 130 use the plain style, and 130 to 133 select the
                    ' boxed, ghost boxed, stripe and ghost stripe styles. Codes above 133 match no
                    ' case and keep StyleDefault.
                    Select Case lstSubtitle(i).Outline
                        Case Is < 130
                            defaultStyle = "StyleDefault"
                            isStripe = False
                        Case 130
                            defaultStyle = "StyleBoxed"
                            isStripe = False
                        Case 131 'Ghost outline
                            defaultStyle = "StyleGhostBoxed"
                            isStripe = False
                        Case 132
                            defaultStyle = "StyleStripe"
                            isStripe = True
                        Case 133
                            defaultStyle = "StyleGhostStripe"
                            isStripe = True
                    End Select
                    tStart = TimeToASS(FormatCues(lstSubtitle(i).TimeIn), OneFrame)
                    tEnd = TimeToASS(FormatCues(lstSubtitle(i).TimeOut), OneFrame)
                    ' Alignment 1 needs no tag because every style already uses alignment 2,
                    ' bottom centre; other values get an override tag in front of the text.
                    If lstSubtitle(i).HAlign = 1 Then
                        alignTag = ""
                    Else
                        alignTag = HAlignmentToASSMeaning(lstSubtitle(i).HAlign)
                    End If

                    ' VAlign is capped at 10 so the position stays within the ten steps; this
                    ' changes the stored entry itself.
                    If lstSubtitle(i).VAlign > 10 Then lstSubtitle(i).VAlign = 10
                    ' Turns the row into a per-line MarginV of margin plus step times row, so with
                    ' margin 29 and step 52, row 3 gives 29 + 156 = 185.
                    lastV = VertMarginv + (betweenHeight * lstSubtitle(i).VAlign)
                    script.Append("Dialogue: 0," & tStart & "," & tEnd & "," & defaultStyle & ",,0,0," & lastV.ToString & ",,")
                    ' Control characters 1 to 7 come from the .sptx colour step and mark coloured
                    ' lines.
                    For s = 1 To 7
                        If lstSubtitle(i).Text.Contains(Chr(s)) Then
                            hasColor = True
                        End If
                    Next
                    Dim dialogueText As String
                    If hasColor = True Then
                        ' For coloured text, each CR LF break also resets the colour to the
                        ' primary colour, taking the six characters of pColor that follow &H and
                        ' the two alpha digits.
                        dialogueText = lstSubtitle(i).Text.Replace(vbCrLf, "\N{\c&H" & pColor.Substring(4, 6) & "&}")
                    Else
                        dialogueText = lstSubtitle(i).Text.Replace(vbCrLf, "\N")
                    End If
                    If lineSp.Length > 0 Then
                        ' The spacer replaces every \N, including those added while reading.
                        dialogueText = dialogueText.Replace("\N", lineSp)
                    End If
                    ' An \xbord of half the video width, 360 for 720, stretches the stripe box
                    ' sideways across the frame.
                    If isStripe = True Then dialogueText = "{\xbord" & (videoWidth / 2).ToString & "}" & dialogueText
                    ' Each colour code becomes a colour tag: 1 red, 2 green, 3 yellow, 4 blue, 5
                    ' magenta, 6 cyan and 7 white.
                    dialogueText = dialogueText.Replace(Chr(1), GetFormattedASSABGR(Hex(Color.Red.ToArgb)))
                    dialogueText = dialogueText.Replace(Chr(2), GetFormattedASSABGR(Hex(Color.Green.ToArgb)))
                    dialogueText = dialogueText.Replace(Chr(3), GetFormattedASSABGR(Hex(Color.Yellow.ToArgb)))
                    dialogueText = dialogueText.Replace(Chr(4), GetFormattedASSABGR(Hex(Color.Blue.ToArgb)))
                    dialogueText = dialogueText.Replace(Chr(5), GetFormattedASSABGR(Hex(Color.Magenta.ToArgb)))
                    dialogueText = dialogueText.Replace(Chr(6), GetFormattedASSABGR(Hex(Color.Cyan.ToArgb)))
                    dialogueText = dialogueText.Replace(Chr(7), GetFormattedASSABGR(Hex(Color.White.ToArgb)))
                    script.AppendLine(alignTag & dialogueText)
                End If
            Next
        Catch ex As Exception
            ' An error inside the loop is logged and ends the loop; the lines built so far are
            ' still written below.
            Log("Error in CTA loop: " & Erl() & " " & ex.Message)
        End Try
        Log("ConvertToAss::Done loop")
        ' UTF8Encoding(True) writes a byte-order mark at the start of the script.
        Dim utf8WithBom As New UTF8Encoding(True)
        Using writer As New System.IO.StreamWriter(outFile, False, utf8WithBom)
            writer.Write(script)
            writer.Close()


        End Using

    End Sub
    ''' <summary>
    ''' Maps each Windows charset constant to its Windows code page number; for example, 177
    ''' (Hebrew) gives 1255.
    ''' </summary>
    Private Function CharsetToCodepage(ByVal charset As Integer) As Integer
        Select Case charset
            Case CHARSET_WESTERN : Return 1252
            Case CHARSET_JAPANESE : Return 932
            Case CHARSET_KOREAN : Return 949
            Case CHARSET_JOHAB : Return 1361
            Case CHARSET_CHINESE_SIMPLIFIED : Return 936
            Case CHARSET_CHINESE_TRADITIONAL : Return 950
            Case CHARSET_GREEK : Return 1253
            Case CHARSET_TURKISH : Return 1254
            Case CHARSET_VIETNAMESE : Return 1258
            Case CHARSET_HEBREW : Return 1255
            Case CHARSET_ARABIC : Return 1256
            Case CHARSET_BALTIC : Return 1257
            Case CHARSET_CYRILLIC : Return 1251
            Case CHARSET_THAI : Return 874
            Case CHARSET_CENTRAL_EUROPEAN : Return 1250
        End Select
    End Function
    ''' <summary>
    ''' Undoes the one-character-per-byte reading: the string goes back to bytes through code page
    ''' 1252 and is then decoded with the file's own code page, so a Greek file (161) is decoded as
    ''' 1253.
    ''' </summary>
    Public Function CharsetTextToUnicode(ByVal text As String, ByVal charset As Integer) As String
        ' In Visual Basic, comparing with Nothing is also true for an empty string, so both cases
        ' return an empty string here.
        If text = Nothing Then Return ""
        If text.Length = 0 Then Return ""
        Dim western As System.Text.Encoding = System.Text.Encoding.GetEncoding(CharsetToCodepage(CHARSET_WESTERN))
        Dim localized As System.Text.Encoding

        Dim bytes() As Byte = western.GetBytes(text)
        localized = System.Text.Encoding.GetEncoding(CharsetToCodepage(charset))
        Return localized.GetString(bytes)

    End Function

    ''' <summary>
    ''' Fills the quick-view list with one row per entry, including entries without cues, then shows
    ''' the form modally. An exception ends the filling early, but the dialog still opens.
    ''' </summary>
    Public Sub ShowSubtitles()

        frmQuickView.SubtitleListView.Items.Clear()
        frmQuickView.SubtitleListView.BeginUpdate()
        Dim displayText As String = ""
        Dim outline As String = ""
        Try

            For I = 0 To lstSubtitle.Count - 1


                frmQuickView.SubtitleListView.Items.Add(CStr(I + 1))
                frmQuickView.SubtitleListView.Items(I).SubItems.Add(FormatCues(lstSubtitle(I).TimeIn))

                frmQuickView.SubtitleListView.Items(I).SubItems.Add(FormatCues(lstSubtitle(I).TimeOut))
                Dim textLines() As String
                Dim lineBreaks As Integer

                ' lineBreaks is one less than the number of split pieces and is passed to
                ' RowCodeReadable as the line count.
                textLines = lstSubtitle(I).Text.Split(vbCrLf)
                lineBreaks = textLines.Length - 1
                ' Line breaks are shown as the ¶ sign so the text fits in a single-line column.
                displayText = Replace(lstSubtitle(I).Text, vbCrLf, "¶")

                frmQuickView.SubtitleListView.Items(I).SubItems.Add(displayText)
                frmQuickView.SubtitleListView.Items(I).SubItems.Add(AlignmentToString(lstSubtitle(I).HAlign))
                frmQuickView.SubtitleListView.Items(I).SubItems.Add(CStr(RowCodeReadable(lstSubtitle(I).Row, lineBreaks)))
                ' Outline codes 128 to 133 get names; any other code is shown as None.
                Select Case lstSubtitle(I).Outline
                    Case 128
                        outline = "None"
                    Case 129
                        outline = "Unboxed outline"
                    Case 130
                        outline = "Boxed outline"
                    Case 131
                        outline = "Ghost boxed outline"
                    Case 132
                        outline = "Stripe outline"
                    Case 133
                        outline = "Ghost stripe outline"
                    Case Else
                        outline = "None"
                End Select
                frmQuickView.SubtitleListView.Items(I).SubItems.Add(outline)
                frmQuickView.SubtitleListView.Items(I).SubItems.Add(CStr(lstSubtitle(I).ZDepth))

            Next
            frmQuickView.SubtitleListView.EndUpdate()
        Catch ex As Exception

        End Try
        frmQuickView.ShowDialog()
        ' The form is disposed and its reference set to Nothing once the dialog closes.
        frmQuickView.Dispose()
        frmQuickView = Nothing
    End Sub
    ''' <summary>
    ''' Example: row 9 with lines 1 gives |11 - 10| = 1.
    ''' </summary>
    Private Function RowCodeReadable(rowCode As Integer, lines As Integer) As Integer
        ' A row plus line count above 11 is folded back by the absolute value, so row 11 with 2
        ' lines gives |11 - 13| = 2, and row 0 with no breaks gives 11.
        Return Math.Abs(MAX_LINES - (rowCode + lines))
    End Function

End Class

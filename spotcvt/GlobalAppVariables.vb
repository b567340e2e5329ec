Imports System.IO
''' <summary>
''' The values and conversions that the program's parts share. A stored cue is "HHMMSSFF": hours,
''' minutes, seconds and frames.
''' </summary>
Public Module GlobalAppVariables
    ' The video the subtitles are made for; 0 means not known, and the ASS writer then takes 720 by 576.
    Public videoWidth As Integer
    Public videoHeight As Integer
    Public videoDurationInMinutes As Integer
    ' The file that the next conversion writes.
    Public internalSubtitleFilename As String

    Public Sub Log(ByVal message As String)
        Trace.WriteLine(message, "spotcvt")
    End Sub

    Public Function FileIsWritable(ByVal fileName As String) As Boolean
        Try
            Using stream As New FileStream(fileName, FileMode.OpenOrCreate, FileAccess.Write)
            End Using
            Return True
        Catch ex As Exception
            Log("Cannot write " & fileName & ": " & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>"01023012" gives "01:02:30:12"; a cue that is not eight characters gives "".</summary>
    Public Function FormatCues(ByVal cue As String) As String
        If cue Is Nothing OrElse cue.Length <> 8 Then Return ""
        Return cue.Substring(0, 2) & ":" & cue.Substring(2, 2) & ":" & cue.Substring(4, 2) & ":" & cue.Substring(6, 2)
    End Function

    ' The time of a formatted cue "HH:MM:SS:FF", with frames of oneFrame milliseconds.
    Private Function CueTime(ByVal cue As String, ByVal oneFrame As Single) As TimeSpan
        Dim parts() As String = cue.Split(":"c)
        Return New TimeSpan(0, CInt(parts(0)), CInt(parts(1)), CInt(parts(2)), CInt(Math.Round(CInt(parts(3)) * oneFrame)))
    End Function

    ''' <summary>"00:00:01:12" at 40 ms a frame gives "0:00:01.48".</summary>
    Public Function TimeToASS(ByVal cue As String, ByVal oneFrame As Single) As String
        Dim t As TimeSpan = CueTime(cue, oneFrame)
        Return Math.Floor(t.TotalHours) & ":" & t.Minutes.ToString("00") & ":" & t.Seconds.ToString("00") & "." & (t.Milliseconds \ 10).ToString("00")
    End Function

    ''' <summary>"00:00:01:12" at 40 ms a frame gives "00:00:01,480".</summary>
    Public Function TimeToSubripMS(ByVal cue As String, ByVal oneFrame As Single) As String
        Dim t As TimeSpan = CueTime(cue, oneFrame)
        Return Math.Floor(t.TotalHours).ToString("00") & ":" & t.Minutes.ToString("00") & ":" & t.Seconds.ToString("00") & "," & t.Milliseconds.ToString("000")
    End Function

    ' Spot's horizontal alignments: 0 left, 1 centre, 2 right, 3 centre left (a centred block).
    Private Function AlignmentNumber(ByVal hAlign As Integer) As Integer
        Select Case hAlign
            Case 0 : Return 1
            Case 2 : Return 3
            Case Else : Return 2
        End Select
    End Function

    ''' <summary>The ASS override tag that places a subtitle at the bottom, as its alignment says.</summary>
    Public Function HAlignmentToASSMeaning(ByVal hAlign As Integer) As String
        Return "{\an" & AlignmentNumber(hAlign) & "}"
    End Function

    ''' <summary>
    ''' The alignment tag for an SRT cue: rows 6 and above are in the upper half of the picture and
    ''' go to the top, the others to the bottom.
    ''' </summary>
    Public Function AlignmentToSubRipMeaning(ByVal hAlign As Integer, ByVal vAlign As Integer) As String
        Return "\an" & (AlignmentNumber(hAlign) + If(vAlign >= 6, 6, 0))
    End Function

    Public Function AlignmentToString(ByVal hAlign As Integer) As String
        Select Case hAlign
            Case 0 : Return "Left"
            Case 1 : Return "Centre"
            Case 2 : Return "Right"
            Case 3 : Return "Centre left"
            Case Else : Return ""
        End Select
    End Function

    ''' <summary>ARGB in hex, as Hex(color.ToArgb) gives it, to ASS's BBGGRR: "FFFF8000" gives "0080FF".</summary>
    Public Function GetASSABGR(ByVal argb As String) As String
        argb = argb.PadLeft(8, "0"c)
        Return argb.Substring(6, 2) & argb.Substring(4, 2) & argb.Substring(2, 2)
    End Function

    ''' <summary>The ASS tag that sets the primary colour: "FFFF0000" gives "{\c&amp;H0000FF&amp;}".</summary>
    Public Function GetFormattedASSABGR(ByVal argb As String) As String
        Return "{\c&H" & GetASSABGR(argb) & "&}"
    End Function
End Module

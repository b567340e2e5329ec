''' <summary>
''' Does what the controls' COM host would: places them on one form, sets them going and lists
''' every event they raise.
''' </summary>
Public Class HostForm
    Inherits Form

    ''' <summary>
    ''' IntegralHeight is off so the list fills its docked height exactly instead of shrinking to a
    ''' whole number of rows.
    ''' </summary>
    Private ReadOnly eventList As New ListBox With {.Dock = DockStyle.Right, .Width = 380, .IntegralHeight = False}
    Private ReadOnly toolStrip As New InteropSubtitleToolStrip.InteropSubtitleToolStrip With {.Dock = DockStyle.Top}
    Private WithEvents notes As New InteropNotes.InteropNotes With {.Dock = DockStyle.Fill, .ProjectFrameRate = 25}
    ''' <summary>
    ''' The stopwatch starts when the form's fields are initialised, so inserted timecodes count
    ''' from the form's construction, not from when it is shown.
    ''' </summary>
    Private ReadOnly clock As Stopwatch = Stopwatch.StartNew()
    Private WithEvents video As New InteropVideoProcessor.BackgroundWorkerVideo With {.Dock = DockStyle.Bottom}
    Private ReadOnly videoFile As String
    Private ReadOnly timeline As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 50, .BackColor = Color.Black}

    Public Shared Sub Main(ByVal args() As String)
        ' With no command-line argument FirstOrDefault gives Nothing, and HostForm_Shown then
        ' starts no analysis.
        Application.Run(New HostForm(args.FirstOrDefault()))
    End Sub

    Public Sub New(ByVal videoFile As String)
        Me.videoFile = videoFile
        Text = "Example host"
        Size = New Size(1000, 700)
        ' WinForms docks controls from the last added to the first. So the tool strip takes the
        ' very top, the timeline sits under it, the video goes to the bottom and the event list to
        ' the right. Notes, added first, fills whatever is left.
        Controls.Add(notes)
        Controls.Add(eventList)
        Controls.Add(video)
        Controls.Add(timeline)
        Controls.Add(toolStrip)
        WireToolStrip()
        WireNotes()
        PlaceTimeline()
    End Sub

    ' The video named on the command line is analysed once the form shows.
    Private Sub HostForm_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        If videoFile IsNot Nothing Then video.StartProcessing(videoFile, 2000, 24, 0, 5, 255)
    End Sub

    ' A row of subtitle blocks, as the timeline shows them; the second one has an error.
    Private Sub PlaceTimeline()
        ' The times are built by string concatenation, so they keep the HH:MM:SS:FF shape only
        ' while i is one digit. For example, i = 3 gives "00:00:03:00", but i = 10 would give
        ' "00:00:010:00". Widths run from 90 for block 1 to 180 for block 4.
        For i = 1 To 4
            Dim block As New InteropTimelineSubtitle.InteropTimelineSubtitle With {
                .SubtitleNumber = i, .Text = i & ": subtitle " & i, .Width = 60 + 30 * i,
                .StartTimeString = "00:00:0" & i & ":00", .EndTimeString = "00:00:0" & i & ":20"}
            ' These properties are set before any handler is attached, so events raised by setting
            ' them are not listed.
            block.Selected = False
            block.HasError = (i = 2)
            ' Name and block are declared inside the loop body, so each lambda captures its own
            ' block's values rather than the last iteration's.
            Dim name = "Block " & i
            AddHandler block.Click, Sub()
                                        ShowEvent(name & " Click")
                                        ' Every child of timeline is cast to the block type.
                                        ' Adding any other control to the timeline would make this
                                        ' loop throw.
                                        For Each other As InteropTimelineSubtitle.InteropTimelineSubtitle In timeline.Controls
                                            other.Selected = other Is block
                                        Next
                                    End Sub
            AddHandler block.DblClick, Sub() ShowEvent(name & " DblClick")
            AddHandler block.SelectedChanged, Sub(isSelected) ShowEvent(name & " SelectedChanged", isSelected)
            AddHandler block.labelMouseDown, Sub(shift, x, y) ShowEvent(name & " labelMouseDown", shift, x, y)
            AddHandler block.labelMouseMove, Sub(shift, x, y) ShowEvent(name & " labelMouseMove", shift, x, y)
            AddHandler block.labelMouseUp, Sub(shift, x, y) ShowEvent(name & " labelMouseUp", shift, x, y)
            AddHandler block.labelMouseLeave, Sub() ShowEvent(name & " labelMouseLeave")
            AddHandler block.labelRightClick, Sub(shift, x) ShowEvent(name & " labelRightClick", shift, x)
            AddHandler block.BorderMouseDown, Sub(ctrl, leftEdge, x, y) ShowEvent(name & " BorderMouseDown", ctrl, leftEdge, x, y)
            AddHandler block.BorderMouseMove, Sub(ctrl, leftEdge, x, y) ShowEvent(name & " BorderMouseMove", ctrl, leftEdge, x, y)
            AddHandler block.BorderMouseUp, Sub() ShowEvent(name & " BorderMouseUp")
            timeline.Controls.Add(block)
        Next
    End Sub

    ''' <summary>
    ''' The values are joined with commas after the source. With no values the line ends in ": ".
    ''' TopIndex then scrolls the list to show the newest entry.
    ''' </summary>
    Private Sub ShowEvent(ByVal source As String, ByVal ParamArray values() As Object)
        eventList.Items.Add(source & ": " & String.Join(", ", values))
        eventList.TopIndex = eventList.Items.Count - 1
    End Sub

    Private Sub WireToolStrip()
        AddHandler toolStrip.ButtonClicked, Sub(name) ShowEvent("ButtonClicked", name)
        AddHandler toolStrip.RowButtonClicked, Sub() ShowEvent("RowButtonClicked")
        AddHandler toolStrip.RowDropDownClicked, Sub(name) ShowEvent("RowDropDownClicked", name)
        AddHandler toolStrip.OutlineButtonClicked, Sub() ShowEvent("OutlineButtonClicked")
        AddHandler toolStrip.OutlineDropDownClicked, Sub(name) ShowEvent("OutlineDropDownClicked", name)
        AddHandler toolStrip.ColorButtonClicked, Sub() ShowEvent("ColorButtonClicked")
        AddHandler toolStrip.ColorDropDownClicked, Sub(name) ShowEvent("ColorDropDownClicked", name)
        AddHandler toolStrip.CommentButtonClicked, Sub() ShowEvent("CommentButtonClicked")
        AddHandler toolStrip.CommentDropDownClicked, Sub(name) ShowEvent("CommentDropDownClicked", name)
    End Sub

    Private Sub WireNotes()
        AddHandler notes.ButtonClicked, Sub(name) ShowEvent("Notes ButtonClicked", name)
        AddHandler notes.KeyPressed, Sub(key) ShowEvent("Notes KeyPressed", key)
        AddHandler notes.CtrlKKeyPress, Sub() ShowEvent("Notes CtrlKKeyPress")
        AddHandler notes.SaveClicked, Sub() ShowEvent("Notes SaveClicked")
        AddHandler notes.SaveDropDownClicked, Sub(name) ShowEvent("Notes SaveDropDownClicked", name)
        AddHandler notes.OpenDropDownClicked, Sub(name) ShowEvent("Notes OpenDropDownClicked", name)
        AddHandler notes.TimecodeFormatClicked, Sub() ShowEvent("Notes TimecodeFormatClicked")
        AddHandler notes.InternalSpellCheckStarted, Sub() ShowEvent("Notes InternalSpellCheckStarted")
        AddHandler notes.InternalSpellCheckEnded, Sub() ShowEvent("Notes InternalSpellCheckEnded")
        AddHandler notes.SpellCheckStarted, Sub() ShowEvent("Notes SpellCheckStarted")
        AddHandler notes.SpellCheckEnded, Sub() ShowEvent("Notes SpellCheckEnded")
        AddHandler notes.RTBTextChanged, Sub() ShowEvent("Notes RTBTextChanged")
    End Sub

    ' The host answers with the time since it started, as HH:MM:SS:FF at the project frame rate.
    Private Sub notes_TimecodeInsertRequest() Handles notes.TimecodeInsertRequest
        ShowEvent("Notes TimecodeInsertRequest")
        Dim t As TimeSpan = clock.Elapsed
        ' The hh format gives the hours component only, so whole days are dropped. Frames are the
        ' milliseconds scaled to the frame rate and floored. At 25 fps, 1:02:03.520 gives 520 × 25
        ' / 1000 = 13, so the result is "01:02:03:13". Any elapsed time yields a frame between 00
        ' and 24.
        notes.InsertTimecode(t.ToString("hh\:mm\:ss") & ":" & CInt(Math.Floor(t.Milliseconds * notes.ProjectFrameRate / 1000)).ToString("00"))
    End Sub

    Private Sub video_UpdateProgress(ByVal text As String) Handles video.UpdateProgress
        ShowEvent("Video UpdateProgress", text)
    End Sub
    Private Sub video_ErrorEvent(ByVal text As String) Handles video.ErrorEvent
        ShowEvent("Video ErrorEvent", text)
    End Sub
    Private Sub video_LabelClicked() Handles video.LabelClicked
        ShowEvent("Video LabelClicked")
        ' Clicking the video control's label is treated as a request to stop the analysis.
        video.Cancel()
    End Sub
    ' When the analysis succeeds the host finds the cuts and lists their frames.
    Private Sub video_FinishAsyncEvent(ByVal success As Boolean) Handles video.FinishAsyncEvent
        ShowEvent("Video FinishAsyncEvent", success)
        ' A failed or cancelled run ends here, so DetectCuts never runs on partial data.
        If Not success Then Return
        video.DetectCuts()
        ' Each frame index from 0 to totalAnalyserFrames − 1 is kept where videoShotCutData is
        ' true. The query is lazy and is evaluated only when String.Join runs on the next line.
        Dim cuts = Enumerable.Range(0, video.totalAnalyserFrames).Where(Function(i) video.videoShotCutData(i))
        ShowEvent("Video cuts at frames", String.Join(" ", cuts), "of " & video.totalAnalyserFrames, "mean " & video.MeanSampleValue)
    End Sub
End Class

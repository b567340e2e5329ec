Imports System.IO
Imports Xunit
Imports Video = InteropVideoProcessor.BackgroundWorkerVideo

Public Class VideoProcessorTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets a new processor, which Dispose closes.
    ''' </summary>
    Private ReadOnly video As Video = Host.Place(New Video())
    Private ReadOnly raised As New List(Of String)
    ''' <summary>
    ''' The value is Nothing until FinishAsyncEvent fires and then holds its success flag. Tests
    ''' reset it to Nothing before waiting again.
    ''' </summary>
    Private finished As Boolean?

    ' Ten frames each of red, green and blue at 10 frames a second, losslessly coded: cuts at
    ' frames 10 and 20.
    Private Shared ReadOnly threeShots As String = MakeVideo("three-shots.avi", "color=red:s=64x48:d=1:r=10", "color=green:s=64x48:d=1:r=10", "color=blue:s=64x48:d=1:r=10")

    Public Sub New()
        AddHandler video.FinishAsyncEvent, Sub(success) finished = success
        AddHandler video.ErrorEvent, Sub(text) raised.Add("Error " & text)
        AddHandler video.UpdateProgress, Sub(text) raised.Add(text)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Host.Close(video)
    End Sub

    ''' <summary>
    ''' Each segment is an ffmpeg lavfi source, joined in order by concat. For three segments the
    ''' filter reads "[0][1][2]concat=n=3:v=1". The output is coded with ffv1 and overwrites any
    ''' earlier file.
    ''' </summary>
    Private Shared Function MakeVideo(ByVal name As String, ByVal ParamArray segments() As String) As String
        Dim file = Path.Combine(Path.GetTempPath(), name)
        Dim inputs = String.Join(" ", segments.Select(Function(s) "-f lavfi -i " & s))
        Dim labels = String.Concat(Enumerable.Range(0, segments.Length).Select(Function(i) "[" & i & "]"))
        Using ffmpeg = Process.Start("ffmpeg", "-nostdin -v error -y " & inputs & " -filter_complex " & labels & "concat=n=" & segments.Length & ":v=1 -c:v ffv1 " & file)
            ffmpeg.WaitForExit()
        End Using
        Return file
    End Function

    ''' <summary>
    ''' The 500 and 24 are passed as they stand. Baseline, min and max default to 0, 5 and 255.
    ''' </summary>
    Private Sub Analyse(ByVal file As String, Optional ByVal baseline As Double = 0, Optional ByVal min As Double = 5, Optional ByVal max As Double = 255)
        video.StartProcessing(file, 500, 24, baseline, min, max)
        WaitForFinish()
    End Sub

    Private Sub WaitForFinish()
        Dim clock = Stopwatch.StartNew()
        ' The message loop is pumped every 10 ms until finished is set or 20 seconds pass. The
        ' loop returns either way, so a timeout shows up as Nothing.
        While finished Is Nothing AndAlso clock.ElapsedMilliseconds < 20000
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    <Fact>
    Public Sub ProcessingMeasuresEachFrameAgainstTheOneBefore()
        video.totalSpotFrames = 30
        Analyse(threeShots)
        Assert.Equal(True, finished)
        Assert.Equal(30, video.totalAnalyserFrames)
        Dim data = Enumerable.Range(0, 30).Select(Function(i) video.videoFrameData(i)).ToList()
        Assert.InRange(data(10), 120, 135)
        Assert.InRange(data(20), 120, 135)
        ' Apart from the cut frames 10 and 20, each frame matches the one before it. That leaves
        ' 28 zeros, frame 0 included.
        Assert.Equal(28, data.Where(Function(d) d = 0).Count())
        Assert.Contains("ClassVideoAnalyser built graph", raised)
        Assert.Equal("", video.Label1.Text)
    End Sub

    <Fact>
    Public Sub DetectCutsMarksThePeaksAndWritesTheCutsFile()
        Analyse(threeShots)
        Dim cutsFile = Path.GetFullPath("c:\VideoCuts\cuts.dat")
        File.Delete(cutsFile)
        video.DetectCuts()
        Assert.Equal({10, 20}, Enumerable.Range(0, 30).Where(Function(i) video.videoShotCutData(i)))
        ' The 28 zero frames add nothing, so the mean is the two peaks over 29. Two peaks of 128
        ' give 256 / 29 ≈ 8.83, which CInt rounds to 9.
        Assert.Equal(CInt((video.videoFrameData(10) + video.videoFrameData(20)) / 29), video.MeanSampleValue)
        Assert.Equal(4, video.Sensitivity)
        Dim lines = File.ReadAllLines(cutsFile)
        File.Delete(cutsFile)
        ' The cuts file has 29 lines, and only the two cut frames have lines beginning with CUT
        ' followed by the frame's value.
        Assert.Equal(29, lines.Length)
        Assert.Equal({"CUT " & video.videoFrameData(10), "CUT " & video.videoFrameData(20)}, lines.Where(Function(l) l.StartsWith("CUT")))
        ' A second call at a sensitivity that no peak reaches leaves no cut of the first marked.
        video.Sensitivity = 200
        video.DetectCuts()
        File.Delete(cutsFile)
        Assert.Empty(Enumerable.Range(0, 30).Where(Function(i) video.videoShotCutData(i)))
    End Sub

    <Fact>
    Public Sub TheDifferenceParametersShapeEachFramesValue()
        ' A separate processor is run with 32 instead of 24. The loop pumps messages until its
        ' finish event fires.
        Dim peak = Function(baseline As Double, min As Double, max As Double)
                       Using other As Video = Host.Place(New Video())
                           Dim done As Boolean = False
                           AddHandler other.FinishAsyncEvent, Sub(success) done = True
                           other.StartProcessing(threeShots, 500, 32, baseline, min, max)
                           While Not done
                               Application.DoEvents()
                           End While
                           Return other.videoFrameData(10)
                       End Using
                   End Function
        Dim full = peak(0, 0, 255)
        Assert.InRange(full, 120, 135)
        ' Max caps the value and baseline is subtracted from it. A min above the value gives 0.
        ' For a full value of 128: cap 50 gives 50, baseline 100 gives 28, and min 129 gives 0.
        Assert.Equal(50, peak(0, 0, 50))
        Assert.Equal(full - 100, peak(100, 0, 255))
        Assert.Equal(0, peak(0, full + 1, 255))
    End Sub

    <Fact>
    Public Sub CancelARestartOrAFailureEndsTheWorkWithoutSuccess()
        ' At 25 frames a second, 60 seconds is 1500 frames, which is long enough to cancel
        ' mid-run.
        Dim longVideo = MakeVideo("long.avi", "testsrc=s=320x240:d=60:r=25")
        video.StartProcessing(longVideo, 500, 24, 0, 5, 255)
        video.Cancel()
        WaitForFinish()
        Assert.Equal(False, finished)
        Assert.Contains("RunWorker cancelled", raised)
        ' Starting again while busy ends the earlier run, then the new one runs to its end.
        finished = Nothing
        video.StartProcessing(longVideo, 500, 24, 0, 5, 255)
        video.StartProcessing(threeShots, 500, 24, 0, 5, 255)
        ' The second start ends the earlier run with False before it returns, since no messages
        ' are pumped in between.
        Assert.Equal(False, finished)
        finished = Nothing
        WaitForFinish()
        Assert.Equal(True, finished)
        Assert.Equal(30, video.totalAnalyserFrames)
        ' The work fails.
        AddHandler video.BackgroundWorkerShotCuts.DoWork, Sub() Throw New IOException("decoder failed")
        finished = Nothing
        Analyse(threeShots)
        Assert.Equal(False, finished)
        Assert.Contains("RunWorker errored: decoder failed", raised)
    End Sub

    <Fact>
    Public Sub AFileThatCannotBePreparedRaisesErrorEvent()
        video.StartProcessing(Path.Combine(Path.GetTempPath(), "missing.avi"), 500, 24, 0, 5, 255)
        File.WriteAllText(Path.Combine(Path.GetTempPath(), "not-a-video.avi"), "text")
        video.StartProcessing(Path.Combine(Path.GetTempPath(), "not-a-video.avi"), 500, 24, 0, 5, 255)
        video.StartProcessing(threeShots, 500, 16, 0, 5, 255)
        ' A missing file, a text file and the 16 setting each raise the same error, and no run
        ' starts, so finished stays Nothing.
        Assert.Equal(3, raised.Where(Function(r) r = "Error Analyser could not build file").Count())
        Assert.Null(finished)
    End Sub
End Class

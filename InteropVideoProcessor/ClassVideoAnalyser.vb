Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports DirectShowLib
''' <summary>
''' Runs a video file through a DirectShow graph (source, sample grabber, null renderer) and gives
''' each frame one integer: how much its sampled pixels differ from the previous frame's, so that a
''' shot cut stands out as a peak. The first frame has nothing before it and gets 0.
''' </summary>
Public Class ClassVideoAnalyser
    Implements ISampleGrabberCB

    Public Shared ReadOnly Analyser As New ClassVideoAnalyser()

    Public ReadOnly frameData As New List(Of Integer)
    Public totalFrames As Integer
    Public framesProcessedSoFar As Integer

    Private graph As IGraphBuilder
    Private sampleSize As Integer
    Private bytesPerPixel As Integer
    Private baselineRgbDiff As Double
    Private minRgbDiff As Double
    Private maxRgbDiff As Double
    Private previousFrame() As Byte
    Private cancelled As Boolean

    ''' <summary>
    ''' Builds the graph for the file. sampleSize is the number of pixels compared in each frame,
    ''' spread evenly over it; mediaSubType the bits per pixel of the RGB frames asked for, 24 or 32.
    ''' A pixel's difference is the mean of its R, G and B differences less baselineRgbDiff; one
    ''' under minRgbDiff counts as no change and one over maxRgbDiff counts as maxRgbDiff.
    ''' </summary>
    Public Function PrepareFile(ByVal fileName As String, ByVal sampleSize As Integer, ByVal mediaSubType As Integer,
                                ByVal baselineRgbDiff As Double, ByVal minRgbDiff As Double, ByVal maxRgbDiff As Double) As Boolean
        Dim subType As Guid
        Select Case mediaSubType
            Case 24
                subType = DirectShowLib.MediaSubType.RGB24
            Case 32
                subType = DirectShowLib.MediaSubType.RGB32
            Case Else
                Return False
        End Select
        Me.sampleSize = Math.Max(1, sampleSize)
        bytesPerPixel = mediaSubType \ 8
        Me.baselineRgbDiff = baselineRgbDiff
        Me.minRgbDiff = minRgbDiff
        Me.maxRgbDiff = maxRgbDiff
        frameData.Clear()
        totalFrames = 0
        framesProcessedSoFar = 0
        previousFrame = Nothing
        cancelled = False
        Try
            Dim source As IBaseFilter = Nothing
            graph = CType(New FilterGraph(), IGraphBuilder)
            DsError.ThrowExceptionForHR(graph.AddSourceFilter(fileName, "Source", source))
            Dim grabber As IBaseFilter = CType(New SampleGrabber(), IBaseFilter)
            Dim media As New AMMediaType With {.majorType = MediaType.Video, .subType = subType}
            DsError.ThrowExceptionForHR(CType(grabber, ISampleGrabber).SetMediaType(media))
            DsError.ThrowExceptionForHR(CType(grabber, ISampleGrabber).SetCallback(Me, 1))
            DsError.ThrowExceptionForHR(graph.AddFilter(grabber, "Sample grabber"))
            Dim renderer As IBaseFilter = CType(New NullRenderer(), IBaseFilter)
            DsError.ThrowExceptionForHR(graph.AddFilter(renderer, "Null renderer"))
            DsError.ThrowExceptionForHR(graph.Connect(DsFindPin.ByDirection(source, PinDirection.Output, 0), DsFindPin.ByDirection(grabber, PinDirection.Input, 0)))
            DsError.ThrowExceptionForHR(graph.Connect(DsFindPin.ByDirection(grabber, PinDirection.Output, 0), DsFindPin.ByDirection(renderer, PinDirection.Input, 0)))
        Catch ex As Exception
            graph = Nothing
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Runs the graph on the worker's thread until the file ends, or stops it early once the worker
    ''' or Cancel asks, setting e.Cancel.
    ''' </summary>
    Public Sub ProcessFile(ByVal worker As BackgroundWorker, ByVal e As DoWorkEventArgs)
        Dim control As IMediaControl = CType(graph, IMediaControl)
        Dim code As EventCode
        DsError.ThrowExceptionForHR(control.Run())
        Do While CType(graph, IMediaEvent).WaitForCompletion(100, code) <> 0
            If worker.CancellationPending OrElse cancelled Then
                e.Cancel = True
                Exit Do
            End If
        Loop
        control.Stop()
        totalFrames = frameData.Count
    End Sub

    Public Sub Cancel()
        cancelled = True
    End Sub

    Public Function SampleCB(ByVal sampleTime As Double, ByVal sample As IMediaSample) As Integer Implements ISampleGrabberCB.SampleCB
        Return 0
    End Function

    Public Function BufferCB(ByVal sampleTime As Double, ByVal buffer As IntPtr, ByVal bufferLength As Integer) As Integer Implements ISampleGrabberCB.BufferCB
        Dim frame(bufferLength - 1) As Byte
        Marshal.Copy(buffer, frame, 0, bufferLength)
        frameData.Add(If(previousFrame Is Nothing, 0, Difference(previousFrame, frame)))
        previousFrame = frame
        framesProcessedSoFar += 1
        Return 0
    End Function

    ' The mean difference of the sampled pixels, as PrepareFile describes it.
    Private Function Difference(ByVal before() As Byte, ByVal after() As Byte) As Integer
        Dim pixels As Integer = after.Length \ bytesPerPixel
        Dim stride As Integer = Math.Max(1, pixels \ sampleSize)
        Dim total As Double = 0
        Dim count As Integer = 0
        For pixel = 0 To pixels - 1 Step stride
            Dim i As Integer = pixel * bytesPerPixel
            Dim change As Double = (Math.Abs(CInt(after(i)) - before(i)) + Math.Abs(CInt(after(i + 1)) - before(i + 1)) +
                                    Math.Abs(CInt(after(i + 2)) - before(i + 2))) / 3 - baselineRgbDiff
            If change >= minRgbDiff Then total += Math.Min(change, maxRgbDiff)
            count += 1
        Next
        Return CInt(total / count)
    End Function
End Class

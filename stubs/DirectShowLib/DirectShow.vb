' Stand-in for the DirectShowLib package, which is not served here, over DirectShow, which needs
' COM and Windows. It has only the members that ClassVideoAnalyser and clsAudioPlayer
' call. Decoding is handed on to ffmpeg and ffprobe: a source filter holds the streams that ffprobe
' finds in its file, one output pin each, and a sample grabber connected to a video stream gets the
' file's real frames, bottom-up in the RGB subtype that it asked for. Sound output and rendering are
' plain stand-ins: there is no sound device or screen to send them to.
Imports System.Diagnostics
Imports System.Runtime.InteropServices
Imports System.Threading

''' <summary>
''' Drives playback of a file through a filter graph. AddSourceFilter probes the file's streams, and
''' Connect links a video pin to a sample grabber. Run then starts ffmpeg and a background thread
''' that reads fixed-size frames from its output and hands each to the grabber's BufferCB until the
''' output ends. At that point it sets the event that WaitForCompletion and Stop wait on.
''' </summary>
Public Enum PinDirection
    Input = 0
    Output = 1
End Enum

Public Enum AMStreamSelectEnableFlags
    DisableAll = 0
    Enable = 1
    EnableAll = 2
End Enum

Public Enum EventCode
    Complete = 1
End Enum

Public NotInheritable Class MediaType
    Public Shared ReadOnly Video As New Guid("73646976-0000-0010-8000-00aa00389b71")
    Public Shared ReadOnly Audio As New Guid("73647561-0000-0010-8000-00aa00389b71")
End Class

Public NotInheritable Class MediaSubType
    Public Shared ReadOnly RGB24 As New Guid("e436eb7d-524f-11ce-9f53-0020af0ba770")
    Public Shared ReadOnly RGB32 As New Guid("e436eb7e-524f-11ce-9f53-0020af0ba770")
End Class

Public Class AMMediaType
    Public majorType As Guid
    Public subType As Guid
End Class

Public NotInheritable Class DsError
    Public Shared Sub ThrowExceptionForHR(ByVal hr As Integer)
        If hr < 0 Then Throw New COMException("DirectShow error 0x" & Hex(hr), hr)
    End Sub
End Class

Public NotInheritable Class DsFindPin
    ' The index-th pin of the filter in the given direction, or Nothing.
    Public Shared Function ByDirection(ByVal filter As IBaseFilter, ByVal direction As PinDirection, ByVal index As Integer) As IPin
        Return CType(filter, Filter).Pins.Where(Function(p) p.Direction = direction).ElementAtOrDefault(index)
    End Function
End Class

Public Interface IBaseFilter
End Interface

Public Interface IPin
End Interface

Public Interface IMediaSample
End Interface

Public Interface IGraphBuilder
    Function AddFilter(ByVal filter As IBaseFilter, ByVal name As String) As Integer
    Function AddSourceFilter(ByVal fileName As String, ByVal filterName As String, ByRef filter As IBaseFilter) As Integer
    Function Connect(ByVal pinOut As IPin, ByVal pinIn As IPin) As Integer
    Function Render(ByVal pinOut As IPin) As Integer
End Interface

Public Interface IMediaControl
    Function Run() As Integer
    Function Pause() As Integer
    Function [Stop]() As Integer
End Interface

Public Interface IMediaEvent
    Function WaitForCompletion(ByVal msTimeout As Integer, ByRef evCode As EventCode) As Integer
End Interface

Public Interface IAMStreamSelect
    Function Enable(ByVal index As Integer, ByVal flags As AMStreamSelectEnableFlags) As Integer
End Interface

Public Interface ISampleGrabber
    Function SetMediaType(ByVal mediaType As AMMediaType) As Integer
    Function SetCallback(ByVal callback As ISampleGrabberCB, ByVal whichMethodToCallback As Integer) As Integer
End Interface

Public Interface ISampleGrabberCB
    Function SampleCB(ByVal sampleTime As Double, ByVal sample As IMediaSample) As Integer
    Function BufferCB(ByVal sampleTime As Double, ByVal buffer As IntPtr, ByVal bufferLength As Integer) As Integer
End Interface

Friend Module HResult
    Public Const S_OK As Integer = 0
    Public Const E_ABORT As Integer = &H80004004
    Public Const E_INVALIDARG As Integer = &H80070057
    Public Const E_NOTIMPL As Integer = &H80004001
    Public Const VFW_E_NOT_FOUND As Integer = &H80040216
    Public Const VFW_E_NO_ACCEPTABLE_TYPES As Integer = &H80040207
    Public Const VFW_E_ALREADY_CONNECTED As Integer = &H80040204
End Module

Public Class Pin
    Implements IPin
    Friend ReadOnly Owner As Filter
    Friend ReadOnly Direction As PinDirection
    Friend ReadOnly Stream As Integer
    Friend ConnectedTo As Pin

    Friend Sub New(ByVal owner As Filter, ByVal direction As PinDirection, Optional ByVal stream As Integer = -1)
        Me.Owner = owner
        Me.Direction = direction
        Me.Stream = stream
    End Sub
End Class

Public MustInherit Class Filter
    Implements IBaseFilter
    Friend ReadOnly Pins As New List(Of Pin)
End Class

''' <summary>The file's streams, as ffprobe lists them: one output pin each.</summary>
Public Class SourceFilter
    Inherits Filter
    Implements IAMStreamSelect
    Friend ReadOnly FileName As String
    ' Each stream's codec type, then for video its width and height, as ffprobe lists them.
    Friend ReadOnly Streams As New List(Of String())
    Friend Selected As Integer = -1

    Friend Sub New(ByVal fileName As String, ByVal streams As IEnumerable(Of String()))
        Me.FileName = fileName
        Me.Streams.AddRange(streams)
        For i = 0 To Me.Streams.Count - 1
            Pins.Add(New Pin(Me, PinDirection.Output, i))
        Next
    End Sub

    Public Function Enable(ByVal index As Integer, ByVal flags As AMStreamSelectEnableFlags) As Integer Implements IAMStreamSelect.Enable
        If index < 0 OrElse index >= Streams.Count Then Return E_INVALIDARG
        If flags = AMStreamSelectEnableFlags.Enable Then Selected = index
        If flags = AMStreamSelectEnableFlags.DisableAll AndAlso Selected = index Then Selected = -1
        Return S_OK
    End Function
End Class

Public Class SampleGrabber
    Inherits Filter
    Implements ISampleGrabber
    Friend Media As AMMediaType
    Friend Callback As ISampleGrabberCB

    Public Sub New()
        Pins.Add(New Pin(Me, PinDirection.Input))
        Pins.Add(New Pin(Me, PinDirection.Output))
    End Sub

    Public Function SetMediaType(ByVal mediaType As AMMediaType) As Integer Implements ISampleGrabber.SetMediaType
        Media = mediaType
        Return S_OK
    End Function

    ' Only BufferCB (1) is called back; SampleCB (0) would need media samples, which nothing asks for.
    Public Function SetCallback(ByVal callback As ISampleGrabberCB, ByVal whichMethodToCallback As Integer) As Integer Implements ISampleGrabber.SetCallback
        If whichMethodToCallback <> 1 Then Return E_NOTIMPL
        Me.Callback = callback
        Return S_OK
    End Function
End Class

Public Class NullRenderer
    Inherits Filter

    Public Sub New()
        Pins.Add(New Pin(Me, PinDirection.Input))
    End Sub
End Class

Public Class FilterGraph
    Implements IGraphBuilder, IMediaControl, IMediaEvent

    Private ReadOnly filters As New List(Of Filter)
    Private ReadOnly finished As New ManualResetEvent(False)
    Private decoder As Process
    Private reader As Thread
    Public ReadOnly Property Running As Boolean

    Public Function AddFilter(ByVal filter As IBaseFilter, ByVal name As String) As Integer Implements IGraphBuilder.AddFilter
        filters.Add(CType(filter, Filter))
        Return S_OK
    End Function

    Public Function AddSourceFilter(ByVal fileName As String, ByVal filterName As String, ByRef filter As IBaseFilter) As Integer Implements IGraphBuilder.AddSourceFilter
        If Not IO.File.Exists(fileName) Then Return VFW_E_NOT_FOUND
        Dim streams = Tool("ffprobe", "-v error -show_entries stream=codec_type,width,height -of csv=p=0 " & Quote(fileName)).
            Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Select(Function(line) line.Trim().Split(","c)).ToList()
        If streams.Count = 0 Then Return VFW_E_NOT_FOUND
        Dim source As New SourceFilter(fileName, streams)
        filters.Add(source)
        filter = source
        Return S_OK
    End Function

    ' A sample grabber takes a video stream only, as its media type asks.
    Public Function Connect(ByVal pinOut As IPin, ByVal pinIn As IPin) As Integer Implements IGraphBuilder.Connect
        Dim output = CType(pinOut, Pin), input = CType(pinIn, Pin)
        If output Is Nothing OrElse input Is Nothing Then Return E_INVALIDARG
        If output.ConnectedTo IsNot Nothing OrElse input.ConnectedTo IsNot Nothing Then Return VFW_E_ALREADY_CONNECTED
        Dim source = TryCast(output.Owner, SourceFilter)
        ' The grabber's media type is not consulted here: any stream other than video is refused
        ' even if SetMediaType asked for audio, and pins are joined directly, whereas DirectShow's
        ' Connect negotiates the type and may insert intermediate filters.
        If source IsNot Nothing AndAlso TypeOf input.Owner Is SampleGrabber AndAlso source.Streams(output.Stream)(0) <> "video" Then Return VFW_E_NO_ACCEPTABLE_TYPES
        output.ConnectedTo = input
        input.ConnectedTo = output
        Return S_OK
    End Function

    ' Rendering ends in a plain renderer: there is no screen or sound device to send it to.
    Public Function Render(ByVal pinOut As IPin) As Integer Implements IGraphBuilder.Render
        If pinOut Is Nothing Then Return E_INVALIDARG
        Dim renderer As New NullRenderer()
        filters.Add(renderer)
        Return Connect(pinOut, renderer.Pins(0))
    End Function

    ' Decodes the stream that reaches a sample grabber on a thread of its own, handing each frame to
    ' the grabber's callback, and signals completion at the end of the file.
    Public Function Run() As Integer Implements IMediaControl.Run
        If Running Then Return S_OK
        _Running = True
        ' Only the first grabber with a connected input is driven; no other stream is decoded,
        ' audio included, unlike a DirectShow graph, which streams every connected branch.
        Dim grabber = filters.OfType(Of SampleGrabber)().FirstOrDefault(Function(g) g.Pins(0).ConnectedTo IsNot Nothing)
        If grabber Is Nothing Then Return S_OK
        Dim source = CType(grabber.Pins(0).ConnectedTo.Owner, SourceFilter)
        Dim bytesPerPixel As Integer = If(grabber.Media.subType = MediaSubType.RGB32, 4, 3)
        Dim video() As String = source.Streams(grabber.Pins(0).ConnectedTo.Stream)
        Dim frameLength As Integer = CInt(video(1)) * CInt(video(2)) * bytesPerPixel
        finished.Reset()
        decoder = Process.Start(New ProcessStartInfo("ffmpeg", "-nostdin -v error -i " & Quote(source.FileName) & " -map 0:" & grabber.Pins(0).ConnectedTo.Stream &
            " -vf vflip -f rawvideo -pix_fmt " & If(bytesPerPixel = 4, "bgr0", "bgr24") & " -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim output As IO.Stream = decoder.StandardOutput.BaseStream
        reader = New Thread(
            Sub()
                Dim frame(frameLength - 1) As Byte
                Dim buffer As IntPtr = Marshal.AllocHGlobal(frameLength)
                Try
                    Dim number As Integer = 0
                    While ReadFrame(output, frame)
                        Marshal.Copy(frame, 0, buffer, frameLength)
                        ' The sample time passed here is the frame's index, 0, 1, 2 and so on,
                        ' where DirectShow's sample grabber passes the sample's time in seconds.
                        grabber.Callback?.BufferCB(number, buffer, frameLength)
                        number += 1
                    End While
                Finally
                    Marshal.FreeHGlobal(buffer)
                    finished.Set()
                End Try
            End Sub) With {.IsBackground = True}
        reader.Start()
        Return S_OK
    End Function

    Private Shared Function ReadFrame(ByVal stream As IO.Stream, ByVal frame() As Byte) As Boolean
        Dim filled As Integer = 0
        While filled < frame.Length
            Dim count = stream.Read(frame, filled, frame.Length - filled)
            If count = 0 Then Return False
            filled += count
        End While
        Return True
    End Function

    Public Function Pause() As Integer Implements IMediaControl.Pause
        ' Only the flag is cleared: the reader thread goes on decoding and calling BufferCB,
        ' whereas a paused DirectShow graph stops delivering samples downstream.
        _Running = False
        Return S_OK
    End Function

    Public Function [Stop]() As Integer Implements IMediaControl.Stop
        _Running = False
        Try
            If Not finished.WaitOne(0) Then decoder?.Kill()
        Catch ex As Exception
            ' It reached the end of the file meanwhile and has gone.
        End Try
        reader?.Join()
        decoder?.Dispose()
        decoder = Nothing
        Return S_OK
    End Function

    Public Function WaitForCompletion(ByVal msTimeout As Integer, ByRef evCode As EventCode) As Integer Implements IMediaEvent.WaitForCompletion
        If decoder Is Nothing OrElse Not finished.WaitOne(msTimeout) Then Return E_ABORT
        evCode = EventCode.Complete
        Return S_OK
    End Function

    Private Shared Function Quote(ByVal path As String) As String
        Return """" & path.Replace("""", "\""") & """"
    End Function

    Private Shared Function Tool(ByVal name As String, ByVal arguments As String) As String
        Using p = Process.Start(New ProcessStartInfo(name, arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
            Dim text = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return If(p.ExitCode = 0, text, "")
        End Using
    End Function
End Class

' Plays a media file through a DirectShow filter graph that the constructor builds once, and lets
' the caller pick an audio stream and start or pause playback. If any step of building the graph
' throws, failed is set and the other methods should not be relied on. Every public method catches
' exceptions and reports success as a Boolean rather than throwing, and Playing changes only after
' a successful Run or Pause.
Imports DirectShowLib

Public Class clsAudioPlayer

    Dim graphBuilder As IGraphBuilder
    Dim m_streamSelect As IAMStreamSelect
    Dim MediaControl As IMediaControl

    Public failed As Boolean = False
    Public Playing As Boolean = False

    Sub New(ByVal FileName As String)
        If Config(FileName) = False Then
            failed = True
        End If
    End Sub

    Private Function Config(ByVal FileName As String) As Boolean

        Try

            Dim hr As Int32
            Dim sourceFilter As IBaseFilter = Nothing


            'Define the Filter Graph
            graphBuilder = New FilterGraph()

            'Add the source filter
            hr = graphBuilder.AddSourceFilter(FileName, "Nothing", sourceFilter)
            DsError.ThrowExceptionForHR(hr)

            MediaControl = graphBuilder

            Dim sourcePinOut = DsFindPin.ByDirection(sourceFilter, PinDirection.Output, 1)
            ' Render adds and connects whatever decoder and renderer filters are needed downstream
            ' of the source's output pin at index 1.
            DsError.ThrowExceptionForHR(graphBuilder.Render(sourcePinOut))


            ' TryCast leaves m_streamSelect Nothing when the source filter has no stream
            ' selection, and SetAudioStream then ends in its Catch and returns False.
            m_streamSelect = TryCast(sourceFilter, IAMStreamSelect)


        Catch ex As Exception
            Return False
        End Try

        Return True

    End Function

    Public Function SetAudioStream(ByVal stream As Integer) As Boolean
        ' The index handed to Enable is one above the caller's, so stream 0 selects index 1.
        stream = stream + 1
        Try
            Dim hr As Integer
            hr = m_streamSelect.Enable(stream, 0)
            ' Only this second Enable result is checked, because hr is overwritten here.
            hr = m_streamSelect.Enable(stream, AMStreamSelectEnableFlags.Enable)
            DsError.ThrowExceptionForHR(hr)

        Catch ex As Exception
            Return False
        End Try

        Return True

    End Function

    Public Function Play() As Boolean
        Try

            DsError.ThrowExceptionForHR(MediaControl.Run())
            Playing = True
        Catch ex As Exception
            Return False
        End Try

        Return True

    End Function

    Public Function Pause() As Boolean
        Try

            DsError.ThrowExceptionForHR(MediaControl.Pause())

            Playing = False
        Catch ex As Exception
            Return False
        End Try

        Return True

    End Function


End Class

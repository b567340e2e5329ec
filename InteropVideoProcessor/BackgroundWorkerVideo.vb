Imports System.ComponentModel
Imports System.Runtime.InteropServices


Partial Public Class BackgroundWorkerVideo
    Inherits UserControl

#Region " ActiveX Control Registration "

    'This sub registers the Surface-Safe control for 
    'Visual Basic 6 or other COM (ActiveX) based containers.
    '
    'Consuming code should never call this function.
    <EditorBrowsable(EditorBrowsableState.Never), ComRegisterFunction()> _
    Private Shared Sub Register(ByVal t As Type)
        ComRegistration.RegisterControl(t)
    End Sub

    'This sub un-registers the Surface-Safe control for 
    'Visual Basic 6 or other COM (ActiveX) based containers.
    '
    'Consuming code should never call this function.
    <EditorBrowsable(EditorBrowsableState.Never), ComUnregisterFunction()> _
    Private Shared Sub Unregister(ByVal t As Type)
        ComRegistration.UnregisterControl(t)
    End Sub


#End Region


#Region " Handlers for Action events "
    ' Declare events and functions to hook events from other objects - use same parameters 
    ' as the events you are hooking
    ' Events

    Public Event Click()
    Public Event DblClick()

    Private Sub InteropUserControl_Click(sender As Object, e As EventArgs) Handles MyBase.Click
        RaiseEvent Click()
    End Sub
    Private Sub InteropUserControl_DoubleClick(sender As Object, e As EventArgs) Handles Me.DoubleClick
        RaiseEvent DblClick()
    End Sub

#End Region

#Region " Handlers for properties "

    Public Shadows Property Visible() As Boolean
        Get
            Return MyBase.Visible
        End Get
        Set(ByVal value As Boolean)
            MyBase.Visible = value
        End Set
    End Property

    Public Shadows Property Enabled() As Boolean
        Get
            Return MyBase.Enabled
        End Get
        Set(ByVal value As Boolean)
            MyBase.Enabled = value
        End Set
    End Property

    Public Property ForegroundColor() As Integer
        Get
            ' COM hosts exchange colours as OLE colour integers, not Color values.
            Return ActiveXControlHelpers.GetOleColorFromColor(Me.ForeColor)
        End Get
        Set(ByVal value As Integer)
            Me.ForeColor = ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property

    Public Property BackgroundColor() As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(Me.BackColor)
        End Get
        Set(ByVal value As Integer)
            Me.BackColor = ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property

    Public Overrides Property BackgroundImage As Image
        Get
            ' The Image property returns an Image object, which cannot be used by Interop.
            ' We therefore return nothing in order to support COM
            Return Nothing
        End Get
        Set(ByVal value As Image)
            ' The Image property requires an Image object, which cannot be supported by COM
            ' We therefore show a message if the consumer attempts to set this value
            If (Not value Is Nothing) Then
                MsgBox("Setting the background image of an Interop UserControl is not supported, please use a PictureBox instead.", _
                       MsgBoxStyle.Information)
            End If
            ' The base image is cleared whatever was passed in.
            MyBase.BackgroundImage = Nothing
        End Set
    End Property

#End Region

#Region "Interop properties"


    Public Property fileName As String
        Get
            Return m_fileName
        End Get
        Set(value As String)
            m_fileName = value
        End Set
    End Property

    ReadOnly Property totalAnalyserFrames As Integer
        Get
            Return m_totalAnalyserFrames
        End Get
    End Property
    Public Property totalSpotFrames As Integer
        Get
            Return m_totalSpotFrames
        End Get
        Set(ByVal value As Integer)
            m_totalSpotFrames = value
        End Set
    End Property
    ReadOnly Property totalFramesProcessedSoFar As Integer
        Get
            Return m_totalFramesProcessedSoFar
        End Get
    End Property
    ReadOnly Property isBusy As Boolean
        Get
            ' This stays True after CancelAsync until RunWorkerCompleted has run.
            Return BackgroundWorkerShotCuts.IsBusy
        End Get
    End Property


#End Region
#Region "Analysis properties"

    ReadOnly Property maxValue As Integer
        Get
            Return m_maxValue
        End Get
    End Property
    ReadOnly Property minValue As Integer
        Get
            Return m_minValue
        End Get
    End Property
    ''' <summary>
    ''' The index is 0-based. Out of range, or before the array is set, this throws. GetValue
    ''' returns Object, which is converted to Integer.
    ''' </summary>
    ReadOnly Property videoFrameData(item As Integer) As Integer
        Get
            Return m_frameData.GetValue(item)
        End Get
    End Property
    ''' <summary>
    ''' Same indexing rule as videoFrameData.
    ''' </summary>
    ReadOnly Property videoShotCutData(item As Integer) As Boolean
        Get
            Return m_ShotCutData.GetValue(item)
        End Get
    End Property
    Public Property Sensitivity As Single
        Get
            Return m_Sensitivity
        End Get
        Set(ByVal value As Single)
            m_Sensitivity = value
        End Set
    End Property
    ReadOnly Property MeanSampleValue As Integer
        Get
            Return m_meanSampleValue
        End Get
    End Property


#End Region

#Region " Focus handling without Actions in the user control "
    Public Overrides Sub Refresh()
        MyBase.Refresh()
    End Sub

    Private Sub UserControl_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus
        ActiveXControlHelpers.HandleFocus(Me)
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.OnCreateControl()
    End Sub

    <Security.Permissions.SecurityPermission(Security.Permissions.SecurityAction.LinkDemand, Flags:=Security.Permissions.SecurityPermissionFlag.UnmanagedCode)>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' Set focus to the control if it is clicked, or tabbed to.
        ' The MSDN documentation explains this focus workaround for 
        ' user controls in .NET: "How to: Host a Windows Forms Control 
        ' in ActiveX Using Visual Basic"
        If m.Msg = &H7 Then
            ' Received WM_SETFOCUS
            Me.OnEnter(New EventArgs)

        ElseIf m.Msg = &H210 Then
            ' Received WM_PARENTNOTIFY 
            If m.WParam.ToInt32 = &H201 OrElse m.WParam.ToInt32 = &H204 Then
                '  Received WM_LBUTTONDOWN OrElse WM_RBUTTONDOWN
                If Me.ContainsFocus = False Then Me.OnEnter(New EventArgs)
            End If

        ElseIf m.Msg = &H2 Then
            ' Stops a second Dispose while disposal is already under way or done.
            If Me.IsDisposed = False AndAlso Me.Disposing = False Then
                ' WM_DESTROY
                Me.Dispose()
                GC.Collect()
            End If
        End If
        ' Forward the message to the base class 
        ' (otherwise none of the normal control stuff would work)
        MyBase.WndProc(m)
    End Sub

    Private Sub InteropUserControl_ControlAdded(ByVal sender As Object, _
    ByVal e As ControlEventArgs) Handles Me.ControlAdded
        ' The .NET Documentation entitled: "How to: Host a Windows Forms Control 
        ' in ActiveX Using Visual Basic" describes a simple work-around to get
        ' the validating code to run after the LostFocus event occurs.
        ActiveXControlHelpers.WireUpHandlers(e.Control, AddressOf ValidationHandler)
    End Sub

    Friend Sub ValidationHandler(ByVal sender As Object, ByVal e As System.EventArgs)
        ' No need to validate when the ActiveX control container
        ' gets or loses focus, only when the constituent controls
        ' get or lose focus within the ActiveX control 
        '
        If Me.ContainsFocus Then Exit Sub

        'note: ExitControl event not programmatically accessible
        Me.OnLeave(e)

        If Me.CausesValidation Then
            Dim cancel As New System.ComponentModel.CancelEventArgs
            Me.OnValidating(cancel)
            '
            If cancel.Cancel = True AndAlso Not Me.ActiveControl Is Nothing Then
                Me.ActiveControl.Focus()
            Else
                Me.OnValidated(e)
            End If
        End If
    End Sub
#End Region

    Public Delegate Sub FailedEventHandler(ByVal failedEventText As String)

    Public Event StartEvent(ByVal simpleEventText As String)
    Public Event FinishAsyncEvent(ByVal success As Boolean)
    Public Event DataReadyEvent(ByVal frame As Integer)
    Public Event UpdateProgress(ByVal text As String)
    Public Event ErrorEvent(ByVal text As String)
    Public Event LabelClicked()

#Region "members"
    Private m_fileName As String
    Private m_totalAnalyserFrames As Integer
    Private m_totalSpotFrames As Integer
    Private m_totalFramesProcessedSoFar As Integer
    Private m_stepper As Integer
    Private m_colorDepth As Integer
    Private m_sampleSize As Integer
    Private m_frameData() As Integer
    Private m_ShotCutData() As Boolean
    Private m_minValue As Integer
    Private m_maxValue As Integer
    Private m_Sensitivity As Single ' on spotting shot cuts
    Private m_meanSampleValue As Integer
#End Region

    Public Event WorkerIsBusy()

    Public Sub StartProcessing(ByVal fileName As String, _
     ByVal sampleSize As Integer, ByVal mediaSubType As Integer, _
     ByVal baselineRgbDiff As Double, _
 ByVal minRgbDiff As Double, ByVal maxRgbDiff As Double)

        RaiseEvent UpdateProgress("In StartProcessing")
        If BackgroundWorkerShotCuts.IsBusy = True Then
            RaiseEvent WorkerIsBusy()
            ' CancelAsync does not wait for the worker, so the earlier run is let finish here:
            ' RunWorkerAsync below throws while the worker is still busy.
            BackgroundWorkerShotCuts.CancelAsync()
            While BackgroundWorkerShotCuts.IsBusy
                Application.DoEvents()
            End While
        End If
        m_fileName = fileName
        m_sampleSize = sampleSize

        ' The worker starts only if the file was prepared. On failure only ErrorEvent is raised.
        Dim bSuccess As Boolean = ClassVideoAnalyser.Analyser.PrepareFile(m_fileName, m_sampleSize, mediaSubType, baselineRgbDiff, minRgbDiff, maxRgbDiff)
        If bSuccess Then
            RaiseEvent UpdateProgress("ClassVideoAnalyser built graph")
            BackgroundWorkerShotCuts.WorkerReportsProgress = True
            BackgroundWorkerShotCuts.WorkerSupportsCancellation = True
            BackgroundWorkerShotCuts.RunWorkerAsync()
            RaiseEvent UpdateProgress("Background worker has started")
            Timer1.Enabled = True
        Else
            RaiseEvent ErrorEvent("Analyser could not build file")
        End If

    End Sub
    Private Sub BackgroundWorkerShotCuts_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorkerShotCuts.DoWork
        'here we simply call analyser ProcessFile() which
        'does the processing in the background worker thread

        Me.Cancelled = False
        ' RunWorkerCompleted receives the Cancel flag and any exception from this same args
        ' object.
        ClassVideoAnalyser.Analyser.ProcessFile(BackgroundWorkerShotCuts, e)


    End Sub
    Private Sub BackgroundWorkerShotCuts_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles BackgroundWorkerShotCuts.Disposed
        RaiseEvent UpdateProgress("Worker disposed")
    End Sub
    Private Sub BackgroundWorkerShotCuts_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorkerShotCuts.RunWorkerCompleted
        'this sub is already routed through the invoke technique
        'so no need to use invoke

        'closes the timer - either cancelled or completed background work
        Me.Timer1.Enabled = False
        ' The timer is disposed here and the worker in Finally, both on the UI thread.
        Me.Timer1.Dispose()
        Try
            ' Cancelled also covers a Cancel() call. e.Cancelled is only true when e.Cancel was
            ' set in DoWork.
            If Me.Cancelled = True Or e.Cancelled = True Then
                'Reporting progress must be done manually and does not happen automatically by the BW component
                RaiseEvent FinishAsyncEvent(False)
                RaiseEvent UpdateProgress("RunWorker cancelled")
            ElseIf e.Error IsNot Nothing Then
                ' ProcessFile threw: its frame data is not whole.
                RaiseEvent FinishAsyncEvent(False)
                RaiseEvent UpdateProgress("RunWorker errored: " & e.Error.Message)
            Else
                Me.ProgressBar1.Value = 0
                Me.Label1.Text = "Copying video data..."

                ' Lets the label repaint before the copy runs on this UI thread.
                Application.DoEvents()
                'assign the frame contents to framedata for extraction of shotcuts
                m_totalAnalyserFrames = ClassVideoAnalyser.Analyser.totalFrames
                ReDim m_ShotCutData(0 To (m_totalAnalyserFrames - 1))
                ' This logs the length of the ReDim'd array, which equals totalFrames and which
                ' DetectCuts fills.
                RaiseEvent UpdateProgress("m_ShotCutData.Length: " & m_ShotCutData.Length)
                m_frameData = ClassVideoAnalyser.Analyser.frameData.ToArray()

                RaiseEvent FinishAsyncEvent(True)

                RaiseEvent UpdateProgress("RunWorker completed")
            End If
        Catch ex As Exception
            RaiseEvent UpdateProgress("RunWorker completed but errored")
        Finally
            RaiseEvent UpdateProgress("m_totalFrames: " & CStr(m_totalAnalyserFrames))
            RaiseEvent UpdateProgress("Analyser.frameData.Count - 1: " & CStr(ClassVideoAnalyser.Analyser.frameData.Count - 1))
            Me.Label1.Text = ""
            Me.ProgressBar1.Value = 0
            Me.BackgroundWorkerShotCuts.Dispose()
        End Try
    End Sub

    Private Sub BackgroundWorkerVideo_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Label1.Text = "Processing video "
    End Sub

    Public Sub Cancel()
        ClassVideoAnalyser.Analyser.Cancel()
        Me.BackgroundWorkerShotCuts.CancelAsync()


        ' Cancelled is checked on completion even if the worker finished without seeing the
        ' cancellation.
        Me.Cancelled = True
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        m_totalFramesProcessedSoFar = ClassVideoAnalyser.Analyser.framesProcessedSoFar
        Me.Label1.Text = "Processing video frame " & CStr(m_totalFramesProcessedSoFar) & " (click to cancel)"
        Try
            ' For example, 250 / 1000 * 100 = 25. A value over 100 makes the assignment throw. A
            ' zero totalSpotFrames gives Infinity or NaN, and CInt throws on that; both are
            ' swallowed here.
            Me.ProgressBar1.Value = CInt(m_totalFramesProcessedSoFar / m_totalSpotFrames * 100)
        Catch ex As Exception
            ' just ignore it if it gets more than 100
        End Try
    End Sub

#Region "shotcut detection"
    Public Sub DetectCuts()
        ' False overwrites any earlier file. The folder is created when it is missing.
        My.Computer.FileSystem.CreateDirectory("c:\VideoCuts")
        Dim sw As System.IO.StreamWriter = My.Computer.FileSystem.OpenTextFileWriter("c:\VideoCuts\cuts.dat", False)
        Dim iFrame As Integer = 0
        Dim sample As Single = 0
        Dim rightSample As Single = 0
        Dim leftSample As Single = 0
        Dim sampleAvg As Integer = 0
        Dim avgDiff As Integer = 0

        ' The default of 4 is stored back, so the Sensitivity property reads 4 afterwards.
        If m_Sensitivity = 0 Then m_Sensitivity = 4
        ' The flags and the mean of an earlier call are cleared.
        Array.Clear(m_ShotCutData, 0, m_ShotCutData.Length)
        m_meanSampleValue = 0

        ' Needs at least two frames. With one frame the mean below divides 0 by 0, and the Integer
        ' conversion of that result throws.
        For iFrame = 1 To m_frameData.Length - 1
            avgDiff = avgDiff + Math.Abs(m_frameData(iFrame) - m_frameData(iFrame - 1))
            m_meanSampleValue = m_meanSampleValue + m_frameData(iFrame)
        Next iFrame
        ' Frame 0 is left out of the sum, and the divisor is Length - 1. For frames 10, 20, 30
        ' this gives (20 + 30) / 2 = 25.
        m_meanSampleValue = m_meanSampleValue / (m_frameData.Length - 1)

        ' The differences cover Length - 1 pairs. For frames 10, 20, 30 this gives 20 / 2 = 10.
        avgDiff = avgDiff / (m_frameData.Length - 1)

        For iFrame = 1 To m_frameData.Length - 1
            leftSample = m_frameData(iFrame - 1)
            sample = m_frameData(iFrame)
            ' On the last frame rightSample keeps its value from the previous pass, which is this
            ' frame's own value (0 when there are only two frames). The frame then compares
            ' against itself, giving a difference of 0.
            If iFrame < m_frameData.Length - 1 Then rightSample = m_frameData(iFrame + 1)


            ' This averages GetAverage at iFrame-3, -2 and -1, each a mean of three frames. For
            ' iFrame = 5 it spans frames 0 to 4, with the middle frames weighted most.
            For iSampleIdx = -3 To -1
                sampleAvg = sampleAvg + GetAverage(iFrame + iSampleIdx)

            Next iSampleIdx
            ' Out-of-range windows count as 0 but are still divided by 3, so averages near the
            ' start come out low. Math.Round rounds halves to even.
            sampleAvg = Math.Round(sampleAvg / 3)

            ' Keeps the threshold at no less than m_Sensitivity, so it never becomes 0 and lets
            ' every frame through.
            If sampleAvg = 0 Then sampleAvg = 1
            ' A cut is a peak at least avgDiff - 1 above both neighbours and at least Sensitivity
            ' times the local average. And evaluates both sides of its test.
            If sample - leftSample >= (avgDiff - 1) And sample - rightSample >= (avgDiff - 1) AndAlso sample >= (sampleAvg * m_Sensitivity) Then
                ' cut found
                m_ShotCutData(iFrame) = True
                sw.Write("CUT ")

            End If

            ' Every frame from index 1 gets one line, and a cut frame carries the "CUT " prefix on
            ' that same line.
            sw.WriteLine(m_frameData(iFrame))
            ' sampleAvg is an accumulator and must start at 0 for each frame.
            sampleAvg = 0
        Next iFrame
        sw.Close()
    End Sub
    Private Function GetAverage(iStart As Integer) As Integer
        Dim iCount As Integer
        Dim sampleCount As Integer
        Dim sum As Integer
        ' Averages iStart and the two frames before it, skipping indexes outside the array. It
        ' returns 0 when none of the three exist, for example when iStart is -3.
        For iCount = -2 To 0 Step 1
            If iStart + iCount >= 0 AndAlso iStart + iCount <= UBound(m_frameData) Then
                sum = sum + m_frameData(iStart + iCount)
                sampleCount += 1
            End If
        Next iCount

        If sampleCount > 0 Then
            ' Rounds halves to even, so 5 / 2 gives 2 and 7 / 2 gives 4.
            Return Math.Round(sum / sampleCount)
        Else
            Return 0
        End If
    End Function
#End Region


    ' Explicitly destroys the container

    Public Sub Terminate()
        Dispose()
    End Sub

   

    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click
        RaiseEvent LabelClicked()
    End Sub

    Private Cancelled As Boolean = False
End Class

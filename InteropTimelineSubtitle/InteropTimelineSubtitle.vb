Imports System.ComponentModel
Imports System.Runtime.InteropServices

<ComClass(InteropTimelineSubtitle.ClassId, InteropTimelineSubtitle.InterfaceId, InteropTimelineSubtitle.EventsId)> _
Partial Public Class InteropTimelineSubtitle
    Inherits System.Windows.Forms.UserControl

#Region "COM Registration"
    ''' <summary>
    ''' These three GUIDs identify the COM class, its interface and its event interface to host
    ''' programs. Changing any of them requires re-registering the control, and hosts bound to the
    ''' old values will no longer find it.
    ''' </summary>
    Public Const ClassId As String = "abc31ac1-e79f-4a82-8995-b21a3ed44223"
    Public Const InterfaceId As String = "a0167c43-1770-491e-977f-ade5a8a49c01"
    Public Const EventsId As String = "a7cbc5a7-4bd5-40b4-ae2a-ea7cca925a0c"

    ''' <summary>
    ''' COM registration calls this when the assembly is registered. ComRegisterFunctionAttribute
    ''' requires it to stay Shared and take a single Type parameter.
    ''' </summary>
    <ComRegisterFunctionAttribute(), _
    System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
    Private Shared Sub Register(ByVal t As Type)
        ComRegistration.RegisterControl(t)
    End Sub

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never), _
    ComUnregisterFunctionAttribute()> _
    Private Shared Sub Unregister(ByVal t As Type)
        ComRegistration.UnregisterControl(t)
    End Sub
#End Region

#Region "Fields"
    Private m_hasError As Boolean
    Private m_selected As Boolean
    Private m_startTimeFrames As Integer
    Private m_endTimeFrames As Integer
    Private m_startTimeString As String
    Private m_endTimeString As String
    Private m_notes As String
    Private m_subtitleNumber As Integer
    Private m_mouseDown As Boolean
    Private m_leftEdge As Boolean
    Private m_lastPosDown As Integer
#End Region

#Region " Wire up the UserControl.Click event to simply raise the ClickEvent "

    Public Event Click()
    Public Event DblClick()

    Private Sub InteropUserControl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Click
        RaiseEvent Click()
    End Sub

    Private Sub InteropUserControl_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.DoubleClick
        RaiseEvent DblClick()
    End Sub

#End Region

#Region " Handle the Visible property "
    ''' <summary>
    ''' Redeclared so that it is exposed on the interface that ComClass generates for the host.
    ''' </summary>
    Public Overloads Property Visible() As Boolean
        Get
            Return MyBase.Visible
        End Get
        Set(ByVal value As Boolean)
            MyBase.Visible = value
        End Set
    End Property
#End Region

#Region " Handle the Enabled property "
    Public Overloads Property Enabled() As Boolean
        Get
            Return MyBase.Enabled
        End Get
        Set(ByVal value As Boolean)
            MyBase.Enabled = value
        End Set
    End Property
#End Region

#Region " Handle the ForeColor property as ForegroundColor "
    ''' <summary>
    ''' The host passes and receives OLE colour integers, which are converted to and from Color.
    ''' </summary>
    Public Property ForegroundColor() As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(MyBase.ForeColor)
        End Get
        Set(ByVal value As Integer)
            MyBase.ForeColor = ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property
#End Region

#Region " Since UserControl does not support BackgroundImage, change the property to not browsable "

    <EditorBrowsable(EditorBrowsableState.Never)> _
    <Browsable(False)> _
    Public Overrides Property BackgroundImage() As System.Drawing.Image
        Get
            ' Always Nothing. The setter discards any image and shows a message if one was given.
            Return Nothing
        End Get
        Set(ByVal value As System.Drawing.Image)
            If Not value Is Nothing Then
                MsgBox("Setting the background image of an Interop UserControl is not supported, please use a PictureBox instead.", MsgBoxStyle.Information)
            End If
            MyBase.BackgroundImage = Nothing
        End Set
    End Property

    Public Overrides Sub Refresh()
        MyBase.Refresh()
    End Sub

#End Region

#Region " Fire Leave event when focus is lost "
    Private Sub UserControl_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LostFocus
        ' Fire Leave event when focus is lost
        ' NOTE: when adding controls that can have focus to the UserControl, they should also 
        ' fire leave events in their LostFocus event to make the UserControl send the leave event
        ActiveXControlHelpers.HandleFocus(Me)
    End Sub
#End Region

#Region " Constructor "
    ''' <summary>
    ''' SupportsTransparentBackColor must be set before BackColor is set to Transparent. Without
    ''' that style, WinForms rejects a transparent back colour.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        OnCreateControl()

        ' Enable Visual Styles
        Application.EnableVisualStyles()

        ' Make control support a transparent background color
        SetStyle(ControlStyles.SupportsTransparentBackColor, True)

        ' Set background color to be transparent as default
        BackColor = Color.Transparent
    End Sub
#End Region

#Region " Handle Enter event when getting focus via tab in (since WinForms fires GotFocus instead of Enter) "

    ''' <summary>
    ''' Fixes up WinForms focus events for an ActiveX host. It also disposes the control when its
    ''' window is destroyed, then always passes the message on to the base handler.
    ''' </summary>
    <System.Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityAction.LinkDemand, Flags:=System.Security.Permissions.SecurityPermissionFlag.UnmanagedCode)> _
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Const WM_SETFOCUS As Int32 = &H7
        Const WM_PARENTNOTIFY As Int32 = &H210
        Const WM_DESTROY As Int32 = &H2
        Const WM_LBUTTONDOWN As Int32 = &H201
        Const WM_RBUTTONDOWN As Int32 = &H204

        Select Case m.Msg
            Case WM_SETFOCUS ' Handle Enter event when getting focus via tab in (since WinForms fires GotFocus instead of Enter)
                Me.OnEnter(New EventArgs)
            Case WM_PARENTNOTIFY ' Handle Enter event when clicking on control when using e.g. MDI windows (since WinForms does not fire Enter event when some other form encapsulates the control)
                ' Only handle when mouse is not over the control client area, when it's it's done in the standard WinForm control handler
                If m.WParam.ToInt32 = WM_LBUTTONDOWN OrElse m.WParam.ToInt32 = WM_RBUTTONDOWN Then
                    If Not Me.ContainsFocus Then
                        Me.OnEnter(New EventArgs)
                    End If
                End If
            Case WM_DESTROY
                ' The guard stops Dispose from running again when the window is destroyed as part
                ' of an earlier or ongoing dispose.
                If Not IsDisposed AndAlso Not Disposing Then
                    Dispose()
                End If
        End Select

        MyBase.WndProc(m)
    End Sub

#End Region

#Region " Hook up the OnLeave event handler for controls in the control's ControlAdded and ValidationHandler methods "

    Private Sub InteropUserControl_ControlAdded(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles MyBase.ControlAdded
        ActiveXControlHelpers.WireUpHandlers(e.Control, AddressOf ValidationHandler)
    End Sub

    ''' <summary>
    ''' NOTICE: When adding new controls to the UserControl and bound to DataSource properties, modify the Validation sub as follows:<br/>
    ''' 1) Add a handler for the "???.Validating" event to the AddHandler statement
    ''' 2) Add a "RemoveHandler ???.Validating, addr" call after the current RemoveHandler statement
    ''' </summary>
    ''' <param name="sender">The control where focus is lost</param>
    ''' <param name="e">Event arguments</param>
    ''' <remarks>Property exposured by control's with DataBindings can be bound to data sources.  When focus is lost the bound
    ''' data source is updated, however normally DataSources are only updated when the Validating event is not canceled.  As a
    ''' result of this, before firing the normal Leave event we must raise and handle the Validating and Validated events to
    ''' allow the DataSources to update.</remarks>
    Friend Sub ValidationHandler(ByVal sender As Object, ByVal e As System.EventArgs)
        ' THe underlying WinForms control set focus to a child control when clicked, this focus isn't cleared when the ActiveX
        ' usercontrol loses focus externally, we need to check if the control really does have focus or not.
        If Me.ContainsFocus Then Exit Sub

        ' Raise Leave event
        Me.OnLeave(e)

        ' Raise Validting/Validated if control causes validation
        If Me.CausesValidation Then
            Dim cancelArgs As New System.ComponentModel.CancelEventArgs()
            Me.OnValidating(cancelArgs)

            ' Exit Validation algorithm if event was canceled (TRICKY: Logic is opposite of non-interop code since event args were cancel <- focus improperly set)
            If cancelArgs.Cancel AndAlso Not Me.ActiveControl Is Nothing Then

                ' TRICKY: The correct focus should already be set, but since WinForms shifts focus to the child control clicked on
                ' even though that control fails validation we must force the focus back to the active control
                Me.ActiveControl.Focus()

            Else
                Me.OnValidated(e)
            End If
        End If
    End Sub
#End Region

#Region " Expose UserControl properies, methods, and events "
    Public Property BorderColor() As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(panelBorder.BackColor)
        End Get
        Set(ByVal value As Integer)
            panelBorder.BackColor = ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property
    ''' <summary>
    ''' The inner panel is given the label's colour too, so the label and the panel it sits on show
    ''' one background. Reads come from the label only.
    ''' </summary>
    Public Property BackgroundColor() As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(labelMainPanel.BackColor)
        End Get
        Set(ByVal value As Integer)
            labelMainPanel.BackColor = ActiveXControlHelpers.GetColorFromOleColor(value)
            panelFakeBorder.BackColor = labelMainPanel.BackColor
        End Set
    End Property
    Public Property TextColor() As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(labelMainPanel.ForeColor)
        End Get
        Set(ByVal value As Integer)
            labelMainPanel.ForeColor = ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property
    ''' <summary>
    ''' This is the label's text, not the UserControl's own Text.
    ''' </summary>
    Public Property Text() As String
        Get
            Return labelMainPanel.Text
        End Get
        Set(ByVal value As String)
            labelMainPanel.Text = value
        End Set
    End Property
    ''' <summary>
    ''' An invalid name is ignored. The exception is swallowed, so the current font stays as it was.
    ''' </summary>
    Public Property FontName() As String
        Get
            Return labelMainPanel.Font.Name
        End Get
        Set(ByVal value As String)
            Dim style As FontStyle = labelMainPanel.Font.Style
            Try
                labelMainPanel.Font = New Font(value, labelMainPanel.Font.Size, style)
            Catch ex As Exception
            End Try
        End Set
    End Property
    ''' <summary>
    ''' There is no catch here. A size the Font constructor rejects, such as zero or a negative
    ''' value, throws to the caller.
    ''' </summary>
    Public Property FontSize() As Single
        Get
            Return labelMainPanel.Font.Size
        End Get
        Set(ByVal value As Single)
            Dim style As FontStyle = labelMainPanel.Font.Style
            labelMainPanel.Font = New Font(labelMainPanel.Font.Name, value, style)
        End Set
    End Property
    ''' <summary>
    ''' Padding.All returns -1 when the sides differ. This setter always makes them equal, so a set
    ''' value reads back unchanged.
    ''' </summary>
    Public Property BorderSize() As Integer
        Get
            Return panelBorder.Padding.All
        End Get
        Set(ByVal value As Integer)
            panelBorder.Padding = New Padding(value)
        End Set
    End Property
    Public Property Selected() As Boolean
        Get
            Return m_selected
        End Get
        Set(ByVal value As Boolean)
            m_selected = value
            ' Keep these colour values in step with HasError. In both setters an error sets the
            ' same background whether or not the item is selected, so selection then shows only in
            ' the text and border colours.
            If Not value Then
                If Not m_hasError Then
                    TextColor = 13619151
                    BorderColor = 11316396
                    BackgroundColor = 2761759
                Else
                    TextColor = 13619151
                    BorderColor = 11316396
                    BackgroundColor = 2302877
                End If
            Else
                If Not m_hasError Then
                    TextColor = 15724527
                    BorderColor = 15527148
                    BackgroundColor = 592137
                Else
                    TextColor = 15724527
                    BorderColor = 15527148
                    BackgroundColor = 2302877
                End If
            End If

            ' Raised on every assignment, even when the value does not change. HasError raises
            ' nothing.
            RaiseEvent SelectedChanged(m_selected)
        End Set
    End Property
    ''' <summary>
    ''' Mirrors the colour table in Selected, using the current m_selected.
    ''' </summary>
    Public Property HasError() As Boolean
        Get
            Return m_hasError
        End Get
        Set(ByVal value As Boolean)
            m_hasError = value
            If Not value Then
                If Not m_selected Then
                    TextColor = 13619151
                    BorderColor = 11316396
                    BackgroundColor = 2761759
                Else
                    TextColor = 15724527
                    BorderColor = 15527148
                    BackgroundColor = 592137
                End If
            Else
                If Not m_selected Then
                    TextColor = 13619151
                    BorderColor = 11316396
                    BackgroundColor = 2302877
                Else
                    TextColor = 15724527
                    BorderColor = 15527148
                    BackgroundColor = 2302877
                End If
            End If
        End Set
    End Property
    Public Property StartTimeFrames() As Integer
        Get
            Return m_startTimeFrames
        End Get
        Set(ByVal value As Integer)
            m_startTimeFrames = value
        End Set
    End Property
    Public Property EndTimeFrames() As Integer
        Get
            Return m_endTimeFrames
        End Get
        Set(ByVal value As Integer)
            m_endTimeFrames = value
        End Set
    End Property
    Public Property StartTimeString() As String
        Get
            Return m_startTimeString
        End Get
        Set(ByVal value As String)
            m_startTimeString = value
        End Set
    End Property
    Public Property EndTimeString() As String
        Get
            Return m_endTimeString
        End Get
        Set(ByVal value As String)
            m_endTimeString = value
        End Set
    End Property
    Public Property Notes() As String
        Get
            Return m_notes
        End Get
        Set(ByVal value As String)
            m_notes = value
        End Set
    End Property
    Public Property SubtitleNumber() As Integer
        Get
            Return m_subtitleNumber
        End Get
        Set(ByVal value As Integer)
            m_subtitleNumber = value
        End Set
    End Property
    ''' <summary>
    ''' Reading Handle creates the window handle if it does not exist yet.
    ''' </summary>
    Public ReadOnly Property hWnd() As Integer
        Get
            Return CInt(Me.Handle)
        End Get
    End Property
#End Region

    Public Event labelMouseMove(ByVal shift As Integer, ByVal x As Integer, ByVal y As Integer)
    Public Event labelMouseDown(ByVal shift As Integer, ByVal x As Integer, ByVal y As Integer)
    Public Event labelMouseUp(ByVal shift As Integer, ByVal x As Integer, ByVal y As Integer)
    Public Event labelMouseLeave()
    Public Event labelRightClick(ByVal shift As Integer, ByVal x As Integer)

    Public Event BorderMouseMove(ByVal ctrlDown As Boolean, ByVal leftEdge As Boolean, ByVal x As Integer, ByVal y As Integer)
    Public Event BorderMouseDown(ByVal ctrlDown As Boolean, ByVal leftEdge As Boolean, ByVal x As Integer, ByVal y As Integer)
    Public Event BorderMouseUp()

    Public Event SelectedChanged(ByVal isSelected As Boolean)

    Private Sub panelBorder_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles panelBorder.MouseDown, panelFakeBorder.MouseDown
        ' The comparison is exact, so Ctrl together with another modifier gives False.
        Dim ctrl As Boolean = ModifierKeys = Keys.Control
        ' A press in the first four pixels (x 0 to 3) of the panel that raised the event counts as
        ' the left edge. The flag is kept and reported on every later move until the next border
        ' press.
        m_leftEdge = e.X < 4
        RaiseEvent BorderMouseDown(ctrl, m_leftEdge, e.X, e.Y)
    End Sub
    Private Sub panelBorder_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles panelBorder.MouseMove, panelFakeBorder.MouseMove
        Dim ctrl As Boolean = ModifierKeys = Keys.Control
        If m_selected Then
            panelBorder.Cursor = Cursors.SizeWE
        End If
        RaiseEvent BorderMouseMove(ctrl, m_leftEdge, e.X, e.Y)
    End Sub
    Private Sub panelBorder_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles panelBorder.MouseUp, panelFakeBorder.MouseUp
        RaiseEvent BorderMouseUp()
    End Sub

    ''' <summary>
    ''' Clicks on the child label do not raise the UserControl's own Click, so they are forwarded
    ''' here.
    ''' </summary>
    Private Sub labelMainPanel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles labelMainPanel.Click
        RaiseEvent Click()
    End Sub
    Private Sub labelMainPanel_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles labelMainPanel.MouseDown
        ' Shift codes are 1 for Shift, 2 for Ctrl and 3 for Alt. Each is an exact match, so any
        ' combination of modifiers reports 0.
        Dim shift As Integer = 0
        If ModifierKeys = Keys.Shift Then
            shift = 1
        ElseIf ModifierKeys = Keys.Control Then
            shift = 2
        ElseIf ModifierKeys = Keys.Alt Then
            shift = 3
        End If

        ' A right press sets neither the press position nor the down flag, so it never starts a
        ' drag.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            RaiseEvent labelRightClick(shift, e.X)
        Else

            ' Keep record of down event location so we can decide
            ' later if to begin dragging if mouse moves when down
            m_lastPosDown = e.X

            ' Flag the mouse as being down
            m_mouseDown = True

            RaiseEvent labelMouseDown(shift, e.X, e.Y)
        End If
    End Sub
    Private Sub labelMainPanel_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles labelMainPanel.MouseLeave
        RaiseEvent labelMouseLeave()
    End Sub
    Private Sub labelMainPanel_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles labelMainPanel.MouseMove
        Dim shift As Integer = 0
        If ModifierKeys = Keys.Shift Then
            shift = 1
        ElseIf ModifierKeys = Keys.Control Then
            shift = 2
        ElseIf ModifierKeys = Keys.Alt Then
            shift = 3
        End If
        ' Move events go out only once the pointer is more than 3 pixels from the press x. The
        ' reported x is pulled 3 pixels back toward the press point. For example, a press at 10
        ' and a move to 20 reports 17, and a move to 0 reports 3.
        If Math.Abs(m_lastPosDown - e.X) > 3 Then
            If (m_lastPosDown - e.X) < 0 Then
                If m_mouseDown Then
                    RaiseEvent labelMouseMove(shift, e.X - 3, e.Y)
                End If
            Else
                If m_mouseDown Then
                    RaiseEvent labelMouseMove(shift, e.X + 3, e.Y)
                End If
            End If
        End If
        ' The move cursor appears at the same threshold and is reset to Default on mouse up.
        If Math.Abs(m_lastPosDown - e.X) > 3 Then
            If m_mouseDown Then
                labelMainPanel.Cursor = Cursors.SizeAll
            End If
        End If
    End Sub
    Private Sub labelMainPanel_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles labelMainPanel.MouseUp
        labelMainPanel.Cursor = Cursors.Default
        ' Only Shift and Ctrl are mapped here. Alt alone reports 0 on release.
        Dim shift As Integer = 0
        If ModifierKeys = Keys.Shift Then
            shift = 1
        ElseIf ModifierKeys = Keys.Control Then
            shift = 2
        End If
        RaiseEvent labelMouseUp(shift, e.X, e.Y)
        ' The press position is left as it is. Later moves send nothing because this flag is
        ' cleared.
        If m_mouseDown Then
            m_mouseDown = False
        End If
    End Sub
End Class

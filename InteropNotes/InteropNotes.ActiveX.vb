' A Windows Forms user control that can be registered for COM and hosted as an ActiveX control,
' wrapping a rich text editor (rtbEdit) with a main toolbar and a find toolbar. Registration goes
' through the ComRegistration helper, and base click events are re-raised under COM-style names.
' WndProc and ValidationHandler together imitate the Enter, Leave and Validating sequence that an
' ActiveX host does not deliver on its own. Toolbar clicks reach the host as events carrying the
' item's name, and the remaining members pass straight through to rtbEdit's text, selection and
' font state.
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Drawing
Partial Public Class InteropNotes
    Inherits System.Windows.Forms.UserControl

#Region "ActiveX Control Framework Items"
#Region "COM Registration"
    ''' <summary>
    ''' Runs when the assembly is registered for COM and passes the control's type to the shared
    ''' registration helper.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Never)> _
    <ComRegisterFunction()> _
    Private Shared Sub Register(ByVal t As Type)
        ComRegistration.RegisterControl(t)
    End Sub

    ''' <summary>
    ''' Runs when the assembly is unregistered and reverses Register through the same helper.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Never)> _
    <ComUnregisterFunction()> _
    Private Shared Sub Unregister(ByVal t As Type)
        ComRegistration.UnregisterControl(t)
    End Sub
#End Region

#Region "ActiveX Exposed Events"
    ' Handle the control-specific Interop Events.


    Private Sub InteropUserControl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
        ' The COM Click event has no parameters, so the host learns only that a click happened.
        RaiseEvent Click()
    End Sub
    ''' <summary>
    ''' DoubleClick is re-raised as DblClick, the event name that COM hosts expect.
    ''' </summary>
    Private Sub InteropUserControl_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DoubleClick
        RaiseEvent DblClick()
    End Sub

#End Region

#Region "ActiveX and .NET Exposed Members"
    ''' <summary>
    ''' Shadows puts the property on this class's own surface while still reading and writing the
    ''' base control's visibility.
    ''' </summary>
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

    ''' <summary>
    ''' Colours cross the COM boundary as OLE colour integers, and the helper converts them in both
    ''' directions so that a host can use its native colour values.
    ''' </summary>
    Public Property ForegroundColor() As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(MyBase.ForeColor)

        End Get
        Set(ByVal value As Integer)
            MyBase.ForeColor = ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property

    Public Property BackgroundColor() As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(MyBase.BackColor)
        End Get
        Set(ByVal value As Integer)
            MyBase.BackColor = ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property

    ''' <summary>
    ''' The getter always returns Nothing, and the setter always clears the base image; a non-null
    ''' value also shows an information box first.
    ''' </summary>
    Public Overrides Property BackgroundImage() As Image
        Get
            Return Nothing
        End Get
        Set(ByVal value As Image)
            If value Is Nothing = False Then
                ' Let's warn the user if they are doing this.
                MsgBox("Setting the background image of an Interop UserControl is not supported, please use a PictureBox instead.", MsgBoxStyle.Information)
            End If
            MyBase.BackgroundImage = Nothing
        End Set
    End Property

    Public Overrides Sub Refresh()
        MyBase.Refresh()
    End Sub

    ''' <summary>
    ''' Whenever the control loses focus, the helper is asked to sort out focus between the control
    ''' and its host.
    ''' </summary>
    Private Sub UserControl_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        ' Added to address additional corner case issues.
        ActiveXControlHelpers.HandleFocus(Me)
    End Sub
#End Region
#End Region

    ''' <summary>
    ''' InitializeComponent must run first, because every later line touches ToolStripMain or
    ''' rtbEdit.
    ''' </summary>
    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        OnCreateControl()

        Application.EnableVisualStyles()
        ' RoundedEdges is set through a cast to ToolStripProfessionalRenderer, so
        ' clsMyToolStripRenderer has to be one, or the cast throws.
        ToolStripMain.Renderer = New clsMyToolStripRenderer
        CType(ToolStripMain.Renderer, ToolStripProfessionalRenderer).RoundedEdges = False
        ToolStripFind.Renderer = New clsMyToolStripRenderer
        CType(ToolStripFind.Renderer, ToolStripProfessionalRenderer).RoundedEdges = False

        ' Together these let text and files be dragged into the editor, with the drop handled by
        ' the box itself.
        rtbEdit.AllowDrop = True
        rtbEdit.EnableAutoDragDrop = True

        ' The wrap margin is worked out once, from the width at construction: a 500-pixel box
        ' wraps at 455. Nothing shown here updates it on resize.
        rtbEdit.RightMargin = rtbEdit.Width - 45

    End Sub

    ' This event handler is to handle when certain disposal issues occur.
    <System.Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityAction.LinkDemand, Flags:=System.Security.Permissions.SecurityPermissionFlag.UnmanagedCode)> _
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' Added to address corner case issues.
        If m.Msg = &H7 Then
            ' Handle when the control is getting focus to address corner case issues.
            Me.OnEnter(New EventArgs)
        ElseIf m.Msg = &H210 Then
            ' Handle when the control is receiving a mouse press inside its bounds to address corner case issues.
            If m.WParam.ToInt32 = &H201 OrElse m.WParam.ToInt32 = &H204 Then
                ' Enter is raised only when focus is not already inside, so a click on a child
                ' that already has focus does not repeat it.
                If Me.ContainsFocus = False Then
                    Me.OnEnter(New EventArgs)
                End If
            End If
        ElseIf m.Msg = &H2 Then
            ' Handle when the control is unloading/disposing.
            If (Me.IsDisposed = False AndAlso Me.Disposing = False) Then
                ' Make sure we clean up everything.
                Me.Dispose()
                ' The IsDisposed and Disposing guard above means a second destroy message does not
                ' dispose the control twice.
                GC.Collect()
            End If
        End If
        ' We can trap other messages that we need to and extend them out.
        MyBase.WndProc(m)
    End Sub

    ''' <summary>
    ''' Each child control added gets its validation-related events routed to ValidationHandler.
    ''' </summary>
    Private Sub InteropUserControl_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles Me.ControlAdded
        ' This wires up all the control's like Validating/Validated and the likes.
        ActiveXControlHelpers.WireUpHandlers(e.Control, AddressOf ValidationHandler)
    End Sub

    ' This handles full validation support for ActiveX controls hosted on a VB6 Form.
    Friend Sub ValidationHandler(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Focus still inside the control means it only moved between children, so no Leave or
        ' validation takes place.
        If (Me.ContainsFocus) Then Return

        ' The order is Leave, then Validating, then Validated unless validation is cancelled.
        Me.OnLeave(e)
        If Me.CausesValidation Then
            Dim cancelArgs As CancelEventArgs = New CancelEventArgs()
            Me.OnValidating(cancelArgs)
            ' Focus returns to the active child only if Validating was cancelled and such a child
            ' exists. A cancel with no active control still falls through to OnValidated.
            If cancelArgs.Cancel AndAlso Not (Me.ActiveControl Is Nothing) Then
                Me.ActiveControl.Focus()
            Else
                Me.OnValidated(e)
            End If
        End If
    End Sub

    'This is where you add any of your custom events

    Dim LastFoundLocation As Integer = 0
    Dim LastButtonWasNext As Boolean = True
    Dim currentSpellingError As Integer = 0
    ''' <summary>
    ''' The spell-check language starts as UK English, taken from the interop language enumeration.
    ''' </summary>
    Dim SpellCheckLanguage As Integer = Microsoft.Office.Interop.Word.WdLanguageID.wdEnglishUK

    ''' <summary>
    ''' The host's handler runs before the dirty flag is cleared, so while saving it still sees
    ''' fileIsDirty as True.
    ''' </summary>
    Private Sub btnSaveFile_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveFile.ButtonClick
        RaiseEvent SaveClicked()
        m_fileIsDirty = False
    End Sub

    ''' <summary>
    ''' The host receives the Name of the drop-down entry that was chosen and must tell the entries
    ''' apart by it.
    ''' </summary>
    Private Sub btnSaveFile_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles btnSaveFile.DropDownItemClicked
        RaiseEvent SaveDropDownClicked(e.ClickedItem.Name)
    End Sub

    Private Sub ToolStripMain_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStripMain.ItemClicked

        ' This is an exact type comparison, so items of any type derived from ToolStripButton, and
        ' other item kinds such as the save split button, raise no ButtonClicked.
        If e.ClickedItem.GetType() Is GetType(ToolStripButton) Then
            RaiseEvent ButtonClicked(e.ClickedItem.Name)
        End If
    End Sub

    Public Property fileIsDirty() As Boolean
        Get
            Return m_fileIsDirty
        End Get
        Set(ByVal value As Boolean)
            m_fileIsDirty = value
        End Set
    End Property

    ''' <summary>
    ''' Items are looked up by Name. An unknown name gives Nothing from the collection, so both get
    ''' and set throw.
    ''' </summary>
    Public Property ButtonEnabled(ByVal buttonName As String) As Boolean
        Get
            Return ToolStripMain.Items(buttonName).Enabled
        End Get
        Set(ByVal value As Boolean)
            ToolStripMain.Items(buttonName).Enabled = value
        End Set
    End Property


    Public Property LanguageID() As Integer
        Get
            Return m_LanguageID
        End Get
        Set(ByVal value As Integer)
            m_LanguageID = value
        End Set
    End Property

    Public Property SaveEnabled() As Boolean
        Get
            Return btnSaveFile.Enabled
        End Get
        Set(ByVal value As Boolean)
            btnSaveFile.Enabled = value
        End Set
    End Property

    Public Sub ClearText()
        rtbEdit.Clear()
    End Sub
    ''' <summary>
    ''' This exposes plain text, which drops formatting; rtbRTFText below carries the full RTF
    ''' markup instead.
    ''' </summary>
    Public Property rtbText() As String
        Get
            Return rtbEdit.Text
        End Get
        Set(ByVal value As String)
            rtbEdit.Text = value
        End Set
    End Property
    Public Property rtbRTFText() As String
        Get
            Return rtbEdit.Rtf
        End Get
        Set(ByVal value As String)
            rtbEdit.Rtf = value
        End Set
    End Property

    Public Property selText() As String
        Get
            Return rtbEdit.SelectedText
        End Get
        Set(ByVal value As String)
            rtbEdit.SelectedText = value
        End Set
    End Property
    ''' <summary>
    ''' Positions are character offsets into rtbEdit's text and work together with selLength to
    ''' define the selection.
    ''' </summary>
    Public Property selStart() As Integer
        Get
            Return rtbEdit.SelectionStart
        End Get
        Set(ByVal value As Integer)
            rtbEdit.SelectionStart = value
        End Set
    End Property
    Public Property selLength() As Integer
        Get
            Return rtbEdit.SelectionLength
        End Get
        Set(ByVal value As Integer)
            rtbEdit.SelectionLength = value
        End Set
    End Property

    Public Property ProjectFrameRate() As Single
        Get
            Return m_projectFrameRate
        End Get
        Set(ByVal value As Single)
            m_projectFrameRate = value
        End Set
    End Property

    Dim m_enableKeycodeToUnicode As Boolean = True

    ''' <summary>
    ''' SelectionFont is Nothing when the selection mixes fonts, so nothing changes. Otherwise only
    ''' the Bold flag is toggled: Bold|Italic becomes Italic, and Italic becomes Bold|Italic.
    ''' </summary>
    Private Sub Bold_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuBold.Click, Bold.Click
        If rtbEdit.SelectionFont Is Nothing Then Exit Sub
        Dim currentFont As System.Drawing.Font = rtbEdit.SelectionFont
        Dim fs As Drawing.FontStyle = currentFont.Style
        If rtbEdit.SelectionFont.Bold Then
            fs = (fs And Not FontStyle.Bold)
        Else
            fs = (fs Or FontStyle.Bold)
        End If
        rtbEdit.SelectionFont = New Font(rtbEdit.SelectionFont, fs)
    End Sub

    ''' <summary>
    ''' Same toggle for the Italic flag, which keeps Bold, Underline and the other styles as they
    ''' were.
    ''' </summary>
    Private Sub Italic_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuItalic.Click, Italic.Click
        If rtbEdit.SelectionFont Is Nothing Then Exit Sub
        Dim currentFont As System.Drawing.Font = rtbEdit.SelectionFont
        Dim fs As Drawing.FontStyle = currentFont.Style
        If rtbEdit.SelectionFont.Italic Then
            fs = (fs And Not FontStyle.Italic)
        Else
            fs = (fs Or FontStyle.Italic)
        End If
        rtbEdit.SelectionFont = New Font(rtbEdit.SelectionFont, fs)
    End Sub
End Class

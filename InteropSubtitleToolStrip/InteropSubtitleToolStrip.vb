' Wraps a Windows Forms tool strip in a COM-visible user control so that an ActiveX host can show
' subtitle editing buttons and hear about clicks. Clicks on plain buttons, on the main part of
' split buttons and on their pop-up menu items are passed on as events that carry the clicked
' item's Name, usually after the strip's mouse capture is released. The host drives the strip
' through properties that look items up by name, and through methods that add or remove entries of
' the comments menu. Window messages and child-control hooks raise the focus, validation and
' disposal steps that a Form would normally supply.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
''' <summary>
''' The three constants give the class, its default interface and its event interface fixed COM
''' identities. The public events declared below become the members of the event interface.
''' </summary>
<ComClass(InteropSubtitleToolStrip.ClassId, InteropSubtitleToolStrip.InterfaceId, InteropSubtitleToolStrip.EventsId)> _
Public Class InteropSubtitleToolStrip
    Inherits System.Windows.Forms.UserControl

#Region "ComRegistration"
    'COM-visible classes must provide a default constructor

    ' These  GUIDs provide the COM identity for this class 
    ' and its COM interfaces. If you change them, existing 
    ' clients will no longer be able to access the class.
    Public Const ClassId As String = "ef4fb89e-7fc4-4952-a2a5-2930ef4f7c3e"
    Public Const InterfaceId As String = "56a7ccf9-9657-4242-998a-a7479811a3ec"
    Public Const EventsId As String = "6e20b5b4-e345-4d58-92dc-072a2df53969"

    ' These routines are also required for ComVisible classes.
    ' *     They perform custom registration tasks.
    ' *     In this case, adding/removing the custom 
    ' *     subkey to the registry (this register a specific category of control).
    <ComRegisterFunctionAttribute(), EditorBrowsableAttribute(EditorBrowsableState.Never)> _
    Private Shared Sub Register(ByVal t As Type)
        ' Runs when the assembly is registered for COM, and passes the type being registered to a
        ' shared helper. Unregister does the same on removal.
        ComRegistration.RegisterControl(t)
    End Sub

    <ComUnregisterFunctionAttribute(), EditorBrowsableAttribute(EditorBrowsableState.Never)> _
    Private Shared Sub Unregister(ByVal t As Type)
        ComRegistration.UnregisterControl(t)
    End Sub

    ' Declare events for drop-down and buttons
    Public Event ButtonClicked(ByVal ButtonName As String)

    Public Event RowButtonClicked()
    Public Event RowDropDownClicked(ByVal ButtonName As String)
    Public Event OutlineButtonClicked()
    Public Event OutlineDropDownClicked(ByVal ButtonName As String)
    Public Event ColorButtonClicked()
    Public Event ColorDropDownClicked(ByVal ButtonName As String)
    Public Event CommentButtonClicked()
    Public Event CommentDropDownClicked(ByVal ButtonName As String)

    Public Event EditZeroSubtitleClicked()
    Public Event ZeroSubtitleClicked()
    Public Event ZeroSubtitleRightClicked()

    ''' <summary>
    ''' Carries "normal" or "large" from the two size handlers further down.
    ''' </summary>
    Public Event CommentFieldSizeChanged(ByVal ButtonName As String)

#End Region

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

        ' This call is required by the ActiveX Control Interop
        OnCreateControl()

        Application.EnableVisualStyles()

        ' The custom renderer must be assigned before the next line runs, because that cast
        ' assumes the renderer derives from ToolStripProfessionalRenderer. Setting RoundedEdges to
        ' False squares the strip's corners.
        Me.ToolStripMain.Renderer = New clsMyToolStripRenderer
        CType(Me.ToolStripMain.Renderer, ToolStripProfessionalRenderer).RoundedEdges = False
    End Sub

#End Region

#Region "Inherites overrides and shadows"

    ''' <summary>
    ''' Visible and Enabled are declared again with Overloads and only pass through to the base
    ''' members, so that they are declared on this class itself.
    ''' </summary>
    Public Overloads Property Visible() As Boolean
        Get
            Return MyBase.Visible
        End Get
        Set(ByVal Value As Boolean)
            MyBase.Visible = Value
        End Set
    End Property

    Public Overloads Property Enabled() As Boolean
        Get
            Return MyBase.Enabled
        End Get
        Set(ByVal Value As Boolean)
            MyBase.Enabled = Value
        End Set
    End Property

    ''' <summary>
    ''' Host colours travel as integers. The getter converts ForeColor out and the setter converts
    ''' the integer back, both through the helper class, so the host never handles a Color
    ''' structure.
    ''' </summary>
    Public Overloads Property ForegroundColor() As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(Me.ForeColor)
        End Get
        Set(ByVal Value As Integer)
            Me.ForeColor = ActiveXControlHelpers.GetColorFromOleColor(Value)
        End Set
    End Property

    Public Overloads Property BackgroundColor() As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(Me.BackColor)
        End Get
        Set(ByVal Value As Integer)
            Me.BackColor = ActiveXControlHelpers.GetColorFromOleColor(Value)
        End Set
    End Property

    ''' <summary>
    ''' The getter always returns Nothing and the setter always clears the base image. A non-null
    ''' value only produces an information box.
    ''' </summary>
    Public Overrides Overloads Property BackgroundImage() As System.Drawing.Image
        Get
            Return Nothing
        End Get
        Set(ByVal Value As System.Drawing.Image)
            If Value IsNot Nothing Then
                MsgBox("Setting the background image of an Interop UserControl is not supported, please use a PictureBox instead.", MsgBoxStyle.Information)
            End If
            MyBase.BackgroundImage = Nothing
        End Set
    End Property

    Public Overrides Sub Refresh()
        MyBase.Refresh()
    End Sub

    <System.Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityAction.LinkDemand, Flags:=System.Security.Permissions.SecurityPermissionFlag.UnmanagedCode)> _
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' These are the standard Win32 message numbers. A focus message raises Enter, and a mouse
        ' press on a child raises Enter only when focus is not already inside. Destroying the
        ' window disposes the control once, and every message still reaches the base WndProc
        ' afterwards.
        Const WM_SETFOCUS As Integer = &H7
        Const WM_PARENTNOTIFY As Integer = &H210
        Const WM_DESTROY As Integer = &H2
        Const WM_LBUTTONDOWN As Integer = &H201
        Const WM_RBUTTONDOWN As Integer = &H204

        If m.Msg = WM_SETFOCUS Then
            OnEnter(EventArgs.Empty)
        ElseIf (m.Msg = WM_PARENTNOTIFY _
          AndAlso (m.WParam.ToInt32() = WM_LBUTTONDOWN _
          OrElse m.WParam.ToInt32() = WM_RBUTTONDOWN)) Then

            ' Without this check, each click on a child while the control is already active would
            ' raise Enter again.
            If Not ContainsFocus Then
                OnEnter(EventArgs.Empty)
            End If
        ElseIf m.Msg = WM_DESTROY Then
            ' The guard stops a second WM_DESTROY, or one that arrives during Dispose itself, from
            ' disposing the control again.
            If Not Me.IsDisposed AndAlso Not Me.Disposing Then
                Dispose()
                ''Added for ActiveX: in some cases ActiveX is unable to fully dispose
                GC.Collect()
            End If
        End If

        MyBase.WndProc(m)
    End Sub

#End Region

#Region "Event Handling"

    ''Hook up events on controls added after the Form is loaded
    Private Sub InteropUserControl_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles Me.ControlAdded
        ' Each control added to this one gets ValidationHandler wired to it through the helper,
        ' which drives the Form-like leave and validate sequence.
        ActiveXControlHelpers.WireUpHandlers(e.Control, AddressOf ValidationHandler)
    End Sub

    ''Validate like a Form would
    Friend Sub ValidationHandler(ByVal sender As Object, ByVal e As EventArgs)
        ' Continues only once focus has left the whole control, so a move between two children
        ' inside it returns here. It then raises Leave, and Validating only if CausesValidation is
        ' set. A cancelled Validating puts focus back on the active child instead of raising
        ' Validated.
        If ContainsFocus Then Return
        'Detect OnLeave
        OnLeave(e)
        'Detect OnValidating
        If CausesValidation Then
            Dim args As New CancelEventArgs()
            OnValidating(args)
            'Detect CancelEventArgs properties
            If args.Cancel AndAlso ActiveControl IsNot Nothing Then
                ActiveControl.Focus()
            Else
                'Detect OnValidated
                OnValidated(e)
            End If
        End If
    End Sub

#End Region

#Region "Add and remove comment field items"
    ''' <summary>
    ''' The name serves as both caption and Name so that RemoveMenuItem can find the item. Nothing
    ''' prevents duplicate names, so adding the same name twice leaves two entries.
    ''' </summary>
    Public Sub AddMenuItem(ByVal menuItemName As String)
        ''Add a new drop-down menu item
        Dim newMenuItem As ToolStripMenuItem
        newMenuItem = New ToolStripMenuItem(menuItemName)
        Me.Comments.DropDownItems.Add(newMenuItem)
        newMenuItem.Name = menuItemName
    End Sub

    ''' <summary>
    ''' Removes every item whose Name matches, so all duplicates go. A name with no match changes
    ''' nothing. Any exception is caught and dropped, so the caller gets no signal either way.
    ''' </summary>
    Public Sub RemoveMenuItem(ByVal menuItemName As String)
        ''Remove a drop-down menu item
        Try
            Dim existingMenuItem As ToolStripItem
            ' A copy of the items is walked, as removing from the collection itself ends its walk.
            For Each existingMenuItem In Me.Comments.DropDownItems.Cast(Of ToolStripItem)().ToList()
                If existingMenuItem.Name = menuItemName Then
                    Me.Comments.DropDownItems.Remove(existingMenuItem)
                End If
            Next

        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "Toolstrip events"

#Region "EmptyEvents"

    Private Sub ToolStripMain_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ToolStripMain.DragDrop

    End Sub

#End Region

#Region "Buttons"
    ''' <summary>
    ''' GetType Is tests the exact type, so split buttons and any other kinds of item on the strip
    ''' are skipped here. Split buttons raise their own events through the handlers below.
    ''' </summary>
    Private Sub ToolStripMain_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStripMain.ItemClicked
        ' Workround to avoid Access issue when addin has been disabled and re-enabled
        If e.ClickedItem.GetType Is GetType(ToolStripButton) Then
            ToolStripMain.Capture = False
            RaiseEvent ButtonClicked(e.ClickedItem.Name)
        End If
    End Sub
#End Region

#Region "Outline Drop-downs"
    ''' <summary>
    ''' Fires only for the main part of the split button. The arrow part is handled by the MouseDown
    ''' handler, which opens cmOutline.
    ''' </summary>
    Private Sub Outline_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Outline.ButtonClick
        ToolStripMain.Capture = False
        RaiseEvent OutlineButtonClicked()
    End Sub

    ''' <summary>
    ''' The Name of the chosen menu entry is forwarded unchanged after mouse capture is released.
    ''' </summary>
    Private Sub Outline_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmOutline.ItemClicked
        ToolStripMain.Capture = False
        RaiseEvent OutlineDropDownClicked(e.ClickedItem.Name)
    End Sub

    ''' <summary>
    ''' A press to the right of ButtonBounds lands on the drop-down arrow. The menu opens at the
    ''' item's left edge, one pixel above its bottom edge. For example, an item at (40, 2) with
    ''' height 22, on a strip whose screen origin is (100, 200), opens the menu at (140, 223).
    ''' </summary>
    Private Sub Outline_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Outline.MouseDown
        If e.X > Outline.ButtonBounds.Right Then
            Dim buttonLocation As Point = New Point(Outline.Bounds.X, Outline.Bounds.Y)
            Dim screenLocation As Point

            screenLocation = ToolStripMain.PointToScreen(buttonLocation)
            cmOutline.Show(screenLocation.X, screenLocation.Y + Outline.ButtonBounds.Height - 1)
        End If
    End Sub
#End Region

#Region "Color Drop-down"
    ''' <summary>
    ''' Same pattern as Outline: mouse capture is released, then the host is told about the
    ''' main-part click.
    ''' </summary>
    Private Sub Color_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Color.ButtonClick
        ToolStripMain.Capture = False
        RaiseEvent ColorButtonClicked()
    End Sub
    Private Sub Color_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmColor.ItemClicked
        ToolStripMain.Capture = False
        RaiseEvent ColorDropDownClicked(e.ClickedItem.Name)
    End Sub
    ''' <summary>
    ''' Uses the same arrow test and menu placement as Outline_MouseDown, with cmColor.
    ''' </summary>
    Private Sub Color_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Color.MouseDown
        If e.X > Color.ButtonBounds.Right Then
            Dim buttonLocation As Point = New Point(Color.Bounds.X, Color.Bounds.Y)
            Dim screenLocation As Point

            screenLocation = ToolStripMain.PointToScreen(buttonLocation)
            cmColor.Show(screenLocation.X, screenLocation.Y + Color.ButtonBounds.Height - 1)
        End If
    End Sub
#End Region

#Region "Row Drop-down"
    ''' <summary>
    ''' Releases mouse capture before the host is told about a click on the main part of Row.
    ''' </summary>
    Private Sub Row_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Row.ButtonClick
        ToolStripMain.Capture = False
        RaiseEvent RowButtonClicked()
    End Sub

    ''' <summary>
    ''' The host receives the entry's Name. The RowN Click handlers below also update the caption to
    ''' match.
    ''' </summary>
    Private Sub Row_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmRow.ItemClicked
        ToolStripMain.Capture = False
        RaiseEvent RowDropDownClicked(e.ClickedItem.Name)
    End Sub

    ''' <summary>
    ''' Uses the same arrow test and menu placement as Outline_MouseDown, with cmRow.
    ''' </summary>
    Private Sub Row_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Row.MouseDown
        If e.X > Row.ButtonBounds.Right Then
            Dim buttonLocation As Point = New Point(Row.Bounds.X, Row.Bounds.Y)
            Dim screenLocation As Point

            screenLocation = ToolStripMain.PointToScreen(buttonLocation)
            cmRow.Show(screenLocation.X, screenLocation.Y + Row.ButtonBounds.Height - 1)
        End If
    End Sub
#End Region

#Region "Comments Drop-down"
    ''' <summary>
    ''' Releases mouse capture, then reports a click on the main part of Comments.
    ''' </summary>
    Private Sub Comments_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Comments.ButtonClick
        ToolStripMain.Capture = False
        RaiseEvent CommentButtonClicked()
    End Sub
    ''' <summary>
    ''' Handles both the comments menu and the DisplayComments submenu. Clicking the DisplayComments
    ''' entry itself raises nothing and leaves its submenu open. Any other entry closes cmComments
    ''' and raises that entry's Name, without releasing capture as the other drop-down handlers do.
    ''' </summary>
    Private Sub cmComments_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmComments.ItemClicked, DisplayComments.DropDownItemClicked
        If e.ClickedItem.Name <> "DisplayComments" Then
            cmComments.Close()
            RaiseEvent CommentDropDownClicked(e.ClickedItem.Name)
        End If
    End Sub

    ''' <summary>
    ''' Uses the same arrow test and menu placement as Outline_MouseDown, with cmComments.
    ''' </summary>
    Private Sub Comments_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Comments.MouseDown
        If e.X > Comments.ButtonBounds.Right Then
            Dim buttonLocation As Point = New Point(Comments.Bounds.X, Comments.Bounds.Y)
            Dim screenLocation As Point

            screenLocation = ToolStripMain.PointToScreen(buttonLocation)
            cmComments.Show(screenLocation.X, screenLocation.Y + Comments.ButtonBounds.Height - 1)
        End If
    End Sub

    ''' <summary>
    ''' These raise fixed strings rather than item names, so the host gets "normal" or "large"
    ''' whatever the menu items are called.
    ''' </summary>
    Private Sub CommentFieldHeightNormal_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent CommentFieldSizeChanged("normal")
    End Sub
    Private Sub CommentFieldHeightLarge_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent CommentFieldSizeChanged("large")
    End Sub
#End Region

#End Region

#Region "ToolStripHandlers"

    ''' <summary>
    ''' buttonName must match the Name of an item placed directly on ToolStripMain. The string
    ''' indexer searches only the top-level items, not drop-down entries.
    ''' </summary>
    Property ButtonEnabled(buttonName As String) As Boolean

        Set(value As Boolean)
            ToolStripMain.Items(buttonName).Enabled = value
        End Set

        Get
            Return ToolStripMain.Items(buttonName).Enabled
        End Get

    End Property


    ''' <summary>
    ''' Only items whose exact type is ToolStripButton are considered. The setter changes every
    ''' match, and the getter returns the first match, or False when nothing matches. button has no
    ''' declared type, so its members are bound at run time.
    ''' </summary>
    Property ButtonChecked(buttonName As String) As Boolean
        Set(value As Boolean)
            Dim button

            For Each button In ToolStripMain.Items
                If button.GetType Is GetType(ToolStripButton) Then
                    If button.Name = buttonName Then
                        button.Checked = value
                    End If
                End If
            Next

        End Set

        Get
            Dim button
            For Each button In ToolStripMain.Items
                If button.GetType Is GetType(ToolStripButton) Then
                    If button.Name = buttonName Then
                        Return button.Checked
                    End If
                End If
            Next
        End Get
    End Property

    ''' <summary>
    ''' Setting this property also runs Zero_CheckedChanged, which recolours the item.
    ''' </summary>
    Property ZeroButtonChecked() As Boolean
        Set(value As Boolean)
            Zero.Checked = value
        End Set

        Get
            Return Zero.Checked
        End Get

    End Property


    ''' <summary>
    ''' The setter writes the caption directly and bypasses the Row menu, so any text can be shown,
    ''' not just R01 to R11.
    ''' </summary>
    Property RowText() As String
        Set(value As String)
            Row.Text = value
        End Set

        Get
            Return Row.Text
        End Get
    End Property

    ''' <summary>
    ''' Returns the strip's window handle rather than the user control's, converted to Integer for
    ''' the host. Reading Handle creates the window if it does not exist yet.
    ''' </summary>
    ReadOnly Property hWnd() As Integer
        Get
            Return ToolStripMain.Handle.ToInt32
        End Get
    End Property

#End Region

#Region "Check Exclusive Buttons"
    ''' <summary>
    ''' The four alignment buttons act as a radio group. Unchecking the others raises their own
    ''' CheckedChanged, but those handlers act only when their button is checked, so the chain stops
    ''' after one level. Unchecking the checked button leaves none checked.
    ''' </summary>
    Private Sub AlignLeft_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AlignLeft.CheckedChanged
        If AlignLeft.Checked Then
            AlignCentre.Checked = False
            AlignRight.Checked = False
            AlignCentreLeft.Checked = False
        End If
    End Sub

    Private Sub AlignRight_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AlignRight.CheckedChanged
        If AlignRight.Checked Then
            AlignCentre.Checked = False
            AlignLeft.Checked = False
            AlignCentreLeft.Checked = False
        End If
    End Sub

    Private Sub AlignCentre_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AlignCentre.CheckedChanged
        If AlignCentre.Checked Then
            AlignLeft.Checked = False
            AlignRight.Checked = False
            AlignCentreLeft.Checked = False
        End If
    End Sub

    Private Sub AlignCentreLeft_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AlignCentreLeft.CheckedChanged
        If AlignCentreLeft.Checked Then
            AlignLeft.Checked = False
            AlignRight.Checked = False
            AlignCentre.Checked = False
        End If
    End Sub

#End Region

#Region "Replicate proper design methods"

#Region "Drop-downs"

    ''' <summary>
    ''' Each RowN entry writes a two-digit code into the split button's caption: Row3 gives "R03"
    ''' and Row10 gives "R10".
    ''' </summary>
    Private Sub Row1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Row1.Click
        Row.Text = "R01"
    End Sub

    Private Sub Row2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Row2.Click
        Row.Text = "R02"
    End Sub

    Private Sub Row3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Row3.Click
        Row.Text = "R03"
    End Sub

    Private Sub Row4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Row4.Click
        Row.Text = "R04"
    End Sub

    Private Sub Row5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Row5.Click
        Row.Text = "R05"
    End Sub
    Private Sub Row6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Row6.Click
        Row.Text = "R06"
    End Sub

    Private Sub Row7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Row7.Click
        Row.Text = "R07"
    End Sub

    Private Sub Row8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Row8.Click
        Row.Text = "R08"
    End Sub

    Private Sub Row9_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Row9.Click
        Row.Text = "R09"
    End Sub

    Private Sub Row10_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Row10.Click
        Row.Text = "R10"
    End Sub

    Private Sub Row11_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Row11.Click
        Row.Text = "R11"
    End Sub

#End Region

#Region "Zero"
    ''' <summary>
    ''' Black marks the checked state and gray the unchecked one. The colour follows every change,
    ''' whether it comes from a click or from ZeroButtonChecked.
    ''' </summary>
    Private Sub Zero_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Zero.CheckedChanged
        If Zero.Checked Then
            Zero.ForeColor = System.Drawing.Color.Black
        Else
            Zero.ForeColor = System.Drawing.Color.Gray
        End If
    End Sub
#End Region
#End Region

    ''' <summary>
    ''' Swaps six item images between two resource sets. Items not named here keep their images, and
    ''' calling this twice with the same value changes nothing visible.
    ''' </summary>
    Public Sub SwitchImages(useNew As Boolean)
        If useNew Then
            InsertBefore.Image = My.Resources.addbefore_new
            InsertAfter.Image = My.Resources.addafter_new
            Delete.Image = My.Resources.delete_new
            MergeLast.Image = My.Resources.mergelast_new
            Merge.Image = My.Resources.mergenext_new
            Split.Image = My.Resources.split_new

        Else
            InsertBefore.Image = My.Resources.addbefore_old
            InsertAfter.Image = My.Resources.addafter_old
            Delete.Image = My.Resources.delete_old
            MergeLast.Image = My.Resources.mergelast_old
            Merge.Image = My.Resources.mergenext_old
            Split.Image = My.Resources.split_old
        End If
    End Sub

End Class

' Declares the fields and events of a rich-text notes editor built as a Windows Forms UserControl
' and exposed to COM through the ComClass attribute. Win32 keyboard calls from user32 turn
' virtual-key codes into characters. Public events let both .NET and COM hosts react to toolbar,
' editing, timecode and spell-check actions. Class-level arrays and counters hold spell-check
' state across calls. Designer-generated WithEvents fields hold the toolbar, find panel, editor
' and context-menu controls, and Dispose releases the components container.
#Region "Imports List"
#Region "InteropNotes"
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Text
#End Region
#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<ComClass(InteropNotes.ClassId, InteropNotes.InterfaceId, InteropNotes.EventsId)> _
Partial Public Class InteropNotes
    Inherits System.Windows.Forms.UserControl

#Region "COM GUIDs"
    ''' <summary>
    ''' ComClass uses these three constants as the class ID, class-interface ID and events-interface
    ''' ID, so changing any of them breaks COM clients already registered against the old values.
    ''' </summary>
    Public Const ClassId As String = "b9c407fb-1625-4f43-a9eb-daba318e9785"
    Public Const InterfaceId As String = "378b83fc-4a39-473a-af8b-7e04cc6730a5"
    Public Const EventsId As String = "2319fbbd-d01b-460c-8a3d-0fd908ce09ca"
#End Region

    'used for the keycode-to-Unicode conversion
    <DllImport("user32.dll")> _
    Private Shared Function ToUnicodeEx(wVirtKey As UInteger, wScanCode As UInteger, lpKeyState As Byte(), _
       <Out(), MarshalAs(UnmanagedType.LPWStr)> pwszBuff As StringBuilder, cchBuff As Integer, _
       wFlags As UInteger, dwhkl As IntPtr) As Integer
    End Function

#Region "InteropNotes Functions"
    ''' <summary>
    ''' Returns a keyboard layout handle, the kind of value ToUnicodeEx takes as dwhkl, so a
    ''' conversion can use a chosen layout rather than the calling thread's current one.
    ''' </summary>
    <DllImport("user32.dll")> _
    Public Shared Function GetKeyboardLayout(idThread As UInteger) As IntPtr
    End Function
    ''' <summary>
    ''' Writes the characters for a key into pwszBuff using a key-state array. A negative result
    ''' means a dead key, 0 means no character, and a positive value is the number of characters
    ''' written. cchBuff must not exceed the StringBuilder's capacity.
    ''' </summary>
    <DllImport("user32.dll")> _
    Public Shared Function ToUnicode(wVirtKey As UInteger, wScanCode As UInteger, _
                                     lpKeyState As Byte(), _
                                     <Out(), _
                                      MarshalAs(UnmanagedType.LPWStr)> _
                                     pwszBuff As StringBuilder, _
                                     cchBuff As Integer, _
                                     wFlags As UInteger) _
                                     As Integer
    End Function
    ''' <summary>
    ''' Fills a caller-supplied array with the state of all 256 virtual keys, so the array must have
    ''' at least 256 elements. A False result means the contents cannot be relied on.
    ''' </summary>
    <DllImport("user32.dll")> _
    Public Shared Function GetKeyboardState(ByVal lpKeyState() As Byte) As Boolean
    End Function
    ''' <summary>
    ''' The MapType argument selects the direction of translation, for example virtual key to scan
    ''' code, which gives the wScanCode value that ToUnicode and ToUnicodeEx need.
    ''' </summary>
    <DllImport("user32.dll")> _
    Public Shared Function MapVirtualKey(ByVal uCode As UInteger, ByVal uMapType As MapType) As UInteger
    End Function

#End Region
    ''' <summary>
    ''' With ComClass, these public events are also exposed on the COM events interface identified
    ''' by EventsId, so renaming one or changing its signature changes what COM sinks receive.
    ''' </summary>
    Public Event Click As ClickEventHandler
    Public Event DblClick As DblClickEventHandler
    Public Event KeyPressed As KeyPressedEventHandler
    Public Event CtrlKKeyPress As CtrlKKeyPressEventHandler
    Public Event ButtonClicked As ButtonClickedEventHandler
    Public Event SaveDropDownClicked As SaveDropDownClickedEventHandler
    Public Event SaveClicked As SaveClickedEventHandler
    Public Event OpenDropDownClicked As OpenDropDownClickedEventHandler
    Public Event TimecodeFormatClicked As TimecodeFormatClickedEventHandler
    Public Event TimecodeInsertRequest As TimecodeInsertRequestEventHandler
    ''' <summary>
    ''' This pair is declared separately from the SpellCheckStarted and SpellCheckEnded events
    ''' below, so spell-check notifications have two distinct event names for subscribers.
    ''' </summary>
    Public Event InternalSpellCheckStarted As InternalSpellCheckStartedEventHandler
    Public Event InternalSpellCheckEnded As InternalSpellCheckEndedEventHandler

    'these are externalized public events
    Public Event SpellCheckStarted As SpellCheckStartedEventHandler
    Public Event SpellCheckEnded As SpellCheckEndedEventHandler
    Public Event RTBTextChanged As RTBTextChangedEventHandler

#Region "Project-Specific Variables"
    ''' <summary>
    ''' A Single holds fractional frame rates without rounding them. It stays at 0 until assigned,
    ''' so any division by it needs a zero check.
    ''' </summary>
    Private m_projectFrameRate As Single
    Private m_LanguageID As Integer
#End Region

#Region "Find and Replace Settings"
    ''' <summary>
    ''' Class-level Dim declares a Private field. It starts as False, so the content counts as
    ''' unchanged until code sets it.
    ''' </summary>
    Dim m_fileIsDirty As Boolean
#End Region

#Region "Spell Check Control Variables"
    ''' <summary>
    ''' These arrays start as Nothing and the counts and offset as 0. Any indexing needs a ReDim or
    ''' a Nothing check first, and the arrays keep their contents across calls until code clears
    ''' them.
    ''' </summary>
    Dim spellError() As SpellingErrorStructure
    Dim ChangeAll() As String
    Dim ChangeAllCount As Integer
    Dim IgnoreAll() As String
    Dim IgnoreAllCount As Integer
    Dim spellingOffset As Integer
#End Region

#Region " Windows Form Designer generated code "

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose call. Finalizer-driven
        ' cleanup (disposing = False) must not touch other managed objects.
        If disposing Then
            ' components stays Nothing when the designer adds no components that need a container,
            ' so the check prevents a NullReferenceException.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Calling the base class last lets the UserControl release its window handle and child
        ' controls after the components container is gone.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these are WithEvents fields, assigning a new instance detaches every Handles-bound
    ''' handler from the old object and attaches it to the new one. Replacing a control through its
    ''' field keeps its handlers wired.
    ''' </summary>
    Friend WithEvents ToolStripMain As System.Windows.Forms.ToolStrip
    Friend WithEvents Bold As System.Windows.Forms.ToolStripButton
    Friend WithEvents Italic As System.Windows.Forms.ToolStripButton
    Friend WithEvents Underline As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnEditLeft As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnEditCentre As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnEditRight As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Bullet As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Color As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents BlackToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MaroonToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GreenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OliveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NavyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PurpleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TealToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GreyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SilverToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LimeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents YellowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BlueToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FuchsiaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AquaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnFont As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnEditCut As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnEditCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnEditPaste As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' The panels and SplitContainer1 set the layout of the editor and the find panel. Their
    ''' docking and order are fixed in the designer rather than in code.
    ''' </summary>
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents rtbEdit As System.Windows.Forms.RichTextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents AutoVerbMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFont As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnSwitchPosition As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuSelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents btnFind As System.Windows.Forms.ToolStripButton
    Friend WithEvents txtFind As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents panelFind As System.Windows.Forms.Panel
    Friend WithEvents ToolStripFind As System.Windows.Forms.ToolStrip
    Friend WithEvents btnFindLast As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnFindNext As System.Windows.Forms.ToolStripButton
    Friend WithEvents chkFindWholeWords As System.Windows.Forms.CheckBox
    Friend WithEvents chkMatchCase As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtReplace As System.Windows.Forms.TextBox
    Friend WithEvents btnReplace As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnReplaceAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnInsert As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuBold As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuItalic As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUnderline As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuInsertTimecode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTimecodeFormat As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnSpellCheck As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' DoWork runs on a thread-pool thread, so it must not touch rtbEdit or other controls
    ''' directly. ProgressChanged and RunWorkerCompleted are raised back on the thread that called
    ''' RunWorkerAsync.
    ''' </summary>
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' A ToolStripSplitButton raises ButtonClick for its main face and separate events for
    ''' drop-down items, so clicking the button and choosing a menu entry reach different handlers.
    ''' </summary>
    Friend WithEvents btnOpen As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ImportCurrentSubtitleFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' The items under this menu are named after IME input modes. Like the other designer fields,
    ''' they have no effect until a handler is bound to them.
    ''' </summary>
    Friend WithEvents IMEMoeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HiraganaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FullwidthKatakanaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FullwidthAlphanumericToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HalfwidthKatakanaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HalfwidthAlphanumericToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Like btnOpen, this split button separates a plain click from choosing
    ''' mnuSaveAsExternalTextFile in its drop-down.
    ''' </summary>
    Friend WithEvents btnSaveFile As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents mnuSaveAsExternalTextFile As System.Windows.Forms.ToolStripMenuItem
#End Region

End Class

Partial Public Class InteropNotes
    Inherits System.Windows.Forms.UserControl

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InteropNotes))
        Me.ToolStripMain = New System.Windows.Forms.ToolStrip()
        Me.btnOpen = New System.Windows.Forms.ToolStripSplitButton()
        Me.ImportCurrentSubtitleFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New ToolStripSeparator()
        Me.btnEditCut = New System.Windows.Forms.ToolStripButton()
        Me.btnEditCopy = New System.Windows.Forms.ToolStripButton()
        Me.btnEditPaste = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New ToolStripSeparator()
        Me.Bold = New System.Windows.Forms.ToolStripButton()
        Me.Italic = New System.Windows.Forms.ToolStripButton()
        Me.Underline = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New ToolStripSeparator()
        Me.btnEditLeft = New System.Windows.Forms.ToolStripButton()
        Me.btnEditCentre = New System.Windows.Forms.ToolStripButton()
        Me.btnEditRight = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New ToolStripSeparator()
        Me.Bullet = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New ToolStripSeparator()
        Me.btnFont = New System.Windows.Forms.ToolStripButton()
        Me.Color = New System.Windows.Forms.ToolStripDropDownButton()
        Me.BlackToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MaroonToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GreenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OliveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NavyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PurpleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TealToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GreyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SilverToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LimeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.YellowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BlueToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FuchsiaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AquaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnInsert = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuInsertTimecode = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTimecodeFormat = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New ToolStripSeparator()
        Me.btnFind = New System.Windows.Forms.ToolStripButton()
        Me.btnSpellCheck = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator9 = New ToolStripSeparator()
        Me.btnClose = New System.Windows.Forms.ToolStripButton()
        Me.btnSwitchPosition = New System.Windows.Forms.ToolStripButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.panelFind = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtReplace = New System.Windows.Forms.TextBox()
        Me.chkFindWholeWords = New System.Windows.Forms.CheckBox()
        Me.chkMatchCase = New System.Windows.Forms.CheckBox()
        Me.ToolStripFind = New System.Windows.Forms.ToolStrip()
        Me.btnFindLast = New System.Windows.Forms.ToolStripButton()
        Me.btnFindNext = New System.Windows.Forms.ToolStripButton()
        Me.btnReplace = New System.Windows.Forms.ToolStripButton()
        Me.btnReplaceAll = New System.Windows.Forms.ToolStripButton()
        Me.txtFind = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.rtbEdit = New System.Windows.Forms.RichTextBox()
        Me.AutoVerbMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuCut = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSelectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFont = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuBold = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuItalic = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUnderline = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.IMEMoeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.HiraganaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FullwidthKatakanaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FullwidthAlphanumericToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HalfwidthKatakanaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HalfwidthAlphanumericToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.btnSaveFile = New System.Windows.Forms.ToolStripSplitButton()
        Me.mnuSaveAsExternalTextFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMain.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.panelFind.SuspendLayout()
        Me.ToolStripFind.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.AutoVerbMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStripMain
        '
        Me.ToolStripMain.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripMain.BackgroundImage = CType(resources.GetObject("ToolStripMain.BackgroundImage"), System.Drawing.Image)
        Me.ToolStripMain.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ToolStripMain.CanOverflow = False
        Me.ToolStripMain.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnOpen, Me.btnSaveFile, Me.ToolStripSeparator7, Me.btnEditCut, Me.btnEditCopy, Me.btnEditPaste, Me.ToolStripSeparator5, Me.Bold, Me.Italic, Me.Underline, Me.ToolStripSeparator2, Me.btnEditLeft, Me.btnEditCentre, Me.btnEditRight, Me.ToolStripSeparator3, Me.Bullet, Me.ToolStripSeparator4, Me.btnFont, Me.Color, Me.btnInsert, Me.ToolStripSeparator6, Me.btnFind, Me.btnSpellCheck, Me.ToolStripSeparator9, Me.btnClose, Me.btnSwitchPosition})
        Me.ToolStripMain.Location = New System.Drawing.Point(1, 1)
        Me.ToolStripMain.Name = "ToolStripMain"
        Me.ToolStripMain.Size = New System.Drawing.Size(552, 25)
        Me.ToolStripMain.TabIndex = 2
        Me.ToolStripMain.Text = "ToolStrip1"
        '
        'btnOpen
        '
        Me.btnOpen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnOpen.DropDownButtonWidth = 15
        Me.btnOpen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImportCurrentSubtitleFileToolStripMenuItem})
        Me.btnOpen.Image = CType(resources.GetObject("btnOpen.Image"), System.Drawing.Image)
        Me.btnOpen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Size = New System.Drawing.Size(36, 22)
        Me.btnOpen.ToolTipText = "Open text file"
        '
        'ImportCurrentSubtitleFileToolStripMenuItem
        '
        Me.ImportCurrentSubtitleFileToolStripMenuItem.Name = "ImportCurrentSubtitleFileToolStripMenuItem"
        Me.ImportCurrentSubtitleFileToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.ImportCurrentSubtitleFileToolStripMenuItem.Text = "Import Current Subtitle File"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 25)
        '
        'btnEditCut
        '
        Me.btnEditCut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEditCut.Enabled = False
        Me.btnEditCut.Image = CType(resources.GetObject("btnEditCut.Image"), System.Drawing.Image)
        Me.btnEditCut.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnEditCut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEditCut.Name = "btnEditCut"
        Me.btnEditCut.Size = New System.Drawing.Size(23, 22)
        Me.btnEditCut.Text = "ToolStripButton2"
        Me.btnEditCut.ToolTipText = "Cut"
        '
        'btnEditCopy
        '
        Me.btnEditCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEditCopy.Enabled = False
        Me.btnEditCopy.Image = CType(resources.GetObject("btnEditCopy.Image"), System.Drawing.Image)
        Me.btnEditCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEditCopy.Name = "btnEditCopy"
        Me.btnEditCopy.Size = New System.Drawing.Size(23, 22)
        Me.btnEditCopy.Text = "ToolStripButton3"
        Me.btnEditCopy.ToolTipText = "Copy"
        '
        'btnEditPaste
        '
        Me.btnEditPaste.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEditPaste.Enabled = False
        Me.btnEditPaste.Image = CType(resources.GetObject("btnEditPaste.Image"), System.Drawing.Image)
        Me.btnEditPaste.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEditPaste.Name = "btnEditPaste"
        Me.btnEditPaste.Size = New System.Drawing.Size(23, 22)
        Me.btnEditPaste.Text = "ToolStripButton4"
        Me.btnEditPaste.ToolTipText = "Paste"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'Bold
        '
        Me.Bold.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Bold.Image = CType(resources.GetObject("Bold.Image"), System.Drawing.Image)
        Me.Bold.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Bold.Name = "Bold"
        Me.Bold.Size = New System.Drawing.Size(23, 22)
        Me.Bold.Text = "ToolStripButton1"
        Me.Bold.ToolTipText = "Bold"
        '
        'Italic
        '
        Me.Italic.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Italic.Image = CType(resources.GetObject("Italic.Image"), System.Drawing.Image)
        Me.Italic.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Italic.Name = "Italic"
        Me.Italic.Size = New System.Drawing.Size(23, 22)
        Me.Italic.Text = "ToolStripButton2"
        Me.Italic.ToolTipText = "Italic"
        '
        'Underline
        '
        Me.Underline.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Underline.Image = CType(resources.GetObject("Underline.Image"), System.Drawing.Image)
        Me.Underline.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Underline.Name = "Underline"
        Me.Underline.Size = New System.Drawing.Size(23, 22)
        Me.Underline.Text = "ToolStripButton3"
        Me.Underline.ToolTipText = "Underline"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'btnEditLeft
        '
        Me.btnEditLeft.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEditLeft.Image = CType(resources.GetObject("btnEditLeft.Image"), System.Drawing.Image)
        Me.btnEditLeft.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEditLeft.Name = "btnEditLeft"
        Me.btnEditLeft.Size = New System.Drawing.Size(23, 22)
        Me.btnEditLeft.Text = "ToolStripButton4"
        Me.btnEditLeft.ToolTipText = "Left align"
        '
        'btnEditCentre
        '
        Me.btnEditCentre.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEditCentre.Image = CType(resources.GetObject("btnEditCentre.Image"), System.Drawing.Image)
        Me.btnEditCentre.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEditCentre.Name = "btnEditCentre"
        Me.btnEditCentre.Size = New System.Drawing.Size(23, 22)
        Me.btnEditCentre.Text = "ToolStripButton5"
        Me.btnEditCentre.ToolTipText = "Centre align"
        '
        'btnEditRight
        '
        Me.btnEditRight.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEditRight.Image = CType(resources.GetObject("btnEditRight.Image"), System.Drawing.Image)
        Me.btnEditRight.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEditRight.Name = "btnEditRight"
        Me.btnEditRight.Size = New System.Drawing.Size(23, 22)
        Me.btnEditRight.Text = "ToolStripButton6"
        Me.btnEditRight.ToolTipText = "Right align"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'Bullet
        '
        Me.Bullet.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Bullet.Image = CType(resources.GetObject("Bullet.Image"), System.Drawing.Image)
        Me.Bullet.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Bullet.Name = "Bullet"
        Me.Bullet.Size = New System.Drawing.Size(23, 22)
        Me.Bullet.Text = "ToolStripButton7"
        Me.Bullet.ToolTipText = "Bullet"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'btnFont
        '
        Me.btnFont.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnFont.Image = CType(resources.GetObject("btnFont.Image"), System.Drawing.Image)
        Me.btnFont.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnFont.Name = "btnFont"
        Me.btnFont.Size = New System.Drawing.Size(23, 22)
        Me.btnFont.Text = "ToolStripButton1"
        Me.btnFont.ToolTipText = "Selection font"
        '
        'Color
        '
        Me.Color.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Color.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BlackToolStripMenuItem, Me.MaroonToolStripMenuItem, Me.GreenToolStripMenuItem, Me.OliveToolStripMenuItem, Me.NavyToolStripMenuItem, Me.PurpleToolStripMenuItem, Me.TealToolStripMenuItem, Me.GreyToolStripMenuItem, Me.SilverToolStripMenuItem, Me.RedToolStripMenuItem, Me.LimeToolStripMenuItem, Me.YellowToolStripMenuItem, Me.BlueToolStripMenuItem, Me.FuchsiaToolStripMenuItem, Me.AquaToolStripMenuItem})
        Me.Color.Image = CType(resources.GetObject("Color.Image"), System.Drawing.Image)
        Me.Color.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Color.Name = "Color"
        Me.Color.Size = New System.Drawing.Size(29, 22)
        Me.Color.Text = "ToolStripButton11"
        Me.Color.ToolTipText = "Selection colour"
        '
        'BlackToolStripMenuItem
        '
        Me.BlackToolStripMenuItem.Name = "BlackToolStripMenuItem"
        Me.BlackToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.BlackToolStripMenuItem.Text = "Black"
        '
        'MaroonToolStripMenuItem
        '
        Me.MaroonToolStripMenuItem.Name = "MaroonToolStripMenuItem"
        Me.MaroonToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.MaroonToolStripMenuItem.Text = "Maroon"
        '
        'GreenToolStripMenuItem
        '
        Me.GreenToolStripMenuItem.Name = "GreenToolStripMenuItem"
        Me.GreenToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.GreenToolStripMenuItem.Text = "Green"
        '
        'OliveToolStripMenuItem
        '
        Me.OliveToolStripMenuItem.Name = "OliveToolStripMenuItem"
        Me.OliveToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.OliveToolStripMenuItem.Text = "Olive"
        '
        'NavyToolStripMenuItem
        '
        Me.NavyToolStripMenuItem.Name = "NavyToolStripMenuItem"
        Me.NavyToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.NavyToolStripMenuItem.Text = "Navy"
        '
        'PurpleToolStripMenuItem
        '
        Me.PurpleToolStripMenuItem.Name = "PurpleToolStripMenuItem"
        Me.PurpleToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.PurpleToolStripMenuItem.Text = "Purple"
        '
        'TealToolStripMenuItem
        '
        Me.TealToolStripMenuItem.Name = "TealToolStripMenuItem"
        Me.TealToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.TealToolStripMenuItem.Text = "Teal"
        '
        'GreyToolStripMenuItem
        '
        Me.GreyToolStripMenuItem.Name = "GreyToolStripMenuItem"
        Me.GreyToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.GreyToolStripMenuItem.Text = "Gray"
        '
        'SilverToolStripMenuItem
        '
        Me.SilverToolStripMenuItem.Name = "SilverToolStripMenuItem"
        Me.SilverToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.SilverToolStripMenuItem.Text = "Silver"
        '
        'RedToolStripMenuItem
        '
        Me.RedToolStripMenuItem.Name = "RedToolStripMenuItem"
        Me.RedToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.RedToolStripMenuItem.Text = "Red"
        '
        'LimeToolStripMenuItem
        '
        Me.LimeToolStripMenuItem.Name = "LimeToolStripMenuItem"
        Me.LimeToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.LimeToolStripMenuItem.Text = "Lime"
        '
        'YellowToolStripMenuItem
        '
        Me.YellowToolStripMenuItem.Name = "YellowToolStripMenuItem"
        Me.YellowToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.YellowToolStripMenuItem.Text = "Yellow"
        '
        'BlueToolStripMenuItem
        '
        Me.BlueToolStripMenuItem.Name = "BlueToolStripMenuItem"
        Me.BlueToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.BlueToolStripMenuItem.Text = "Blue"
        '
        'FuchsiaToolStripMenuItem
        '
        Me.FuchsiaToolStripMenuItem.Name = "FuchsiaToolStripMenuItem"
        Me.FuchsiaToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.FuchsiaToolStripMenuItem.Text = "Fuchsia"
        '
        'AquaToolStripMenuItem
        '
        Me.AquaToolStripMenuItem.Name = "AquaToolStripMenuItem"
        Me.AquaToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.AquaToolStripMenuItem.Text = "Aqua"
        '
        'btnInsert
        '
        Me.btnInsert.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnInsert.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuInsertTimecode, Me.mnuTimecodeFormat})
        Me.btnInsert.Image = CType(resources.GetObject("btnInsert.Image"), System.Drawing.Image)
        Me.btnInsert.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnInsert.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnInsert.Name = "btnInsert"
        Me.btnInsert.Size = New System.Drawing.Size(29, 22)
        Me.btnInsert.Text = "ToolStripButton1"
        Me.btnInsert.ToolTipText = "Insert timecode (Alt+Ins)"
        '
        'mnuInsertTimecode
        '
        Me.mnuInsertTimecode.Name = "mnuInsertTimecode"
        Me.mnuInsertTimecode.ShortcutKeyDisplayString = "Alt+Ins"
        Me.mnuInsertTimecode.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.NumPad0), System.Windows.Forms.Keys)
        Me.mnuInsertTimecode.Size = New System.Drawing.Size(204, 22)
        Me.mnuInsertTimecode.Text = "Insert Timecode"
        '
        'mnuTimecodeFormat
        '
        Me.mnuTimecodeFormat.Name = "mnuTimecodeFormat"
        Me.mnuTimecodeFormat.Size = New System.Drawing.Size(204, 22)
        Me.mnuTimecodeFormat.Text = "Timecode Format..."
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'btnFind
        '
        Me.btnFind.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnFind.Enabled = False
        Me.btnFind.Image = CType(resources.GetObject("btnFind.Image"), System.Drawing.Image)
        Me.btnFind.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnFind.Name = "btnFind"
        Me.btnFind.Size = New System.Drawing.Size(23, 22)
        Me.btnFind.Text = "ToolStripButton1"
        Me.btnFind.ToolTipText = "Find"
        '
        'btnSpellCheck
        '
        Me.btnSpellCheck.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnSpellCheck.Image = CType(resources.GetObject("btnSpellCheck.Image"), System.Drawing.Image)
        Me.btnSpellCheck.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnSpellCheck.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSpellCheck.Name = "btnSpellCheck"
        Me.btnSpellCheck.Size = New System.Drawing.Size(23, 22)
        Me.btnSpellCheck.Text = "ToolStripButton1"
        Me.btnSpellCheck.ToolTipText = "Spell check"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(6, 25)
        '
        'btnClose
        '
        Me.btnClose.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnClose.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnClose.Image = CType(resources.GetObject("btnClose.Image"), System.Drawing.Image)
        Me.btnClose.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnClose.ImageTransparentColor = System.Drawing.Color.Black
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(23, 22)
        Me.btnClose.ToolTipText = "Close Notes"
        '
        'btnSwitchPosition
        '
        Me.btnSwitchPosition.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnSwitchPosition.Image = CType(resources.GetObject("btnSwitchPosition.Image"), System.Drawing.Image)
        Me.btnSwitchPosition.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnSwitchPosition.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSwitchPosition.Name = "btnSwitchPosition"
        Me.btnSwitchPosition.Size = New System.Drawing.Size(23, 22)
        Me.btnSwitchPosition.Text = "ToolStripButton1"
        Me.btnSwitchPosition.ToolTipText = "Switch Notes position"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.Panel1.Controls.Add(Me.SplitContainer1)
        Me.Panel1.Controls.Add(Me.ToolStripMain)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(1)
        Me.Panel1.Size = New System.Drawing.Size(554, 514)
        Me.Panel1.TabIndex = 4
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BackColor = System.Drawing.Color.White
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(1, 26)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.BackColor = System.Drawing.Color.White
        Me.SplitContainer1.Panel1.Controls.Add(Me.panelFind)
        Me.SplitContainer1.Panel1Collapsed = True
        Me.SplitContainer1.Panel1MinSize = 50
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.BackColor = System.Drawing.Color.White
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel2)
        Me.SplitContainer1.Panel2.Padding = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.SplitContainer1.Panel2MinSize = 0
        Me.SplitContainer1.Size = New System.Drawing.Size(552, 487)
        Me.SplitContainer1.SplitterDistance = 53
        Me.SplitContainer1.SplitterWidth = 1
        Me.SplitContainer1.TabIndex = 1
        '
        'panelFind
        '
        Me.panelFind.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.panelFind.Controls.Add(Me.Label2)
        Me.panelFind.Controls.Add(Me.Label1)
        Me.panelFind.Controls.Add(Me.txtReplace)
        Me.panelFind.Controls.Add(Me.chkFindWholeWords)
        Me.panelFind.Controls.Add(Me.chkMatchCase)
        Me.panelFind.Controls.Add(Me.ToolStripFind)
        Me.panelFind.Controls.Add(Me.txtFind)
        Me.panelFind.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelFind.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panelFind.Location = New System.Drawing.Point(0, 0)
        Me.panelFind.Name = "panelFind"
        Me.panelFind.Padding = New System.Windows.Forms.Padding(1)
        Me.panelFind.Size = New System.Drawing.Size(150, 53)
        Me.panelFind.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(8, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(45, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Replace"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(8, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(27, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Find"
        '
        'txtReplace
        '
        Me.txtReplace.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtReplace.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtReplace.Location = New System.Drawing.Point(54, 26)
        Me.txtReplace.Name = "txtReplace"
        Me.txtReplace.Size = New System.Drawing.Size(229, 21)
        Me.txtReplace.TabIndex = 1
        '
        'chkFindWholeWords
        '
        Me.chkFindWholeWords.AutoSize = True
        Me.chkFindWholeWords.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkFindWholeWords.ForeColor = System.Drawing.Color.DimGray
        Me.chkFindWholeWords.Location = New System.Drawing.Point(380, 27)
        Me.chkFindWholeWords.Name = "chkFindWholeWords"
        Me.chkFindWholeWords.Size = New System.Drawing.Size(141, 18)
        Me.chkFindWholeWords.TabIndex = 3
        Me.chkFindWholeWords.Text = " Find whole words only"
        Me.chkFindWholeWords.UseVisualStyleBackColor = True
        '
        'chkMatchCase
        '
        Me.chkMatchCase.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkMatchCase.ForeColor = System.Drawing.Color.DimGray
        Me.chkMatchCase.Location = New System.Drawing.Point(296, 27)
        Me.chkMatchCase.Name = "chkMatchCase"
        Me.chkMatchCase.Size = New System.Drawing.Size(76, 18)
        Me.chkMatchCase.TabIndex = 2
        Me.chkMatchCase.Text = " Match case"
        Me.chkMatchCase.UseVisualStyleBackColor = True
        '
        'ToolStripFind
        '
        Me.ToolStripFind.AutoSize = False
        Me.ToolStripFind.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripFind.CanOverflow = False
        Me.ToolStripFind.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStripFind.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripFind.GripMargin = New System.Windows.Forms.Padding(0)
        Me.ToolStripFind.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripFind.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnFindLast, Me.btnFindNext, Me.btnReplace, Me.btnReplaceAll})
        Me.ToolStripFind.Location = New System.Drawing.Point(291, 3)
        Me.ToolStripFind.Name = "ToolStripFind"
        Me.ToolStripFind.Padding = New System.Windows.Forms.Padding(0)
        Me.ToolStripFind.ShowItemToolTips = False
        Me.ToolStripFind.Size = New System.Drawing.Size(230, 21)
        Me.ToolStripFind.TabIndex = 1
        Me.ToolStripFind.Text = "ToolStrip1"
        '
        'btnFindLast
        '
        Me.btnFindLast.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnFindLast.Enabled = False
        Me.btnFindLast.ForeColor = System.Drawing.Color.Black
        Me.btnFindLast.Image = CType(resources.GetObject("btnFindLast.Image"), System.Drawing.Image)
        Me.btnFindLast.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnFindLast.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnFindLast.Name = "btnFindLast"
        Me.btnFindLast.Size = New System.Drawing.Size(54, 18)
        Me.btnFindLast.Text = "Find Last"
        Me.btnFindLast.ToolTipText = "Find previous"
        '
        'btnFindNext
        '
        Me.btnFindNext.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnFindNext.Enabled = False
        Me.btnFindNext.ForeColor = System.Drawing.Color.Black
        Me.btnFindNext.Image = CType(resources.GetObject("btnFindNext.Image"), System.Drawing.Image)
        Me.btnFindNext.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnFindNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnFindNext.Name = "btnFindNext"
        Me.btnFindNext.Size = New System.Drawing.Size(57, 18)
        Me.btnFindNext.Text = "Find Next"
        Me.btnFindNext.ToolTipText = "Find next"
        '
        'btnReplace
        '
        Me.btnReplace.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnReplace.Enabled = False
        Me.btnReplace.ForeColor = System.Drawing.Color.Black
        Me.btnReplace.Image = CType(resources.GetObject("btnReplace.Image"), System.Drawing.Image)
        Me.btnReplace.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnReplace.Name = "btnReplace"
        Me.btnReplace.Size = New System.Drawing.Size(49, 18)
        Me.btnReplace.Text = "Replace"
        '
        'btnReplaceAll
        '
        Me.btnReplaceAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnReplaceAll.Enabled = False
        Me.btnReplaceAll.ForeColor = System.Drawing.Color.Black
        Me.btnReplaceAll.Image = CType(resources.GetObject("btnReplaceAll.Image"), System.Drawing.Image)
        Me.btnReplaceAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnReplaceAll.Name = "btnReplaceAll"
        Me.btnReplaceAll.Size = New System.Drawing.Size(63, 18)
        Me.btnReplaceAll.Text = "Replace All"
        '
        'txtFind
        '
        Me.txtFind.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFind.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFind.Location = New System.Drawing.Point(54, 2)
        Me.txtFind.Name = "txtFind"
        Me.txtFind.Size = New System.Drawing.Size(229, 21)
        Me.txtFind.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.rtbEdit)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 1)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(552, 486)
        Me.Panel2.TabIndex = 5
        '
        'rtbEdit
        '
        Me.rtbEdit.AcceptsTab = True
        Me.rtbEdit.AutoWordSelection = True
        Me.rtbEdit.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtbEdit.ContextMenuStrip = Me.AutoVerbMenu
        Me.rtbEdit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtbEdit.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbEdit.HideSelection = False
        Me.rtbEdit.Location = New System.Drawing.Point(0, 0)
        Me.rtbEdit.Name = "rtbEdit"
        Me.rtbEdit.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.ForcedBoth
        Me.rtbEdit.ShowSelectionMargin = True
        Me.rtbEdit.Size = New System.Drawing.Size(552, 486)
        Me.rtbEdit.TabIndex = 0
        Me.rtbEdit.Text = ""
        '
        'AutoVerbMenu
        '
        Me.AutoVerbMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCut, Me.mnuCopy, Me.mnuPaste, Me.mnuSelectAll, Me.ToolStripSeparator1, Me.mnuFont, Me.ToolStripMenuItem1, Me.mnuBold, Me.mnuItalic, Me.mnuUnderline, Me.ToolStripMenuItem2, Me.IMEMoeToolStripMenuItem})
        Me.AutoVerbMenu.Name = "AutoVerbMenu"
        Me.AutoVerbMenu.Size = New System.Drawing.Size(168, 220)
        '
        'mnuCut
        '
        Me.mnuCut.Name = "mnuCut"
        Me.mnuCut.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.mnuCut.Size = New System.Drawing.Size(167, 22)
        Me.mnuCut.Text = "Cut"
        '
        'mnuCopy
        '
        Me.mnuCopy.Name = "mnuCopy"
        Me.mnuCopy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.mnuCopy.Size = New System.Drawing.Size(167, 22)
        Me.mnuCopy.Text = "Copy"
        '
        'mnuPaste
        '
        Me.mnuPaste.Name = "mnuPaste"
        Me.mnuPaste.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.mnuPaste.Size = New System.Drawing.Size(167, 22)
        Me.mnuPaste.Text = "Paste"
        '
        'mnuSelectAll
        '
        Me.mnuSelectAll.Name = "mnuSelectAll"
        Me.mnuSelectAll.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.mnuSelectAll.Size = New System.Drawing.Size(167, 22)
        Me.mnuSelectAll.Text = "Select All"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(164, 6)
        '
        'mnuFont
        '
        Me.mnuFont.Name = "mnuFont"
        Me.mnuFont.Size = New System.Drawing.Size(167, 22)
        Me.mnuFont.Text = "Font..."
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(164, 6)
        '
        'mnuBold
        '
        Me.mnuBold.Name = "mnuBold"
        Me.mnuBold.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.B), System.Windows.Forms.Keys)
        Me.mnuBold.Size = New System.Drawing.Size(167, 22)
        Me.mnuBold.Text = "Bold"
        '
        'mnuItalic
        '
        Me.mnuItalic.Name = "mnuItalic"
        Me.mnuItalic.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.mnuItalic.Size = New System.Drawing.Size(167, 22)
        Me.mnuItalic.Text = "Italic"
        '
        'mnuUnderline
        '
        Me.mnuUnderline.Name = "mnuUnderline"
        Me.mnuUnderline.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.U), System.Windows.Forms.Keys)
        Me.mnuUnderline.Size = New System.Drawing.Size(167, 22)
        Me.mnuUnderline.Text = "Underline"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(164, 6)
        '
        'IMEMoeToolStripMenuItem
        '
        Me.IMEMoeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem4, Me.ToolStripMenuItem5, Me.ToolStripMenuItem3, Me.HiraganaToolStripMenuItem, Me.FullwidthKatakanaToolStripMenuItem, Me.FullwidthAlphanumericToolStripMenuItem, Me.HalfwidthKatakanaToolStripMenuItem, Me.HalfwidthAlphanumericToolStripMenuItem})
        Me.IMEMoeToolStripMenuItem.Name = "IMEMoeToolStripMenuItem"
        Me.IMEMoeToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
        Me.IMEMoeToolStripMenuItem.Text = "IME Mode"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(209, 22)
        Me.ToolStripMenuItem4.Text = "On"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(209, 22)
        Me.ToolStripMenuItem5.Text = "Off"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(206, 6)
        '
        'HiraganaToolStripMenuItem
        '
        Me.HiraganaToolStripMenuItem.Name = "HiraganaToolStripMenuItem"
        Me.HiraganaToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.HiraganaToolStripMenuItem.Text = "Hiragana"
        '
        'FullwidthKatakanaToolStripMenuItem
        '
        Me.FullwidthKatakanaToolStripMenuItem.Name = "FullwidthKatakanaToolStripMenuItem"
        Me.FullwidthKatakanaToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.FullwidthKatakanaToolStripMenuItem.Text = "Full-width Katakana"
        '
        'FullwidthAlphanumericToolStripMenuItem
        '
        Me.FullwidthAlphanumericToolStripMenuItem.Name = "FullwidthAlphanumericToolStripMenuItem"
        Me.FullwidthAlphanumericToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.FullwidthAlphanumericToolStripMenuItem.Text = "Full-width Alphanumeric"
        '
        'HalfwidthKatakanaToolStripMenuItem
        '
        Me.HalfwidthKatakanaToolStripMenuItem.Name = "HalfwidthKatakanaToolStripMenuItem"
        Me.HalfwidthKatakanaToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.HalfwidthKatakanaToolStripMenuItem.Text = "Half-width Katakana"
        '
        'HalfwidthAlphanumericToolStripMenuItem
        '
        Me.HalfwidthAlphanumericToolStripMenuItem.Name = "HalfwidthAlphanumericToolStripMenuItem"
        Me.HalfwidthAlphanumericToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.HalfwidthAlphanumericToolStripMenuItem.Text = "Half-width Alphanumeric"
        '
        'btnSaveFile
        '
        Me.btnSaveFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnSaveFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSaveAsExternalTextFile})
        Me.btnSaveFile.Image = CType(resources.GetObject("btnSaveFile.Image"), System.Drawing.Image)
        Me.btnSaveFile.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSaveFile.Name = "btnSaveFile"
        Me.btnSaveFile.Size = New System.Drawing.Size(32, 22)
        Me.btnSaveFile.ToolTipText = "Save to external file"
        '
        'mnuSaveAsExternalTextFile
        '
        Me.mnuSaveAsExternalTextFile.Name = "mnuSaveAsExternalTextFile"
        Me.mnuSaveAsExternalTextFile.Size = New System.Drawing.Size(152, 22)
        Me.mnuSaveAsExternalTextFile.Text = "Text File"
        '
        'InteropNotes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.Panel1)
        Me.Name = "InteropNotes"
        Me.Size = New System.Drawing.Size(554, 514)
        Me.ToolStripMain.ResumeLayout(False)
        Me.ToolStripMain.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.panelFind.ResumeLayout(False)
        Me.panelFind.PerformLayout()
        Me.ToolStripFind.ResumeLayout(False)
        Me.ToolStripFind.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.AutoVerbMenu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InteropSubtitleToolStrip
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InteropSubtitleToolStrip))
        Me.ToolStripMain = New System.Windows.Forms.ToolStrip()
        Me.Cut = New System.Windows.Forms.ToolStripButton()
        Me.Copy = New System.Windows.Forms.ToolStripButton()
        Me.Paste = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.AlignLeft = New System.Windows.Forms.ToolStripButton()
        Me.AlignCentre = New System.Windows.Forms.ToolStripButton()
        Me.AlignRight = New System.Windows.Forms.ToolStripButton()
        Me.AlignCentreLeft = New System.Windows.Forms.ToolStripButton()
        Me.Italicise = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.InsertBefore = New System.Windows.Forms.ToolStripButton()
        Me.InsertAfter = New System.Windows.Forms.ToolStripButton()
        Me.Delete = New System.Windows.Forms.ToolStripButton()
        Me.MergeLast = New System.Windows.Forms.ToolStripButton()
        Me.Merge = New System.Windows.Forms.ToolStripButton()
        Me.Split = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.WordToLast = New System.Windows.Forms.ToolStripButton()
        Me.WordToNext = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.Row = New System.Windows.Forms.ToolStripSplitButton()
        Me.Outline = New System.Windows.Forms.ToolStripSplitButton()
        Me.Color = New System.Windows.Forms.ToolStripSplitButton()
        Me.Comments = New System.Windows.Forms.ToolStripSplitButton()
        Me.Zero = New System.Windows.Forms.ToolStripButton()
        Me.cmComments = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DisplayComments = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisplayCommentsAboveSubtitle = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisplayCommentsBelowSubtitle = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisplayCommentsAtBottom = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowPreviousNextComments = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.SwapCommentsAndSubtitles = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopySubtitlesToComments = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmColor = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.White = New System.Windows.Forms.ToolStripMenuItem()
        Me.Red = New System.Windows.Forms.ToolStripMenuItem()
        Me.Green = New System.Windows.Forms.ToolStripMenuItem()
        Me.Yellow = New System.Windows.Forms.ToolStripMenuItem()
        Me.Blue = New System.Windows.Forms.ToolStripMenuItem()
        Me.Magenta = New System.Windows.Forms.ToolStripMenuItem()
        Me.Cyan = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmOutline = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.GS80 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.GS82 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GS83 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GS84 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GS85 = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmRow = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Row1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Row2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Row3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Row4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Row5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Row6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Row7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Row8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Row9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Row10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Row11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AppendSubtitlesToComments = New System.Windows.Forms.ToolStripMenuItem()
        Me.AppendCommentsToSubtitles = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMain.SuspendLayout()
        Me.cmComments.SuspendLayout()
        Me.cmColor.SuspendLayout()
        Me.cmOutline.SuspendLayout()
        Me.cmRow.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStripMain
        '
        Me.ToolStripMain.AllowMerge = False
        Me.ToolStripMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ToolStripMain.CanOverflow = False
        Me.ToolStripMain.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Cut, Me.Copy, Me.Paste, Me.ToolStripSeparator1, Me.AlignLeft, Me.AlignCentre, Me.AlignRight, Me.AlignCentreLeft, Me.Italicise, Me.ToolStripSeparator2, Me.InsertBefore, Me.InsertAfter, Me.Delete, Me.MergeLast, Me.Merge, Me.Split, Me.ToolStripSeparator3, Me.WordToLast, Me.WordToNext, Me.ToolStripSeparator6, Me.Row, Me.Outline, Me.Color, Me.Comments, Me.Zero})
        Me.ToolStripMain.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripMain.Name = "ToolStripMain"
        Me.ToolStripMain.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.ToolStripMain.Size = New System.Drawing.Size(599, 25)
        Me.ToolStripMain.TabIndex = 2
        Me.ToolStripMain.Text = "ToolStrip1"
        '
        'Cut
        '
        Me.Cut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Cut.Image = CType(resources.GetObject("Cut.Image"), System.Drawing.Image)
        Me.Cut.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Cut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Cut.Name = "Cut"
        Me.Cut.Size = New System.Drawing.Size(23, 22)
        Me.Cut.Text = "C&ut (Ctrl+X)"
        Me.Cut.ToolTipText = "Cut"
        '
        'Copy
        '
        Me.Copy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Copy.Image = CType(resources.GetObject("Copy.Image"), System.Drawing.Image)
        Me.Copy.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Copy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Copy.Name = "Copy"
        Me.Copy.Size = New System.Drawing.Size(23, 22)
        Me.Copy.Text = "&Copy"
        Me.Copy.ToolTipText = "Copy (Ctrl+C)"
        '
        'Paste
        '
        Me.Paste.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Paste.Image = CType(resources.GetObject("Paste.Image"), System.Drawing.Image)
        Me.Paste.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Paste.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Paste.Name = "Paste"
        Me.Paste.Size = New System.Drawing.Size(23, 22)
        Me.Paste.Text = "&Paste"
        Me.Paste.ToolTipText = "Paste (Ctrl+V)"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.AutoSize = False
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'AlignLeft
        '
        Me.AlignLeft.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AlignLeft.Image = CType(resources.GetObject("AlignLeft.Image"), System.Drawing.Image)
        Me.AlignLeft.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.AlignLeft.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AlignLeft.Name = "AlignLeft"
        Me.AlignLeft.Size = New System.Drawing.Size(23, 22)
        Me.AlignLeft.Text = "ToolStripButton4"
        Me.AlignLeft.ToolTipText = "Align left (F2)"
        '
        'AlignCentre
        '
        Me.AlignCentre.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AlignCentre.Image = CType(resources.GetObject("AlignCentre.Image"), System.Drawing.Image)
        Me.AlignCentre.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.AlignCentre.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AlignCentre.Name = "AlignCentre"
        Me.AlignCentre.Size = New System.Drawing.Size(23, 22)
        Me.AlignCentre.Text = "ToolStripButton5"
        Me.AlignCentre.ToolTipText = "Align centre (F2)"
        '
        'AlignRight
        '
        Me.AlignRight.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AlignRight.Image = CType(resources.GetObject("AlignRight.Image"), System.Drawing.Image)
        Me.AlignRight.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.AlignRight.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AlignRight.Name = "AlignRight"
        Me.AlignRight.Size = New System.Drawing.Size(23, 22)
        Me.AlignRight.Text = "ToolStripButton6"
        Me.AlignRight.ToolTipText = "Align right (F2)"
        '
        'AlignCentreLeft
        '
        Me.AlignCentreLeft.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AlignCentreLeft.Image = CType(resources.GetObject("AlignCentreLeft.Image"), System.Drawing.Image)
        Me.AlignCentreLeft.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AlignCentreLeft.Name = "AlignCentreLeft"
        Me.AlignCentreLeft.Size = New System.Drawing.Size(23, 22)
        Me.AlignCentreLeft.Text = "ToolStripButton1"
        Me.AlignCentreLeft.ToolTipText = "Align centre left (F2)"
        '
        'Italicise
        '
        Me.Italicise.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Italicise.Image = CType(resources.GetObject("Italicise.Image"), System.Drawing.Image)
        Me.Italicise.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Italicise.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Italicise.Name = "Italicise"
        Me.Italicise.Size = New System.Drawing.Size(23, 22)
        Me.Italicise.Text = "ToolStripButton2"
        Me.Italicise.ToolTipText = "Toggle italics (F3)"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.AutoSize = False
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'InsertBefore
        '
        Me.InsertBefore.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.InsertBefore.Image = Global.InteropSubtitleToolStrip.My.Resources.Resources.addbefore_new
        Me.InsertBefore.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.InsertBefore.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.InsertBefore.Name = "InsertBefore"
        Me.InsertBefore.Size = New System.Drawing.Size(23, 22)
        Me.InsertBefore.Text = "ToolStripButton6"
        Me.InsertBefore.ToolTipText = "Insert subtitle before (Ctrl+F5)"
        '
        'InsertAfter
        '
        Me.InsertAfter.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.InsertAfter.Image = Global.InteropSubtitleToolStrip.My.Resources.Resources.addafter_new
        Me.InsertAfter.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.InsertAfter.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.InsertAfter.Name = "InsertAfter"
        Me.InsertAfter.Size = New System.Drawing.Size(23, 22)
        Me.InsertAfter.Text = "ToolStripButton5"
        Me.InsertAfter.ToolTipText = "Insert subtitle after (Shift+F5)"
        '
        'Delete
        '
        Me.Delete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Delete.Image = Global.InteropSubtitleToolStrip.My.Resources.Resources.delete_new
        Me.Delete.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Delete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Delete.Name = "Delete"
        Me.Delete.Size = New System.Drawing.Size(23, 22)
        Me.Delete.Text = "ToolStripButton3"
        Me.Delete.ToolTipText = "Delete subtitle (Ctrl+F6)"
        '
        'MergeLast
        '
        Me.MergeLast.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.MergeLast.Image = Global.InteropSubtitleToolStrip.My.Resources.Resources.mergelast_new
        Me.MergeLast.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.MergeLast.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.MergeLast.Name = "MergeLast"
        Me.MergeLast.Size = New System.Drawing.Size(23, 22)
        Me.MergeLast.Text = "ToolStripButton1"
        Me.MergeLast.ToolTipText = "Merge current subtitle with previous (Shift+F7)"
        '
        'Merge
        '
        Me.Merge.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Merge.Image = Global.InteropSubtitleToolStrip.My.Resources.Resources.mergenext_new
        Me.Merge.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Merge.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Merge.Name = "Merge"
        Me.Merge.Size = New System.Drawing.Size(23, 22)
        Me.Merge.Text = "ToolStripButton4"
        Me.Merge.ToolTipText = "Merge current subtitle with next (Ctrl+F7)"
        '
        'Split
        '
        Me.Split.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Split.Image = Global.InteropSubtitleToolStrip.My.Resources.Resources.split_new
        Me.Split.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Split.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Split.Name = "Split"
        Me.Split.Size = New System.Drawing.Size(23, 22)
        Me.Split.Text = "ToolStripButton2"
        Me.Split.ToolTipText = "Split subtitle at cursor (Ctrl+F8)"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.AutoSize = False
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'WordToLast
        '
        Me.WordToLast.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WordToLast.Image = CType(resources.GetObject("WordToLast.Image"), System.Drawing.Image)
        Me.WordToLast.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WordToLast.Name = "WordToLast"
        Me.WordToLast.Size = New System.Drawing.Size(23, 22)
        Me.WordToLast.Text = "ToolStripButton1"
        Me.WordToLast.ToolTipText = "Word up (Alt+Up)"
        '
        'WordToNext
        '
        Me.WordToNext.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WordToNext.Image = CType(resources.GetObject("WordToNext.Image"), System.Drawing.Image)
        Me.WordToNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WordToNext.Name = "WordToNext"
        Me.WordToNext.Size = New System.Drawing.Size(23, 22)
        Me.WordToNext.Text = "ToolStripButton2"
        Me.WordToNext.ToolTipText = "Word down (Alt+Down)"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'Row
        '
        Me.Row.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Row.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Row.ForeColor = System.Drawing.Color.Gray
        Me.Row.Image = CType(resources.GetObject("Row.Image"), System.Drawing.Image)
        Me.Row.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Row.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Row.Name = "Row"
        Me.Row.Size = New System.Drawing.Size(42, 22)
        Me.Row.Text = "R11"
        Me.Row.ToolTipText = "Row number (Ctrl+Alt+Up/Down)"
        '
        'Outline
        '
        Me.Outline.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Outline.Image = CType(resources.GetObject("Outline.Image"), System.Drawing.Image)
        Me.Outline.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Outline.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Outline.Name = "Outline"
        Me.Outline.Size = New System.Drawing.Size(32, 22)
        Me.Outline.Text = "ToolStripDropDownButton1"
        Me.Outline.ToolTipText = "Click to add default outline, drop down to select a different type (Ctrl+G)"
        '
        'Color
        '
        Me.Color.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Color.Image = CType(resources.GetObject("Color.Image"), System.Drawing.Image)
        Me.Color.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Color.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Color.Name = "Color"
        Me.Color.Size = New System.Drawing.Size(32, 22)
        Me.Color.Text = "ToolStripButton11"
        Me.Color.ToolTipText = "Subtitle row colour"
        '
        'Comments
        '
        Me.Comments.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Comments.Image = CType(resources.GetObject("Comments.Image"), System.Drawing.Image)
        Me.Comments.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Comments.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Comments.Name = "Comments"
        Me.Comments.Size = New System.Drawing.Size(32, 22)
        Me.Comments.Text = "ToolStripButton9"
        Me.Comments.ToolTipText = "View all comments (Ctrl+M)"
        '
        'Zero
        '
        Me.Zero.AutoSize = False
        Me.Zero.BackColor = System.Drawing.Color.Transparent
        Me.Zero.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Zero.ForeColor = System.Drawing.Color.Gray
        Me.Zero.Image = CType(resources.GetObject("Zero.Image"), System.Drawing.Image)
        Me.Zero.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Zero.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Zero.Name = "Zero"
        Me.Zero.Size = New System.Drawing.Size(49, 22)
        Me.Zero.Text = "Zero"
        Me.Zero.ToolTipText = "Include subtitle zero when saving file"
        '
        'cmComments
        '
        Me.cmComments.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DisplayComments, Me.ShowPreviousNextComments, Me.ToolStripSeparator5, Me.SwapCommentsAndSubtitles, Me.CopySubtitlesToComments, Me.AppendSubtitlesToComments, Me.AppendCommentsToSubtitles})
        Me.cmComments.Name = "cmComments"
        Me.cmComments.Size = New System.Drawing.Size(272, 164)
        '
        'DisplayComments
        '
        Me.DisplayComments.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DisplayCommentsAboveSubtitle, Me.DisplayCommentsBelowSubtitle, Me.DisplayCommentsAtBottom})
        Me.DisplayComments.Name = "DisplayComments"
        Me.DisplayComments.Size = New System.Drawing.Size(271, 22)
        Me.DisplayComments.Text = "Display Comments"
        '
        'DisplayCommentsAboveSubtitle
        '
        Me.DisplayCommentsAboveSubtitle.Name = "DisplayCommentsAboveSubtitle"
        Me.DisplayCommentsAboveSubtitle.Size = New System.Drawing.Size(213, 22)
        Me.DisplayCommentsAboveSubtitle.Text = "Above Subtitle Text"
        '
        'DisplayCommentsBelowSubtitle
        '
        Me.DisplayCommentsBelowSubtitle.Name = "DisplayCommentsBelowSubtitle"
        Me.DisplayCommentsBelowSubtitle.Size = New System.Drawing.Size(213, 22)
        Me.DisplayCommentsBelowSubtitle.Text = "Below Subtitle Text"
        '
        'DisplayCommentsAtBottom
        '
        Me.DisplayCommentsAtBottom.Name = "DisplayCommentsAtBottom"
        Me.DisplayCommentsAtBottom.Size = New System.Drawing.Size(213, 22)
        Me.DisplayCommentsAtBottom.Text = "At Bottom of Subtitle Area"
        '
        'ShowPreviousNextComments
        '
        Me.ShowPreviousNextComments.Name = "ShowPreviousNextComments"
        Me.ShowPreviousNextComments.Size = New System.Drawing.Size(271, 22)
        Me.ShowPreviousNextComments.Text = "Show Previous/Next Comment Fields"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(268, 6)
        '
        'SwapCommentsAndSubtitles
        '
        Me.SwapCommentsAndSubtitles.Name = "SwapCommentsAndSubtitles"
        Me.SwapCommentsAndSubtitles.Size = New System.Drawing.Size(271, 22)
        Me.SwapCommentsAndSubtitles.Text = "Swap Comment and Subtitle Fields"
        '
        'CopySubtitlesToComments
        '
        Me.CopySubtitlesToComments.Name = "CopySubtitlesToComments"
        Me.CopySubtitlesToComments.Size = New System.Drawing.Size(271, 22)
        Me.CopySubtitlesToComments.Text = "Copy Subtitles to Comments"
        '
        'cmColor
        '
        Me.cmColor.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.White, Me.Red, Me.Green, Me.Yellow, Me.Blue, Me.Magenta, Me.Cyan})
        Me.cmColor.Name = "cmColor"
        Me.cmColor.Size = New System.Drawing.Size(122, 158)
        '
        'White
        '
        Me.White.Name = "White"
        Me.White.Size = New System.Drawing.Size(121, 22)
        Me.White.Text = "White"
        '
        'Red
        '
        Me.Red.Name = "Red"
        Me.Red.Size = New System.Drawing.Size(121, 22)
        Me.Red.Text = "Red"
        '
        'Green
        '
        Me.Green.Name = "Green"
        Me.Green.Size = New System.Drawing.Size(121, 22)
        Me.Green.Text = "Green"
        '
        'Yellow
        '
        Me.Yellow.Name = "Yellow"
        Me.Yellow.Size = New System.Drawing.Size(121, 22)
        Me.Yellow.Text = "Yellow"
        '
        'Blue
        '
        Me.Blue.Name = "Blue"
        Me.Blue.Size = New System.Drawing.Size(121, 22)
        Me.Blue.Text = "Blue"
        '
        'Magenta
        '
        Me.Magenta.Name = "Magenta"
        Me.Magenta.Size = New System.Drawing.Size(121, 22)
        Me.Magenta.Text = "Magenta"
        '
        'Cyan
        '
        Me.Cyan.Name = "Cyan"
        Me.Cyan.Size = New System.Drawing.Size(121, 22)
        Me.Cyan.Text = "Cyan"
        '
        'cmOutline
        '
        Me.cmOutline.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GS80, Me.ToolStripSeparator4, Me.GS82, Me.GS83, Me.GS84, Me.GS85})
        Me.cmOutline.Name = "cmOutline"
        Me.cmOutline.Size = New System.Drawing.Size(181, 120)
        '
        'GS80
        '
        Me.GS80.Name = "GS80"
        Me.GS80.Size = New System.Drawing.Size(180, 22)
        Me.GS80.Text = "None"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(177, 6)
        '
        'GS82
        '
        Me.GS82.Name = "GS82"
        Me.GS82.Size = New System.Drawing.Size(180, 22)
        Me.GS82.Text = "Box Outline"
        '
        'GS83
        '
        Me.GS83.Name = "GS83"
        Me.GS83.Size = New System.Drawing.Size(180, 22)
        Me.GS83.Text = "Ghost Box Outline"
        '
        'GS84
        '
        Me.GS84.Name = "GS84"
        Me.GS84.Size = New System.Drawing.Size(180, 22)
        Me.GS84.Text = "Stripe Outline"
        '
        'GS85
        '
        Me.GS85.Name = "GS85"
        Me.GS85.Size = New System.Drawing.Size(180, 22)
        Me.GS85.Text = "Ghost Stripe Outline"
        '
        'cmRow
        '
        Me.cmRow.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Row1, Me.Row2, Me.Row3, Me.Row4, Me.Row5, Me.Row6, Me.Row7, Me.Row8, Me.Row9, Me.Row10, Me.Row11})
        Me.cmRow.Name = "cmRow"
        Me.cmRow.Size = New System.Drawing.Size(87, 246)
        '
        'Row1
        '
        Me.Row1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Row1.Name = "Row1"
        Me.Row1.Size = New System.Drawing.Size(86, 22)
        Me.Row1.Text = "01"
        '
        'Row2
        '
        Me.Row2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Row2.Name = "Row2"
        Me.Row2.Size = New System.Drawing.Size(86, 22)
        Me.Row2.Text = "02"
        '
        'Row3
        '
        Me.Row3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Row3.Name = "Row3"
        Me.Row3.Size = New System.Drawing.Size(86, 22)
        Me.Row3.Text = "03"
        '
        'Row4
        '
        Me.Row4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Row4.Name = "Row4"
        Me.Row4.Size = New System.Drawing.Size(86, 22)
        Me.Row4.Text = "04"
        '
        'Row5
        '
        Me.Row5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Row5.Name = "Row5"
        Me.Row5.Size = New System.Drawing.Size(86, 22)
        Me.Row5.Text = "05"
        '
        'Row6
        '
        Me.Row6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Row6.Name = "Row6"
        Me.Row6.Size = New System.Drawing.Size(86, 22)
        Me.Row6.Text = "06"
        '
        'Row7
        '
        Me.Row7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Row7.Name = "Row7"
        Me.Row7.Size = New System.Drawing.Size(86, 22)
        Me.Row7.Text = "07"
        '
        'Row8
        '
        Me.Row8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Row8.Name = "Row8"
        Me.Row8.Size = New System.Drawing.Size(86, 22)
        Me.Row8.Text = "08"
        '
        'Row9
        '
        Me.Row9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Row9.Name = "Row9"
        Me.Row9.Size = New System.Drawing.Size(86, 22)
        Me.Row9.Text = "09"
        '
        'Row10
        '
        Me.Row10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Row10.Name = "Row10"
        Me.Row10.Size = New System.Drawing.Size(86, 22)
        Me.Row10.Text = "10"
        '
        'Row11
        '
        Me.Row11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Row11.Name = "Row11"
        Me.Row11.Size = New System.Drawing.Size(86, 22)
        Me.Row11.Text = "11"
        '
        'AppendSubtitlesToComments
        '
        Me.AppendSubtitlesToComments.Name = "AppendSubtitlesToComments"
        Me.AppendSubtitlesToComments.Size = New System.Drawing.Size(271, 22)
        Me.AppendSubtitlesToComments.Text = "Append Subtitles to Comments"
        '
        'AppendCommentsToSubtitles
        '
        Me.AppendCommentsToSubtitles.Name = "AppendCommentsToSubtitles"
        Me.AppendCommentsToSubtitles.Size = New System.Drawing.Size(271, 22)
        Me.AppendCommentsToSubtitles.Text = "Append Comments to Subtitles"
        '
        'InteropSubtitleToolStrip
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.CausesValidation = False
        Me.Controls.Add(Me.ToolStripMain)
        Me.Name = "InteropSubtitleToolStrip"
        Me.Size = New System.Drawing.Size(599, 49)
        Me.ToolStripMain.ResumeLayout(False)
        Me.ToolStripMain.PerformLayout()
        Me.cmComments.ResumeLayout(False)
        Me.cmColor.ResumeLayout(False)
        Me.cmOutline.ResumeLayout(False)
        Me.cmRow.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ToolStripMain As System.Windows.Forms.ToolStrip
    Friend WithEvents Cut As System.Windows.Forms.ToolStripButton
    Friend WithEvents Copy As System.Windows.Forms.ToolStripButton
    Friend WithEvents Paste As System.Windows.Forms.ToolStripButton
    Friend WithEvents AlignLeft As System.Windows.Forms.ToolStripButton
    Friend WithEvents AlignCentre As System.Windows.Forms.ToolStripButton
    Friend WithEvents AlignRight As System.Windows.Forms.ToolStripButton
    Friend WithEvents Italicise As System.Windows.Forms.ToolStripButton
    Friend WithEvents InsertBefore As System.Windows.Forms.ToolStripButton
    Friend WithEvents InsertAfter As System.Windows.Forms.ToolStripButton
    Friend WithEvents Merge As System.Windows.Forms.ToolStripButton
    Friend WithEvents Delete As System.Windows.Forms.ToolStripButton
    Friend WithEvents Split As System.Windows.Forms.ToolStripButton
    Friend WithEvents MergeLast As System.Windows.Forms.ToolStripButton
    Friend WithEvents Comments As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents Outline As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Zero As System.Windows.Forms.ToolStripButton
    Friend WithEvents AlignCentreLeft As System.Windows.Forms.ToolStripButton
    Friend WithEvents Row As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents Color As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents cmComments As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents DisplayComments As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DisplayCommentsAboveSubtitle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DisplayCommentsBelowSubtitle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DisplayCommentsAtBottom As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowPreviousNextComments As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopySubtitlesToComments As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SwapCommentsAndSubtitles As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmColor As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents White As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Red As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Green As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Yellow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Blue As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Magenta As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Cyan As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmOutline As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents GS80 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents GS82 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GS83 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GS84 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GS85 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmRow As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Row1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Row2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Row3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Row4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Row5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Row6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Row7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Row8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Row9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Row10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Row11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents WordToLast As System.Windows.Forms.ToolStripButton
    Friend WithEvents WordToNext As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AppendSubtitlesToComments As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AppendCommentsToSubtitles As System.Windows.Forms.ToolStripMenuItem

End Class

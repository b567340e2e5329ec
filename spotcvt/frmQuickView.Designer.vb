<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmQuickView
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.SubtitleListView = New System.Windows.Forms.ListView()
        Me.Number = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TimeIn = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TimeOut = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Subtitle = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Halign = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Row = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Outline = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuSelectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuHAlign = New System.Windows.Forms.ToolStripMenuItem()
        Me.LeftToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RightToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CentreToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOutline = New System.Windows.Forms.ToolStripMenuItem()
        Me.NoneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BoxedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GhostBoxToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StripeOutlineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GhostStripeOutlineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRow = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRow1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRow2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRow3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRow4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRow5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRow6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRow7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRow8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRow9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRow10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRow11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuOffsetCues = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuLoadZPositionRanges = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SubtitleListView
        '
        Me.SubtitleListView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SubtitleListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Number, Me.TimeIn, Me.TimeOut, Me.Subtitle, Me.Halign, Me.Row, Me.Outline})
        Me.SubtitleListView.FullRowSelect = True
        Me.SubtitleListView.Location = New System.Drawing.Point(6, 6)
        Me.SubtitleListView.Name = "SubtitleListView"
        Me.SubtitleListView.Size = New System.Drawing.Size(839, 427)
        Me.SubtitleListView.TabIndex = 0
        Me.SubtitleListView.TileSize = New System.Drawing.Size(400, 40)
        Me.SubtitleListView.UseCompatibleStateImageBehavior = False
        Me.SubtitleListView.View = System.Windows.Forms.View.Details
        '
        'Number
        '
        Me.Number.Text = "#"
        Me.Number.Width = 45
        '
        'TimeIn
        '
        Me.TimeIn.Text = "In"
        Me.TimeIn.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TimeIn.Width = 80
        '
        'TimeOut
        '
        Me.TimeOut.Text = "Out"
        Me.TimeOut.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TimeOut.Width = 80
        '
        'Subtitle
        '
        Me.Subtitle.Text = "Subtitle"
        Me.Subtitle.Width = 360
        '
        'Halign
        '
        Me.Halign.Text = "Alignment"
        Me.Halign.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Halign.Width = 70
        '
        'Row
        '
        Me.Row.Text = "Row"
        Me.Row.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Row.Width = 70
        '
        'Outline
        '
        Me.Outline.Text = "Outline"
        Me.Outline.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Outline.Width = 70
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSelectAll, Me.ToolStripSeparator1, Me.EditToolStripMenuItem, Me.DeleteToolStripMenuItem, Me.ToolStripSeparator2, Me.mnuHAlign, Me.mnuOutline, Me.mnuRow, Me.ToolStripMenuItem1, Me.mnuOffsetCues, Me.ToolStripMenuItem2, Me.mnuLoadZPositionRanges})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(198, 204)
        '
        'mnuSelectAll
        '
        Me.mnuSelectAll.Name = "mnuSelectAll"
        Me.mnuSelectAll.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.mnuSelectAll.Size = New System.Drawing.Size(197, 22)
        Me.mnuSelectAll.Text = "Select All"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(194, 6)
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.ShortcutKeyDisplayString = "Enter"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.EditToolStripMenuItem.Text = "Edit..."
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.Delete
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.DeleteToolStripMenuItem.Text = "Delete"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(194, 6)
        '
        'mnuHAlign
        '
        Me.mnuHAlign.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LeftToolStripMenuItem, Me.RightToolStripMenuItem, Me.CentreToolStripMenuItem})
        Me.mnuHAlign.Name = "mnuHAlign"
        Me.mnuHAlign.Size = New System.Drawing.Size(197, 22)
        Me.mnuHAlign.Text = "Alignment"
        '
        'LeftToolStripMenuItem
        '
        Me.LeftToolStripMenuItem.Name = "LeftToolStripMenuItem"
        Me.LeftToolStripMenuItem.Size = New System.Drawing.Size(109, 22)
        Me.LeftToolStripMenuItem.Text = "Left"
        '
        'RightToolStripMenuItem
        '
        Me.RightToolStripMenuItem.Name = "RightToolStripMenuItem"
        Me.RightToolStripMenuItem.Size = New System.Drawing.Size(109, 22)
        Me.RightToolStripMenuItem.Text = "Right"
        '
        'CentreToolStripMenuItem
        '
        Me.CentreToolStripMenuItem.Name = "CentreToolStripMenuItem"
        Me.CentreToolStripMenuItem.Size = New System.Drawing.Size(109, 22)
        Me.CentreToolStripMenuItem.Text = "Centre"
        '
        'mnuOutline
        '
        Me.mnuOutline.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NoneToolStripMenuItem, Me.BoxedToolStripMenuItem, Me.GhostBoxToolStripMenuItem, Me.StripeOutlineToolStripMenuItem, Me.GhostStripeOutlineToolStripMenuItem})
        Me.mnuOutline.Name = "mnuOutline"
        Me.mnuOutline.Size = New System.Drawing.Size(197, 22)
        Me.mnuOutline.Text = "Outline"
        '
        'NoneToolStripMenuItem
        '
        Me.NoneToolStripMenuItem.Name = "NoneToolStripMenuItem"
        Me.NoneToolStripMenuItem.Size = New System.Drawing.Size(138, 22)
        Me.NoneToolStripMenuItem.Text = "None"
        '
        'BoxedToolStripMenuItem
        '
        Me.BoxedToolStripMenuItem.Name = "BoxedToolStripMenuItem"
        Me.BoxedToolStripMenuItem.Size = New System.Drawing.Size(138, 22)
        Me.BoxedToolStripMenuItem.Text = "Box"
        '
        'GhostBoxToolStripMenuItem
        '
        Me.GhostBoxToolStripMenuItem.Name = "GhostBoxToolStripMenuItem"
        Me.GhostBoxToolStripMenuItem.Size = New System.Drawing.Size(138, 22)
        Me.GhostBoxToolStripMenuItem.Text = "Ghost Box"
        '
        'StripeOutlineToolStripMenuItem
        '
        Me.StripeOutlineToolStripMenuItem.Name = "StripeOutlineToolStripMenuItem"
        Me.StripeOutlineToolStripMenuItem.Size = New System.Drawing.Size(138, 22)
        Me.StripeOutlineToolStripMenuItem.Text = "Stripe"
        '
        'GhostStripeOutlineToolStripMenuItem
        '
        Me.GhostStripeOutlineToolStripMenuItem.Name = "GhostStripeOutlineToolStripMenuItem"
        Me.GhostStripeOutlineToolStripMenuItem.Size = New System.Drawing.Size(138, 22)
        Me.GhostStripeOutlineToolStripMenuItem.Text = "Ghost Stripe"
        '
        'mnuRow
        '
        Me.mnuRow.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRow1, Me.mnuRow2, Me.mnuRow3, Me.mnuRow4, Me.mnuRow5, Me.mnuRow6, Me.mnuRow7, Me.mnuRow8, Me.mnuRow9, Me.mnuRow10, Me.mnuRow11})
        Me.mnuRow.Name = "mnuRow"
        Me.mnuRow.Size = New System.Drawing.Size(197, 22)
        Me.mnuRow.Text = "Row"
        '
        'mnuRow1
        '
        Me.mnuRow1.Name = "mnuRow1"
        Me.mnuRow1.Size = New System.Drawing.Size(86, 22)
        Me.mnuRow1.Text = "1"
        '
        'mnuRow2
        '
        Me.mnuRow2.Name = "mnuRow2"
        Me.mnuRow2.Size = New System.Drawing.Size(86, 22)
        Me.mnuRow2.Text = "2"
        '
        'mnuRow3
        '
        Me.mnuRow3.Name = "mnuRow3"
        Me.mnuRow3.Size = New System.Drawing.Size(86, 22)
        Me.mnuRow3.Text = "3"
        '
        'mnuRow4
        '
        Me.mnuRow4.Name = "mnuRow4"
        Me.mnuRow4.Size = New System.Drawing.Size(86, 22)
        Me.mnuRow4.Text = "4"
        '
        'mnuRow5
        '
        Me.mnuRow5.Name = "mnuRow5"
        Me.mnuRow5.Size = New System.Drawing.Size(86, 22)
        Me.mnuRow5.Text = "5"
        '
        'mnuRow6
        '
        Me.mnuRow6.Name = "mnuRow6"
        Me.mnuRow6.Size = New System.Drawing.Size(86, 22)
        Me.mnuRow6.Text = "6"
        '
        'mnuRow7
        '
        Me.mnuRow7.Name = "mnuRow7"
        Me.mnuRow7.Size = New System.Drawing.Size(86, 22)
        Me.mnuRow7.Text = "7"
        '
        'mnuRow8
        '
        Me.mnuRow8.Name = "mnuRow8"
        Me.mnuRow8.Size = New System.Drawing.Size(86, 22)
        Me.mnuRow8.Text = "8"
        '
        'mnuRow9
        '
        Me.mnuRow9.Name = "mnuRow9"
        Me.mnuRow9.Size = New System.Drawing.Size(86, 22)
        Me.mnuRow9.Text = "9"
        '
        'mnuRow10
        '
        Me.mnuRow10.Name = "mnuRow10"
        Me.mnuRow10.Size = New System.Drawing.Size(86, 22)
        Me.mnuRow10.Text = "10"
        '
        'mnuRow11
        '
        Me.mnuRow11.Name = "mnuRow11"
        Me.mnuRow11.Size = New System.Drawing.Size(86, 22)
        Me.mnuRow11.Text = "11"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(194, 6)
        '
        'mnuOffsetCues
        '
        Me.mnuOffsetCues.Name = "mnuOffsetCues"
        Me.mnuOffsetCues.Size = New System.Drawing.Size(197, 22)
        Me.mnuOffsetCues.Text = "Offset Cues..."
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(194, 6)
        '
        'mnuLoadZPositionRanges
        '
        Me.mnuLoadZPositionRanges.Name = "mnuLoadZPositionRanges"
        Me.mnuLoadZPositionRanges.Size = New System.Drawing.Size(197, 22)
        Me.mnuLoadZPositionRanges.Text = "Load Z Position Ranges"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnOK.Location = New System.Drawing.Point(763, 439)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(82, 27)
        Me.btnOK.TabIndex = 13
        Me.btnOK.Text = "OK"
        Me.btnOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'frmQuickView
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnOK
        Me.ClientSize = New System.Drawing.Size(852, 471)
        Me.Controls.Add(Me.SubtitleListView)
        Me.Controls.Add(Me.btnOK)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frmQuickView"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "View Subtitles"
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SubtitleListView As System.Windows.Forms.ListView
    Friend WithEvents Number As System.Windows.Forms.ColumnHeader
    Friend WithEvents Subtitle As System.Windows.Forms.ColumnHeader
    Friend WithEvents TimeIn As System.Windows.Forms.ColumnHeader
    Friend WithEvents TimeOut As System.Windows.Forms.ColumnHeader
    Friend WithEvents Halign As System.Windows.Forms.ColumnHeader
    Friend WithEvents Outline As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuHAlign As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOutline As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LeftToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RightToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CentreToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NoneToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BoxedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GhostBoxToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StripeOutlineToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GhostStripeOutlineToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuOffsetCues As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuLoadZPositionRanges As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Row As System.Windows.Forms.ColumnHeader
    Friend WithEvents mnuRow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRow1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRow2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRow3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRow4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRow5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRow6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRow7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRow8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRow9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRow10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRow11 As System.Windows.Forms.ToolStripMenuItem
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InteropTimelineSubtitle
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InteropTimelineSubtitle))
        Me.panelBorder = New System.Windows.Forms.Panel
        Me.panelFakeBorder = New System.Windows.Forms.Panel
        Me.labelMainPanel = New System.Windows.Forms.Label
        Me.panelBorder.SuspendLayout()
        Me.panelFakeBorder.SuspendLayout()
        Me.SuspendLayout()
        '
        'panelBorder
        '
        Me.panelBorder.BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(188, Byte), Integer), CType(CType(188, Byte), Integer))
        Me.panelBorder.Controls.Add(Me.panelFakeBorder)
        Me.panelBorder.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.panelBorder, "panelBorder")
        Me.panelBorder.Name = "panelBorder"
        '
        'panelFakeBorder
        '
        Me.panelFakeBorder.BackColor = System.Drawing.Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(36, Byte), Integer), CType(CType(42, Byte), Integer))
        Me.panelFakeBorder.Controls.Add(Me.labelMainPanel)
        resources.ApplyResources(Me.panelFakeBorder, "panelFakeBorder")
        Me.panelFakeBorder.Name = "panelFakeBorder"
        '
        'labelMainPanel
        '
        Me.labelMainPanel.AutoEllipsis = True
        Me.labelMainPanel.BackColor = System.Drawing.Color.Transparent
        Me.labelMainPanel.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.labelMainPanel, "labelMainPanel")
        Me.labelMainPanel.ForeColor = System.Drawing.Color.Silver
        Me.labelMainPanel.Name = "labelMainPanel"
        '
        'InteropTimelineSubtitle
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.panelBorder)
        Me.Name = "InteropTimelineSubtitle"
        Me.panelBorder.ResumeLayout(False)
        Me.panelFakeBorder.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panelBorder As System.Windows.Forms.Panel
    Friend WithEvents labelMainPanel As System.Windows.Forms.Label
    Friend WithEvents panelFakeBorder As System.Windows.Forms.Panel
End Class

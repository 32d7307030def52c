<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Entry2
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The control's own database connection is closed with it.
        If disposing AndAlso SQLConnect IsNot Nothing Then SQLConnect.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Entry2))
        Me.tbEntry = New System.Windows.Forms.ToolStrip
        Me.tbbtnSave = New System.Windows.Forms.ToolStripButton
        Me.splitcon = New System.Windows.Forms.SplitContainer
        Me.cmbDictList = New System.Windows.Forms.ComboBox
        Me.lblEntry = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Editor = New MdxMaker.CoreEditor
        Me.tbEntry.SuspendLayout()
        Me.splitcon.Panel1.SuspendLayout()
        Me.splitcon.Panel2.SuspendLayout()
        Me.splitcon.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbEntry
        '
        Me.tbEntry.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbbtnSave})
        Me.tbEntry.Location = New System.Drawing.Point(0, 0)
        Me.tbEntry.Name = "tbEntry"
        Me.tbEntry.Size = New System.Drawing.Size(556, 25)
        Me.tbEntry.TabIndex = 0
        Me.tbEntry.Text = "ToolStrip1"
        '
        'tbbtnSave
        '
        Me.tbbtnSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbbtnSave.Image = CType(resources.GetObject("tbbtnSave.Image"), System.Drawing.Image)
        Me.tbbtnSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbbtnSave.Name = "tbbtnSave"
        Me.tbbtnSave.Size = New System.Drawing.Size(23, 22)
        Me.tbbtnSave.Text = "ToolStripButton1"
        Me.tbbtnSave.ToolTipText = "SSave current entry"
        '
        'splitcon
        '
        Me.splitcon.BackColor = System.Drawing.Color.LightGray
        Me.splitcon.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitcon.Location = New System.Drawing.Point(0, 25)
        Me.splitcon.Margin = New System.Windows.Forms.Padding(0)
        Me.splitcon.Name = "splitcon"
        Me.splitcon.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splitcon.Panel1
        '
        Me.splitcon.Panel1.Controls.Add(Me.cmbDictList)
        Me.splitcon.Panel1.Controls.Add(Me.lblEntry)
        Me.splitcon.Panel1.Controls.Add(Me.Label1)
        '
        'splitcon.Panel2
        '
        Me.splitcon.Panel2.Controls.Add(Me.Editor)
        Me.splitcon.Size = New System.Drawing.Size(556, 404)
        Me.splitcon.SplitterDistance = 65
        Me.splitcon.SplitterWidth = 1
        Me.splitcon.TabIndex = 2
        '
        'cmbDictList
        '
        Me.cmbDictList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDictList.FormattingEnabled = True
        Me.cmbDictList.Location = New System.Drawing.Point(93, 7)
        Me.cmbDictList.Name = "cmbDictList"
        Me.cmbDictList.Size = New System.Drawing.Size(451, 22)
        Me.cmbDictList.TabIndex = 1
        '
        'lblEntry
        '
        Me.lblEntry.AutoSize = True
        Me.lblEntry.Location = New System.Drawing.Point(7, 37)
        Me.lblEntry.Name = "lblEntry"
        Me.lblEntry.Size = New System.Drawing.Size(36, 14)
        Me.lblEntry.TabIndex = 1
        Me.lblEntry.Text = "Entry"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 14)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Dictionary"
        '
        'Editor
        '
        Me.Editor.BackColor = System.Drawing.Color.LightGray
        Me.Editor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Editor.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Editor.Location = New System.Drawing.Point(0, 0)
        Me.Editor.Name = "Editor"
        Me.Editor.Size = New System.Drawing.Size(556, 338)
        Me.Editor.TabIndex = 3
        '
        'Entry2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.splitcon)
        Me.Controls.Add(Me.tbEntry)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Name = "Entry2"
        Me.Size = New System.Drawing.Size(556, 429)
        Me.tbEntry.ResumeLayout(False)
        Me.tbEntry.PerformLayout()
        Me.splitcon.Panel1.ResumeLayout(False)
        Me.splitcon.Panel1.PerformLayout()
        Me.splitcon.Panel2.ResumeLayout(False)
        Me.splitcon.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tbEntry As System.Windows.Forms.ToolStrip
    Friend WithEvents splitcon As System.Windows.Forms.SplitContainer
    Friend WithEvents Editor As MdxMaker.CoreEditor
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblEntry As System.Windows.Forms.Label
    Friend WithEvents cmbDictList As System.Windows.Forms.ComboBox
    Friend WithEvents tbbtnSave As System.Windows.Forms.ToolStripButton
End Class

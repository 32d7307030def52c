<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Dict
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
    '可以使用 Windows 窗体设计器修改此过程。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Dict))
        Me.tbDict = New System.Windows.Forms.ToolStrip
        Me.tbbtnSave = New System.Windows.Forms.ToolStripButton
        Me.tbbtnFont = New System.Windows.Forms.ToolStripButton
        Me.tblblTemplate = New System.Windows.Forms.ToolStripLabel
        Me.tbcmbTemplate = New System.Windows.Forms.ToolStripComboBox
        Me.txtDictName = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.rtfInfo = New System.Windows.Forms.RichTextBox
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.tbDict.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbDict
        '
        Me.tbDict.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbbtnSave, Me.tbbtnFont, Me.tblblTemplate, Me.tbcmbTemplate})
        Me.tbDict.Location = New System.Drawing.Point(0, 0)
        Me.tbDict.Name = "tbDict"
        Me.tbDict.Size = New System.Drawing.Size(472, 25)
        Me.tbDict.TabIndex = 0
        Me.tbDict.Text = "ToolStrip1"
        '
        'tbbtnSave
        '
        Me.tbbtnSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbbtnSave.Image = CType(resources.GetObject("tbbtnSave.Image"), System.Drawing.Image)
        Me.tbbtnSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbbtnSave.Name = "tbbtnSave"
        Me.tbbtnSave.Size = New System.Drawing.Size(23, 22)
        Me.tbbtnSave.Text = "ToolStripButton1"
        Me.tbbtnSave.ToolTipText = "Save Current Dictionary "
        '
        'tbbtnFont
        '
        Me.tbbtnFont.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbbtnFont.Image = CType(resources.GetObject("tbbtnFont.Image"), System.Drawing.Image)
        Me.tbbtnFont.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbbtnFont.Name = "tbbtnFont"
        Me.tbbtnFont.Size = New System.Drawing.Size(23, 22)
        Me.tbbtnFont.Text = "ToolStripButton2"
        Me.tbbtnFont.ToolTipText = "Change Color of Current Line"
        '
        'tblblTemplate
        '
        Me.tblblTemplate.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tblblTemplate.Name = "tblblTemplate"
        Me.tblblTemplate.Size = New System.Drawing.Size(59, 22)
        Me.tblblTemplate.Text = "Template"
        '
        'tbcmbTemplate
        '
        Me.tbcmbTemplate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tbcmbTemplate.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.tbcmbTemplate.Name = "tbcmbTemplate"
        Me.tbcmbTemplate.Size = New System.Drawing.Size(151, 25)
        '
        'txtDictName
        '
        Me.txtDictName.Location = New System.Drawing.Point(61, 37)
        Me.txtDictName.Name = "txtDictName"
        Me.txtDictName.ReadOnly = True
        Me.txtDictName.Size = New System.Drawing.Size(401, 22)
        Me.txtDictName.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 42)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 14)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Name"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(14, 70)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(219, 14)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Information (In MDict show as :About)"
        '
        'rtfInfo
        '
        Me.rtfInfo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.rtfInfo.DetectUrls = False
        Me.rtfInfo.Location = New System.Drawing.Point(14, 93)
        Me.rtfInfo.Name = "rtfInfo"
        Me.rtfInfo.Size = New System.Drawing.Size(447, 284)
        Me.rtfInfo.TabIndex = 4
        Me.rtfInfo.Text = ""
        '
        'Dict
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightGray
        Me.Controls.Add(Me.rtfInfo)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtDictName)
        Me.Controls.Add(Me.tbDict)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Name = "Dict"
        Me.Size = New System.Drawing.Size(472, 392)
        Me.tbDict.ResumeLayout(False)
        Me.tbDict.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tbDict As System.Windows.Forms.ToolStrip
    Friend WithEvents tbbtnSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents txtDictName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents rtfInfo As System.Windows.Forms.RichTextBox
    Friend WithEvents tbbtnFont As System.Windows.Forms.ToolStripButton
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents tblblTemplate As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tbcmbTemplate As System.Windows.Forms.ToolStripComboBox

End Class

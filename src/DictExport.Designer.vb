<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DictExport
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DictExport))
        Me.tbDictExport = New System.Windows.Forms.ToolStrip()
        Me.tbbtnExport = New System.Windows.Forms.ToolStripButton()
        Me.tbbtnCopy = New System.Windows.Forms.ToolStripButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pbExportDict = New System.Windows.Forms.ProgressBar()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtSummary = New System.Windows.Forms.TextBox()
        Me.tbDictExport.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbDictExport
        '
        Me.tbDictExport.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbbtnExport, Me.tbbtnCopy})
        Me.tbDictExport.Location = New System.Drawing.Point(0, 0)
        Me.tbDictExport.Name = "tbDictExport"
        Me.tbDictExport.Size = New System.Drawing.Size(446, 25)
        Me.tbDictExport.TabIndex = 0
        Me.tbDictExport.Text = "ToolStrip1"
        '
        'tbbtnExport
        '
        Me.tbbtnExport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbbtnExport.Image = CType(resources.GetObject("tbbtnExport.Image"), System.Drawing.Image)
        Me.tbbtnExport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbbtnExport.Name = "tbbtnExport"
        Me.tbbtnExport.Size = New System.Drawing.Size(23, 22)
        Me.tbbtnExport.ToolTipText = "Export entries of selected dictionary to Mdx sour txt file"
        '
        'tbbtnCopy
        '
        Me.tbbtnCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbbtnCopy.Image = CType(resources.GetObject("tbbtnCopy.Image"), System.Drawing.Image)
        Me.tbbtnCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbbtnCopy.Name = "tbbtnCopy"
        Me.tbbtnCopy.Size = New System.Drawing.Size(23, 22)
        Me.tbbtnCopy.ToolTipText = "Copy information of selected dictionary to Clipboard"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 36)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(427, 14)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "HTML source code of dictionary's  info (Copy to MdxBuilder Description Field)"
        '
        'pbExportDict
        '
        Me.pbExportDict.Location = New System.Drawing.Point(6, 352)
        Me.pbExportDict.Name = "pbExportDict"
        Me.pbExportDict.Size = New System.Drawing.Size(432, 23)
        Me.pbExportDict.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.pbExportDict.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 250)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(113, 14)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Summary of entries"
        '
        'txtSummary
        '
        Me.txtSummary.BackColor = System.Drawing.Color.PaleGoldenrod
        Me.txtSummary.Location = New System.Drawing.Point(6, 270)
        Me.txtSummary.Multiline = True
        Me.txtSummary.Name = "txtSummary"
        Me.txtSummary.ReadOnly = True
        Me.txtSummary.Size = New System.Drawing.Size(432, 72)
        Me.txtSummary.TabIndex = 5
        '
        'DictExport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightGray
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Controls.Add(Me.txtSummary)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.pbExportDict)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.tbDictExport)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Name = "DictExport"
        Me.Size = New System.Drawing.Size(446, 385)
        Me.tbDictExport.ResumeLayout(False)
        Me.tbDictExport.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tbDictExport As System.Windows.Forms.ToolStrip
    Friend WithEvents tbbtnExport As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbbtnCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pbExportDict As System.Windows.Forms.ProgressBar
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtSummary As System.Windows.Forms.TextBox

End Class

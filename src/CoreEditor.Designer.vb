<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CoreEditor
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CoreEditor))
        Me.tsMain = New System.Windows.Forms.ToolStrip()
        Me.tbcmbStyle = New System.Windows.Forms.ToolStripComboBox()
        Me.tbcmbFontName = New System.Windows.Forms.ToolStripComboBox()
        Me.tbbtnSize = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tbmnuSmall = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbmnuMedium = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbmnuLarge = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbbtnColor = New System.Windows.Forms.ToolStripButton()
        Me.tbbtnBackcolor = New System.Windows.Forms.ToolStripButton()
        Me.tbbtnBold = New System.Windows.Forms.ToolStripButton()
        Me.tbbtnUnder = New System.Windows.Forms.ToolStripButton()
        Me.tbbtnItalic = New System.Windows.Forms.ToolStripButton()
        Me.tbbtnLink = New System.Windows.Forms.ToolStripButton()
        Me.tbbtnImage = New System.Windows.Forms.ToolStripButton()
        Me.tbbtnCopy = New System.Windows.Forms.ToolStripButton()
        Me.tbbtnPaste = New System.Windows.Forms.ToolStripButton()
        Me.tbbtnUndo = New System.Windows.Forms.ToolStripButton()
        Me.tbbtnRedo = New System.Windows.Forms.ToolStripButton()
        Me.wbMain = New System.Windows.Forms.WebBrowser()
        Me.cmnuMain = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ForeColorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BackColorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.crDlg = New System.Windows.Forms.ColorDialog()
        Me.tsMain.SuspendLayout()
        Me.cmnuMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsMain
        '
        Me.tsMain.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbcmbStyle, Me.tbcmbFontName, Me.tbbtnSize, Me.tbbtnColor, Me.tbbtnBackcolor, Me.tbbtnBold, Me.tbbtnUnder, Me.tbbtnItalic, Me.tbbtnLink, Me.tbbtnImage, Me.tbbtnCopy, Me.tbbtnPaste, Me.tbbtnUndo, Me.tbbtnRedo})
        Me.tsMain.Location = New System.Drawing.Point(0, 0)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.tsMain.Size = New System.Drawing.Size(560, 25)
        Me.tsMain.TabIndex = 0
        Me.tsMain.Text = "ToolStrip1"
        '
        'tbcmbStyle
        '
        Me.tbcmbStyle.AutoSize = False
        Me.tbcmbStyle.DropDownHeight = 200
        Me.tbcmbStyle.DropDownWidth = 150
        Me.tbcmbStyle.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbcmbStyle.Name = "tbcmbStyle"
        Me.tbcmbStyle.Size = New System.Drawing.Size(121, 22)
        Me.tbcmbStyle.ToolTipText = "Style"
        '
        'tbcmbFontName
        '
        Me.tbcmbFontName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tbcmbFontName.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.tbcmbFontName.Items.AddRange(New Object() {"Arial", "Tahoma", "宋体", "微软雅黑", "Lucida Sans Unicode", "Kingsoft Phonetic Plain"})
        Me.tbcmbFontName.Name = "tbcmbFontName"
        Me.tbcmbFontName.Size = New System.Drawing.Size(121, 25)
        Me.tbcmbFontName.ToolTipText = "Font"
        '
        'tbbtnSize
        '
        Me.tbbtnSize.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbbtnSize.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbmnuSmall, Me.tbmnuMedium, Me.tbmnuLarge})
        Me.tbbtnSize.Image = CType(resources.GetObject("tbbtnSize.Image"), System.Drawing.Image)
        Me.tbbtnSize.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbbtnSize.Name = "tbbtnSize"
        Me.tbbtnSize.Size = New System.Drawing.Size(41, 22)
        Me.tbbtnSize.Text = "Size"
        '
        'tbmnuSmall
        '
        Me.tbmnuSmall.Name = "tbmnuSmall"
        Me.tbmnuSmall.Size = New System.Drawing.Size(116, 22)
        Me.tbmnuSmall.Text = "Small"
        '
        'tbmnuMedium
        '
        Me.tbmnuMedium.Name = "tbmnuMedium"
        Me.tbmnuMedium.Size = New System.Drawing.Size(116, 22)
        Me.tbmnuMedium.Text = "Medium"
        '
        'tbmnuLarge
        '
        Me.tbmnuLarge.Name = "tbmnuLarge"
        Me.tbmnuLarge.Size = New System.Drawing.Size(116, 22)
        Me.tbmnuLarge.Text = "Large"
        '
        'tbbtnColor
        '
        Me.tbbtnColor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbbtnColor.Image = CType(resources.GetObject("tbbtnColor.Image"), System.Drawing.Image)
        Me.tbbtnColor.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbbtnColor.Name = "tbbtnColor"
        Me.tbbtnColor.Size = New System.Drawing.Size(23, 22)
        Me.tbbtnColor.Text = "ToolStripButton1"
        Me.tbbtnColor.ToolTipText = "Fore Color"
        '
        'tbbtnBackcolor
        '
        Me.tbbtnBackcolor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbbtnBackcolor.Image = CType(resources.GetObject("tbbtnBackcolor.Image"), System.Drawing.Image)
        Me.tbbtnBackcolor.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbbtnBackcolor.Name = "tbbtnBackcolor"
        Me.tbbtnBackcolor.Size = New System.Drawing.Size(23, 22)
        Me.tbbtnBackcolor.Text = "ToolStripButton1"
        Me.tbbtnBackcolor.ToolTipText = "Back Color"
        '
        'tbbtnBold
        '
        Me.tbbtnBold.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbbtnBold.Image = CType(resources.GetObject("tbbtnBold.Image"), System.Drawing.Image)
        Me.tbbtnBold.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbbtnBold.Name = "tbbtnBold"
        Me.tbbtnBold.Size = New System.Drawing.Size(23, 22)
        Me.tbbtnBold.Text = "ToolStripButton2"
        Me.tbbtnBold.ToolTipText = "Bold"
        '
        'tbbtnUnder
        '
        Me.tbbtnUnder.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbbtnUnder.Image = CType(resources.GetObject("tbbtnUnder.Image"), System.Drawing.Image)
        Me.tbbtnUnder.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbbtnUnder.Name = "tbbtnUnder"
        Me.tbbtnUnder.Size = New System.Drawing.Size(23, 22)
        Me.tbbtnUnder.Text = "ToolStripButton3"
        Me.tbbtnUnder.ToolTipText = "Underline"
        '
        'tbbtnItalic
        '
        Me.tbbtnItalic.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbbtnItalic.Image = CType(resources.GetObject("tbbtnItalic.Image"), System.Drawing.Image)
        Me.tbbtnItalic.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbbtnItalic.Name = "tbbtnItalic"
        Me.tbbtnItalic.Size = New System.Drawing.Size(23, 22)
        Me.tbbtnItalic.Text = "ToolStripButton4"
        Me.tbbtnItalic.ToolTipText = "Italic"
        '
        'tbbtnLink
        '
        Me.tbbtnLink.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbbtnLink.Image = CType(resources.GetObject("tbbtnLink.Image"), System.Drawing.Image)
        Me.tbbtnLink.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbbtnLink.Name = "tbbtnLink"
        Me.tbbtnLink.Size = New System.Drawing.Size(23, 22)
        Me.tbbtnLink.Text = "ToolStripButton5"
        Me.tbbtnLink.ToolTipText = "Link"
        '
        'tbbtnImage
        '
        Me.tbbtnImage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbbtnImage.Image = CType(resources.GetObject("tbbtnImage.Image"), System.Drawing.Image)
        Me.tbbtnImage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbbtnImage.Name = "tbbtnImage"
        Me.tbbtnImage.Size = New System.Drawing.Size(23, 22)
        Me.tbbtnImage.Text = "ToolStripButton6"
        Me.tbbtnImage.ToolTipText = "Insert image"
        '
        'tbbtnCopy
        '
        Me.tbbtnCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbbtnCopy.Image = CType(resources.GetObject("tbbtnCopy.Image"), System.Drawing.Image)
        Me.tbbtnCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbbtnCopy.Name = "tbbtnCopy"
        Me.tbbtnCopy.Size = New System.Drawing.Size(23, 22)
        Me.tbbtnCopy.Text = "ToolStripButton1"
        Me.tbbtnCopy.ToolTipText = "Copy"
        '
        'tbbtnPaste
        '
        Me.tbbtnPaste.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbbtnPaste.Image = CType(resources.GetObject("tbbtnPaste.Image"), System.Drawing.Image)
        Me.tbbtnPaste.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbbtnPaste.Name = "tbbtnPaste"
        Me.tbbtnPaste.Size = New System.Drawing.Size(23, 22)
        Me.tbbtnPaste.Text = "ToolStripButton7"
        Me.tbbtnPaste.ToolTipText = "Paste"
        '
        'tbbtnUndo
        '
        Me.tbbtnUndo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbbtnUndo.Image = CType(resources.GetObject("tbbtnUndo.Image"), System.Drawing.Image)
        Me.tbbtnUndo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbbtnUndo.Name = "tbbtnUndo"
        Me.tbbtnUndo.Size = New System.Drawing.Size(23, 22)
        Me.tbbtnUndo.Text = "ToolStripButton1"
        Me.tbbtnUndo.ToolTipText = "Undo"
        '
        'tbbtnRedo
        '
        Me.tbbtnRedo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbbtnRedo.Image = CType(resources.GetObject("tbbtnRedo.Image"), System.Drawing.Image)
        Me.tbbtnRedo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbbtnRedo.Name = "tbbtnRedo"
        Me.tbbtnRedo.Size = New System.Drawing.Size(23, 20)
        Me.tbbtnRedo.Text = "ToolStripButton2"
        Me.tbbtnRedo.ToolTipText = "Redo"
        '
        'wbMain
        '
        Me.wbMain.ContextMenuStrip = Me.cmnuMain
        Me.wbMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbMain.IsWebBrowserContextMenuEnabled = False
        Me.wbMain.Location = New System.Drawing.Point(0, 25)
        Me.wbMain.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbMain.Name = "wbMain"
        Me.wbMain.Size = New System.Drawing.Size(560, 300)
        Me.wbMain.TabIndex = 1
        Me.wbMain.WebBrowserShortcutsEnabled = False
        '
        'cmnuMain
        '
        Me.cmnuMain.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.cmnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopyToolStripMenuItem, Me.PasteToolStripMenuItem, Me.ForeColorToolStripMenuItem, Me.BackColorToolStripMenuItem})
        Me.cmnuMain.Name = "cmnuMain"
        Me.cmnuMain.Size = New System.Drawing.Size(127, 92)
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Image = CType(resources.GetObject("CopyToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CopyToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(126, 22)
        Me.CopyToolStripMenuItem.Text = "Copy"
        '
        'PasteToolStripMenuItem
        '
        Me.PasteToolStripMenuItem.Image = CType(resources.GetObject("PasteToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PasteToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PasteToolStripMenuItem.Name = "PasteToolStripMenuItem"
        Me.PasteToolStripMenuItem.Size = New System.Drawing.Size(126, 22)
        Me.PasteToolStripMenuItem.Text = "Paste"
        '
        'ForeColorToolStripMenuItem
        '
        Me.ForeColorToolStripMenuItem.Image = CType(resources.GetObject("ForeColorToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ForeColorToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ForeColorToolStripMenuItem.Name = "ForeColorToolStripMenuItem"
        Me.ForeColorToolStripMenuItem.Size = New System.Drawing.Size(126, 22)
        Me.ForeColorToolStripMenuItem.Text = "ForeColor"
        '
        'BackColorToolStripMenuItem
        '
        Me.BackColorToolStripMenuItem.Image = CType(resources.GetObject("BackColorToolStripMenuItem.Image"), System.Drawing.Image)
        Me.BackColorToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BackColorToolStripMenuItem.Name = "BackColorToolStripMenuItem"
        Me.BackColorToolStripMenuItem.Size = New System.Drawing.Size(126, 22)
        Me.BackColorToolStripMenuItem.Text = "BackColor"
        '
        'CoreEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightGray
        Me.Controls.Add(Me.wbMain)
        Me.Controls.Add(Me.tsMain)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "CoreEditor"
        Me.Size = New System.Drawing.Size(560, 325)
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        Me.cmnuMain.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsMain As System.Windows.Forms.ToolStrip
    Friend WithEvents wbMain As System.Windows.Forms.WebBrowser
    Friend WithEvents tbcmbFontName As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tbbtnSize As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tbmnuSmall As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tbmnuMedium As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tbmnuLarge As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tbbtnColor As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbbtnBold As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbbtnUnder As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbbtnItalic As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbbtnLink As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbbtnImage As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbbtnPaste As System.Windows.Forms.ToolStripButton
    Friend WithEvents crDlg As System.Windows.Forms.ColorDialog
    Friend WithEvents tbbtnUndo As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbbtnRedo As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbbtnCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbbtnBackcolor As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmnuMain As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ForeColorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BackColorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tbcmbStyle As System.Windows.Forms.ToolStripComboBox

End Class

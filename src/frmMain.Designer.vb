<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.tbMain = New System.Windows.Forms.ToolStrip
        Me.tbbtnAbout = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.btnHelp = New System.Windows.Forms.ToolStripButton
        Me.tbbtnExit = New System.Windows.Forms.ToolStripButton
        Me.imgMain = New System.Windows.Forms.ImageList(Me.components)
        Me.stMain = New System.Windows.Forms.StatusStrip
        Me.stReady = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.pnlLeft = New System.Windows.Forms.Panel
        Me.pnlRight = New System.Windows.Forms.Panel
        Me.tbMain.SuspendLayout()
        Me.stMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbMain
        '
        Me.tbMain.BackColor = System.Drawing.Color.LightGray
        Me.tbMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbbtnAbout, Me.ToolStripSeparator1, Me.btnHelp, Me.tbbtnExit})
        Me.tbMain.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.tbMain.Location = New System.Drawing.Point(0, 0)
        Me.tbMain.Name = "tbMain"
        Me.tbMain.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.tbMain.Size = New System.Drawing.Size(709, 25)
        Me.tbMain.TabIndex = 3
        Me.tbMain.Text = "ToolStrip1"
        '
        'tbbtnAbout
        '
        Me.tbbtnAbout.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbbtnAbout.Image = CType(resources.GetObject("tbbtnAbout.Image"), System.Drawing.Image)
        Me.tbbtnAbout.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbbtnAbout.Name = "tbbtnAbout"
        Me.tbbtnAbout.Size = New System.Drawing.Size(23, 22)
        Me.tbbtnAbout.Text = "ToolStripButton1"
        Me.tbbtnAbout.ToolTipText = "About"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'btnHelp
        '
        Me.btnHelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnHelp.Image = CType(resources.GetObject("btnHelp.Image"), System.Drawing.Image)
        Me.btnHelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(23, 22)
        Me.btnHelp.Text = "ToolStripButton1"
        Me.btnHelp.ToolTipText = "How to use..."
        '
        'tbbtnExit
        '
        Me.tbbtnExit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbbtnExit.Image = CType(resources.GetObject("tbbtnExit.Image"), System.Drawing.Image)
        Me.tbbtnExit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbbtnExit.Name = "tbbtnExit"
        Me.tbbtnExit.Size = New System.Drawing.Size(23, 22)
        Me.tbbtnExit.Text = "ToolStripButton1"
        Me.tbbtnExit.ToolTipText = "Exit Application"
        '
        'imgMain
        '
        Me.imgMain.ImageStream = CType(resources.GetObject("imgMain.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgMain.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.imgMain.Images.SetKeyName(0, "dict.bmp")
        Me.imgMain.Images.SetKeyName(1, "entry.bmp")
        Me.imgMain.Images.SetKeyName(2, "export.jpg")
        Me.imgMain.Images.SetKeyName(3, "option.bmp")
        Me.imgMain.Images.SetKeyName(4, "import.bmp")
        '
        'stMain
        '
        Me.stMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.stReady, Me.ToolStripStatusLabel1})
        Me.stMain.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.stMain.Location = New System.Drawing.Point(0, 487)
        Me.stMain.Name = "stMain"
        Me.stMain.Padding = New System.Windows.Forms.Padding(1, 0, 16, 0)
        Me.stMain.Size = New System.Drawing.Size(709, 22)
        Me.stMain.TabIndex = 4
        Me.stMain.Text = "StatusStrip1"
        '
        'stReady
        '
        Me.stReady.Name = "stReady"
        Me.stReady.Size = New System.Drawing.Size(35, 17)
        Me.stReady.Text = "Ready"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(11, 17)
        Me.ToolStripStatusLabel1.Text = "|"
        '
        'pnlLeft
        '
        Me.pnlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlLeft.Location = New System.Drawing.Point(0, 25)
        Me.pnlLeft.Name = "pnlLeft"
        Me.pnlLeft.Size = New System.Drawing.Size(144, 462)
        Me.pnlLeft.TabIndex = 6
        '
        'pnlRight
        '
        Me.pnlRight.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlRight.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlRight.Location = New System.Drawing.Point(144, 25)
        Me.pnlRight.Name = "pnlRight"
        Me.pnlRight.Size = New System.Drawing.Size(565, 462)
        Me.pnlRight.TabIndex = 8
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(709, 509)
        Me.Controls.Add(Me.pnlRight)
        Me.Controls.Add(Me.pnlLeft)
        Me.Controls.Add(Me.stMain)
        Me.Controls.Add(Me.tbMain)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Mdx "
        Me.tbMain.ResumeLayout(False)
        Me.tbMain.PerformLayout()
        Me.stMain.ResumeLayout(False)
        Me.stMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tbMain As System.Windows.Forms.ToolStrip
    Friend WithEvents tbbtnAbout As System.Windows.Forms.ToolStripButton
    Friend WithEvents imgMain As System.Windows.Forms.ImageList
    Friend WithEvents stMain As System.Windows.Forms.StatusStrip
    Friend WithEvents stReady As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents pnlLeft As System.Windows.Forms.Panel
    Friend WithEvents pnlRight As System.Windows.Forms.Panel
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbbtnExit As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnHelp As System.Windows.Forms.ToolStripButton

End Class

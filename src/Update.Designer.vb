<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Update
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The control's own database connection is closed with it.
        If disposing AndAlso SQLConnect IsNot Nothing Then SQLConnect.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblCurVer = New System.Windows.Forms.Label
        Me.lblUpdateVer = New System.Windows.Forms.Label
        Me.btnOk = New System.Windows.Forms.Button
        Me.lblSt = New System.Windows.Forms.Label
        Me.pbUpdate = New System.Windows.Forms.ProgressBar
        Me.btnExit = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblCurVer
        '
        Me.lblCurVer.AutoSize = True
        Me.lblCurVer.Location = New System.Drawing.Point(16, 30)
        Me.lblCurVer.Name = "lblCurVer"
        Me.lblCurVer.Size = New System.Drawing.Size(92, 14)
        Me.lblCurVer.TabIndex = 0
        Me.lblCurVer.Text = "Current Version"
        '
        'lblUpdateVer
        '
        Me.lblUpdateVer.AutoSize = True
        Me.lblUpdateVer.Location = New System.Drawing.Point(16, 60)
        Me.lblUpdateVer.Name = "lblUpdateVer"
        Me.lblUpdateVer.Size = New System.Drawing.Size(42, 14)
        Me.lblUpdateVer.TabIndex = 1
        Me.lblUpdateVer.Text = "Label2"
        '
        'btnOk
        '
        Me.btnOk.ForeColor = System.Drawing.Color.Red
        Me.btnOk.Location = New System.Drawing.Point(68, 166)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(87, 27)
        Me.btnOk.TabIndex = 2
        Me.btnOk.Text = "Update"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'lblSt
        '
        Me.lblSt.AutoSize = True
        Me.lblSt.Location = New System.Drawing.Point(16, 90)
        Me.lblSt.Name = "lblSt"
        Me.lblSt.Size = New System.Drawing.Size(88, 14)
        Me.lblSt.TabIndex = 3
        Me.lblSt.Text = "Update Entries"
        '
        'pbUpdate
        '
        Me.pbUpdate.Location = New System.Drawing.Point(16, 116)
        Me.pbUpdate.Name = "pbUpdate"
        Me.pbUpdate.Size = New System.Drawing.Size(334, 23)
        Me.pbUpdate.TabIndex = 4
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(196, 166)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(87, 27)
        Me.btnExit.TabIndex = 5
        Me.btnExit.Text = "Exit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'Update
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.pbUpdate)
        Me.Controls.Add(Me.lblSt)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.lblUpdateVer)
        Me.Controls.Add(Me.lblCurVer)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Name = "Update"
        Me.Size = New System.Drawing.Size(381, 218)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblCurVer As System.Windows.Forms.Label
    Friend WithEvents lblUpdateVer As System.Windows.Forms.Label
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents lblSt As System.Windows.Forms.Label
    Friend WithEvents pbUpdate As System.Windows.Forms.ProgressBar
    Friend WithEvents btnExit As System.Windows.Forms.Button

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BaseList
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
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.cmbSign = New System.Windows.Forms.ComboBox
        Me.cmbField = New System.Windows.Forms.ComboBox
        Me.btnFilter = New System.Windows.Forms.Button
        Me.lblFilter = New System.Windows.Forms.Label
        Me.txtFilter = New System.Windows.Forms.TextBox
        Me.pnlBottom = New System.Windows.Forms.Panel
        Me.grdList = New System.Windows.Forms.DataGridView
        Me.pnlTop.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
        CType(Me.grdList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pnlTop.Controls.Add(Me.cmbSign)
        Me.pnlTop.Controls.Add(Me.cmbField)
        Me.pnlTop.Controls.Add(Me.btnFilter)
        Me.pnlTop.Controls.Add(Me.lblFilter)
        Me.pnlTop.Controls.Add(Me.txtFilter)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(512, 61)
        Me.pnlTop.TabIndex = 4
        '
        'cmbSign
        '
        Me.cmbSign.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSign.FormattingEnabled = True
        Me.cmbSign.Items.AddRange(New Object() {"like", "="})
        Me.cmbSign.Location = New System.Drawing.Point(163, 19)
        Me.cmbSign.Name = "cmbSign"
        Me.cmbSign.Size = New System.Drawing.Size(55, 22)
        Me.cmbSign.TabIndex = 8
        '
        'cmbField
        '
        Me.cmbField.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbField.FormattingEnabled = True
        Me.cmbField.Location = New System.Drawing.Point(51, 19)
        Me.cmbField.Name = "cmbField"
        Me.cmbField.Size = New System.Drawing.Size(107, 22)
        Me.cmbField.TabIndex = 7
        '
        'btnFilter
        '
        Me.btnFilter.Location = New System.Drawing.Point(434, 16)
        Me.btnFilter.Name = "btnFilter"
        Me.btnFilter.Size = New System.Drawing.Size(75, 27)
        Me.btnFilter.TabIndex = 6
        Me.btnFilter.Text = "Filter"
        Me.btnFilter.UseVisualStyleBackColor = True
        '
        'lblFilter
        '
        Me.lblFilter.AutoSize = True
        Me.lblFilter.Location = New System.Drawing.Point(5, 23)
        Me.lblFilter.Name = "lblFilter"
        Me.lblFilter.Size = New System.Drawing.Size(33, 14)
        Me.lblFilter.TabIndex = 5
        Me.lblFilter.Text = "Filter"
        '
        'txtFilter
        '
        Me.txtFilter.Location = New System.Drawing.Point(224, 19)
        Me.txtFilter.Name = "txtFilter"
        Me.txtFilter.Size = New System.Drawing.Size(200, 22)
        Me.txtFilter.TabIndex = 4
        '
        'pnlBottom
        '
        Me.pnlBottom.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlBottom.Controls.Add(Me.grdList)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBottom.Location = New System.Drawing.Point(0, 61)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(512, 331)
        Me.pnlBottom.TabIndex = 5
        '
        'grdList
        '
        Me.grdList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdList.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.grdList.Location = New System.Drawing.Point(0, 0)
        Me.grdList.MultiSelect = False
        Me.grdList.Name = "grdList"
        Me.grdList.ReadOnly = True
        Me.grdList.RowTemplate.Height = 23
        Me.grdList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdList.Size = New System.Drawing.Size(508, 327)
        Me.grdList.TabIndex = 0
        '
        'BaseList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlTop)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Name = "BaseList"
        Me.Size = New System.Drawing.Size(512, 392)
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        Me.pnlBottom.ResumeLayout(False)
        CType(Me.grdList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents btnFilter As System.Windows.Forms.Button
    Friend WithEvents lblFilter As System.Windows.Forms.Label
    Friend WithEvents txtFilter As System.Windows.Forms.TextBox
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents grdList As System.Windows.Forms.DataGridView
    Friend WithEvents cmbField As System.Windows.Forms.ComboBox
    Friend WithEvents cmbSign As System.Windows.Forms.ComboBox

End Class

''' <summary>
''' The image of one icon in an IconPanel, centred in row index. It carries itself as Tag, so a
''' click handler finds the icon from the image or from its caption alike.
''' </summary>
Public Class PanelIcon : Inherits System.Windows.Forms.PictureBox
    Private iIndex As Integer
    Private iconPanel As IconPanel

    Public Sub New(ByVal parent As IconPanel, ByVal image As Image, ByVal index As Integer, ByVal onClickEvent As EventHandler)
        MyBase.New()
        iIndex = index
        iconPanel = parent
        Me.Image = image
        Me.Size = image.Size
        Me.Location = New Point((parent.Width - image.Width) \ 2, parent.Margin + index * parent.IconSpacing)
        Me.Tag = Me
        AddHandler Me.Click, onClickEvent
        AddHandler Me.MouseEnter, AddressOf ShowTip
    End Sub

    Public ReadOnly Property Index() As Integer
        Get
            Return iIndex
        End Get
    End Property

    ''' <summary>
    ''' The caption, which IconPanel adds after the icon with the same index.
    ''' </summary>
    Public ReadOnly Property label() As Label
        Get
            Return iconPanel.Labels(iIndex)
        End Get
    End Property

    Private Sub ShowTip(ByVal sender As Object, ByVal e As EventArgs)
        ' Only icons added with a tip have one.
        If iIndex < iconPanel.Tips.Count Then
            iconPanel.ToolStripLabel.Text = iconPanel.Tips(iIndex)
        End If
    End Sub
End Class

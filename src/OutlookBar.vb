''' <summary>
''' Outlook style bar. Each band is a BandPanel stacked from the top; the selected band shows its
''' content panel below its button, and every other band shows its button only.
''' </summary>
Public Class OutlookBar : Inherits System.Windows.Forms.Panel
    Private Const BUTTON_HEIGHT As Integer = 25
    Private iSelectedBand As Integer = 0

    Public Sub Initialize()
        iSelectedBand = 0
        AddHandler Me.SizeChanged, AddressOf ArrangeBands
    End Sub

    ''' <summary>
    ''' Band numbers follow the order the bands are added in, starting at 0.
    ''' </summary>
    Public Sub AddBand(ByVal caption As String, ByVal content As ContentPanel, ByVal lfont As Font, ByVal tips As String, ByVal sb As ToolStripLabel)
        content.outlookBar = Me
        Dim bti As New BandTagInfo(Me, Me.Controls.Count)
        Dim band As New BandPanel(caption, content, bti, lfont, tips, sb)
        Me.Controls.Add(band)
        ' The content is sized now, as IconPanel.AddIcon takes the caption width from it.
        ArrangeBands(Me, EventArgs.Empty)
    End Sub

    Public Sub SelectBand(ByVal index As Integer)
        iSelectedBand = index
        ArrangeBands(Me, EventArgs.Empty)
    End Sub

    Public ReadOnly Property SelectedBand() As Integer
        Get
            Return iSelectedBand
        End Get
    End Property

    Private Sub ArrangeBands(ByVal sender As Object, ByVal e As EventArgs)
        Dim contentHeight As Integer = Math.Max(0, ClientSize.Height - Controls.Count * BUTTON_HEIGHT)
        Dim top As Integer = 0
        Dim i As Integer
        For i = 0 To Controls.Count - 1
            Dim band As Control = Controls(i)
            Dim content As Control = band.Controls(1)
            band.Controls(0).SetBounds(0, 0, ClientSize.Width, BUTTON_HEIGHT)
            content.SetBounds(0, BUTTON_HEIGHT, ClientSize.Width, contentHeight)
            content.Visible = (i = iSelectedBand)
            band.SetBounds(0, top, ClientSize.Width, BUTTON_HEIGHT + If(i = iSelectedBand, contentHeight, 0))
            top += band.Height
        Next
    End Sub
End Class

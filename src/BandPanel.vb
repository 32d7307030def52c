''' <summary>
''' BandTagInfo pairs an OutlookBar with a band index. Each BandPanel constructor builds a
''' BandButton from the caption, that tag and the font, and adds it with the given ContentPanel.
''' </summary>
Class BandTagInfo
    Public index As Integer
    Public outlookBar As OutlookBar
    Public Sub New(ByVal ob As OutlookBar, ByVal index As Integer)
        outlookBar = ob
        Me.index = index
    End Sub
End Class

Class BandPanel
    Inherits Panel
    Public Sub New(ByVal caption As String, ByVal content As ContentPanel, ByVal bti As BandTagInfo, ByVal lfont As Font)

        Dim bbtn As New BandButton(caption, bti, lfont)
        ' Adding the button first gives it index 0 in Controls, so it sits above the content in
        ' z-order.
        Me.Controls.Add(bbtn)
        Me.Controls.Add(content)
    End Sub
    Public Sub New(ByVal caption As String, ByVal content As ContentPanel, ByVal bti As BandTagInfo, ByVal lfont As Font, ByVal tips As String, ByVal sb As ToolStripLabel)

        Dim bbtn As New BandButton(caption, bti, lfont, tips, sb)
        Me.Controls.Add(bbtn)
        Me.Controls.Add(content)
    End Sub
End Class

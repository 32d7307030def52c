''' <summary>
''' Panel base for bar content, visible from construction, holding its OutlookBar.
''' </summary>
Public MustInherit Class ContentPanel : Inherits System.Windows.Forms.Panel
    Public outlookBar As OutlookBar

    Public Sub New()
        Me.Visible = True
    End Sub
End Class

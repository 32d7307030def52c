''' <summary>
''' Builds a scrolling vertical column of clickable icons with centred captions. Each AddIcon
''' overload adds a PanelIcon and then a caption Label to Controls. As long as only AddIcon adds
''' controls, the control count stays twice the icon count, and halving it gives the next slot
''' index. Captions are kept in Labels, and the tip overload also appends to Tips. Tip positions
''' therefore match icon positions only when every icon is added through that overload. Each
''' caption's Tag holds its PanelIcon, and the caller's click handler is attached to the caption as
''' well as passed to the icon.
''' </summary>
Public Class Labels : Inherits CollectionBase
    Private ReadOnly ParentPanel As IconPanel

    Public Sub New(ByVal pPanel As IconPanel)
        ParentPanel = pPanel

    End Sub
    Public Default ReadOnly Property Item(ByVal index As Integer) As System.Windows.Forms.Label
        Get
            ' Casts the stored item back to a Label. An index outside the list throws from the
            ' underlying list.
            Return CType(List.Item(index), System.Windows.Forms.Label)
        End Get
    End Property

    Public Sub AddItem(ByVal btnItem As System.Windows.Forms.Label)

        List.Add(btnItem)
        AddHandler btnItem.Click, AddressOf Me.btnItem_Click
    End Sub

    Public Sub btnItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub


End Class

Public Class Tips : Inherits CollectionBase
    Private ReadOnly ParentPanel As IconPanel

    Public Sub New(ByVal pPanel As IconPanel)
        ParentPanel = pPanel

    End Sub
    Public Default ReadOnly Property Item(ByVal index As Integer) As String
        Get
            ' CStr turns the stored object back into the tip text in the same order it was added.
            Return CStr(List.Item(index))
        End Get
    End Property

    Public Sub AddItem(ByVal Item As String)

        List.Add(Item)

    End Sub

    Public Sub btnItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub


End Class

Public Class IconPanel : Inherits ContentPanel

    Protected iiconSpacing As Integer
    Protected imargin As Integer
    Protected aLabels As Labels
    Protected aTips As Tips
    Protected sb As New System.Windows.Forms.ToolStripLabel
    Public Sub New()
        MyBase.New()
        ' Each icon slot is 57 pixels tall, with a 10-pixel top margin before the first caption.
        iiconSpacing = 57
        imargin = 10
        aLabels = New Labels(Me)
        aTips = New Tips(Me)
        Me.BackColor = System.Drawing.Color.LightBlue
        Me.AutoScroll = True
    End Sub

    Public Sub AddIcon(ByVal caption As String, ByVal image As System.Drawing.Image, ByVal onClickEvent As System.EventHandler)
        Dim pi As PanelIcon
        ' The count is even here, so the division is exact. For example, after two icons there are
        ' four controls, and the new slot index is 2.
        Dim index As Integer = CInt(Me.Controls.Count / 2)
        pi = New PanelIcon(Me, image, index, onClickEvent)
        Me.Controls.Add(pi)

        Dim icaption As New System.Windows.Forms.Label
        icaption.Text = caption
        icaption.Visible = True
        ' The caption sits below the image in its slot. For example, a 32-pixel image at index 2
        ' gives a Y of 10 + 32 + 2 × 57 = 156.
        icaption.Location = New System.Drawing.Point(0, imargin + image.Size.Height + index * iiconSpacing)
        ' Width is taken from the panel at the time of the call, so captions do not follow later
        ' resizes.
        icaption.Size = New System.Drawing.Size(Me.Size.Width, 15)
        icaption.TextAlign = System.Drawing.ContentAlignment.TopCenter
        AddHandler icaption.Click, onClickEvent
        ' Lets a caption click handler find the icon that the caption belongs to.
        icaption.Tag = pi

        aLabels.AddItem(icaption)

        Me.Controls.Add(icaption)

    End Sub
    Public Sub AddIcon(ByVal caption As String, ByVal lfont As System.Drawing.Font, ByVal image As System.Drawing.Image, ByVal onClickEvent As System.EventHandler)
        Dim pi As PanelIcon
        Dim index As Integer = CInt(Me.Controls.Count / 2)
        pi = New PanelIcon(Me, image, index, onClickEvent)
        Me.Controls.Add(pi)

        Dim icaption As New System.Windows.Forms.Label
        icaption.Text = caption
        icaption.Font = lfont
        icaption.Visible = True
        icaption.Location = New System.Drawing.Point(0, imargin + image.Size.Height + index * iiconSpacing)
        icaption.Size = New System.Drawing.Size(Me.Size.Width, 15)
        icaption.TextAlign = System.Drawing.ContentAlignment.TopCenter
        AddHandler icaption.Click, onClickEvent
        icaption.Tag = pi

        aLabels.AddItem(icaption)

        Me.Controls.Add(icaption)

    End Sub
    Public Sub AddIcon(ByVal caption As String, ByVal lfont As System.Drawing.Font, ByVal tips As String, ByVal sb As System.Windows.Forms.ToolStripLabel, ByVal image As System.Drawing.Image, ByVal onClickEvent As System.EventHandler)
        Dim pi As PanelIcon
        ' Same slot arithmetic as the other overloads, so icons added through different overloads
        ' share one sequence.
        Dim index As Integer = CInt(Me.Controls.Count / 2)
        pi = New PanelIcon(Me, image, index, onClickEvent)
        Me.Controls.Add(pi)

        Dim icaption As New System.Windows.Forms.Label
        icaption.Text = caption
        icaption.Font = lfont
        icaption.Visible = True
        icaption.Location = New System.Drawing.Point(0, imargin + image.Size.Height + index * iiconSpacing)
        icaption.Size = New System.Drawing.Size(Me.Size.Width, 15)
        icaption.TextAlign = System.Drawing.ContentAlignment.TopCenter
        AddHandler icaption.Click, onClickEvent
        icaption.Tag = pi

        aLabels.AddItem(icaption)

        Me.Controls.Add(icaption)

        ' Appended after the label, so this tip sits at the same position in Tips as its caption
        ' does in Labels.
        aTips.AddItem(tips)

        ' Replaces the panel's own label, so the status label passed in the latest call wins for
        ' the whole panel.
        Me.sb = sb
    End Sub
    Public ReadOnly Property IconSpacing() As Integer
        Get
            Return iiconSpacing
        End Get

    End Property

    Public ReadOnly Property Labels() As Labels
        Get
            Return aLabels
        End Get

    End Property

    Public ReadOnly Property Margin() As Integer
        Get
            Return imargin
        End Get

    End Property

    Public ReadOnly Property ToolStripLabel() As System.Windows.Forms.ToolStripLabel
        Get
            Return sb
        End Get
    End Property

    Public ReadOnly Property Tips() As Tips
        Get
            Return aTips
        End Get
    End Property
End Class

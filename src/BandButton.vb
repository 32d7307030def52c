''' <summary>
''' A flat button that selects one band of its outlook bar when clicked, turns a highlight colour
''' when the pointer enters, and can show a tip in a shared status label. Both constructors set the
''' same look and attach the same three handlers. Only the second constructor stores a tip and an
''' outside label. The ismouseEnter flag makes the colour change and the tip write happen once per
''' entry, and MouseLeave resets it.
''' </summary>
Friend Class BandButton : Inherits System.Windows.Forms.Button
    Private bti As BandTagInfo

    Private ismouseEnter As Boolean

    Protected sTips As String = ""

    ''' <summary>
    ''' Defaults to a new unattached label, so with the first constructor nothing visible receives
    ''' the empty tip.
    ''' </summary>
    Protected sb As New System.Windows.Forms.ToolStripLabel


    Public Sub New(ByVal caption As String, ByVal bti As BandTagInfo, ByVal lfont As Drawing.Font)
        MyBase.New()

        Me.Text = caption
        Me.Font = lfont

        Me.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BackColor = System.Drawing.Color.Moccasin


        Me.Visible = True

        'A band button has save the band tag
        Me.bti = bti

        AddHandler Me.Click, AddressOf SelectBand

        AddHandler Me.MouseLeave, AddressOf Me.BandButton_MouseLeave
        AddHandler Me.MouseMove, AddressOf Me.BandButton_MouseMove

        ismouseEnter = False

    End Sub

    Public Sub New(ByVal caption As String, ByVal bti As BandTagInfo, ByVal lfont As Drawing.Font, ByVal tips As String, ByVal sb As Windows.Forms.ToolStripLabel)
        MyBase.New()

        Me.Text = caption
        Me.Font = lfont

        Me.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BackColor = System.Drawing.Color.Moccasin

        Me.Visible = True

        'A band button has save the band tag
        Me.bti = bti
        Me.sTips = tips

        Me.sb = sb

        AddHandler Me.Click, AddressOf SelectBand

        AddHandler Me.MouseLeave, AddressOf Me.BandButton_MouseLeave
        AddHandler Me.MouseMove, AddressOf Me.BandButton_MouseMove

        ismouseEnter = False
    End Sub

    Private Sub SelectBand(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The band index kept in the tag is passed to the owning bar, which does the actual
        ' switching.
        bti.outlookBar.SelectBand(bti.index)

    End Sub

    Private Sub BandButton_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        If ismouseEnter Then
            Me.BackColor = System.Drawing.Color.Moccasin
            ismouseEnter = False
        End If

    End Sub

    Private Sub BandButton_MouseMove(ByVal sender As Object, ByVal args As System.Windows.Forms.MouseEventArgs)
        ' Moves within the two-pixel right and bottom edges do not count as entering. For example,
        ' on an 80-wide button an X of 78 or more is ignored.
        If args.X < Me.Size.Width - 2 Then
            If args.Y < Me.Size.Height - 2 Then
                If Not ismouseEnter Then
                    Me.BackColor = System.Drawing.Color.GreenYellow
                    ismouseEnter = True

                    ' Only a non-empty tip overwrites the label, and leaving does not clear it, so
                    ' the last tip shown stays.
                    If sTips <> "" Then
                        sb.Text = sTips
                    End If
                End If
            End If
        End If
    End Sub

    Public ReadOnly Property Tips() As String

        Get
            Return sTips

        End Get

    End Property

End Class

''' <summary>
''' Drives the dictionary pages through frmMain and checks what reaches the dict table: saving a new
''' dictionary, editing one by double-clicking its list row, filtering the list, and recolouring one
''' paragraph of the info box. Each test starts from FreshData with any seed rows it needs, and
''' reads the texts of the message boxes back from Messages in the order they were shown. A dialog
''' is driven from OnDialog, which clears itself first so it acts once. BeginInvoke queues the work
''' on the dialog, so it runs once the dialog's own message loop is going.
''' </summary>
Public Class DictTests
    ''' <summary>
    ''' Seed RTF whose colour table holds red as colour 1 and blue as colour 2: "Fruit" is the first
    ''' paragraph, in red at \fs36, and "Apples and pears" is the second, in blue at \fs24.
    ''' </summary>
    Private Const TWO_COLOURS As String = "{\rtf1\ansi\deff0{\fonttbl{\f0 Tahoma;}}{\colortbl;\red255\green0\blue0;\red0\green0\blue255;}" &
        "\cf1\fs36 Fruit\par\cf2\fs24 Apples and pears\par}"

    <Fact>
    Public Sub NewDictSavesTitleRtfAndAboutHtml()
        FreshData()
        Using main As New frmMain
            Dim page As Dict = OpenPage(main, 0, 0)
            Assert.Equal("New Dictionary", page.txtDictName.Text)
            ' The Font button's colour for the caret's line, then Save without typing.
            SetFullLineColor(page.rtfInfo, 1, Color.Blue)
            page.tbbtnSave.PerformClick()
            Application.DoEvents()
            Assert.Equal({"Dictionary infomation saved!"}, Messages)
            Assert.Equal("New Dictionary", Scalar("select title from dict"))
            Dim html As String = Blob2String(Scalar("select html from dict"))
            Assert.StartsWith("<p align=center><font size=5 face=", html)
            ' The title line's red is written as the ARGB hex "ffff0000", while the recoloured
            ' line keeps the name Blue; spaces come out as &nbsp;, and the double space before
            ' color is part of the expected text.
            Assert.Contains("size=5  color=""ffff0000"">New&nbsp;Dictionary</font><br>", html)
            Assert.Contains("size=3  color=""Blue"">Description&nbsp;of&nbsp;the&nbsp;dictionary</font><br>", html)
            ' The image column holds the box's RTF, whose colour table now includes blue as
            ' \red0\green0\blue255.
            Assert.Contains("\red0\green0\blue255", Blob2String(Scalar("select image from dict")))
        End Using
    End Sub

    <Fact>
    Public Sub EditDictDoubleClickUpdatesTheRow()
        ' The seed row's title column says 'Old', yet after saving it reads 'Fruit', the RTF's
        ' first paragraph.
        FreshData("INSERT INTO dict (title, image) VALUES ('Old', '" & TWO_COLOURS & "');")
        OnDialog = Sub(f)
                       OnDialog = Nothing
                       f.BeginInvoke(Sub()
                                         Dim d As Dict = Find(Of Dict)(f)
                                         SetFullLineColor(d.rtfInfo, 1, Color.Green)
                                         d.tbbtnSave.PerformClick()
                                         f.Close()
                                     End Sub)
                   End Sub
        Using main As New frmMain
            Dim list As BaseList = OpenPage(main, 0, 1)
            list.grdList.Rows(0).Selected = True
            DoubleClick(list.grdList)
            Assert.Equal({"Dictionary infomation Updated!"}, Messages)
            Assert.Equal("Fruit", Scalar("select title from dict"))
            Dim html As String = Blob2String(Scalar("select html from dict"))
            Assert.Contains("size=5  color=""ffff0000"">Fruit</font><br>", html)
            Assert.Contains("size=3  color=""Green"">Apples&nbsp;and&nbsp;pears</font><br>", html)
        End Using
    End Sub

    <Fact>
    Public Sub FilterKeepsLikeAndEqualMatchesAndEmptyShowsAll()
        FreshData("INSERT INTO dict (title, description) VALUES ('abc one', 'the first'); INSERT INTO dict (title) VALUES ('xyz'); INSERT INTO dict (title) VALUES ('zabc');")
        Using main As New frmMain
            Dim list As BaseList = OpenPage(main, 0, 1)
            Dim titles = Function() list.grdList.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells(1).Value)).ToArray
            ' The three rows are expected as zabc, xyz, abc one, which is the reverse of insertion
            ' and also descending by title; column 1 holds the title and column 2 the description.
            Assert.Equal({"zabc", "xyz", "abc one"}, titles())
            Assert.Equal("the first", list.grdList.Rows(2).Cells(2).Value)
            list.cmbField.Text = "TITLE" : list.cmbSign.Text = "like" : list.txtFilter.Text = "abc"
            list.btnFilter.PerformClick()
            ' 'like abc' keeps both 'zabc' and 'abc one', so the text may match anywhere in the
            ' title; 'ID = 2' then keeps only xyz, and an empty filter brings back all three rows.
            Assert.Equal({"zabc", "abc one"}, titles())
            list.cmbField.Text = "ID" : list.cmbSign.Text = "=" : list.txtFilter.Text = "2"
            list.btnFilter.PerformClick()
            Assert.Equal({"xyz"}, titles())
            list.txtFilter.Text = ""
            list.btnFilter.PerformClick()
            Assert.Equal(3, titles().Length)
        End Using
    End Sub

    <Fact>
    Public Sub FontColourCoversOnlyTheCaretsParagraph()
        FreshData()
        Using main As New frmMain
            Dim page As Dict = OpenPage(main, 0, 0)
            page.rtfInfo.Text = "one" & vbLf & "two" & vbLf & "three"
            SetFullLineColor(page.rtfInfo, 1, Color.Green)
            Dim colourAt = Function(i As Integer)
                               page.rtfInfo.Select(i, 1)
                               Return page.rtfInfo.SelectionColor.ToArgb
                           End Function
            Assert.Equal(Color.Green.ToArgb, colourAt(4))
            Assert.Equal(Color.Green.ToArgb, colourAt(6))
            Assert.NotEqual(Color.Green.ToArgb, colourAt(2))
            Assert.NotEqual(Color.Green.ToArgb, colourAt(8))
        End Using
    End Sub
End Class

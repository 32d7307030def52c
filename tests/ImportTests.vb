''' <summary>
''' Runs the Excel import page on the workbook under testdata: listing its sheets, previewing the
''' first data row with each field's style, and inserting entries. OpenWorkbook answers the file
''' dialog with that workbook and clicks Open; each test then previews before it starts an import.
''' </summary>
Public Class ImportTests
    Private Function OpenWorkbook(ByVal main As frmMain) As xlsimport
        Dim page As xlsimport = OpenPage(main, 2, 0)
        AnswerFileDialog(GetAppPath() & "/testdata/words.xls")
        page.btnOpen.PerformClick()
        Return page
    End Function

    <Fact>
    Public Sub PreviewShowsTheFirstRowInEachFieldsStyle()
        FreshData("INSERT INTO dict (title) VALUES ('Fruit');")
        Using main As New frmMain
            Dim page As xlsimport = OpenWorkbook(main)
            ' Sheets are listed in workbook order, including "My Words", whose name holds a space.
            Assert.Equal({"Sheet1", "Sheet2", "My Words"}, page.cmbSheet.Items.Cast(Of String))
            page.btnPreview.PerformClick()
            ' The Word field gets the style at index 2 and the other two fields the default style.
            Assert.Equal({"Word|2-词条", "Phonetic|1-Default", "Meaning|1-Default"},
                         page.lvField.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & "|" & i.SubItems(1).Text))
            ' The preview holds the first row under the header: each value in its field's font,
            ' size and colour, with spaces as &nbsp; and a <br/> after each.
            Assert.Equal("<font face=""微软雅黑"" size=5 color=#FF0000>apple</font><br/><font face=""Tahoma"" size=3 color=#000000>ˈæpl</font><br/>" &
                         "<font face=""Tahoma"" size=3 color=#000000>a&nbsp;red&nbsp;fruit</font><br/>", page.wbPreview.Document.Body.InnerHtml)
            page.cmbSheet.SelectedIndex = 1
            page.btnPreview.PerformClick()
            Assert.Contains("Empty Sheet!", page.wbPreview.Document.Body.InnerHtml)
            ' A sheet named with a space, whose first row has an empty cell and an apostrophe.
            page.cmbSheet.SelectedIndex = 2
            page.btnPreview.PerformClick()
            ' The empty cell previews as &nbsp; and the apostrophe as &#39;.
            Assert.Equal("<font face=""微软雅黑"" size=5 color=#FF0000>fig</font><br/><font face=""Tahoma"" size=3 color=#000000>&nbsp;</font><br/>" &
                         "<font face=""Tahoma"" size=3 color=#000000>it&#39;s&nbsp;sweet</font><br/>", page.wbPreview.Document.Body.InnerHtml)
            Assert.Empty(Messages)
        End Using
    End Sub

    <Fact>
    Public Sub StartImportWithoutDictionarySaysSoAndInsertsNothing()
        FreshData()
        Using main As New frmMain
            Dim page As xlsimport = OpenWorkbook(main)
            page.btnPreview.PerformClick()
            page.btnStart.PerformClick()
            Assert.Equal({"You should create dictionary firstly!"}, Messages)
            ' count(*) comes back as a Long, hence 0L.
            Assert.Equal(0L, Scalar("select count(*) from entry"))
        End Using
    End Sub

    <Fact>
    Public Sub StartImportInsertsOneEntryARow()
        FreshData("INSERT INTO dict (title) VALUES ('Fruit');")
        Using main As New frmMain
            Dim page As xlsimport = OpenWorkbook(main)
            page.btnPreview.PerformClick()
            ' A click on a field shows its style list in front, over the field's Style cell, and
            ' picking a style restyles the preview.
            page.lvField.Items(1).Selected = True
            Click(page.lvField)
            Dim styles As ComboBox = page.Controls(0)
            Assert.True(styles.Visible)
            ' The style list sits over the picked item's row, at the field list's top plus the
            ' item's Y inside it.
            Assert.Equal(page.lvField.Top + page.lvField.Items(1).Position.Y, styles.Top)
            styles.SelectedIndex = 1
            Assert.Equal("2-词条", page.lvField.Items(1).SubItems(1).Text)
            ' The Phonetic field now previews in the same style as the word.
            Assert.Contains("<font face=""微软雅黑"" size=5 color=#FF0000>ˈæpl</font>", page.wbPreview.Document.Body.InnerHtml)
            page.btnStart.PerformClick()
            Assert.Equal({"Import completed!"}, Messages)
            ' One entry is inserted per data row, in sheet order by id: apple, pear, plum.
            Assert.Equal("apple,pear,plum", Scalar("select group_concat(entry) from (select entry from entry where dictid = 1 order by id)"))
            ' The Phonetic restyle also applies at import, and pear's empty cell becomes &nbsp; in
            ' that style.
            Assert.Equal("<font face=""微软雅黑"" size=5 color=#FF0000>pear</font><br/><font face=""微软雅黑"" size=5 color=#FF0000>&nbsp;</font><br/>" &
                         "<font face=""Tahoma"" size=3 color=#000000>a&nbsp;green&nbsp;fruit</font><br/>", Blob2String(Scalar("select html from entry where entry = 'pear'")))
        End Using
    End Sub
End Class

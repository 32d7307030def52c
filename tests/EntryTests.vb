''' <summary>
''' Drives the entry pages of frmMain against a seeded dictionary: creating an entry with styled
''' HTML, linking to another entry, inserting an image, and opening and updating entries from the
''' Edit Entry list. FRUIT seeds one dictionary with pear, banana and apple in that id order, so any
''' list sorted by name reads apple, banana, pear. Dialog pages are handled through OnDialog and
''' BeginInvoke. Questions are answered from the Answers queue, and the texts shown are checked in
''' Messages.
''' </summary>
Public Class EntryTests
    Private Const FRUIT As String = "INSERT INTO dict (title) VALUES ('Fruit');" &
        "INSERT INTO entry (dictid, entry, detail, html, createdate) VALUES (1, 'pear', '2.0uncompress', '<p>pear</p>', '20260101');" &
        "INSERT INTO entry (dictid, entry, detail, html, createdate) VALUES (1, 'banana', '2.0uncompress', '<p>banana</p>', '20260101');" &
        "INSERT INTO entry (dictid, entry, detail, html, createdate) VALUES (1, 'apple', '2.0uncompress', '<p>apple</p>', '20260101');"

    <Fact>
    Public Sub WithoutDictionaryNewEntryShowsTheDictionaryBandAndEditEntryFiltersNothing()
        FreshData()
        Using main As New frmMain
            ' With no dictionary, OpenPage returns Nothing for the New Entry item, the warning is
            ' shown, and the bar is expected back on band 0.
            Assert.Null(OpenPage(main, 1, 0))
            Assert.Equal({"You should create dictionary firstly!"}, Messages)
            Assert.Equal(0, main.curoutlookBar.SelectedBand)
            Dim list As EntryList = OpenPage(main, 1, 1)
            list.btnFilter.PerformClick()
            Assert.Equal(0, list.lstEntry.Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub NewEntrySavesStyledHtmlAndOffersTheNext()
        FreshData("INSERT INTO dict (title) VALUES ('Fruit');")
        Using main As New frmMain
            Dim page As Entry2 = OpenPage(main, 1, 0)
            Dim editor As CoreEditor = page.Editor
            Assert.Equal("Entry", editor.textbox.Text)
            ' IndexOf finds the ">" before the template's word, so the +1 selects exactly the five
            ' letters of "Entry" in the HTML source.
            editor.wbMain.Select(editor.wbMain.Text.IndexOf(">Entry<") + 1, 5)
            editor.tbcmbStyle.SelectedIndex = 1
            editor.tbbtnBold.PerformClick()
            editor.textbox.Text = "banana"
            Answers.Enqueue(DialogResult.Yes)
            page.tbbtnSave.PerformClick()
            Assert.Equal({"Entry infomation saved, Create next entry ？"}, Messages)
            Assert.Equal("1|banana|2.0uncompress|" & Format(Date.Today, "yyyyMMdd"), Scalar("select dictid || '|' || entry || '|' || detail || '|' || createdate from entry"))
            Dim html As String = Blob2String(Scalar("select html from entry"))
            ' Each formatting step wraps the selected source and keeps it selected, so the step
            ' applied first ends innermost: the style's colour, then its face, then its size, with
            ' bold around them all, inside the template's red paragraph.
            Assert.StartsWith("<p><font color=red size=5><b><font size=5><font face=""微软雅黑""><font color=#FF0000>Entry</font></font></font></b></font></p>", html)
            Assert.DoesNotContain("<style>", html)
            ' After the Yes answer, the editor is back on its template: the word "Entry" in the
            ' plain red paragraph.
            Assert.Equal("Entry", editor.textbox.Text)
            Assert.StartsWith("<p><font color=red size=5>Entry</font></p>", editor.wbMain.Document.Body.InnerHtml)
        End Using
    End Sub

    <Fact>
    Public Sub LinkInsertsThePickedEntryOnlyWhenAccepted()
        FreshData(FRUIT)
        Using main As New frmMain
            Dim page As Entry2 = OpenPage(main, 1, 0)
            Dim editor As CoreEditor = page.Editor
            ' Yes runs first and appends the link at the caret, placed at the end; No runs second
            ' with the caret again at the end, so text still ending in the one link shows that
            ' nothing was added for No.
            For Each answer In {DialogResult.Yes, DialogResult.No}
                editor.wbMain.Select(editor.wbMain.TextLength, 0)
                OnDialog = Sub(f)
                               OnDialog = Nothing
                               f.BeginInvoke(Sub()
                                                 Dim picker As EntryList = Find(Of EntryList)(f)
                                                 ' The picker lists entries sorted by name, so index
                                                 ' 2 is pear.
                                                 Assert.Equal({"apple", "banana", "pear"}, picker.lstEntry.Items.Cast(Of DataRowView).Select(Function(r) r("value")))
                                                 picker.lstEntry.SelectedIndex = 2
                                                 Answers.Enqueue(answer)
                                                 f.Close()
                                             End Sub)
                           End Sub
                editor.tbbtnLink.PerformClick()
            Next
            Assert.Equal({"Add [pear] as link ？", "Add [pear] as link ？"}, Messages)
            Dim html As String = editor.wbMain.Document.Body.InnerHtml
            Assert.EndsWith("</p><a href=""entry://pear"">pear</a>", html)
        End Using
    End Sub

    <Fact>
    Public Sub InsertImageStoresAThumbnailInTheDataFolder()
        FreshData("INSERT INTO dict (title) VALUES ('Fruit');")
        Dim source As String = IO.Path.Combine(IO.Path.GetTempPath, "mdxmaker-photo.png")
        Using photo As New Bitmap(800, 600)
            photo.Save(source, Imaging.ImageFormat.Png)
        End Using
        Using main As New frmMain
            Dim page As Entry2 = OpenPage(main, 1, 0)
            Dim editor As CoreEditor = page.Editor
            editor.wbMain.Select(editor.wbMain.TextLength, 0)
            AnswerFileDialog(source)
            editor.tbbtnImage.PerformClick()
            Dim html As String = editor.wbMain.Document.Body.InnerHtml
            ' Skipping the 10 characters of <img src=" after the last image tag and trimming the
            ' closing quote and bracket leaves the stored path.
            Dim saved As String = html.Substring(html.LastIndexOf("<img src=""") + 10).TrimEnd(""""c, ">"c)
            Assert.StartsWith(gDataPath & "\", saved)
            Using thumb = Image.FromFile(saved.Replace("\"c, "/"c))
                ' 220 by 165 keeps the 4:3 shape of 800 by 600: both sides scale by 0.275.
                Assert.Equal(New Size(220, 165), thumb.Size)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub EditEntryOpensTheEntryOfTheListsOwnDatabase()
        FreshData(FRUIT)
        Dim other As String = IO.Path.Combine(IO.Path.GetTempPath, "mdxmaker-other.db3")
        Dim edited As String = ""
        OnDialog = Sub(f)
                       OnDialog = Nothing
                       f.BeginInvoke(Sub()
                                         edited = Find(Of Entry2)(f).Editor.textbox.Text
                                         f.Close()
                                     End Sub)
                   End Sub
        Using main As New frmMain
            main.Show()
            ' A copy of the started database, then the program's own file changes.
            IO.File.Copy(DbFile, other, True)
            ' The change comes after the copy, so only the program's own file has 'kiwi' for id 2,
            ' while the copy still has banana.
            Scalar("update entry set entry = 'kiwi' where id = 2")
            Dim list As New EntryList(main, other) With {.Parent = main.pnlRight}
            list.lstEntry.SelectedIndex = 1
            DoubleClick(list.lstEntry)
        End Using
        ' Index 1 of the list sorted apple, banana, pear is banana, so reading "banana" rather
        ' than "kiwi" shows that the editor loaded the entry from the list's file.
        Assert.Equal("banana", edited)
    End Sub

    <Fact>
    Public Sub EditEntryFiltersPreviewsAndUpdates()
        FreshData(FRUIT)
        Using main As New frmMain
            Dim list As EntryList = OpenPage(main, 1, 1)
            ' The preview starts on apple, the first name in sorted order.
            Assert.Contains("<p>apple</p>", list.wbPreview.Document.Body.InnerHtml)
            list.txtEntry.Text = "an"
            list.btnFilter.PerformClick()
            ' Only banana holds "an"; pear and apple do not.
            Assert.Equal({"banana"}, list.lstEntry.Items.Cast(Of DataRowView).Select(Function(r) r("value")))
            ' One style block, then the entry.
            Assert.Equal("<style><!-- p {margin:3pt 0 0 0; line-height:110%} --></style><p>banana</p>", list.wbPreview.Text)
            OnDialog = Sub(f)
                           OnDialog = Nothing
                           f.BeginInvoke(Sub()
                                             Dim page As Entry2 = Find(Of Entry2)(f)
                                             Assert.Equal("banana", page.Editor.textbox.Text)
                                             page.Editor.textbox.Text = "bananas"
                                             page.Editor.wbMain.AppendText("<p>yellow</p>")
                                             page.tbbtnSave.PerformClick()
                                             f.Close()
                                         End Sub)
                       End Sub
            DoubleClick(list.lstEntry)
            Assert.Equal({"Entry infomation Updated!"}, Messages)
            Assert.Equal("bananas", Scalar("select entry from entry where id = 2"))
            ' The saved HTML is the editor's source as typed, with the appended paragraph and
            ' without the preview's style block.
            Assert.Equal("<p>banana</p><p>yellow</p>", Blob2String(Scalar("select html from entry where id = 2")))
        End Using
    End Sub
End Class

''' <summary>
''' Starts the main window on prepared databases and checks the results in the file afterwards. Two
''' tests answer the update dialog through OnDialog: one expects entries rewritten and the version
''' stored, the other expects one message and untouched rows when the update fails. The third checks
''' that start adds default styles only when no style table exists.
''' </summary>
Public Class UpdateTests
    <Fact>
    Public Sub UpdateRewritesOldEntriesAndWritesTheVersion()
        ' With system row 2 deleted the test expects the dialog to read Current Version 0.1; each
        ' entry's html starts with its headword and ends with '</>'.
        FreshData("DELETE FROM system WHERE id = 2; INSERT INTO dict (title) VALUES ('Fruit');" &
                  "INSERT INTO entry (dictid, entry, html) VALUES (1, 'cat', 'cat<p>a pet</p></>');" &
                  "INSERT INTO entry (dictid, entry, html) VALUES (1, 'dog', 'dog<p>a friend</p></>');")
        Dim labels As String = ""
        ' The handler clears itself first, so only the first modal form is answered; BeginInvoke
        ' defers the reads and the click until the timer tick has returned and the dialog's own
        ' message loop runs them.
        OnDialog = Sub(f)
                       OnDialog = Nothing
                       f.BeginInvoke(Sub()
                                         Dim page As Update = Find(Of Update)(f)
                                         labels = page.lblCurVer.Text & "|" & page.lblUpdateVer.Text
                                         page.btnOk.PerformClick()
                                     End Sub)
                   End Sub
        Using main As New frmMain
            main.Show()
            Application.DoEvents()
            Assert.Equal("Current Version 0.1|New Version 0.3", labels)
            Assert.Equal("2.0uncompress", Blob2String(Scalar("select data from system where id = 2 and name = 'version'")))
            ' Worked example: 'cat<p>a pet</p></>' is expected to become '<p>a pet</p>', with the
            ' headword and trailing '</>' cut off and the version text stored in detail.
            Assert.Equal("<p>a pet</p>|2.0uncompress", Blob2String(Scalar("select html from entry where entry = 'cat'")) & "|" & Scalar("select detail from entry where entry = 'cat'"))
            Assert.Equal("<p>a friend</p>", Blob2String(Scalar("select html from entry where entry = 'dog'")))
            Assert.IsType(Of RichTextBox)(main.pnlRight.Controls(0))
        End Using
    End Sub

    <Fact>
    Public Sub UpdateThatFailsSaysSoAndKeepsEveryOldEntry()
        ' The second entry's html is shorter than its headword.
        FreshData("DELETE FROM system WHERE id = 2; INSERT INTO dict (title) VALUES ('Fruit');" &
                  "INSERT INTO entry (dictid, entry, html) VALUES (1, 'cat', 'cat<p>a pet</p></>');" &
                  "INSERT INTO entry (dictid, entry, html) VALUES (1, 'banana', 'ba');")
        ' The click runs on the dialog's message loop, so any exception is kept here and checked
        ' for null on the test thread.
        Dim failure As Exception = Nothing
        OnDialog = Sub(f)
                       OnDialog = Nothing
                       f.BeginInvoke(Sub()
                                         Try
                                             Find(Of Update)(f).btnOk.PerformClick()
                                         Catch ex As Exception
                                             failure = ex
                                         End Try
                                         ' Closes the dialog whatever the click did, so the start
                                         ' can go on.
                                         f.Close()
                                     End Sub)
                   End Sub
        Using main As New frmMain
            main.Show()
            Application.DoEvents()
        End Using
        Assert.Null(failure)
        Assert.Single(Messages)
        ' The version row is still absent and cat keeps its inserted html, so nothing from the
        ' failed run is kept.
        Assert.Null(Scalar("select data from system where name = 'version'"))
        Assert.Equal("cat<p>a pet</p></>", Blob2String(Scalar("select html from entry where entry = 'cat'")))
    End Sub

    <Fact>
    Public Sub StartMakesTheStyleTableOnlyWhereThereIsNone()
        FreshData()
        Using main As New frmMain
            main.Show()
            Application.DoEvents()
        End Using
        Assert.Equal("Default,词条,音标,释义,用法,用法示例", Scalar("select group_concat(name) from (select name from style order by id)"))
        ' A style table that already has one row must come through start with no defaults added.
        FreshData("CREATE TABLE style (id integer, name varchar(20), fontname varchar(20), fontsize integer, color varchar(20), createdate char(8));" &
                  "INSERT INTO style VALUES (1, 'Mine', 'Arial', 3, '#000000', '20260101');")
        Using main As New frmMain
            main.Show()
            Application.DoEvents()
        End Using
        Assert.Equal("Mine", Scalar("select group_concat(name) from style"))
    End Sub
End Class

''' <summary>
''' Exports a seeded dictionary through the export dialog and checks both the summary text and the
''' MDX source file written to a fixed temp path. Export deletes that file before each run, so any
''' file found afterwards comes from the run itself.
''' </summary>
Public Class ExportTests
    Private ReadOnly target As String = IO.Path.Combine(IO.Path.GetTempPath, "mdxmaker-export.txt")

    ''' <summary>
    ''' Opens the export dialog on the first dictionary and runs Export to the end, as many times
    ''' as asked.
    ''' </summary>
    Private Function Export(ByVal main As frmMain, Optional ByVal times As Integer = 1) As String
        Dim summary As String = ""
        IO.File.Delete(target)
        Dim list As BaseList = OpenPage(main, 3, 0)
        OnDialog = Sub(f)
                       OnDialog = Nothing
                       f.BeginInvoke(Sub()
                                         Dim page As DictExport = Find(Of DictExport)(f)
                                         For i As Integer = 1 To times
                                             AnswerFileDialog(target)
                                             page.tbbtnExport.PerformClick()
                                             ' Each export runs on ExportThread; the loop pumps
                                             ' messages until the thread ends, so the next click
                                             ' or the summary read sees a finished run.
                                             While page.ExportThread.IsAlive
                                                 Application.DoEvents()
                                                 Threading.Thread.Sleep(20)
                                             End While
                                         Next
                                         ' Handles what is still queued on the form before the
                                         ' summary is read.
                                         Application.DoEvents()
                                         summary = page.txtSummary.Text
                                         f.Close()
                                     End Sub)
                   End Sub
        DoubleClick(list.grdList)
        Return summary
    End Function

    <Fact>
    Public Sub ExportWritesTheSortedEntriesWithFileImages()
        FreshData("INSERT INTO dict (title, html) VALUES ('Fruit', '<p>Fruit</p>');" &
                  "INSERT INTO entry (dictid, entry, html) VALUES (1, 'pear', '<p>pear</p>');" &
                  "INSERT INTO entry (dictid, entry, html) VALUES (1, 'banana', '<p>banana <img src=""" & gDataPath & "\b.png""></p>');" &
                  "INSERT INTO entry (dictid, entry, html) VALUES (1, 'apple', '<p>apple</p>');")
        Using main As New frmMain
            Dim summary As String = Export(main, 2)
            ' Two runs give one header and two success lines. The file holds one copy of the
            ' entries, so the second run rewrites it rather than appending.
            Assert.Equal("Dictionary Info : Fruit" & vbCrLf & "Entries count : 3" & vbCrLf & vbCrLf & "Mdx source file successfully export !" &
                         vbCrLf & "Mdx source file successfully export !", summary)
            Dim style As String = vbCrLf & "<style><!-- p {margin:3pt 0pt 0pt 0pt; line-height:120%} --></style>" & vbCrLf
            Assert.Equal("apple" & style & "<p>apple</p>" & vbCrLf & "</>" & vbCrLf &
                         "banana" & style & "<p>banana <img src=""file://b.png""></p>" & vbCrLf & "</>" & vbCrLf &
                         "pear" & style & "<p>pear</p>" & vbCrLf & "</>" & vbCrLf, IO.File.ReadAllText(target))
        End Using
    End Sub

    <Fact>
    Public Sub ExportOfAnEmptyDictionaryWarnsAndWritesNothing()
        FreshData("INSERT INTO dict (title, html) VALUES ('Empty', '<p>Empty</p>');")
        Using main As New frmMain
            Export(main)
            Assert.Equal({"No entries of current dictionary !"}, Messages)
            ' Export deleted the file before the run, so its absence shows nothing was written.
            Assert.False(IO.File.Exists(target))
        End Using
    End Sub
End Class

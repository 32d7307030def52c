''' <summary>
''' Starts the main window on a freshly built database and checks what it shows: the about text and
''' four bands, the page a band's icon caption opens, and the lone message when the data file is
''' gone. FreshData runs first in each test, so no state from an earlier test carries over.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub StartShowsTheBandsAndTheAboutText()
        FreshData()
        Using main As New frmMain
            main.Show()
            Application.DoEvents()
            Dim about As RichTextBox = main.pnlRight.Controls(0)
            Assert.Contains("Mdx Source File Maker V0.4", about.Text)
            Assert.Equal(4, main.curoutlookBar.Controls.Count)
            Assert.Equal("Dictionary", main.curoutlookBar.Controls(0).Controls(0).Text)
        End Using
    End Sub

    <Fact>
    Public Sub BandsShowTheirIconsAndAnIconCaptionOpensItsPage()
        FreshData()
        Using main As New frmMain
            main.Show()
            main.curoutlookBar.SelectBand(3)
            Application.DoEvents()
            Dim exportBand As Control = main.curoutlookBar.Controls(3)
            Assert.True(exportBand.Controls(1).Visible)
            ' Only the selected band's icon panel is visible, so selecting band 3 leaves band 0's
            ' panel hidden.
            Assert.False(main.curoutlookBar.Controls(0).Controls(1).Visible)
            Dim caption As Label = CType(exportBand.Controls(1), IconPanel).Labels(0)
            Click(caption)
            Assert.IsType(Of BaseList)(main.pnlRight.Controls(0))
            ' The expected title suffix pairs band 3 with icon 0, the caption just clicked.
            Assert.EndsWith("3:0-Export", main.Text)
        End Using
    End Sub

    <Fact>
    Public Sub StartWithoutDataFileSaysSoAndEnds()
        FreshData()
        IO.File.Delete(DbFile)
        Using main As New frmMain
            main.Show()
            Application.DoEvents()
            Assert.Equal({"Cann't load Data file!"}, Messages)
            Assert.Equal(0, main.pnlRight.Controls.Count)
        End Using
    End Sub
End Class

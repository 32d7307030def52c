Imports System.Data.SQLite

''' <summary>
''' Upgrades a dictionary database: writes a version row, then rewrites every entry inside one
''' transaction.
''' </summary>
Public Class Update

    Private iCurEntryId As Integer = -1

    Private sdbfile As String = ""

    Private iTotalEntry As Integer = -1

    Private SQLConnect As SQLiteConnection
    Private SQLcommand As SQLiteCommand
    Private SQLreader As SQLiteDataReader

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Sub New(ByVal dbfile As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        sdbfile = dbfile

        SQLConnect = New SQLiteConnection
        ' The connection is opened here and stays open for the life of the control.
        SQLConnect.ConnectionString = "Data Source=" & dbfile & "; "

        If SQLConnect.State = ConnectionState.Closed Then
            SQLConnect.Open()
        End If

        lblCurVer.Text = "Current Version 0.1"
        lblUpdateVer.Text = "New Version 0.3"

        SQLcommand = SQLConnect.CreateCommand
        SQLcommand.CommandText = "select count(*) from entry order by id"
        SQLreader = SQLcommand.ExecuteReader
        While SQLreader.Read()
            iTotalEntry = SQLreader.GetInt32(0)
        End While
        SQLreader.Close()
        SQLcommand.Dispose()

        pbUpdate.Minimum = 0
        ' Progress values are the zero-based row offsets, so the maximum is the count minus one,
        ' and 0 when there are no entries.
        pbUpdate.Maximum = Math.Max(iTotalEntry - 1, 0)

        btnOk.Enabled = True

    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click

        Dim i, out As Integer
        Dim sHtml As String = ""
        Dim sWord As String = ""

        btnOk.Enabled = False

        SQLcommand = SQLConnect.CreateCommand
        Dim mytran As SQLiteTransaction
        ' Nothing is stored unless every entry succeeds, because Commit is reached only after the
        ' loop; a failure rolls the version row and every entry back.
        mytran = SQLConnect.BeginTransaction
        Try
            '1.update version
            SQLcommand.CommandText = "insert into system (id,name,data) values (2,'version',@str)"
            SQLcommand.Parameters.Add(String2Blob("2.0uncompress"))
            out = SQLcommand.ExecuteNonQuery()

            '2.update all entries
            For i = 0 To iTotalEntry - 1 Step 1
                ' Rows are read one at a time by offset, so the loop relies on the row count and scan
                ' order staying the same while it runs.
                SQLcommand.CommandText = System.String.Format("select id,entry,html from entry Limit {0},1 ", i)
                SQLreader = SQLcommand.ExecuteReader
                While SQLreader.Read()
                    iCurEntryId = SQLreader.GetInt32(0)
                    sWord = SQLreader.GetString(1)
                    sHtml = Blob2String(SQLreader("html"))
                End While
                SQLreader.Close()

                ' The stored html begins with the headword, which is cut off. For entry "cat",
                ' "cat<p>pet</p></>" becomes "<p>pet</p>". Html shorter than the headword makes
                ' Substring throw.
                sHtml = sHtml.Substring(sWord.Length)
                ' Every "</>" is removed, not only one at the end.
                sHtml = sHtml.Replace("</>", "")

                pbUpdate.Value = i
                SQLcommand.CommandText = String.Format("update entry set detail='2.0uncompress', html=@html where id = {0};", iCurEntryId)
                ' Each row binds its own html, not an earlier row's.
                SQLcommand.Parameters.Clear()
                SQLcommand.Parameters.Add(Html2Blob(sHtml))
                out = SQLcommand.ExecuteNonQuery()
            Next
            mytran.Commit()
        Catch ex As Exception
            ' Nothing of this run is kept; the dialog stays open, and Exit ends the program.
            mytran.Rollback()
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, APP_NAME)
            Exit Sub
        Finally
            If SQLreader IsNot Nothing Then SQLreader.Close()
            mytran.Dispose()
            SQLcommand.Dispose()
        End Try

        Me.ParentForm.Close()

    End Sub


    ''' <summary>
    ''' Exit ends the whole application, not just this form.
    ''' </summary>
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.ParentForm.Close()
        Application.Exit()
    End Sub
End Class

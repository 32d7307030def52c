' Shows the dictionaries and entries of a SQLite database in two linked lists and previews the
' selected entry's HTML in a browser control. The constructor opens one connection that stays
' open, then loadDict fills the dictionary list. Selecting a dictionary runs loadEntry, and
' selecting an entry runs PreviewEntry, so one selection sets off the chain below it. Every query
' goes through the shared SQLcommand and SQLreader fields, so each reader is closed before a list
' is bound and the next handler fires. The filter button refills the entry list with a LIKE
' search, and a double-click opens an editor dialog on the same database file.
Imports System.Data.SQLite

Public Class EntryList
    ''' <summary>
    ''' Id of the entry shown in the preview; lstEntry_SelectedIndexChanged sets it before
    ''' PreviewEntry and EditCurEntry read it.
    ''' </summary>
    Private iCurEntryId As Integer = -1
    Private sdbfile As String = ""
    ''' <summary>
    ''' Id of the selected dictionary, used by loadEntry, btnFilter_Click and EditCurEntry; it stays
    ''' -1 until a dictionary row is selected.
    ''' </summary>
    Private iCurDictId As Integer = -1

#Region "Class"
    Dim SQLConnect As SQLiteConnection
    Dim SQLcommand As SQLiteCommand
    Dim SQLreader As SQLiteDataReader

    ''' <summary>
    ''' Backing tables for the two lists; each has key and value columns, filled by position from
    ''' two-column query rows (id,title or id,entry).
    ''' </summary>
    Dim ds As New DataTable
    Dim dsentry As New DataTable

    Public Overloads Sub Dispose()
        If Not dsentry Is Nothing Then
            dsentry.Dispose()
            dsentry = Nothing
        End If
        If Not ds Is Nothing Then
            ds.Dispose()
            ds = Nothing
        End If
        MyBase.Dispose()
    End Sub
#End Region

#Region "UIEntry"
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Passing -1 as dictid makes loadDict list every dictionary rather than one.
    ''' </summary>
    Public Sub New(ByVal mainFrm As Form, ByVal dbfile As String)
        Me.New(mainFrm, dbfile, -1)
    End Sub

    Public Sub New(ByVal mainFrm As Form, ByVal dbfile As String, ByVal dictid As Integer)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        sdbfile = dbfile
        ds.Columns.Add("key")
        ds.Columns.Add("value")

        dsentry.Columns.Add("key")
        dsentry.Columns.Add("value")

        SQLConnect = New SQLiteConnection
        ' The connection is opened once here and reused by every query in this control.
        SQLConnect.ConnectionString = "Data Source=" & dbfile & "; "
        If SQLConnect.State = ConnectionState.Closed Then
            SQLConnect.Open()
        End If

        loadDict(dictid)

    End Sub
    Private Sub loadDict(ByVal dictid As Integer)
        SQLcommand = SQLConnect.CreateCommand()

        If dictid = -1 Then
            SQLcommand.CommandText = "select id,title from dict order by id desc"
        Else
            ' With a given id, at most one dictionary is listed, so the user cannot switch to
            ' another one.
            SQLcommand.CommandText = "select id,title from dict where id = " & dictid
        End If

        SQLreader = SQLcommand.ExecuteReader()

        ' The list is unbound before its table's rows are cleared and refilled.
        lstDict.DataSource = Nothing
        ds.Rows.Clear()
        ' Two slots match the two selected columns; GetValues fills the array and Rows.Add copies
        ' its values into a new row, so one array serves every row.
        Dim obj(1) As Object
        While SQLreader.Read()
            SQLreader.GetValues(obj)
            ds.Rows.Add(obj)
        End While
        ' Closed before the list is bound, because selecting a row runs loadEntry, which
        ' reassigns the shared SQLcommand and SQLreader fields.
        SQLreader.Close()
        SQLcommand.Dispose()
        lstDict.DataSource = ds
        lstDict.DisplayMember = "value"
        lstDict.ValueMember = "key"
        ' Selecting the first row raises lstDict_SelectedIndexChanged, which sets iCurDictId and
        ' runs loadEntry.
        If lstDict.Items.Count > 0 Then lstDict.SelectedIndex = 0
    End Sub

    Private Sub loadEntry()
        Dim curid As Integer = 0
        SQLcommand = SQLConnect.CreateCommand()
        SQLcommand.CommandText = String.Format("select id,entry from entry where dictid = {0} order by entry asc", iCurDictId)
        '一定要放到loaddict之后，这样iCurDictId才是有值的

        SQLreader = SQLcommand.ExecuteReader()

        lstEntry.DataSource = Nothing
        dsentry.Rows.Clear()
        Dim obj(1) As Object
        While SQLreader.Read()
            SQLreader.GetValues(obj)
            dsentry.Rows.Add(obj)
        End While
        ' Closed before the list is bound, because selecting an entry runs PreviewEntry.
        SQLreader.Close()
        SQLcommand.Dispose()
        lstEntry.DataSource = dsentry
        lstEntry.DisplayMember = "value"
        lstEntry.ValueMember = "key"

        ' Selecting the first entry fires lstEntry_SelectedIndexChanged, which previews it; for a
        ' dictionary with no entries PreviewEntry does not run, so the browser keeps whatever it
        ' showed before.
        If lstEntry.Items.Count > 0 Then lstEntry.SelectedIndex = 0
    End Sub


    Private Sub PreviewEntry()
        SQLcommand = SQLConnect.CreateCommand()
        SQLcommand.CommandText = String.Format("select html from entry where id = {0} ", iCurEntryId)
        SQLreader = SQLcommand.ExecuteReader()
        ' For the matching row, the body is cleared and the fixed paragraph style plus the stored
        ' HTML, turned into text by Blob2String, is written; any exception during this is caught
        ' and ignored.
        While SQLreader.Read()
            Try
                wbPreview.Document.Body.InnerHtml = String.Empty
                wbPreview.Document.Write("<style><!-- p {margin:3pt 0 0 0; line-height:110%} --></style>" & Blob2String(SQLreader.Item("html")))
            Catch ex As Exception
            Finally
            End Try
        End While
        SQLreader.Close()
        SQLcommand.Dispose()
    End Sub

    Private Sub EditCurEntry()
        Dim myform As New Form
        Dim myDlg As Entry2
        With myform
            .StartPosition = FormStartPosition.CenterParent
            .BackColor = Color.LightGray
            .Size = New Size(500, 420)
            .Text = "Edit selected entry"
            .Font = New Font("Tahoma", 9.0!)
            .MinimizeBox = False
            .MaximizeBox = False
        End With

        ' The editor opens the same database as this list.
        myDlg = New Entry2(myform, sdbfile, Entry2.OperateMode.Edit, iCurDictId, iCurEntryId)
        ' Entry2 is hosted inside myform, and the form is sized from it: the editor's width plus 5
        ' and the control's height plus 30.
        myDlg.Parent = myform
        myform.Width = myDlg.Editor.Width + 5
        myform.Height = myDlg.Height + 30

        myDlg.Dock = DockStyle.Fill

        ' ShowDialog blocks until the editor closes; the lists are not reloaded here, so the list
        ' shows what it held before the edit.
        myform.ShowDialog()
        myform.Dispose()
    End Sub

    Private Sub lstDict_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstDict.SelectedIndexChanged
        Dim obj As ListBox = CType(sender, ListBox)

        ' Items bound to a DataTable are DataRowView objects, so item("key") reads the id column
        ' and late binding converts it to Integer.
        iCurDictId = obj.SelectedItem.item("key")
        loadEntry()
    End Sub

    Private Sub lstEntry_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstEntry.SelectedIndexChanged
        Dim obj As ListBox = CType(sender, ListBox)
        ' Unbinding or clearing the list can raise this event with nothing selected, which this
        ' check skips.
        If obj.SelectedItem IsNot Nothing Then
            iCurEntryId = obj.SelectedItem.item("key")
            PreviewEntry()
            CurEntry = obj.SelectedItem.item("value")
        End If
    End Sub


    Private Sub lstEntry_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstEntry.DoubleClick
        ' The editor opens only when a row is selected.
        If CType(sender, ListBox).SelectedIndex >= 0 Then
            EditCurEntry()
        End If
    End Sub

    Private Sub EntryList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' An empty DocumentText gives the browser a document to write into; edit mode and a
        ' default font name and size 3 are then set on it.
        wbPreview.DocumentText = String.Empty

        wbPreview.Document.Write("<style><!-- p {margin:3pt 0 0 0; line-height:110%} --></style>")
        wbPreview.Document.ExecCommand("EditMode", False, wbPreview)
        wbPreview.Document.ExecCommand("FontName", False, "宋体")
        wbPreview.Document.ExecCommand("FontSize", False, "3")

    End Sub

    Private Sub btnFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFilter.Click
        Dim sSql As String = ""

        ' With no dictionary there is nothing to filter.
        If lstDict.SelectedItem Is Nothing Then Exit Sub
        ' The id is read again from the list, so the filter always uses the dictionary currently
        ' selected.
        iCurDictId = lstDict.SelectedItem.item("key")
        sSql = String.Format("select id,entry from entry where dictid = {0} and entry like @filter order by entry asc", _
                             iCurDictId)
        SQLcommand = SQLConnect.CreateCommand()
        SQLcommand.CommandText = sSql
        ' The trimmed text is wrapped in %, so LIKE matches it anywhere: "abc" becomes "%abc%",
        ' and an empty box gives "%%", which lists every entry in the dictionary.
        SQLcommand.Parameters.AddWithValue("@filter", "%" & txtEntry.Text.Trim & "%")

        SQLreader = SQLcommand.ExecuteReader()

        dsentry.Rows.Clear()
        lstEntry.DataSource = Nothing
        ' Items.Clear after unbinding removes anything still left in the list before it is bound
        ' again.
        lstEntry.Items.Clear()

        Dim obj(1) As Object
        While SQLreader.Read()
            SQLreader.GetValues(obj)
            dsentry.Rows.Add(obj)
        End While
        ' Closed before the list is bound, because selecting an entry runs PreviewEntry.
        SQLreader.Close()
        SQLcommand.Dispose()
        lstEntry.DataSource = dsentry
        lstEntry.DisplayMember = "value"
        lstEntry.ValueMember = "key"

        If lstEntry.Items.Count > 0 Then lstEntry.SelectedIndex = 0
    End Sub

#End Region

End Class

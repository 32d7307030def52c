' Lists rows of the dict table from a SQLite file in a grid, lets the user filter them by one
' column, and opens an edit or export dialog for the double-clicked row. The five-argument
' constructor opens the connection and names the grid columns from the headers. LoadData then
' builds the base SELECT from the same headers, and Query runs it. The filter button rewrites sSql
' with a parameterized where clause and reruns Query. Selection events keep iCurId on the first
' cell of the chosen row, and the dialogs receive that value.
Imports System.Data.SQLite
Public Class BaseList
    Enum ListMode
        Dict
        Entry
        Template
    End Enum
    Enum NextMode
        DictEdit
        EntryNew
        DictExport
    End Enum
    Private mHeaders() As String
    Private dbfile As String = ""
    Private sBaseSql As String = ""
    Private sSql As String = ""
    Private lMode As ListMode = ListMode.Dict
    Private nMode As NextMode
    Private iCurId As Integer = -1
    Private MainForm As Form
    Private pnlExport As DictExport
    Private bFieldList As Boolean = False
    Private bHasRows As Boolean = False
    Private sFilterValue As String = Nothing

    Private SQLConnect As SQLiteConnection
    Private SQLcommand As SQLiteCommand
    Private SQLreader As SQLiteDataReader

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub New(ByVal dbfile As String, ByVal lMode As ListMode)
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Defaults the next action to DictEdit, so a double-click opens the editor.
    ''' </summary>
    Public Sub New(ByVal mainFrm As Form, ByVal dbfile As String, ByVal lMode As ListMode, ByVal headers() As String)
        Me.New(mainFrm, dbfile, lMode, NextMode.DictEdit, headers)
    End Sub

    ''' <summary>
    ''' headers must be non-empty, because LoadData's Substring(2) fails on an empty header string.
    ''' The connection opened here stays open until Dispose.
    ''' </summary>
    Public Sub New(ByVal mainFrm As Form, ByVal dbfile As String, ByVal lMode As ListMode, ByVal nMode As NextMode, ByVal headers() As String)
        InitializeComponent()

        Me.mHeaders = headers
        Me.MainForm = mainFrm
        Me.lMode = lMode
        Me.nMode = nMode
        Me.dbfile = dbfile

        'DB
        SQLConnect = New SQLiteConnection
        SQLConnect.ConnectionString = "Data Source=" & dbfile & "; "
        If SQLConnect.State = ConnectionState.Closed Then
            SQLConnect.Open()
        End If

        'Form set
        grdList.ColumnCount = headers.Length

        With grdList.ColumnHeadersDefaultCellStyle
            .BackColor = Color.Navy
            .ForeColor = Color.White
            .Font = New Font(grdList.Font, FontStyle.Bold)
        End With
        With grdList
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCellsExceptHeaders
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
            .CellBorderStyle = DataGridViewCellBorderStyle.Single
            .GridColor = Color.Black
            .RowHeadersVisible = False
            Dim i As Integer = 0
            ' Grid column i is named after header i, the same order the SELECT uses, so Query can
            ' add each row's values by position.
            For i = 0 To mHeaders.Length - 1
                .Columns(i).Name = mHeaders(i)
            Next
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
            .Dock = DockStyle.Fill
        End With

        ' Runs last, because Query needs the grid columns already created.
        LoadData()
    End Sub

    ''' <summary>
    ''' Closes the shared connection if it is still open; nothing else is released here.
    ''' </summary>
    Public Overloads Sub Dispose()
        If SQLConnect.State <> ConnectionState.Closed Then
            SQLConnect.Close()
        End If
    End Sub

    Private Sub LoadData()
        Dim sHeaders As String = ""
        Dim i As Integer
        For i = 0 To mHeaders.Length - 1
            sHeaders += ", " & mHeaders.GetValue(i)
        Next
        ' Strips the leading ", ". For headers {"id","name"} the loop gives ", id, name", which
        ' becomes "id, name".
        sHeaders = sHeaders.Substring(2)

        ' Only Dict mode builds SQL; the other modes leave sBaseSql and sSql unchanged.
        Select Case lMode
            Case ListMode.Dict
                sBaseSql = String.Format("select {0} from dict", sHeaders)
                sSql = String.Format("{0} order by id desc", sBaseSql)
            Case ListMode.Entry

            Case ListMode.Template

        End Select

        Query()
    End Sub

    Private Sub Query()
        grdList.Rows.Clear()

        SQLcommand = SQLConnect.CreateCommand
        SQLcommand.CommandText = sSql
        If sFilterValue IsNot Nothing Then
            SQLcommand.Parameters.AddWithValue("@filter", sFilterValue)
        End If
        Try
            SQLreader = SQLcommand.ExecuteReader

            If SQLreader.HasRows Then
                bHasRows = True
                ' Column names are refilled in upper case for the filter combo, and only when rows
                ' come back, so an empty result keeps the previous list.
                cmbField.Items.Clear()
                Dim i As Integer
                For i = 0 To SQLreader.FieldCount - 1
                    cmbField.Items.Add(SQLreader.GetName(i).ToUpper)
                Next

                ' One buffer sized to FieldCount is refilled by GetValues for every row.
                Dim rowValues As Object() = New Object(SQLreader.FieldCount - 1) {}
                While SQLreader.Read
                    SQLreader.GetValues(rowValues)
                    grdList.Rows.Add(rowValues)
                End While

            End If
        Catch ex As Exception
            ' Any failure, such as a bad column name or sign typed into the filter, shows this one
            ' message.
            MsgBox("Filter string is error!", MsgBoxStyle.Exclamation, APP_NAME)
        Finally
            ' A first query that fails leaves no reader to close.
            If SQLreader IsNot Nothing Then SQLreader.Close()
            ' The command is disposed on each call; the connection is reused.
            SQLcommand.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Shows a modal dialog hosting a Dict panel in Edit mode for iCurId, then disposes the dialog
    ''' once it closes.
    ''' </summary>
    Private Sub EditCurDict()
        '更新对话frm
        Dim configFrm As Form = New Form
        With configFrm
            .StartPosition = FormStartPosition.CenterParent
            .BackColor = Color.LightGray
            .Size = New Size(500, 420)
            .Text = "Edit selected dictionary"
            .Font = New Font("Tahoma", 9)
            .MinimizeBox = False
            .MaximizeBox = False
        End With

        Dim pnlConfig As Dict = New Dict(MainForm, dbfile, Dict.OperateMode.Edit, iCurId)
        pnlConfig.Parent = configFrm
        ' The form is sized from the panel before docking, so the dialog fits the panel plus its
        ' borders and title bar.
        configFrm.Width = pnlConfig.Width + 5
        configFrm.Height = pnlConfig.Height + 30
        pnlConfig.Dock = DockStyle.Fill

        configFrm.ShowDialog()
        configFrm.Dispose()
    End Sub

    ''' <summary>
    ''' Like EditCurDict, but keeps the panel in pnlExport and hooks FormClosing so the close can be
    ''' vetoed while the export runs.
    ''' </summary>
    Private Sub ExportDict()
        '更新对话frm
        Dim configFrm As Form = New Form
        With configFrm
            .StartPosition = FormStartPosition.CenterParent
            .BackColor = Color.LightGray
            .Size = New Size(500, 420)
            .Text = "Export selected entry"
            .Font = New Font("Tahoma", 9)
            .MinimizeBox = False
            .MaximizeBox = False
        End With

        Dim pnlConfig As DictExport = New DictExport(MainForm, dbfile, iCurId)
        pnlConfig.Parent = configFrm
        configFrm.Width = pnlConfig.Width + 5
        configFrm.Height = pnlConfig.Height + 30
        pnlConfig.Dock = DockStyle.Fill

        pnlConfig.txtDictInfo.Focus()

        pnlExport = pnlConfig
        AddHandler configFrm.FormClosing, AddressOf FormClosing

        configFrm.ShowDialog()

    End Sub

    ''' <summary>
    ''' Runs when the export dialog closes. If the export thread exists and has not stopped,
    ''' answering No cancels the close.
    ''' </summary>
    Private Sub FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs)
        If Not pnlExport.ExportThread Is Nothing Then
            If pnlExport.ExportThread.ThreadState <> System.Threading.ThreadState.Stopped Then
                If MessageBox.Show("Mdx source file exporting is in process, Stop export ？", APP_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                    e.Cancel = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Cell 0 must hold an integer id, so the first header has to be the id column. The new-row
    ''' placeholder is skipped.
    ''' </summary>
    Private Sub grdList_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdList.SelectionChanged
        If grdList.SelectedRows.Count > 0 And bHasRows Then
            If Not grdList.SelectedRows(0).IsNewRow Then
                iCurId = CInt(grdList.SelectedRows(0).Cells(0).Value)
            End If
        End If
    End Sub

    Private Sub grdList_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdList.DoubleClick
        If bHasRows And grdList.SelectedRows.Count > 0 AndAlso Not grdList.SelectedRows(0).IsNewRow Then
            iCurId = CInt(grdList.SelectedRows(0).Cells(0).Value)

            ' Only Dict mode acts on a double-click; EntryNew has no branch here.
            Select Case lMode
                Case ListMode.Dict
                    Select Case nMode
                        Case NextMode.DictEdit
                            EditCurDict()
                        Case NextMode.DictExport
                            ExportDict()
                    End Select
            End Select
        End If
    End Sub

    Private Sub btnFilter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFilter.Click
        Dim fltr As String = Trim(txtFilter.Text)
        If cmbField.Text = "ID" Then
            fltr = String.Format("{0} {1} @filter", cmbField.Text, cmbSign.Text)
            sFilterValue = txtFilter.Text
        Else
            If cmbSign.Text = "like" Then
                fltr = String.Format("{0} {1} @filter", cmbField.Text, cmbSign.Text)
                sFilterValue = "%" & txtFilter.Text & "%"
            Else
                fltr = String.Format("{0} {1} @filter", cmbField.Text, cmbSign.Text)
                sFilterValue = txtFilter.Text
            End If
        End If
        ' Only an exactly empty box clears the filter, giving "1=1" and all rows; a box holding
        ' only spaces still filters.
        If txtFilter.Text = "" Then
            fltr = "1=1"
            sFilterValue = Nothing
        End If

        If fltr <> "" Then
            Select Case lMode
                Case ListMode.Dict
                    ' Starts again from sBaseSql each time, so filters replace one another instead
                    ' of stacking.
                    sSql = String.Format("{0} where {1} order by id desc", sBaseSql, fltr)
                Case ListMode.Entry

                Case ListMode.Template

            End Select

            ' The query reruns only after some row has set iCurId.
            If iCurId > -1 Then
                Query()
            End If
        End If
    End Sub
End Class

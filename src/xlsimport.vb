' Imports rows from an Excel .xls sheet into a SQLite dictionary database, turning each row into
' one HTML entry. Opening a file lists its sheets through Jet OLE DB, and previewing a sheet fills
' the grid and builds one list item per sheet column, each paired with an "id-name" style from the
' style table. A dropdown placed over the list changes a column's style, and each change
' re-renders the first data row as HTML in the browser pane. Starting the import walks the grid
' rows, wraps each cell in a font tag built from its column's style, and inserts one entry per row
' inside one transaction. The SQLite connection opens in the constructor, and the shared command
' and reader fields are reused by every query method.
Imports System
Imports System.IO
Imports System.Data
Imports System.Data.OleDb
Imports System.Text
Imports System.Data.SQLite
Public Class xlsimport

    ''' <summary>
    ''' Id of the target dictionary, parsed from the "id-title" text of cmbDictList; it stays -1
    ''' until a dictionary is selected.
    ''' </summary>
    Dim iCurDictId As Integer = -1
    Dim sdbfile As String = ""
    ''' <summary>
    ''' Receives the mouse's Y position over lvField on each move.
    ''' </summary>
    Dim iTop As Integer = 0

    ''' <summary>
    ''' Built in code rather than by the designer; it is shown over one list row to edit that row's
    ''' style, and its items have the form "id-name".
    ''' </summary>
    Dim cmbStyle As ComboBox

    ' SQLite
    Dim SQLConnect As SQLiteConnection

    ''' <summary>
    ''' Each query method reassigns these shared fields and closes its reader before moving on, so
    ''' no method may start a query while another reader is still open on the connection.
    ''' </summary>
    Dim SQLcommand As SQLiteCommand
    Dim SQLreader As SQLiteDataReader
    Dim trans As SQLiteTransaction

    ''' <summary>
    ''' The open Excel connection. GetSheet replaces it for each chosen file, and btnPreview_Click
    ''' reads sheets through it, so a file must be opened before a preview.
    ''' </summary>
    Private _oleConn As OleDb.OleDbConnection = Nothing
    Private _oleCmdSelect As OleDb.OleDbCommand = Nothing
    Private _ConnStr As String

    Private _strExcelFilename As String

    ''' <summary>
    ''' Takes the path of the SQLite file; the connection is opened before InitControl and LoadDict
    ''' because both query it.
    ''' </summary>
    Public Sub New(ByVal dbfile As String)
        MyBase.New()
        InitializeComponent()

        sdbfile = dbfile

        'connect sqlite
        SQLConnect = New SQLiteConnection
        SQLConnect.ConnectionString = "Data Source=" & dbfile & "; "
        If SQLConnect.State = ConnectionState.Closed Then
            SQLConnect.Open()
        End If
        InitControl()
        ' LoadDict selects its first dictionary, which raises cmbDictList_SelectedIndexChanged and
        ' sets iCurDictId.
        LoadDict()
    End Sub

    ''' <summary>
    ''' Releases the combo built in InitControl and closes the Excel connection if it is open.
    ''' </summary>
    Public Overloads Sub Dispose()
        If cmbStyle IsNot Nothing Then
            cmbStyle.Dispose()
            cmbStyle = Nothing
        End If

        If _oleConn IsNot Nothing Then
            If _oleConn.State <> ConnectionState.Closed Then
                _oleConn.Close()
            End If
            _oleConn.Dispose()
            _oleConn = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Writes the user guide into the browser, builds cmbStyle and fills it from the style table in
    ''' id order.
    ''' </summary>
    Private Sub InitControl()
        Dim sHtml As String = ""

        ' Gives the browser an empty document before the guide is written into it.
        wbPreview.DocumentText = String.Empty
        sHtml = P_STYLE & "<font color=Blue size=3><strong>User Guide</strong><br/>1.Select source excel file<br/>2.Select target dictionary<br/>3.Select sheet and PREVIEW<br/>4.Set style of fields<br/>5.Click START IMPORT </font>"
        wbPreview.Document.Write(sHtml)
        ' Switches the preview document into edit mode, then sets the default font name and HTML
        ' size 3 for typed text.
        wbPreview.Document.ExecCommand("EditMode", False, wbPreview)
        wbPreview.Document.ExecCommand("FontName", False, "宋体")
        wbPreview.Document.ExecCommand("FontSize", False, "3")

        cmbStyle = New System.Windows.Forms.ComboBox
        With cmbStyle
            ' A sibling of the list, since Mono draws a ListView's items above its own children.
            .Parent = lvField.Parent
            .FlatStyle = FlatStyle.Popup
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' OwnerDrawVariable makes the combo raise MeasureItem and DrawItem for each item, so
            ' every style can be shown in its own font, size and color.
            .DrawMode = DrawMode.OwnerDrawVariable
            .Visible = False
            .Height = 9
            .Font = New Font("Tahoma", 8.0!)
            .ForeColor = Color.Red
        End With

        SQLcommand = SQLConnect.CreateCommand
        SQLcommand.CommandText = "select id,name from style order by id asc"
        SQLreader = SQLcommand.ExecuteReader()
        cmbDictList.Items.Clear()
        If SQLreader.HasRows Then
            While SQLreader.Read
                cmbStyle.Items.Add(SQLreader.GetInt32(0) & "-" & SQLreader.GetString(1))
            End While
            If cmbStyle.Items.Count > 0 Then
                ' This selection happens before the SelectedIndexChanged handler is attached
                ' below, so it neither writes into lvField nor calls Preview.
                cmbStyle.SelectedIndex = 0
            End If
        End If
        SQLreader.Close()
        SQLcommand.Dispose()

        AddHandler cmbStyle.SelectedIndexChanged, AddressOf StyleSelectedIndexChanged
        AddHandler cmbStyle.MeasureItem, AddressOf StyleMeasureItem
        AddHandler cmbStyle.DrawItem, AddressOf StyleItemDraw

    End Sub

    ''' <summary>
    ''' Draws one dropdown item in the font, size and color of its style, looked up by the id at the
    ''' start of the item text.
    ''' </summary>
    Private Sub StyleItemDraw(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs)
        Dim FontSize As Integer
        Dim myBrush As Brush
        Dim FontColor As String = ""
        Dim FontName As String = ""
        Dim styleId As Integer

        ' An index of -1 comes when the edit area is drawn with nothing selected.
        If e.Index = -1 Or e.Index >= cmbStyle.Items.Count Then
            Exit Sub
        End If

        ' The id is the text before the first "-", e.g. "12-Bold" gives 12; the string converts
        ' implicitly to Integer.
        styleId = cmbStyle.Items(e.Index).ToString.Substring(0, cmbStyle.Items(e.Index).ToString.IndexOf("-"))

        e.DrawBackground()
        If (e.State And DrawItemState.Focus) <> 0 Then
            e.DrawFocusRectangle()
        End If

        myBrush = Nothing
        Try
            SQLcommand = SQLConnect.CreateCommand
            SQLcommand.CommandText = String.Format("select fontname,fontsize,color from style where id = {0}", styleId)
            SQLreader = SQLcommand.ExecuteReader()
            If SQLreader.HasRows Then
                While SQLreader.Read
                    FontName = SQLreader.GetString(0)
                    FontSize = SQLreader.GetInt32(1)
                    FontColor = SQLreader.GetString(2)
                End While
            End If
            SQLreader.Close()
            SQLcommand.Dispose()

            ' The table stores HTML font sizes, mapped here to points: 2 becomes 9, 3 becomes 12
            ' and 5 becomes 18. Any other value is used as a point size unchanged.
            Select Case FontSize
                Case 2
                    FontSize = 9
                Case 3
                    FontSize = 12
                Case 5
                    FontSize = 18
            End Select
            Dim r, g, b
            ' The color is read as "#RRGGBB": the substrings at 1, 3 and 5 are each channel's two
            ' hex digits, so "#FF0000" gives 255, 0, 0. A string shorter than seven characters
            ' makes Substring throw.
            r = Int16.Parse(FontColor.Substring(1, 2), System.Globalization.NumberStyles.AllowHexSpecifier)
            g = Int16.Parse(FontColor.Substring(3, 2), System.Globalization.NumberStyles.AllowHexSpecifier)
            b = Int16.Parse(FontColor.Substring(5, 2), System.Globalization.NumberStyles.AllowHexSpecifier)

            myBrush = New SolidBrush(Color.FromArgb(r, g, b))
            myBrush.Dispose()
            ' The brush that draws the text is built from ConvertToColor's result for the same
            ' color string.
            myBrush = New SolidBrush(ModGlobal.ConvertToColor(FontColor))
            Using f As New Font(FontName, FontSize)
                e.Graphics.DrawString(cmbStyle.Items(e.Index).ToString(), f, myBrush, e.Bounds)
            End Using
        Finally
            ' Runs even when the lookup or the drawing throws, so the brush is always released.
            If Not myBrush Is Nothing Then
                myBrush.Dispose()
            End If
            myBrush = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Sets each item's height and width to the measured size of its text in its style's font, so
    ''' larger styles get taller rows.
    ''' </summary>
    Private Sub StyleMeasureItem(ByVal sender As Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs)
        Dim FontSize As Integer
        Dim FontName As String = ""
        Dim styleId As Integer

        ' Items here are added directly, so DataSource stays Nothing and measuring goes ahead.
        If cmbStyle.DataSource IsNot Nothing Then
            Exit Sub
        End If

        If e.Index >= 0 And (cmbStyle.Items.Count > 0 And e.Index < cmbStyle.Items.Count) Then
            styleId = cmbStyle.Items(e.Index).ToString.Substring(0, cmbStyle.Items(e.Index).ToString.IndexOf("-"))
            SQLcommand = SQLConnect.CreateCommand
            SQLcommand.CommandText = String.Format("select fontname,fontsize from style where id = {0}", styleId)
            SQLreader = SQLcommand.ExecuteReader()
            If SQLreader.HasRows Then
                While SQLreader.Read
                    FontName = SQLreader.GetString(0)
                    FontSize = SQLreader.GetInt32(1)
                End While
            End If
            SQLreader.Close()
            SQLcommand.Dispose()

            Select Case FontSize
                Case 2
                    FontSize = 9
                Case 3
                    FontSize = 12
                Case 5
                    FontSize = 18
            End Select

            Dim f As Font = New Font(FontName, FontSize)
            Dim size As SizeF = e.Graphics.MeasureString(cmbStyle.Items(e.Index).ToString(), f)
            f.Dispose()
            ' The Single sizes are rounded to whole pixels by implicit conversion.
            e.ItemHeight = size.Height
            e.ItemWidth = size.Width
        End If
    End Sub

    ''' <summary>
    ''' Writes the chosen "id-name" into the Style column of the selected row and refreshes the
    ''' preview; a row must be selected or SelectedItems(0) throws.
    ''' </summary>
    Private Sub StyleSelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        cmbStyle.Visible = False

        lvField.SelectedItems(0).SubItems.Item(1).Text = cmbStyle.Text
        Preview()
    End Sub

    ''' <summary>
    ''' Renders only the grid's first row, one line per column in that column's style. For example,
    ''' "apple" with style Arial, 3, #0000FF becomes &lt;font face="Arial" size=3
    ''' color=#0000FF&gt;apple&lt;/font&gt;&lt;br/&gt;.
    ''' </summary>
    Private Sub Preview()
        Dim i As Integer = 0
        Dim FontSize As Integer
        Dim h As String = ""
        Dim content As String = ""
        Dim sContent As String = ""
        Dim FontColor As String = ""
        Dim FontName As String = ""
        Dim styleId As Integer

        ' Rows(0) must exist; btnPreview_Click calls this only after checking RowCount.
        If Not (DataGridView1.Rows(0).Cells(0).Value Is Nothing) And Not (DataGridView1.Rows(0).Cells(0).Value Is DBNull.Value) Then
            SQLcommand = SQLConnect.CreateCommand
            For i = 0 To lvField.Items.Count - 1
                ' The grid indexer is (column, row). Every list item matches one grid column,
                ' because both come from the same column set.
                ' An empty cell becomes a single space, as on import.
                h = If(TypeOf DataGridView1(i, 0).Value Is DBNull, " ", DataGridView1(i, 0).Value)
                h = HtmlEncode(h)
                ' The id is the text before "-" in the Style column, e.g. "1-Default" gives 1.
                styleId = lvField.Items(i).SubItems.Item(1).Text.Substring(0, lvField.Items(i).SubItems.Item(1).Text.IndexOf("-"))
                SQLcommand.CommandText = String.Format("select fontname,fontsize,color from style where id = {0}", styleId)
                SQLreader = SQLcommand.ExecuteReader()
                ' When no style row matches the id, the font values kept from the previous column
                ' are used, or empty values for the first column.
                If SQLreader.HasRows Then
                    While SQLreader.Read
                        FontName = SQLreader.GetString(0)
                        FontSize = SQLreader.GetInt32(1)
                        FontColor = SQLreader.GetString(2)
                    End While
                End If
                SQLreader.Close()
                sContent = String.Format("<font face=""{0}"" size={1} color={2}>{3}</font><br/>", FontName, FontSize, FontColor, h)
                content += sContent
            Next
            ' The body is cleared first, so the new HTML replaces the old preview rather than
            ' following it.
            wbPreview.Document.Body.InnerHtml = String.Empty
            wbPreview.Document.Write(P_STYLE & content)
            SQLcommand.Dispose()
        Else
            wbPreview.Document.Body.InnerHtml = String.Empty
            wbPreview.Document.Write(P_STYLE & "<p><font face=Arial color=red size=5>Empty Sheet!</font></p>")
        End If
    End Sub

    ''' <summary>
    ''' Fills cmbDictList newest first (id descending), selects the first item and returns the
    ''' number of dictionaries.
    ''' </summary>
    Private Function LoadDict() As Integer
        SQLcommand = SQLConnect.CreateCommand
        SQLcommand.CommandText = "select id,title from dict order by id desc"
        SQLreader = SQLcommand.ExecuteReader()
        cmbDictList.Items.Clear()
        If SQLreader.HasRows Then
            While SQLreader.Read
                cmbDictList.Items.Add(SQLreader.GetInt32(0) & "-" & SQLreader.GetString(1))
            End While
            If cmbDictList.Items.Count > 0 Then
                cmbDictList.SelectedIndex = 0
            End If
        End If
        SQLreader.Close()
        SQLcommand.Dispose()
        Return cmbDictList.Items.Count
    End Function

    ''' <summary>
    ''' Opens the .xls through Jet 4.0 with HDR=Yes, so the first sheet row gives the column names,
    ''' and IMEX=1, so mixed columns are read as text. The path comes from txtExcelFile, which
    ''' btnOpen_Click sets to the chosen file just before calling.
    ''' </summary>
    Private Sub GetSheet(ByVal xlsfile As String)
        Dim dtSheet As DataTable = Nothing
        Dim i As Integer
        Dim drRow As DataRow
        Dim sTableName As String
        _strExcelFilename = txtExcelFile.Text.Trim
        _ConnStr = String.Format("Provider=Microsoft.Jet.OLEDB.4.0;Data Source={0};Extended Properties=""Excel 8.0;HDR=Yes;IMEX=1"";", _strExcelFilename)

        Try
            ' Any connection to the previously chosen file is closed before the new one is opened.
            If Not _oleConn Is Nothing Then
                If _oleConn.State = ConnectionState.Open Then
                    _oleConn.Close()
                End If
                _oleConn = Nothing
            End If

            ' A missing file raises an exception that reaches btnOpen_Click through the rethrow
            ' below.
            If Not System.IO.File.Exists(_strExcelFilename) Then
                Throw New Exception("Excel file " & _strExcelFilename & "could not be found.")
            End If

            _oleConn = New OleDbConnection(_ConnStr)
            _oleConn.Open()

        Catch ex As Exception
            Throw ex
        End Try

        dtSheet = Nothing
        i = 0
        Try
            dtSheet = _oleConn.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, Nothing)
            For Each drRow In dtSheet.Rows
                sTableName = drRow.Item("TABLE_NAME").ToString()
                ' Jet reports an Excel sheet as its name plus a trailing "$", for example
                ' "Sheet1$", in quotes where the name holds a space: "'My Words$'". The quotes and
                ' the "$" are dropped here, and btnPreview adds the "$" back when it builds the query.
                sTableName = sTableName.Trim("'"c)
                cmbSheet.Items.Add(sTableName.Substring(0, sTableName.Length - 1))
                i += 1
            Next
            If cmbSheet.Items.Count > 0 Then
                cmbSheet.SelectedIndex = 0
            End If

        Catch ex As Exception
            ' Schema errors only show a message; cmbSheet keeps the sheets already added.
            MsgBox(ex.Message)
        Finally
            If dtSheet IsNot Nothing Then
                dtSheet.Dispose()
                dtSheet = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Limits the dialog to .xls files, empties the sheet list so GetSheet starts fresh, then
    ''' enables Preview.
    ''' </summary>
    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        Dim dlg As New OpenFileDialog()
        Dim result As DialogResult

        dlg.DefaultExt = "xls"
        dlg.Filter = "Excel files (*.xls)|*.xls"
        result = dlg.ShowDialog
        If result = DialogResult.OK Then
            dlg.Dispose()

            txtExcelFile.Text = dlg.FileName
            cmbSheet.Items.Clear()
            GetSheet(txtExcelFile.Text)

            btnPreview.Enabled = True

        End If
    End Sub

    Private Sub cmbDictList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDictList.SelectedIndexChanged
        ' Takes the id before "-", e.g. "7-English" gives 7.
        iCurDictId = cmbDictList.Text.Substring(0, cmbDictList.Text.IndexOf("-"))
    End Sub

    Private Sub lvField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvField.Click
        ' This places the box over the Style column by offsetting past the list's place and the
        ' width of the Field column.
        cmbStyle.Left = lvField.Left + lvField.SelectedItems(0).Position.X + lvField.Columns(0).Width
        cmbStyle.Top = lvField.Top + lvField.SelectedItems(0).Position.Y
        ' Setting SelectedIndex raises StyleSelectedIndexChanged when the index changes, which
        ' hides the box and re-renders the preview, so Visible is set only afterwards.
        cmbStyle.SelectedIndex = cmbStyle.Items.IndexOf(lvField.SelectedItems(0).SubItems(1).Text)
        cmbStyle.Visible = True
        cmbStyle.BringToFront()
    End Sub

    Private Sub lvField_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvField.MouseMove
        iTop = e.Y
    End Sub

    ''' <summary>
    ''' Hides the style box whenever the list loses focus.
    ''' </summary>
    Private Sub lvField_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvField.Leave
        cmbStyle.Visible = False
    End Sub

    ''' <summary>
    ''' Reads the whole sheet into the grid, then lists its column headers with default styles: id 2
    ''' for the first column and id 1 for the rest.
    ''' </summary>
    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        Dim strSQL As String = ""
        Dim dtSheetData As New DataTable
        Dim i As Integer
        Dim lvi As ListViewItem

        lvField.Items.Clear()
        btnStart.Enabled = False

        Try
            Dim oleda As New OleDbDataAdapter
            ' The brackets allow spaces in the name, e.g. "My Words" gives SELECT * FROM [My
            ' Words$].
            strSQL = String.Format("SELECT * FROM [{0}$]", cmbSheet.Text.Trim())
            oleda.SelectCommand = New OleDbCommand(strSQL, _oleConn)

            oleda.Fill(dtSheetData)
            DataGridView1.DataSource = dtSheetData
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            If dtSheetData IsNot Nothing Then
                dtSheetData.Dispose()
                dtSheetData = Nothing
            End If
        End Try

        i = 0
        For i = 0 To DataGridView1.ColumnCount - 1
            lvi = lvField.Items.Add(DataGridView1.Columns(i).HeaderText)
            ' The first column holds the headword of each entry, so it gets its own default style.
            If i = 0 Then
                lvi.SubItems.Add("2-词条")
            Else
                lvi.SubItems.Add("1-Default")
            End If
        Next

        Try
            ' Start is enabled only when there is a row, at least two columns and a value in the
            ' first cell; any exception here is shown in a message box.
            If DataGridView1.RowCount > 0 And DataGridView1.Columns.Count > 1 And DataGridView1(0, 0).Value IsNot Nothing Then
                Preview()

                btnStart.Enabled = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Imports every grid row as one entry of the selected dictionary, dated today and holding the
    ''' HTML of all its cells.
    ''' </summary>
    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        Dim i As Integer = 0
        Dim k As Integer = 0
        Dim h As String = ""
        Dim content As String = ""
        Dim sContent As String = ""
        Dim FontColor As String = ""
        Dim FontName As String = ""
        Dim sDate As String
        Dim styleId As Integer
        Dim FontSize As Integer
        Dim sWord As String = ""
        Dim sDetail As String = ""


        ' The creation date is stored as yyyyMMdd text.
        sDate = Format(Date.Today, "yyyyMMdd")
        ' With no dictionary there is nowhere to import to.
        If cmbDictList.Items.Count = 0 Then
            MsgBox("You should create dictionary firstly!")
            Exit Sub
        End If
        ' The id is parsed again here, so the current combo text decides the target even if no
        ' change event ran.
        iCurDictId = cmbDictList.Text.Substring(0, cmbDictList.Text.IndexOf("-"))
        SQLcommand = SQLConnect.CreateCommand
        ' All inserts share one transaction that is committed only after the last row. An
        ' exception before that rolls back every row of this run.
        trans = SQLConnect.BeginTransaction
        Try
            ' Stops one row before the end, which skips the empty new row the grid shows when
            ' AllowUserToAddRows is on.
            For i = 0 To DataGridView1.RowCount - 2
                content = ""
                For k = 0 To lvField.Items.Count - 1
                    If TypeOf (DataGridView1(k, i).Value) Is DBNull Then
                        h = " "
                    Else
                        h = DataGridView1(k, i).Value
                    End If

                    ' The raw first-column text, taken before HTML encoding, becomes the entry's
                    ' key.
                    If k = 0 Then
                        sWord = h
                    End If

                    h = HtmlEncode(h)
                    ' Each cell's style is looked up by its column's id, as in Preview.
                    styleId = lvField.Items(k).SubItems.Item(1).Text.Substring(0, lvField.Items(k).SubItems.Item(1).Text.IndexOf("-"))
                    SQLcommand.CommandText = String.Format("select fontname,fontsize,color from style where id = {0}", styleId)
                    SQLreader = SQLcommand.ExecuteReader()
                    If SQLreader.HasRows Then
                        While SQLreader.Read
                            FontName = SQLreader.GetString(0)
                            FontSize = SQLreader.GetInt32(1)
                            FontColor = SQLreader.GetString(2)
                        End While
                    End If
                    SQLreader.Close()
                    sContent = String.Format("<font face=""{0}"" size={1} color={2}>{3}</font><br/>", FontName, FontSize, FontColor, h)
                    content += sContent
                Next

                ' insert

                SQLcommand.CommandText = String.Format("insert into entry (dictid,entry, detail,html, createdate) values ({0},@entry,'2.0uncompress', @html, '{1}');", iCurDictId, sDate)
                ' The same command serves every row, so its parameters are cleared first;
                ' otherwise @entry would be added again each row.
                SQLcommand.Parameters.Clear()
                SQLcommand.Parameters.AddWithValue("@entry", sWord)
                ' The parameter Html2Blob builds from the row's HTML is the only other one added,
                ' and it supplies @html.
                SQLcommand.Parameters.Add(Html2Blob(content))
                SQLcommand.ExecuteNonQuery()

            Next
            ' Reached only after every row is inserted; nothing of this run is kept before this
            ' point.
            trans.Commit()
        Catch ex As Exception
            ' No row of this run is kept, and the connection is free for the next import.
            trans.Rollback()
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, APP_NAME)
            Exit Sub
        Finally
            ' Runs on success and before the Exit Sub in Catch returns, releasing the reader,
            ' transaction and command in both cases.
            If SQLreader IsNot Nothing Then SQLreader.Close()
            trans.Dispose()
            SQLcommand.Dispose()
        End Try

        ' Shown only after a successful commit, since the error path leaves the method early.
        MsgBox("Import completed!", MsgBoxStyle.Information, APP_NAME)

    End Sub
End Class

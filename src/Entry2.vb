' Provides an entry editor that stores HTML entries in a SQLite database, where the user picks a
' dictionary and applies font styles read from the style table. The constructor opens the
' connection, fills the dictionary and style lists, wires the toolbar handlers, and then either
' seeds a blank document or loads an existing entry by id. Dictionary and style list items are
' strings of the form "id-name", and every method recovers the id by taking the text before the
' first hyphen. All queries reuse the SQLcommand and SQLreader fields, so each method closes its
' reader and disposes its command before another query can start. Saving either inserts or updates
' an entry row, depending on the mode given at construction.
Imports System.Data.SQLite
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Text


Public Class Entry2
    Private txtEntry As TextBox
    ''' <summary>
    ''' Id of the entry being edited. Edit mode loads and updates only when both this and iCurDictId
    ''' are above -1.
    ''' </summary>
    Private iCurId As Integer = -1
    Private sdbfile As String = ""
    Private oMode As OperateMode = OperateMode.Create
    ''' <summary>
    ''' Starts as the dictionary id passed in, or -1. The constructor, SelectEntry and Create-mode
    ''' save all overwrite it from the selected dictionary item.
    ''' </summary>
    Private iCurDictId As Integer = -1
    ''' <summary>
    ''' Dictionary chosen at save time in Edit mode. It is written into the row, so an edited entry
    ''' can move to another dictionary.
    ''' </summary>
    Private iNewDictId As Integer = -1
    Private SQLConnect As SQLiteConnection
    ''' <summary>
    ''' These are shared by every query method, including the draw and measure handlers that run
    ''' during painting.
    ''' </summary>
    Private SQLcommand As SQLiteCommand
    Private SQLreader As SQLiteDataReader
    ''' <summary>
    ''' The inner ComboBox of the style toolbar combo. The draw and measure handlers read items
    ''' through it.
    ''' </summary>
    Private cmb As ComboBox

    ''' <summary>
    ''' Returns iCurDictId as text, so it gives "-1" when no dictionary id is known.
    ''' </summary>
    Public ReadOnly Property curdictid() As String
        Get
            Return CStr(iCurDictId)
        End Get
    End Property

    Public Enum OperateMode
        Create = 0
        Edit = 1
        Delete = 2
    End Enum

    ''' <summary>
    ''' Passes -1 for both ids, so in Edit mode this overload loads no entry.
    ''' </summary>
    Public Sub New(ByVal mainFrm As Form, ByVal dbfile As String, ByVal oMode As OperateMode)
        Me.New(mainFrm, dbfile, oMode, -1, -1)
    End Sub


    Public Sub New(ByVal mainFrm As Form, ByVal dbfile As String, ByVal oMode As OperateMode, ByVal DictID As Integer, ByVal EntryID As Integer)
        InitializeComponent()

        iCurDictId = DictID
        iCurId = EntryID
        sdbfile = dbfile
        Me.oMode = oMode

        SQLConnect = New SQLiteConnection
        SQLConnect.ConnectionString = "Data Source=" & dbfile & "; "
        If SQLConnect.State = ConnectionState.Closed Then
            SQLConnect.Open()
        End If

        If oMode <> OperateMode.Create Then
        End If

        ' With no dictionary rows, this shows a message, switches the main form's bar to band 0
        ' and returns before styles load or handlers are wired. mainFrm must be a frmMain, or the
        ' CType throws.
        If Me.LoadDict <= 0 Then
            MsgBox("You should create dictionary firstly!")
            CType(mainFrm, frmMain).curoutlookBar.SelectBand(0)
            Return
        Else
            If iCurDictId = -1 Then
                ' With no id given, the id comes from the default item, e.g. "12-English" gives
                ' 12.
                iCurDictId = CInt(cmbDictList.Text.Substring(0, cmbDictList.Text.IndexOf("-")))
            End If
        End If
        Me.LoadStyle()

        ' The handlers are added after LoadStyle, so LoadStyle's SelectedIndex = 0 does not run
        ' StyleSelectedIndexChanged during construction.
        AddHandler Editor.tbcmbStyle.SelectedIndexChanged, _
            AddressOf StyleSelectedIndexChanged
        cmb = Editor.tbcmbStyle.ComboBox
        ' OwnerDrawVariable makes the combo raise MeasureItem per item, so each style row can get
        ' its own height.
        cmb.DrawMode = DrawMode.OwnerDrawVariable
        AddHandler cmb.MeasureItem, AddressOf StyleMeasureItem
        AddHandler cmb.DrawItem, AddressOf StyleItemDraw
        AddHandler Editor.tbbtnLink.Click, AddressOf AddLink
        SQLcommand = SQLConnect.CreateCommand
        Select Case Me.oMode
            Case OperateMode.Create
                Editor.wbMain.Document.Write(P_STYLE & vbCrLf & T_DEFAULT)
                Editor.textbox.Text = "Entry"
                cmbDictList.Focus()
                
            Case OperateMode.Edit
                If iCurId > -1 And iCurDictId > -1 Then
                    ' Column 1 holds the entry name and html holds the body, which is converted by
                    ' Blob2String and written after the P_STYLE prefix.
                    SQLcommand.CommandText = String.Format("select id,entry,html from entry where id = {0} ", iCurId)
                    SQLreader = SQLcommand.ExecuteReader()
                    While SQLreader.Read
                        Editor.wbMain.Document.Write(P_STYLE + _
                                                     Blob2String(SQLreader("html")))
                        Editor.textbox.Text = SQLreader.GetString(1)
                    End While
                    SQLreader.Close()
                    SQLcommand.Dispose()
                    'serch dict-name in list-box 
                    For i As Integer = 0 To cmbDictList.Items.Count - 1
                        ' The list prefix is compared numerically with iCurDictId. If nothing
                        ' matches, the selection stays on LoadDict's index 0.
                        If CDbl(cmbDictList.Items(i).ToString().Substring(0, cmbDictList.Items(i).ToString().IndexOf("-"))) = iCurDictId Then
                            cmbDictList.SelectedIndex = i
                            Exit For
                        End If
                    Next

                End If
        End Select
    End Sub

    Private Function LoadDict() As Integer
        SQLcommand = SQLConnect.CreateCommand

        ' Descending order puts the highest id at index 0, and that item becomes the default
        ' selection.
        SQLcommand.CommandText = "select id,title from dict order by id desc"
        SQLreader = SQLcommand.ExecuteReader()
        cmbDictList.Items.Clear()
        If SQLreader.HasRows Then
            While SQLreader.Read()
                cmbDictList.Items.Add(CStr(SQLreader.GetInt32(0)) & "-" & SQLreader.GetString(1))
            End While
            If cmbDictList.Items.Count > 0 Then
                cmbDictList.SelectedIndex = 0
            End If
        End If
        SQLreader.Close()
        SQLcommand.Dispose()
        ' The constructor treats a count of 0 as meaning there are no dictionaries.
        Return cmbDictList.Items.Count
    End Function

    Private Function LoadStyle() As Integer

        SQLcommand = SQLConnect.CreateCommand
        ' Ascending order makes the lowest style id the default selection.
        SQLcommand.CommandText = "select id,name from style order by id asc"
        SQLreader = SQLcommand.ExecuteReader

        Editor.tbcmbStyle.Items.Clear()
        If SQLreader.HasRows Then
            While SQLreader.Read()
                Editor.tbcmbStyle.Items.Add(CStr(SQLreader.GetInt32(0)) & "-" & SQLreader.GetString(1))
            End While
            If Editor.tbcmbStyle.Items.Count > 0 Then
                Editor.tbcmbStyle.SelectedIndex = 0
            End If
        End If
        SQLreader.Close()
        SQLcommand.Dispose()

        Return Editor.tbcmbStyle.Items.Count
    End Function


    Private Sub StyleDropDown(ByVal sender As Object, ByVal e As EventArgs)
        cmb.DrawMode = DrawMode.OwnerDrawVariable
    End Sub

    Private Sub StyleGotFocus(ByVal sender As Object, ByVal e As EventArgs)
        cmb.DrawMode = DrawMode.OwnerDrawFixed
    End Sub

    Private Sub DropDownClosed(ByVal sender As Object, ByVal e As EventArgs)
        cmb.DrawMode = DrawMode.Normal
    End Sub

    Private Sub StyleItemDraw(ByVal sender As Object, ByVal e As DrawItemEventArgs)
        Dim fontSize As Integer
        Dim fontname As String = ""
        Dim fontColor As String = ""
        ' Skips index -1 (no item) and any index past the list before the "id-name" text is
        ' parsed.
        If e.Index = -1 Or e.Index >= cmb.Items.Count Then Return
        Dim id As Integer = CInt(cmb.Items(e.Index).ToString.Substring(0, cmb.Items(e.Index).ToString.IndexOf("-")))
        e.DrawBackground()
        If (e.State And DrawItemState.Focus) <> 0 Then
            e.DrawFocusRectangle()
        End If

        Dim myBrush As Brush = Nothing
        Try
            SQLcommand = SQLConnect.CreateCommand
            ' The style row is queried again on every draw, so changes to the style table show the
            ' next time the list repaints.
            SQLcommand.CommandText = String.Format("select fontname,fontsize,color from style where id = {0}", id)
            SQLreader = SQLcommand.ExecuteReader()
            If SQLreader.HasRows Then
                While SQLreader.Read()
                    fontname = SQLreader.GetString(0)
                    fontSize = SQLreader.GetInt32(1)
                    fontColor = SQLreader.GetString(2)
                End While
            End If
            SQLreader.Close()
            SQLcommand.Dispose()

            ' Stored sizes 2, 3 and 5 become 9, 12 and 18 points. Any other stored value is used
            ' as the point size unchanged.
            Select Case fontSize
                Case 2
                    fontSize = 9
                Case 3
                    fontSize = 12
                Case 5
                    fontSize = 18
            End Select

            Dim R, G, B
            ' The color is expected as "#RRGGBB". For example, "#FF8000" gives R 255, G 128, B 0.
            ' A shorter string makes Substring throw.
            R = Short.Parse(fontColor.Substring(1, 2), System.Globalization.NumberStyles.AllowHexSpecifier)
            G = Short.Parse(fontColor.Substring(3, 2), System.Globalization.NumberStyles.AllowHexSpecifier)
            B = Short.Parse(fontColor.Substring(5, 2), System.Globalization.NumberStyles.AllowHexSpecifier)
            myBrush = New SolidBrush(Color.FromArgb(CInt(R), CInt(G), CInt(B)))
            myBrush.Dispose()
            ' This brush is the one used for the text. The Finally block disposes it even if
            ' drawing throws.
            myBrush = New SolidBrush(ConvertToColor(fontColor))
            Using font As New System.Drawing.Font(fontname, CSng(fontSize))
                e.Graphics.DrawString(cmb.Items(e.Index).ToString, font, myBrush, e.Bounds)
            End Using
        Finally
            If myBrush IsNot Nothing Then
                myBrush.Dispose()
            End If
            myBrush = Nothing
        End Try
    End Sub

    Private Sub StyleMeasureItem(ByVal sender As Object, ByVal e As MeasureItemEventArgs)
        Dim fontSize As Integer
        Dim fontname As String = ""
        ' Only items added as "id-name" strings are measured. When a DataSource is bound, the
        ' default height is kept.
        If cmb.DataSource IsNot Nothing Then Return
        If e.Index >= 0 And (cmb.Items.Count > 0 And e.Index < cmb.Items.Count) Then
            Dim id As Integer = CInt(cmb.Items(e.Index).ToString.Substring(0, _
                                     cmb.Items(e.Index).ToString.IndexOf("-")))

            SQLcommand = SQLConnect.CreateCommand
            SQLcommand.CommandText = String.Format("select fontname,fontsize from style where id = {0}", id)
            SQLreader = SQLcommand.ExecuteReader()
            If SQLreader.HasRows Then
                While SQLreader.Read()
                    fontname = SQLreader.GetString(0)
                    fontSize = SQLreader.GetInt32(1)
                End While
            End If
            SQLreader.Close()
            SQLcommand.Dispose()
            Select Case fontSize
                Case 2
                    fontSize = 9
                Case 3
                    fontSize = 12
                Case 5
                    fontSize = 18
            End Select
            Dim font As New System.Drawing.Font(fontname, CSng(fontSize))
            Dim ev As SizeF = e.Graphics.MeasureString(cmb.Items(e.Index).ToString, _
                font)
            font.Dispose()
            ' Height and width come from the measured text, so styles with larger fonts get taller
            ' rows.
            e.ItemHeight = CInt(ev.Height)
            e.ItemWidth = CInt(ev.Width)
        End If
    End Sub
    Private Sub StyleSelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)

        ' The selection is read before the query. The formatting commands run only when the DOM
        ' exposes a selection object.
        Dim selobj As Object = Editor.wbMain.Document.DomDocument.selection
        Dim selectedStyleID As Integer
        Dim fontSize As Integer
        Dim fontname As String = ""
        Dim fontColor As String = ""
        selectedStyleID = CInt(Editor.tbcmbStyle.Text.Substring(0, Editor.tbcmbStyle.Text.IndexOf("-")))
        SQLcommand = SQLConnect.CreateCommand
        SQLcommand.CommandText = String.Format("select fontname,fontsize,color from style where id = {0}", selectedStyleID)
        SQLreader = SQLcommand.ExecuteReader()
        If SQLreader.HasRows Then
            While SQLreader.Read()
                fontname = SQLreader.GetString(0)
                fontSize = SQLreader.GetInt32(1)
                fontColor = SQLreader.GetString(2)
            End While
        End If
        SQLreader.Close()
        SQLcommand.Dispose()

        If Not selobj Is Nothing Then
            Editor.wbMain.Document.ExecCommand("ForeColor", False, fontColor)
            Editor.wbMain.Document.ExecCommand("FontName", False, fontname)
            ' The raw stored size goes to FontSize, which uses HTML size steps, while the drawing
            ' code maps 2, 3 and 5 to point sizes.
            Editor.wbMain.Document.ExecCommand("FontSize", False, fontSize.ToString)
        End If

        ' Focus returns to the document, so typing continues in the editor after a style is
        ' picked.
        Editor.wbMain.Document.Focus()
    End Sub

    Private Sub AddLink(ByVal sender As Object, ByVal e As EventArgs)
        ' SelectEntry shows a modal dialog, so CurEntry is read only after that dialog has closed.
        SelectEntry()
        If CurEntry.Length > 0 Then
            Editor.AddLink(CurEntry, "entry://" & CurEntry)
        End If

    End Sub

    Private Sub SelectEntry()

        ' Refreshes iCurDictId from the current selection, so the dialog lists entries of the
        ' dictionary chosen now.
        iCurDictId = CInt(cmbDictList.Text.Substring(0, cmbDictList.Text.IndexOf("-")))

        Dim frm As Form = New Form()
        Dim elst As EntryList
        With frm
            .StartPosition = FormStartPosition.CenterParent
            .BackColor = Color.LightGray
            .Size = New Size(500, 420)
            .Text = "Select entry to link"
            .Font = New Font("Tahoma", 9)
            .MinimizeBox = False
            .MaximizeBox = False
        End With

        ' The list opens the same database as this control.
        elst = New EntryList(frm, sdbfile, iCurDictId)
        elst.lstDict.Enabled = False
        elst.Parent = frm
        ' The form is sized from the list control before the control is docked to fill it.
        frm.Width = elst.Width + 5
        frm.Height = elst.Height + 30
        elst.Dock = DockStyle.Fill
        ' The prompt runs on every close of the dialog, however the dialog was closed.
        AddHandler frm.FormClosing, AddressOf frmEdit_FormClosing
        frm.ShowDialog()
        ' ShowDialog does not dispose the form, so it is disposed here along with the list it
        ' hosts.
        frm.Dispose()
    End Sub

    Private Sub frmEdit_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs)
        ' Answering No empties CurEntry, which makes AddLink add nothing.
        Dim dlgrst As DialogResult = MessageBox.Show(String.Format("Add [{0}] as link ？", CurEntry), _
                                                     APP_NAME, _
                                                     MessageBoxButtons.YesNo, _
                                                     MessageBoxIcon.Question)
        If dlgrst = Windows.Forms.DialogResult.No Then
            CurEntry = ""
        End If

    End Sub

    Private Sub save()
        Dim res As Integer = 0
        ' Produces an eight-digit year-month-day string, stored as createdate.
        Dim sdate As String = Format(DateTime.Today, "yyyyMMdd")
        SQLcommand = SQLConnect.CreateCommand()

        Select Case oMode
            Case OperateMode.Create
                ' The dictionary is taken from the combo at save time, not from the one chosen
                ' when the editor opened.
                iCurDictId = CInt(cmbDictList.Text.Substring(0, cmbDictList.Text.IndexOf("-")))
                SQLcommand.CommandText = String.Format(
                "insert into entry (dictid,entry, detail,html, createdate) values ({0},@entry,'2.0uncompress', @html, '{1}');",
                iCurDictId, sdate)
                SQLcommand.Parameters.AddWithValue("@entry", txtEntry.Text)

                ' The body HTML is converted by Html2Blob and added as the second parameter, for
                ' @html.
                SQLcommand.Parameters.Add(Html2Blob(Editor.wbMain.Document.Body.InnerHtml))
                res = SQLcommand.ExecuteNonQuery()
                SQLcommand.Dispose()

                ' res is the number of affected rows. Zero means the insert did not add a row.
                If res > 0 Then
                    Dim dloutput As DialogResult = MessageBox.Show("Entry infomation saved, Create next entry ？", _
                                                                   APP_NAME, _
                                                                   MessageBoxButtons.YesNo, _
                                                                   MessageBoxIcon.Question)
                    If dloutput = Windows.Forms.DialogResult.Yes Then
                        ' Choosing Yes clears the editor and resets bSaved and the save button, so
                        ' a new entry can be saved.
                        Editor.clearwb()
                        Editor.wbMain.Document.Body.InnerHtml = T_DEFAULT
                        Editor.textbox.Text = "Entry"
                        cmbDictList.Focus()
                        bSaved = False
                        tbbtnSave.Enabled = True
                    End If
                Else
                    MsgBox("Error to save entry infomation!", MsgBoxStyle.Exclamation, APP_NAME)
                End If

            Case OperateMode.Edit
                If iCurId > -1 And iCurDictId > -1 Then
                    ' The update also sets dictid, so picking another dictionary before saving
                    ' moves the entry there.
                    iNewDictId = CInt(cmbDictList.Text.Substring(0, cmbDictList.Text.IndexOf("-")))
                    SQLcommand.CommandText = String.Format( _
                        "update entry set entry = @entry, dictid={0}, detail='2.0uncompress', html=@html where id = {1};", _
                        iNewDictId, iCurId)
                    SQLcommand.Parameters.AddWithValue("@entry", txtEntry.Text)
                    SQLcommand.Parameters.Add(Html2Blob(Editor.wbMain.Document.Body.InnerHtml))
                    res = SQLcommand.ExecuteNonQuery()
                    SQLcommand.Dispose()

                    ' When no row matches iCurId, res stays 0 and no message is shown.
                    If res > 0 Then
                        MsgBox("Entry infomation Updated!", MsgBoxStyle.OkOnly, APP_NAME)
                    End If
                End If
                'update current entry
            Case OperateMode.Delete
        End Select
    End Sub

    '变量，指示当前entry 是否已经保存，避免重复保存
    Dim bSaved As Boolean = False
    ''' <summary>
    ''' bSaved and the disabled button stop a second click from saving again. They are cleared only
    ''' in the Create path after the user chooses Yes.
    ''' </summary>
    Private Sub tbbtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbbtnSave.Click
        If Not bSaved Then
            bSaved = True
            tbbtnSave.Enabled = False

            save()
        End If
    End Sub

    Private Sub Entry2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Moves Editor.textbox into the left panel, aligned and sized to cmbDictList. save reads
        ' the entry name from this same control.
        txtEntry = Editor.textbox
        txtEntry.Parent = Me.splitcon.Panel1
        txtEntry.Top = lblEntry.Top - 4
        txtEntry.Left = cmbDictList.Left
        txtEntry.Height = cmbDictList.Height
        txtEntry.Width = cmbDictList.Width
    End Sub

End Class

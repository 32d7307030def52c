' A form for writing a dictionary's description as rich text and storing it in the SQLite table
' dict as a title, the RTF and an HTML rendering. The constructor opens one connection, which
' every query here reuses. It then fills the box according to OperateMode: from the first stored
' template in Create mode, or from the existing dict row in Edit mode. The first line of the box
' is always copied into txtDictName, and save writes that name with the RTF through an insert or
' an update.
Imports System.Data.SQLite
Public Class Dict
    '--------------------------------private variants-----------------------------------------
    Dim ltemplate As New ArrayList()
    Dim iCurline As Integer
    ''' <summary>
    ''' -1 means no row, and in that case neither the Edit load nor the Edit save runs.
    ''' </summary>
    Dim iCurId As Integer = -1 'current Entry Id to update
    Dim bInitFont As Boolean = True
    Dim sdbfile As String = ""
    Dim oMode As OperateMode = OperateMode.Create
    Dim iCurDictId As Integer = -1
    Dim SQLConnect As SQLiteConnection
    Dim SQLcommand As SQLiteCommand
    Dim SQLreader As SQLiteDataReader
    Private Class templateItem
        Public text As String
        Public value As Integer
        Public Sub New(ByVal text As String, ByVal value As Integer)
            Me.text = text
            Me.value = value
        End Sub
    End Class
    ''' <summary>
    ''' Chooses what the constructor loads and which statement save runs; only Create and Edit have
    ''' any code behind them.
    ''' </summary>
    Public Enum OperateMode
        Create
        Edit
        Delete
    End Enum
    '--------------------------------Public variants-----------------------------------------
    Public Sub New(ByVal mainFrm As Form, ByVal dbfile As String, ByVal oMode As OperateMode)
        Me.New(mainFrm, dbfile, oMode, -1)
    End Sub
    Public Sub New(ByVal mainFrm As Form, ByVal dbfile As String, ByVal oMode As OperateMode, ByVal dictID As Integer)
        ' Call the InitializeComponent procedure, which initializes the  control.
        InitializeComponent()
        ' Reading Handle gives rtfInfo its window now: Mono's RichTextBox drops the colours and
        ' sizes of RTF set before it has one.
        Dim hInfo As IntPtr = rtfInfo.Handle
        Me.sdbfile = dbfile
        Me.oMode = oMode
        Me.iCurId = dictID
        ' This connection stays open for the form's whole life and is closed only by Dispose.
        SQLConnect = New SQLiteConnection()
        SQLConnect.ConnectionString = "Data Source=" + dbfile + "; "
        If SQLConnect.State = ConnectionState.Closed Then
            SQLConnect.Open()
        End If
        ' Templates only seed a new entry, so the template picker is hidden in the other modes.
        If Not (oMode = OperateMode.Create) Then
            tblblTemplate.Visible = False
            tbcmbTemplate.Visible = False
        End If
        SQLcommand = SQLConnect.CreateCommand()
        Select Case Me.oMode
            Case OperateMode.Create
                ' Each item is written as "id-name", for example "3-Basic", which
                ' tbcmbTemplate_SelectedIndexChanged later splits on the first '-'.
                SQLcommand.CommandText = "select id,name from template where type = 'D' order by id "
                SQLreader = SQLcommand.ExecuteReader()
                Do While SQLreader.Read()
                    tbcmbTemplate.Items.Add(SQLreader.GetInt32(0) & "-" & SQLreader.GetString(1))
                Loop
                SQLreader.Close()
                ' The reader is closed before the index is set, because setting SelectedIndex
                ' raises SelectedIndexChanged, which runs its own reader on the same connection.
                SQLcommand.Dispose()
                If tbcmbTemplate.Items.Count > 0 Then
                    ' oMode is already Create at this point, so the handler loads the first
                    ' template's RTF into the box.
                    tbcmbTemplate.SelectedIndex = 0
                End If
            Case OperateMode.Edit
                If iCurId > -1 Then
                    SQLcommand.CommandText = String.Format("select title, image from dict where id = {0} ", iCurId)
                    SQLreader = SQLcommand.ExecuteReader()
                    ' The id should match at most one row; if it matched several, the last one
                    ' read would win, and if it matches none the box stays empty.
                    Do While SQLreader.Read()
                        rtfInfo.Rtf = Blob2String(SQLreader("image"))
                    Loop
                    ' Mono raises no TextChanged when Rtf is set, so the name is taken here too.
                    rtfInfo_TextChanged(rtfInfo, EventArgs.Empty)
                    SQLreader.Close()
                    SQLcommand.Dispose()
                    rtfInfo.Focus()
                    ' Puts the caret at the very start instead of leaving text selected after the
                    ' load.
                    rtfInfo.Select(0, 0)
                End If
        End Select
    End Sub

    Public Overloads Sub Dispose()
        ' Closes the connection only if it is still open, so calling this twice does no harm.
        If Not SQLConnect.State = ConnectionState.Closed Then SQLConnect.Close()
    End Sub
    '--------------------------------private Methods-----------------------------------------
    Private Sub save()
        Dim iret As Integer = 0
        ' A fresh command is needed here because the constructor and the template handler dispose
        ' the one held in the field.
        SQLcommand = SQLConnect.CreateCommand()
        Select Case oMode
            Case OperateMode.Create
                ' The title comes from txtDictName, which mirrors the first line of the box, and
                ' the two blobs are built from the same RTF at the moment of saving.
                SQLcommand.CommandText = "insert into dict (title, image, html) values (@title,@str, @html);"
                SQLcommand.Parameters.AddWithValue("@title", txtDictName.Text)
                SQLcommand.Parameters.Add(String2Blob(rtfInfo.Rtf))
                SQLcommand.Parameters.Add(Html2Blob(MakeAboutHtml(Rtf2Html(rtfInfo))))
                iret = SQLcommand.ExecuteNonQuery()
                SQLcommand.Dispose()
                ' ExecuteNonQuery returns the number of affected rows, so 0 means nothing was
                ' written.
                If iret > 0 Then
                    MsgBox("Dictionary infomation saved!", MsgBoxStyle.OkOnly, APP_NAME)
                Else
                    MsgBox("Error to save dictionary infomation!", MsgBoxStyle.Exclamation, APP_NAME)
                End If
            Case OperateMode.Edit
                If iCurId > -1 Then
                    ' If the id no longer exists, no row is updated, iret stays 0 and the error
                    ' message is shown.
                    SQLcommand.CommandText = String.Format("update dict set title = @title, image=@str, html=@html where id = {0};", iCurId)
                    SQLcommand.Parameters.AddWithValue("@title", txtDictName.Text)
                    SQLcommand.Parameters.Add(String2Blob(rtfInfo.Rtf))
                    SQLcommand.Parameters.Add(Html2Blob(MakeAboutHtml(Rtf2Html(rtfInfo))))
                    iret = SQLcommand.ExecuteNonQuery()
                    SQLcommand.Dispose()
                    If iret > 0 Then
                        MsgBox("Dictionary infomation Updated!", MsgBoxStyle.OkOnly, APP_NAME)
                    Else
                        MsgBox("Error to update dictionary infomation!", MsgBoxStyle.Exclamation, APP_NAME)
                    End If
                End If
            Case OperateMode.Delete

        End Select
    End Sub
    '--------------------------------Properties-----------------------------------------
    Public Property MyTemplate() As System.Collections.ArrayList
        Get
            Return ltemplate
        End Get
        Set(ByVal value As System.Collections.ArrayList)
            ltemplate = value
        End Set
    End Property
    Public Property CurLine() As Integer
        Get
            Return Me.iCurline
        End Get
        Set(ByVal value As Integer)
            Me.iCurline = value
        End Set
    End Property
    ''' <summary>
    ''' Only stores the path; the connection opened by the constructor keeps the file it was given
    ''' there.
    ''' </summary>
    Public WriteOnly Property DbFile() As String
        Set(ByVal value As String)
            Me.sdbfile = value
        End Set
    End Property
    '--------------------------------Private Event Code-----------------------------------------
    Private Sub rtfInfo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles rtfInfo.KeyPress

    End Sub

    Private Sub tbbtnFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbbtnFont.Click
        Dim lIndex, lineIndex As Object
        ' Finds the line that holds the caret, so the whole line is recoloured rather than just
        ' the selection.
        lIndex = rtfInfo.GetFirstCharIndexOfCurrentLine()
        lineIndex = rtfInfo.GetLineFromCharIndex(lIndex)
        ' The dialog opens preset to the colour at the caret, and Cancel leaves the text
        ' unchanged.
        ColorDialog1.Color = rtfInfo.SelectionColor
        If ColorDialog1.ShowDialog() = DialogResult.Cancel Then Return
        SetFullLineColor(rtfInfo, lineIndex, ColorDialog1.Color)
    End Sub

    Private Sub tbbtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbbtnSave.Click
        save()
    End Sub

    Private Sub rtfInfo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles rtfInfo.KeyDown
        ' Inserts only the clipboard's plain text; setting Handled keeps the control's own paste
        ' from also running.
        If e.Control And e.KeyCode = Keys.V Then
            rtfInfo.SelectedText = Clipboard.GetText()
            e.Handled = True
        End If
    End Sub

    Private Sub rtfInfo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rtfInfo.TextChanged
        ' Example: text "English-Chinese" followed by more lines gives the name "English-Chinese";
        ' when the box is empty, the previous name is kept.
        If rtfInfo.Lines.Length > 0 Then
            txtDictName.Text = rtfInfo.Lines(0)
        End If
    End Sub

    Private Sub tbcmbTemplate_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbcmbTemplate.SelectedIndexChanged
        If Not oMode = OperateMode.Create Then Return
        Dim sText As String = sender.items(sender.selectedindex).ToString()
        Dim iID As Integer = 0
        ' For "12-My-Template", IndexOf finds the first '-', giving "12", which is converted to
        ' the Integer 12.
        iID = sText.Substring(0, sText.IndexOf("-"))

        SQLcommand = SQLConnect.CreateCommand()
        SQLcommand.CommandText = String.Format("select template from template where id = {0} ", iID)
        SQLreader = SQLcommand.ExecuteReader()
        Do While SQLreader.Read()
            rtfInfo.Rtf = Blob2String(SQLreader("template"))
        Loop
        ' Called directly because setting Rtf raises no TextChanged on Mono, so the name would
        ' otherwise stay stale.
        rtfInfo_TextChanged(rtfInfo, EventArgs.Empty)
        SQLreader.Close()
        SQLcommand.Dispose()
        rtfInfo.Focus()
        rtfInfo.Select(0, 0)
    End Sub

End Class

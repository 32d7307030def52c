' Shows one dictionary from a SQLite database and exports its entries to a text file. The
' constructor opens the connection, builds the info text box, then fills it and the summary box
' with the dictionary's HTML, title and entry count. The export button runs ExportDict on a
' background thread, which asks for a file name and writes each entry while UI updates go through
' Invoke. The connection and the SQLcommand and SQLreader fields are shared by the constructor's
' queries and the export thread.
Imports System.Runtime
Imports System.Threading
Imports System.Data.SQLite
Imports System.IO
Imports System.Text

Public Class DictExport
    Private sdbfile As String = ""          'dictionary database file e,g "test.db3"
    ''' <summary>
    ''' -1 means no dictionary; GetDictInfo, GetEntryInfo and ExportDict each do nothing with their
    ''' query when it stays -1.
    ''' </summary>
    Private iCurDictId As Integer = -1      'current selected dictionary id
    Private sCurDictTitle As String = ""    'current selected dictionary title
    ''' <summary>
    ''' Filled by GetEntryInfo; it gates ExportDict and becomes the progress bar's maximum.
    ''' </summary>
    Private iEntryCount  As Integer = 0     'current selected dictionary entry count
    Private SQLConnect As SQLiteConnection              'sqlite connection
    Private SQLcommand As SQLiteCommand                      'sqlite command
    Private SQLreader As SQLiteDataReader              'sqlite reader
    Private ParentFrm As Form
    Friend txtDictInfo As TextBox
    ''' <summary>
    ''' Running export thread, checked by the export button so only one export runs at a time.
    ''' </summary>
    Private tExportDict As Thread
    '**********************************************************************************************
    Property ExportThread() As Thread
        Get
            Return tExportDict
        End Get
        Set(ByVal Value As Thread)
            tExportDict = Value
        End Set
    End Property
    '**********************************************************************************************
    Public Sub New()
        InitializeComponent()

    End Sub
    '**********************************************************************************************
    Public Sub New(ByVal mainFrm As Form, ByVal dbfile As String, ByVal dictid As Integer)

        InitializeComponent()
        iCurDictId = dictid
        sdbfile = dbfile
        ParentFrm = mainFrm
        '-------------------------------------------------
        SQLConnect = New SQLiteConnection
        ' A fresh connection starts closed, so the check below always leads to Open here.
        SQLConnect.ConnectionString = "Data Source=" & dbfile & "; "
        If SQLConnect.State = ConnectionState.Closed Then
            SQLConnect.Open()
        End If
        '------------------------------------------------
        addTxtBox()
        txtDictInfo.Text = ""
        ' GetDictInfo sets this text and GetEntryInfo appends to it, so this order leaves the
        ' title line first and the count line second.
        txtSummary.Text = ""
        '-----------------------------------------------
        GetDictInfo()
        GetEntryInfo()
    End Sub
    '**********************************************************************************************
    Private Sub addTxtBox()
        '---------------add a  textbox---------
        '------------textbox------------------
        txtDictInfo = New TextBox
        With txtDictInfo
            .Location = New Point(5, 58)
            .Size = New Size(435, 184)
            .Parent = Me
            .Multiline = True
            .BackColor = Color.PaleGoldenrod
            .Font = New Font("Tahoma", 9)
            .ScrollBars = ScrollBars.Vertical
            .ReadOnly = True
        End With
        ' The box is built in code rather than the designer, so its Enter handler is attached here
        ' instead of through Handles.
        AddHandler txtDictInfo.Enter, AddressOf txtDictInfo_Enter
    End Sub
    '**********************************************************************************************
    Private Sub SetBackImage()
        Dim bitmap As Bitmap = New Bitmap("E:\_SRC\VB.NET\MdxMaker\资源文件\mdxbuilder2.bmp")
        ' The device context taken here must be handed back with ReleaseDC once drawing is done.
        Dim hDC As IntPtr = GetDC(Me.Handle)
        Dim g As Graphics = Graphics.FromHdc(hDC)
        g.DrawImage(bitmap, Me.txtDictInfo.Left, Me.txtDictInfo.Top, Me.txtDictInfo.Width, Me.txtDictInfo.Height)
        g.Dispose()
        ReleaseDC(Me.Handle, hDC)
    End Sub
    '**********************************************************************************************
    Private Sub GetDictInfo()
        If iCurDictId > -1 Then
            SQLcommand = Me.SQLConnect.CreateCommand()
            SQLcommand.CommandText = "select title, html from dict where id = @id "
            SQLcommand.Parameters.AddWithValue("@id", iCurDictId)
            SQLreader = SQLcommand.ExecuteReader()
            ' Should several rows share the id, the last row's title and HTML would remain.
            While SQLreader.Read()
                '-----------------
                txtDictInfo.Text = Blob2String(SQLreader("html")) & vbCrLf & "<BR><p align=center><font color=blue size=3>Generate by Mdx SF Editor</font></p>" & vbCrLf & "<p align=center><a href=http://www.dict-editor.example target=_blank>http://www.dict-editor.example</a></p>"
                sCurDictTitle = SQLreader.GetString(0)
                txtSummary.Text = "Dictionary Info : " & sCurDictTitle & vbCrLf
                '------------------
            End While
            SQLreader.Close()
            SQLcommand.Dispose()

        End If
    End Sub
    '**********************************************************************************************
    Private Sub GetEntryInfo()
        If iCurDictId > -1 Then
            SQLcommand = Me.SQLConnect.CreateCommand()
            SQLcommand.CommandText = "select count(*) from entry where dictid = @dictid "
            SQLcommand.Parameters.AddWithValue("@dictid", iCurDictId)
            SQLreader = SQLcommand.ExecuteReader()
            ' count(*) yields exactly one row, so this runs once and gives 0 for a dictionary with
            ' no entries.
            While SQLreader.Read()
                '-----------------
                iEntryCount = SQLreader.GetInt32(0)
                txtSummary.Text = txtSummary.Text & "Entries count : " & iEntryCount & vbCrLf
                '------------------
            End While
            SQLreader.Close()
            SQLcommand.Dispose()
        End If
    End Sub
    '**********************************************************************************************
    Private Sub ExportDict()
        Dim OutFrm As SaveFileDialog
        Dim oldSource As String = "src=" & """" & ModGlobal.gDataPath & "\"
        Dim newSource As String = "src=" & """" & "file://"
        ' Both conditions are needed: a valid id and at least one entry, otherwise the user only
        ' gets a warning.
        If iCurDictId > -1 And iEntryCount > 0 Then
            OutFrm = New SaveFileDialog
            With OutFrm
                .FileName = Trim(sCurDictTitle)
                .DefaultExt = "txt"
                .Filter = "Text files (*.txt)|*.txt"
                Dim dlgResult As DialogResult = OutFrm.ShowDialog()
                ' On Cancel nothing is written and no message is added.
                If dlgResult = Windows.Forms.DialogResult.OK Then
                    OutFrm.Dispose()
                    '-------------------------
                    SQLcommand = Me.SQLConnect.CreateCommand()
                    SQLcommand.CommandText = "select entry,html from entry where dictid = @dictid order by entry"
                    SQLcommand.Parameters.AddWithValue("@dictid", iCurDictId)
                    SQLreader = SQLcommand.ExecuteReader()
                    Dim MdxSW As System.IO.StreamWriter

                    ' With no rows no file is created, though the success line below is still
                    ' appended.
                    If SQLreader.HasRows Then
                        ' The progress bar belongs to the UI thread, like the summary box below.
                        Invoke(Sub()
                                   With Me.pbExportDict
                                       .Minimum = 0
                                       ' Each export starts again from 0.
                                       .Value = 0
                                       ' Each row read adds 1, so with 3 entries the bar ends
                                       ' exactly at its maximum of 3.
                                       .Maximum = iEntryCount
                                       .Step = 1
                                   End With
                               End Sub)
                        ' False overwrites any existing file; the text is written in the system's
                        ' default ANSI code page.
                        MdxSW = New System.IO.StreamWriter(OutFrm.FileName, False, System.Text.Encoding.Default)
                        ' Flushing after each write means the file holds every finished entry even
                        ' if the loop stops partway.
                        MdxSW.AutoFlush = True
                        While SQLreader.Read()
                            Invoke(Sub() pbExportDict.Value += 1)
                            ' Each record is the headword line, the P_STYLE line, the HTML with
                            ' rewritten paths, and a closing "</>" line, e.g. "apple", style,
                            ' html, "</>".
                            MdxSW.Write(SQLreader.GetString(0) & vbCrLf & P_STYLE & vbCrLf)
                            MdxSW.Write(Replace(Blob2String(SQLreader("html")), oldSource, newSource) & vbCrLf & "</>")
                            MdxSW.Write(vbCrLf)
                        End While
                        MdxSW.Close()

                    End If
                    SQLreader.Close()
                    SQLcommand.Dispose()
                    ' The summary box belongs to the UI thread, which may be painting it.
                    Invoke(Sub() txtSummary.Text = txtSummary.Text & vbCrLf & "Mdx source file successfully export !")

                End If
            End With

        Else
            MessageBox.Show("No entries of current dictionary !", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub
    '*****************************************************************************************************
    Private Sub txtDictInfo_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        txtDictInfo.Select(0, 0)
    End Sub
    '******************************************************************************
    Private Sub tbbtnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbbtnExport.Click
        ''''''''''thread version'''''''''

        ' One export at a time: the thread shares this control's command, reader and connection.
        If tExportDict IsNot Nothing AndAlso tExportDict.IsAlive Then Exit Sub

        ' The export runs off the UI thread so the form stays responsive during a long write.
        tExportDict = New Thread(AddressOf Me.ExportDict)

        tExportDict.Name = "ExportDict"
        ' A background thread does not keep the process alive once the form's application ends.
        tExportDict.IsBackground = True
        ' The save dialog shown inside ExportDict needs a single-threaded apartment, which a new
        ' thread does not have by default.
        tExportDict.SetApartmentState(ApartmentState.STA)
        tExportDict.Start()
    End Sub
    '******************************************************************************
    Private Sub tbbtnCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbbtnCopy.Click
        ' The clipboard takes no empty text.
        If txtDictInfo.Text <> "" Then Clipboard.SetText(txtDictInfo.Text)
    End Sub
    Private Sub DictExport_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

    End Sub

    Private Sub txtSummary_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSummary.Enter
        ' Entering the box puts the caret at the start instead of selecting all of the read-only
        ' text.
        txtSummary.Select(0, 0)
    End Sub
End Class

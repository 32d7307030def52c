' Builds the main window of a dictionary editor backed by the SQLite file data.db3 in the
' application folder. On load, InitApp checks that the file exists, runs two schema upgrade steps,
' fills the left panel with a four-band OutlookBar, and shows the About text. Clicking a band icon
' calls PanelEvent, which clears the right panel and docks the matching editor, list or import
' view there, passing it the database path. The toolbar's About and Help buttons also clear the
' right panel, then load rich text stored in the system table.
Imports System.Data.SQLite

Public Class frmMain
    ''' <summary>
    ''' Holds the database path set by InitApp; only the EntryList view reads it, while the other
    ''' views rebuild the same path from GetAppPath.
    ''' </summary>
    Dim sDbFile As String = ""
    Public curoutlookBar As New OutlookBar
    ''' <summary>
    ''' Runs once from the Load handler; the file check must come first because every later step
    ''' opens data.db3.
    ''' </summary>
    Friend Sub InitApp()
        sDbFile = GetAppPath() & "\data.db3"
        If My.Computer.FileSystem.FileExists(sDbFile) = False Then
            MsgBox("Cann't load Data file!")
            ' Application.Exit only asks the message loop to close, so the Exit Sub is what keeps
            ' the rest of InitApp from running against a missing file.
            System.Windows.Forms.Application.Exit()
            Exit Sub
        End If
        If Not System.IO.Directory.Exists(GetAppPath() & "\data") Then
            System.IO.Directory.CreateDirectory(GetAppPath() & "\data")
        End If
        ' version 0.2 20080920
        autoupdate2()
        ' 0.4 20080928
        autoupdate3()
        Me.Text = APP_NAME & Space(2) & APP_VERSION
        ' init the outlookbar
        With curoutlookBar
            .Location = New Point(ClientRectangle.X, ClientRectangle.Y)
            ' With Dock set to Left, the bar keeps pnlLeft's width and its height follows the
            ' panel, so the location and height given here are only starting values.
            .Size = New Drawing.Size(pnlLeft.Width, ClientSize.Height)
            .BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            .Dock = DockStyle.Left
            pnlLeft.Controls.Add(curoutlookBar)
            .Initialize()
            Dim panelDict As New IconPanel
            Dim panelEntry As New IconPanel
            Dim panelImport As New IconPanel
            Dim panelExport As New IconPanel
            Dim labelFont As New Font("Arial", 9, FontStyle.Bold)

            ' Band order sets the SelectedBand numbers that PanelEvent switches on: Dictionary 0,
            ' Entry 1, Import 2, Export 3.
            .AddBand("Dictionary", panelDict, labelFont, "Create or Edit Dictionary", stReady)
            .AddBand("Entry", panelEntry, labelFont, "Create or Edit Entry of Current DICT", stReady)
            .AddBand("Import", panelImport, labelFont, "Import special file and create entries", stReady)
            .AddBand("Export", panelExport, labelFont, "Export all entried of current dict to Mdx source file", stReady)

            panelDict.AddIcon("New Dict", labelFont, "Create a new dictionary", stReady, imgMain.Images(0), AddressOf PanelEvent)
            panelDict.AddIcon("Edit Dict", labelFont, "Edit selected dictionary", stReady, imgMain.Images(2), AddressOf PanelEvent)
            ' panel
            panelEntry.AddIcon("New Entry", labelFont, "Create a new entry of current dictionary", stReady, imgMain.Images(1), AddressOf PanelEvent)
            panelEntry.AddIcon("Edit Entry", labelFont, "Edit selected entry of current dictionary", stReady, imgMain.Images(2), AddressOf PanelEvent)
            'panel
            panelImport.AddIcon("Import XLS", labelFont, "Create entries by importing excel file", stReady, imgMain.Images(4), AddressOf PanelEvent)
            panelExport.AddIcon("Export", labelFont, "Export selected entried to Mdx source file", stReady, imgMain.Images(2), AddressOf PanelEvent)
            'panel
            .SelectBand(0)
        End With
        ' load about
        ShowAbout()
    End Sub
    ''' <summary>
    ''' Treats a missing 'version' row in the system table as an older database and shows the Update
    ''' control in a modal form built here; a database with the row is left unchanged.
    ''' </summary>
    Private Sub autoupdate2()
        Dim dbconn As New SQLiteConnection
        Dim cmd As SQLiteCommand
        dbconn.ConnectionString = "Data Source=" & GetAppPath() & "\data.db3; "
        dbconn.Open()
        cmd = dbconn.CreateCommand
        cmd.CommandText = "select id,data from system where name='version' "
        Dim rdr As SQLiteDataReader = cmd.ExecuteReader
        ' The empty Then branch means nothing is done when the version row already exists.
        If rdr.HasRows = True Then
        Else
            Dim myUpdateForm As New Form
            With myUpdateForm
                .StartPosition = FormStartPosition.CenterParent
                .BackColor = Color.LightGray
                .ControlBox = False
                .Size = New Drawing.Size(500, 420)
                .Text = "Update "
                .Font = New Font("Tahoma", 9)
                .MinimizeBox = False
                .MaximizeBox = False
            End With
            Dim myUpdate As New Update(GetAppPath() & "\data.db3")
            myUpdate.Parent = myUpdateForm
            ' The form is sized around the Update control, with 5 pixels added to the width and 30
            ' to the height for the border and title bar; Dock Fill then keeps the control matched
            ' to the form.
            myUpdateForm.Width = myUpdate.Width + 5
            myUpdateForm.Height = myUpdate.Height + 30
            myUpdate.Dock = DockStyle.Fill
            ' ShowDialog blocks until the form closes, so the upgrade finishes before autoupdate3
            ' runs.
            myUpdateForm.ShowDialog()
            myUpdateForm.Dispose()
        End If
        rdr.Close()
        cmd.Dispose()
        dbconn.Close()
    End Sub
    ''' <summary>
    ''' Creates the style table only when sqlite_master has no table of that name, so running it
    ''' again on an upgraded database does nothing.
    ''' </summary>
    Private Sub autoupdate3()
        Dim dbconn As New SQLiteConnection
        Dim cmd As SQLiteCommand
        dbconn.ConnectionString = "Data Source=" & GetAppPath() & "\data.db3; "
        dbconn.Open()
        cmd = dbconn.CreateCommand
        cmd.CommandText = "select name,tbl_name from sqlite_master where type='table' and name='style' "
        Dim rdr As SQLiteDataReader = cmd.ExecuteReader
        If rdr.HasRows = True Then
        Else
            ' insert
            cmd = dbconn.CreateCommand
            Dim myTrans As SQLiteTransaction
            ' The CREATE and the six seed inserts share one transaction, so they are committed
            ' together at myTrans.Commit.
            myTrans = dbconn.BeginTransaction
            cmd.CommandText = "Create  TABLE style([ID] integer PRIMARY KEY AUTOINCREMENT UNIQUE NOT NULL ,[name] varchar(20) NOT NULL ,[fontname] varchar(20) NOT NULL ,[fontsize] integer NOT NULL ,[color] varchar(20) NOT NULL ,[createdate] char(8) );"
            cmd.ExecuteNonQuery()
            ' Seed rows use fixed IDs 1 to 6, with the first row named 'Default'; fontsize is a
            ' small integer scale, from 2 to 5 in these rows, not a point size.
            cmd.CommandText = "insert into style (id,name,fontname,fontsize,color,createdate) values (1,'Default','Tahoma',3,'#000000','20080918'); "
            cmd.ExecuteNonQuery()
            cmd.CommandText = "insert into style (id,name,fontname,fontsize,color,createdate) values (2,'词条','微软雅黑',5,'#FF0000','20080918'); "
            cmd.ExecuteNonQuery()
            cmd.CommandText = "insert into style (id,name,fontname,fontsize,color,createdate) values (3,'音标','Lucida Sans Unicode',2,'#0000FF','20080918'); "
            cmd.ExecuteNonQuery()
            cmd.CommandText = "insert into style (id,name,fontname,fontsize,color,createdate) values (4,'释义','微软雅黑',3,'#000000','20080918'); "
            cmd.ExecuteNonQuery()
            cmd.CommandText = "insert into style (id,name,fontname,fontsize,color,createdate) values (5,'用法','微软雅黑',3,'#804040','20080918'); "
            cmd.ExecuteNonQuery()
            cmd.CommandText = "insert into style (id,name,fontname,fontsize,color,createdate) values (6,'用法示例','微软雅黑',3,'#008000','20080918'); "
            cmd.ExecuteNonQuery()
            myTrans.Commit()
        End If
        rdr.Close()
        cmd.Dispose()
        dbconn.Close()
    End Sub
    ''' <summary>
    ''' Reads the system row with id 0 and shows it read-only in a RichTextBox docked over pnlRight;
    ''' callers must clear pnlRight first.
    ''' </summary>
    Private Sub ShowAbout()
        Dim dbconn As New SQLiteConnection
        Dim myRtf As New RichTextBox
        Dim cmd As SQLiteCommand
        myRtf.Parent = pnlRight
        myRtf.Dock = DockStyle.Fill
        myRtf.ReadOnly = True
        myRtf.BackColor = Color.White
        dbconn.ConnectionString = "Data Source=" & GetAppPath() & "\data.db3; "
        dbconn.Open()
        cmd = dbconn.CreateCommand
        cmd.CommandText = "select data from system where id=0 "
        Dim rdr As SQLiteDataReader = cmd.ExecuteReader
        ' Each returned row overwrites Rtf, so the last row wins; with no row the box stays empty.
        Do While rdr.Read
            myRtf.Rtf = Blob2String(rdr.Item("data"))
        Loop
        rdr.Close()
        cmd.Dispose()
        dbconn.Close()
    End Sub
    ''' <summary>
    ''' Same as ShowAbout but loads the system row with id 1.
    ''' </summary>
    Private Sub ShowHelp()
        Dim dbconn As New SQLiteConnection
        Dim myRtf As New RichTextBox
        Dim cmd As SQLiteCommand
        myRtf.Parent = pnlRight
        myRtf.Dock = DockStyle.Fill
        myRtf.ReadOnly = True
        myRtf.BackColor = Color.White
        dbconn.ConnectionString = "Data Source=" & GetAppPath() & "\data.db3; "
        dbconn.Open()
        cmd = dbconn.CreateCommand
        cmd.CommandText = "select data from system where id=1 "
        Dim rdr As SQLiteDataReader = cmd.ExecuteReader
        Do While rdr.Read
            myRtf.Rtf = Blob2String(rdr.Item("data"))
        Loop
        rdr.Close()
        cmd.Dispose()
        dbconn.Close()
    End Sub
    ''' <summary>
    ''' Shared click handler for every band icon: the clicked control's Tag carries its PanelIcon,
    ''' and the pair (SelectedBand, icon Index) picks the view.
    ''' </summary>
    Private Sub PanelEvent(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim linkLabel As Control = CType(sender, Control)
        Dim thisIcon As PanelIcon = CType(linkLabel.Tag, PanelIcon)
        Dim I As Integer = 0
        For I = 0 To pnlRight.Controls.Count - 1
            pnlRight.Controls(I).Dispose()
        Next
        ' Display the label of the clicked panel
        SetAppCaption(Me, String.Format("{0}:{1}-{2}", curoutlookBar.SelectedBand, thisIcon.Index, thisIcon.label.Text))
        Select Case curoutlookBar.SelectedBand
            Case 0
                Select Case thisIcon.Index
                    Case 0
                        ' Dict opens in Create mode; BaseList in Dict mode lists dictionaries with
                        ' the ID, Title and Description columns.
                        Dim myDlg As New Dict(Me, GetAppPath() & "\data.db3", Dict.OperateMode.Create)
                        myDlg.Parent = pnlRight
                        myDlg.Dock = DockStyle.Fill
                        myDlg.rtfInfo.SelectionAlignment = HorizontalAlignment.Center
                    Case 1
                        Dim myList As New BaseList(Me, GetAppPath() & "\data.db3", BaseList.ListMode.Dict, New String() {"ID", "Title", "Description"})
                        myList.Parent = pnlRight
                        myList.Dock = DockStyle.Fill
                End Select
            Case 1
                Select Case thisIcon.Index
                    Case 0
                        Dim myDlg As New Entry2(Me, GetAppPath() & "\data.db3", Entry2.OperateMode.Create)
                        ' The new-entry form stays only when its curdictid is above zero;
                        ' otherwise it is disposed and the right panel is left empty.
                        If Not myDlg Is Nothing And myDlg.curdictid > 0 Then
                            myDlg.Parent = pnlRight
                            myDlg.Dock = DockStyle.Fill
                        Else
                            myDlg.Dispose()
                            Exit Select
                        End If
                    Case 1
                        Dim myList As New EntryList(Me, sDbFile)
                        myList.Parent = pnlRight
                        myList.Dock = DockStyle.Fill
                    ' Index 2 of the Entry band opens the same Excel import view as index 0 of the
                    ' Import band.
                    Case 2
                        Dim myxls As New xlsimport(GetAppPath() & "\data.db3")
                        myxls.Parent = pnlRight
                        myxls.Dock = DockStyle.Fill
                End Select
            Case 2
                Select Case thisIcon.Index
                    Case 0
                        Dim myxls As New xlsimport(GetAppPath() & "\data.db3")
                        myxls.Parent = pnlRight
                        myxls.Dock = DockStyle.Fill
                End Select
            Case 3
                Select Case thisIcon.Index
                    Case 0
                        ' Export reuses the dictionary list, adding the DictExport next mode to
                        ' the arguments that the Edit Dict list gets.
                        Dim myList As New BaseList(Me, GetAppPath() & "\data.db3", BaseList.ListMode.Dict, BaseList.NextMode.DictExport, New String() {"ID", "Title", "Description"})
                        myList.Parent = pnlRight
                        myList.Dock = DockStyle.Fill
                End Select
            ' Band 4 matches nothing and leaves the right panel cleared.
            Case 4
        End Select
    End Sub
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        InitApp()
    End Sub
    Private Sub tbbtnExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbbtnExit.Click
        System.Windows.Forms.Application.Exit()
    End Sub

    ''' <summary>
    ''' Clears the right panel, then shows the About text again with the caption 'About'.
    ''' </summary>
    Private Sub tbbtnAbout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbbtnAbout.Click
        Dim I As Integer = 0
        For I = 0 To pnlRight.Controls.Count - 1
            pnlRight.Controls(I).Dispose()
        Next
        SetAppCaption(Me, "About")
        ShowAbout()
    End Sub

    Private Sub frmMain_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        If Me.Height < 610 Then Exit Sub
    End Sub

    ''' <summary>
    ''' Clears the right panel, then shows the help text from system row id 1 with the caption 'How
    ''' to ...'.
    ''' </summary>
    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Dim I As Integer = 0
        For I = 0 To pnlRight.Controls.Count - 1
            pnlRight.Controls(I).Dispose()
        Next
        SetAppCaption(Me, "How to ...")
        ShowHelp()
    End Sub
End Class

''' <summary>
''' Test helper: builds a fresh data.db3 beside the program, and answers the message boxes and
''' dialogs that a job opens, from a timer on the test's own thread.
''' </summary>
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
Public Module Ui
    Public Messages As New List(Of String)
    Public Answers As New Queue(Of DialogResult)
    ''' <summary>Handles a modal form that is not a message box.</summary>
    Public OnDialog As Action(Of Form)
    Private WithEvents Closer As New Timer With {.Interval = 100}

    Public ReadOnly Property DbFile As String
        Get
            Return GetAppPath() & "\data.db3"
        End Get
    End Property

    Public Sub FreshData(Optional ByVal extraSql As String = "")
        SQLiteConnection.ClearAllPools()
        IO.File.Delete(DbFile)
        Using conn As New SQLiteConnection("Data Source=" & DbFile)
            conn.Open()
            Using cmd = conn.CreateCommand
                cmd.CommandText = IO.File.ReadAllText(GetAppPath() & "\data.sql") & extraSql
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Messages.Clear()
        Answers.Clear()
        OnDialog = Nothing
        Closer.Start()
    End Sub

    Public Function Scalar(ByVal sql As String) As Object
        Using conn As New SQLiteConnection("Data Source=" & DbFile)
            conn.Open()
            Using cmd = conn.CreateCommand
                cmd.CommandText = sql
                Return cmd.ExecuteScalar
            End Using
        End Using
    End Function

    ''' <summary>Raises a control's Click, as a mouse click does.</summary>
    Public Sub Click(ByVal c As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
        Application.DoEvents()
    End Sub

    ''' <summary>Starts the main window and opens a page as a click on its icon caption does.</summary>
    Public Function OpenPage(ByVal main As frmMain, ByVal band As Integer, ByVal icon As Integer) As Control
        main.Show()
        main.curoutlookBar.SelectBand(band)
        Click(CType(main.curoutlookBar.Controls(band).Controls(1), IconPanel).Labels(icon))
        Return main.pnlRight.Controls.Cast(Of Control).FirstOrDefault
    End Function

    Public Sub DoubleClick(ByVal c As Control)
        GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
        Application.DoEvents()
    End Sub

    ''' <summary>Answers the next file dialog with a file, as a user typing its name does.</summary>
    Public Sub AnswerFileDialog(ByVal fileName As String)
        OnDialog = Sub(f)
                       Dim ok As Button = Find(Of Button)(f, Function(b) b.Text = "Open" OrElse b.Text = "Save")
                       If ok Is Nothing Then Return
                       OnDialog = Nothing
                       f.BeginInvoke(Sub()
                                         ' The file dialog's name box is its one editable combo.
                                         Find(Of ComboBox)(f, Function(c) c.DropDownStyle = ComboBoxStyle.DropDown AndAlso c.GetType Is GetType(ComboBox)).Text = fileName
                                         ok.PerformClick()
                                     End Sub)
                   End Sub
    End Sub

    Public Function Find(Of T As Control)(ByVal root As Control, Optional ByVal fits As Func(Of T, Boolean) = Nothing) As T
        For Each c As Control In root.Controls
            If TypeOf c Is T AndAlso (fits Is Nothing OrElse fits(c)) Then Return c
            Dim found As T = Find(c, fits)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    Private Sub Closer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Closer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            If f.GetType.Name = "MessageBoxForm" Then
                Messages.Add(f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f))
                f.DialogResult = If(Answers.Count > 0, Answers.Dequeue, DialogResult.OK)
            ElseIf f.Modal AndAlso OnDialog IsNot Nothing Then
                OnDialog(f)
            End If
        Next
    End Sub
End Module

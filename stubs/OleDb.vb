Imports System.Text.RegularExpressions
Imports ExcelDataReader

' Stand-in for the Jet OLE DB provider off Windows, where it cannot be had: it reads an Excel
' workbook as "Excel 8.0;HDR=Yes;IMEX=1" does, handing the reading of the file on to
' ExcelDataReader. Only what the import page calls is here.
Namespace Global.System.Data.OleDb

    Friend Class OleDbSchemaGuid
        Public Shared ReadOnly Tables As Guid = New Guid("c8b52229-5cf3-11ce-ade5-00aa0044773d")
    End Class

    Friend Class OleDbConnection : Implements IDisposable
        Private ReadOnly fileName As String
        Private connState As ConnectionState = ConnectionState.Closed
        ''' <summary>Each sheet's rows, every cell as read, by sheet name.</summary>
        Friend Sheets As New Dictionary(Of String, List(Of Object()))

        Public Sub New(ByVal connectionString As String)
            fileName = Regex.Match(connectionString, "Data Source=([^;]*)").Groups(1).Value
        End Sub

        Public ReadOnly Property State As ConnectionState
            Get
                Return connState
            End Get
        End Property

        Public Sub Open()
            Using stream = IO.File.OpenRead(fileName), reader = ExcelReaderFactory.CreateReader(stream)
                Do
                    Dim rows As New List(Of Object())
                    While reader.Read()
                        Dim cells(reader.FieldCount - 1) As Object
                        reader.GetValues(cells)
                        rows.Add(cells)
                    End While
                    Sheets(reader.Name) = rows
                Loop While reader.NextResult()
            End Using
            connState = ConnectionState.Open
        End Sub

        ''' <summary>Jet names each sheet as a table: its name and a "$", in quotes where the name holds a space.</summary>
        Public Function GetOleDbSchemaTable(ByVal schema As Guid, ByVal restrictions As Object()) As DataTable
            Dim table As New DataTable
            table.Columns.Add("TABLE_NAME")
            For Each name As String In Sheets.Keys
                table.Rows.Add(If(name.Contains(" "), "'" & name & "$'", name & "$"))
            Next
            Return table
        End Function

        Public Sub Close()
            connState = ConnectionState.Closed
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class

    Friend Class OleDbCommand
        Public CommandText As String
        Public Connection As OleDbConnection

        Public Sub New(ByVal commandText As String, ByVal connection As OleDbConnection)
            Me.CommandText = commandText
            Me.Connection = connection
        End Sub
    End Class

    Friend Class OleDbDataAdapter
        Public Property SelectCommand As OleDbCommand

        ''' <summary>
        ''' Fills the table with "SELECT * FROM [Sheet$]": the first row names the columns (F1, F2,
        ''' ... where it is empty), every cell comes as text, and an empty cell as DBNull.
        ''' </summary>
        Public Function Fill(ByVal table As DataTable) As Integer
            Dim sheet As String = Regex.Match(SelectCommand.CommandText, "\[(.*)\$\]").Groups(1).Value
            Dim rows As List(Of Object()) = SelectCommand.Connection.Sheets(sheet)
            If rows.Count = 0 Then Return 0
            For i As Integer = 0 To rows(0).Length - 1
                Dim header As String = If(rows(0)(i) Is Nothing, "", rows(0)(i).ToString)
                table.Columns.Add(If(header = "", "F" & (i + 1), header))
            Next
            For Each cells In rows.Skip(1)
                table.Rows.Add(cells.Select(Function(c) If(c Is Nothing OrElse c.ToString = "", DBNull.Value, CObj(c.ToString))).ToArray)
            Next
            Return rows.Count - 1
        End Function
    End Class
End Namespace

' Stand-in for the Access database engine (ACE OLE DB provider), which does not exist on this machine.
' It keeps the program's System.Data.OleDb calls unchanged: a database file is opened as SQLite through
' Mono.Data.Sqlite, and the Access SQL the program sends is translated rule by rule (see Translate).
' An Excel data source ("Extended properties=Excel ...") is read with ExcelDataReader instead.
Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Friend DataSource As String = ""
        Friend IsExcel As Boolean
        Friend Sqlite As Mono.Data.Sqlite.SqliteConnection

        Shared Sub New()
            Mono.Data.Sqlite.SqliteFunction.RegisterFunction(GetType(StrConvFunction))
        End Sub

        Public Sub New()
        End Sub

        Public Sub New(connectionString As String)
            Dim m = Text.RegularExpressions.Regex.Match(connectionString, "Data Source=([^;]*)", Text.RegularExpressions.RegexOptions.IgnoreCase)
            DataSource = m.Groups(1).Value.Trim()
            IsExcel = connectionString.IndexOf("Excel", StringComparison.OrdinalIgnoreCase) >= 0
        End Sub

        Public Sub Open()
            If IsExcel Then Return
            ' SQLite opens the file natively, where Mono maps no backslash.
            Sqlite = New Mono.Data.Sqlite.SqliteConnection("Data Source=" & DataSource.Replace("\", "/"))
            Sqlite.Open()
        End Sub

        Public Sub Close()
            If Sqlite IsNot Nothing Then Sqlite.Close()
        End Sub

        Public Function CreateCommand() As OleDbCommand
            Return New OleDbCommand With {.Connection = Me}
        End Function

        ''' <summary>Access SQL to SQLite, only the forms the program uses.</summary>
        Friend Shared Function Translate(sql As String) As String
            Dim R = Function(input As String, pattern As String, replacement As String) _
                Text.RegularExpressions.Regex.Replace(input, pattern, replacement,
                    Text.RegularExpressions.RegexOptions.IgnoreCase Or Text.RegularExpressions.RegexOptions.Singleline)
            sql = R(sql.Trim().TrimEnd(";"c).Trim(), "^DELETE\s+FROM\s*\(\s*(\w+)\s*\)", "DELETE FROM $1")
            sql = R(sql, "\[(\w+)\]!\[(\w+)\]", "$1.$2")
            ' & joins strings in Access; outside quoted literals it becomes ||.
            Dim parts = sql.Split("'"c)
            For i = 0 To parts.Length - 1 Step 2
                parts(i) = parts(i).Replace("&", "||")
            Next
            sql = String.Join("'", parts)
            sql = R(sql, "^SELECT\s+TOP\s+(\d+)\s+(.*)$", "SELECT $2 LIMIT $1")
            sql = R(sql, "^UPDATE\s+(\w+)\s+INNER\s+JOIN\s+(\w+)\s+ON\s+(.*?)\s+SET\s+(.*)$", "UPDATE $1 SET $4 FROM $2 WHERE $3")
            If sql.StartsWith("UPDATE ", StringComparison.OrdinalIgnoreCase) Then
                ' SQLite takes no table name before a column that SET assigns.
                Dim setAt = sql.IndexOf(" SET ", StringComparison.OrdinalIgnoreCase)
                Dim tail = R(sql.Substring(setAt), "(SET\s+|,\s*)\w+\.(\w+)\s*=", "$1$2 =")
                sql = sql.Substring(0, setAt) & tail
            End If
            Return sql
        End Function

        ''' <summary>Access's StrConv(text, mode) as a SQLite function, through VB's own StrConv.</summary>
        <Mono.Data.Sqlite.SqliteFunction(Name:="StrConv", Arguments:=2, FuncType:=Mono.Data.Sqlite.FunctionType.Scalar)>
        Private Class StrConvFunction
            Inherits Mono.Data.Sqlite.SqliteFunction
            Public Overrides Function Invoke(args() As Object) As Object
                If IsDBNull(args(0)) Then Return args(0)
                Return StrConv(CStr(args(0)), CType(CInt(args(1)), VbStrConv))
            End Function
        End Class
    End Class

    Public Class OleDbCommand
        Implements IDisposable
        Public Property CommandText As String = ""
        Public Property Connection As OleDbConnection
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Function ExecuteNonQuery() As Integer
            Using cmd = ToSqlite()
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Friend Function ToSqlite() As Mono.Data.Sqlite.SqliteCommand
            Dim cmd As New Mono.Data.Sqlite.SqliteCommand(OleDbConnection.Translate(CommandText), Connection.Sqlite)
            ' OLE DB binds ? markers by position; the names given are ignored.
            For Each v In Parameters.Values
                cmd.Parameters.Add(New Mono.Data.Sqlite.SqliteParameter With {.Value = v})
            Next
            Return cmd
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class OleDbParameterCollection
        Friend ReadOnly Values As New List(Of Object)

        Public Sub AddWithValue(parameterName As String, value As Object)
            Values.Add(value)
        End Sub

        Public Sub Clear()
            Values.Clear()
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Implements IDisposable
        Public Property SelectCommand As OleDbCommand

        Public Sub New()
        End Sub

        Public Sub New(selectCommandText As String, selectConnection As OleDbConnection)
            SelectCommand = New OleDbCommand With {.CommandText = selectCommandText, .Connection = selectConnection}
        End Sub

        Public Function Fill(dataSet As DataSet) As Integer
            Return Fill(dataSet, "Table")
        End Function

        Public Function Fill(dataSet As DataSet, srcTable As String) As Integer
            If SelectCommand.Connection.IsExcel Then
                Dim table = ReadSheet(SelectCommand.Connection.DataSource, SelectCommand.CommandText)
                table.TableName = srcTable
                dataSet.Tables.Add(table)
                Return table.Rows.Count
            End If
            Using cmd = SelectCommand.ToSqlite(), da As New Mono.Data.Sqlite.SqliteDataAdapter(cmd)
                Return da.Fill(dataSet, srcTable)
            End Using
        End Function

        ''' <summary>"Select * From [Sheet$]": row 1 names the columns (F1, F2 ... where empty or repeated),
        ''' every cell comes back as text and an empty cell as DBNull (HDR=YES;IMEX=1).</summary>
        Private Shared Function ReadSheet(path As String, sql As String) As DataTable
            Dim sheet = Text.RegularExpressions.Regex.Match(sql, "\[(.*)\$\]").Groups(1).Value
            Dim table As New DataTable
            Using fs = IO.File.OpenRead(path), rd = ExcelDataReader.ExcelReaderFactory.CreateReader(fs)
                Do While rd.Name <> sheet
                    If Not rd.NextResult() Then Throw New ArgumentException("No sheet " & sheet)
                Loop
                If Not rd.Read() Then Return table
                For c = 0 To rd.FieldCount - 1
                    Dim h = Convert.ToString(rd.GetValue(c), Globalization.CultureInfo.InvariantCulture)
                    If h = "" OrElse table.Columns.Contains(h) Then h = "F" & (c + 1)
                    table.Columns.Add(h, GetType(String))
                Next
                While rd.Read()
                    Dim row = table.NewRow()
                    For c = 0 To Math.Min(rd.FieldCount, table.Columns.Count) - 1
                        Dim v = Convert.ToString(rd.GetValue(c), Globalization.CultureInfo.InvariantCulture)
                        row(c) = If(v = "", CObj(DBNull.Value), v)
                    Next
                    table.Rows.Add(row)
                End While
            End Using
            Return table
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A temporary working folder laid out as start.sh lays it out (C:/YosoZaiko/DB with a new database
''' made from the schema, 薬価基準, 出力, the link c: -> C:), made the current directory. xunit makes a
''' new test class instance for every test, so every test gets its own folder.
''' </summary>
Public MustInherit Class WorkFolder
    Implements IDisposable
    Protected ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "yz-" & Guid.NewGuid().ToString("N"))
    Protected ReadOnly Output As String = Path.Combine(Root, "C:/YosoZaiko/出力")
    Protected ReadOnly NhiFolder As String = Path.Combine(Root, "C:/YosoZaiko/薬価基準")
    Private ReadOnly Db As Mono.Data.Sqlite.SqliteConnection
    Private ReadOnly Before As String = Environment.CurrentDirectory

    Protected Sub New()
        Directory.CreateDirectory(Path.Combine(Root, "C:/YosoZaiko/DB"))
        Directory.CreateDirectory(Output)
        Directory.CreateDirectory(NhiFolder)
        Process.Start("ln", "-s C: """ & Path.Combine(Root, "c:") & """").WaitForExit()
        Db = New Mono.Data.Sqlite.SqliteConnection("Data Source=" & Path.Combine(Root, "C:/YosoZaiko/DB/YosoZaiko.accdb"))
        Db.Open()
        Sql(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "YosoZaiko.sql")))
        Environment.CurrentDirectory = Root
    End Sub

    ''' <summary>Runs a statement with positional ? values.</summary>
    Protected Sub Sql(statement As String, ParamArray values() As Object)
        Using cmd As New Mono.Data.Sqlite.SqliteCommand(statement, Db)
            For Each v In values
                cmd.Parameters.Add(New Mono.Data.Sqlite.SqliteParameter With {.Value = If(v, DBNull.Value)})
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Protected Function Rows(query As String) As DataRowCollection
        Dim table As New DataTable
        Using da As New Mono.Data.Sqlite.SqliteDataAdapter(query, Db)
            da.Fill(table)
        End Using
        Return table.Rows
    End Function

    ''' <summary>A CrossCalc row; rx holds RxNo_01 onwards, Nothing for Null.</summary>
    Protected Sub Cross(name As String, store As String, inv As Double, ParamArray rx() As Object)
        Dim values As New List(Of Object) From {name, "錠", store, inv, 1.0}
        For i = 0 To 11
            values.Add(If(i < rx.Length, rx(i), Nothing))
        Next
        values.Add("2024/01/31")
        Sql("INSERT INTO CrossCalc (PrdName, PrdUnit, PhName, InvNo, PurchaseNo, RxNo_01, RxNo_02, RxNo_03, RxNo_04, RxNo_05, RxNo_06, " &
            "RxNo_07, RxNo_08, RxNo_09, RxNo_10, RxNo_11, RxNo_12, CreatedDate) VALUES (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)", values.ToArray())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.CurrentDirectory = Before
        Db.Close()
        If GetSetting("Magte", "Oin", "Iste") <> "" Then DeleteSetting("Magte")
        Directory.Delete(Root, True)
    End Sub
End Class

''' <summary>
''' Answers the message boxes a step shows: a 50 ms WinForms timer, ticking inside the box's own loop,
''' records each box's text and clicks the wanted button (the next answer given, else OK).
''' </summary>
Public Class MsgBoxes
    Implements IDisposable
    Public ReadOnly Texts As New List(Of String)
    Private ReadOnly Answers As Queue(Of String)
    Private ReadOnly Tick As New Timer With {.Interval = 50}
    Private Done As Form

    Public Sub New(ParamArray answers() As String)
        Me.Answers = New Queue(Of String)(answers)
        AddHandler Tick.Tick, AddressOf Answer
        Tick.Start()
    End Sub

    Private Sub Answer(sender As Object, e As EventArgs)
        For Each box In Application.OpenForms.Cast(Of Form)().ToArray()
            If box IsNot Done AndAlso box.GetType().FullName = "System.Windows.Forms.MessageBox+MessageBoxForm" Then
                Done = box
                Texts.Add(CStr(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box)))
                Dim wanted = If(Answers.Count > 0, Answers.Dequeue(), "OK")
                box.Controls.OfType(Of Button)().First(Function(b) b.Text = wanted).PerformClick()
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Tick.Dispose()
    End Sub
End Class

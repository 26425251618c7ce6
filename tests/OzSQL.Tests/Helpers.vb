' Test helpers: the SQL Server stand-in from stubs/ on a free port with a database made for the
' test, the connection file beside the program, and Form1 shown as the program shows it.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports System.Text
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public NotInheritable Class StandIn
    Implements IDisposable

    Public Const User As String = "sa"
    Public Const Password As String = "Test-pass1"
    Public ReadOnly Server As String
    Private ReadOnly _DataFolder As String
    Private ReadOnly _Process As Process

    Public Sub New()
        _DataFolder = Path.Combine(Path.GetTempPath(), "ozsql-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(_DataFolder)
        ' An empty file is an empty SQLite database.
        File.WriteAllBytes(Path.Combine(_DataFolder, "shop.db"), New Byte() {})
        File.WriteAllBytes(Path.Combine(_DataFolder, "archive.db"), New Byte() {})
        ' tests/OzSQL.Tests/bin/<Configuration>/net48
        Dim output As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Dim dll As String = Path.Combine(output.Parent.Parent.Parent.Parent.Parent.FullName, "stubs", "SqlServerStandIn", "bin", output.Parent.Name, "net10.0", "SqlServerStandIn.dll")
        _Process = Process.Start(New ProcessStartInfo("dotnet", String.Format("""{0}"" --data ""{1}"" --user {2} --password {3} --port 0", dll, _DataFolder, User, Password)) With {
            .UseShellExecute = False, .RedirectStandardOutput = True})
        ' "listening on 127.0.0.1,<port>, data <folder>"
        Server = _Process.StandardOutput.ReadLine().Split(" "c)(2).TrimEnd(","c)
        Run("shop", "CREATE TABLE Items (Id INTEGER PRIMARY KEY, Name nvarchar(50), Qty int);" &
            "INSERT INTO Items (Name, Qty) VALUES ('abc123', 5), ('Tea', 2);" &
            "CREATE TABLE Notes (Body text); CREATE VIEW ItemNames AS SELECT Name FROM Items")
        Run("archive", "CREATE TABLE Old (Id INTEGER PRIMARY KEY)")
    End Sub

    Public Sub Run(database As String, sql As String)
        Using cn As New SqlConnection(ConnectionString(database)), cmd As New SqlCommand(sql, cn)
            cn.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>The first value of a query, read on a new connection from the database's file.</summary>
    Public Function Scalar(sql As String) As Object
        Using cn As New SqlConnection(ConnectionString("shop")), cmd As New SqlCommand(sql, cn)
            cn.Open()
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Private Function ConnectionString(database As String) As String
        Return "Data Source=" & Server & ";User ID=" & User & ";Password=" & Password & ";Database=" & database & ";Pooling=false"
    End Function

    ''' <summary>Form1 started with a connection file for this stand-in, database shop.</summary>
    Public Function OpenForm() As Form1
        Return Ui.Open(Server, "SQL", User, Password, "shop")
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        _Process.Kill()
        _Process.WaitForExit()
        Directory.Delete(_DataFolder, True)
    End Sub

End Class

''' <summary>Base of the test classes: no connection or history file outlives a test.</summary>
Public MustInherit Class FormTest
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        DeleteProgramFiles()
    End Sub

End Class

Public Module Ui

    Public Function StartupFile(name As String) As String
        Return Path.Combine(Application.StartupPath, name)
    End Function

    ''' <summary>Removes the connection and history files from beside the program (the test host's folder).</summary>
    Public Sub DeleteProgramFiles()
        For Each file As String In Directory.GetFiles(Application.StartupPath, "OzSQL*.txt")
            IO.File.Delete(file)
        Next
    End Sub

    ''' <summary>Shows Form1 as the program does, after writing OzSQLCon.txt (code page 932) from the lines given.</summary>
    Public Function Open(ParamArray connectionLines As String()) As Form1
        DeleteProgramFiles()
        ' Server discovery broadcasts on this machine only.
        Environment.SetEnvironmentVariable("OZSQL_BROADCAST", "127.255.255.255")
        If connectionLines.Length > 0 Then IO.File.WriteAllLines(StartupFile("OzSQLCon.txt"), connectionLines, Encoding.GetEncoding(932))
        Dim form As New Form1
        form.Show()
        WaitFor(Function() Not form._BW.IsBusy)
        Return form
    End Function

    Public Function WaitFor(condition As Func(Of Boolean)) As Boolean
        Dim deadline As Date = Now.AddSeconds(20)
        Do
            Application.DoEvents()
            If condition() Then Return True
            Threading.Thread.Sleep(10)
        Loop While Now < deadline
        Return False
    End Function

    ''' <summary>Chooses a table in the list, as a click on it does.</summary>
    Public Sub ChooseTable(form As Form1, table As String)
        form._LB_Tbl.SelectedItem = table
        Application.DoEvents()
    End Sub

    ''' <summary>Form1 on the stand-in with Items read; nullName first adds a row (Id 0) whose Name is null.</summary>
    Public Function ReadItems(server As StandIn, Optional nullName As Boolean = False) As Form1
        If nullName Then server.Run("shop", "INSERT INTO Items (Id, Name, Qty) VALUES (0, NULL, 1)")
        Dim form As Form1 = server.OpenForm()
        ChooseTable(form, "Items")
        form._B_Read.PerformClick()
        Return form
    End Function

    ''' <summary>The grid of the selected table tab.</summary>
    Public Function Grid(form As Form1) As DataGridView
        Return CType(form._TC.SelectedTab.Controls(0), DataGridView)
    End Function

    ''' <summary>The column's values without the new-row line; Nothing for a null value.</summary>
    Public Function Column(form As Form1, name As String) As String()
        Return Grid(form).Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) If(IsDBNull(r.Cells(name).Value), Nothing, CStr(r.Cells(name).Value))).ToArray()
    End Function

    ''' <summary>Raises a control event through its protected On... method, as Windows does.</summary>
    Public Sub Raise(target As Object, method As String, e As EventArgs)
        target.GetType().GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, New Type() {e.GetType()}, Nothing).Invoke(target, New Object() {e})
        Application.DoEvents()
    End Sub

    Public Function PrivateField(form As Form1, name As String) As Object
        Return GetType(Form1).GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(form)
    End Function

End Module

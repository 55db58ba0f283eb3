Imports System.Data.SqlClient
Imports System.Diagnostics
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

''' <summary>
''' Starts the SQL Server stand-in with the program's schema and seed scripts (001_Inventory/db) on a free port
''' of 127.0.0.1, once for all tests, and makes a folder that plays the exe folder: the shipped server.INI
''' pointing at the stand-in, and the working directory (the program finds server.INI and C:\Temp1 there).
''' </summary>
Public NotInheritable Class InventoryHost
    Implements IDisposable

    ReadOnly _sql As Process
    ReadOnly _data As String
    Public ReadOnly Port As Integer
    Public ReadOnly AppDir As String

    ''' <summary>This file's folder at build time: the checkout, wherever the build's output went.</summary>
    Shared Function SourceFolder(<Runtime.CompilerServices.CallerFilePath> Optional file As String = "") As String
        Return Path.GetDirectoryName(file)
    End Function

    Public Sub New()
        Dim root As String = SourceFolder()
        While Not File.Exists(Path.Combine(root, "ERP.sln"))
            root = Path.GetDirectoryName(root)
        End While
        Dim db As String = Path.Combine(root, "001_Inventory", "db")
        _data = Path.Combine(Path.GetTempPath(), "inventory-tests-" & Guid.NewGuid().ToString("N"))
        AppDir = Path.Combine(_data, "app")
        Directory.CreateDirectory(AppDir)
        Port = FreePort()
        Dim args As String = "run --no-build --project """ & Path.Combine(root, "stubs", "SqlServer") & """ -- --port " & Port & " --data """ & Path.Combine(_data, "db") & """"
        For Each f In {"tempdb.sql", "master.sql", "sms001.sql", "company.sql", "seed.sql"}
            args &= " --init """ & Path.Combine(db, f) & """"
        Next
        Dim psi As New ProcessStartInfo("dotnet", args) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        _sql = Process.Start(psi)
        Dim ready As New ManualResetEvent(False)
        Dim log As New Text.StringBuilder()
        AddHandler _sql.OutputDataReceived, Sub(s, e)
                                                If e.Data IsNot Nothing Then
                                                    SyncLock log : log.AppendLine(e.Data) : End SyncLock
                                                    If e.Data.Contains("listening") Then ready.Set()
                                                End If
                                            End Sub
        AddHandler _sql.ErrorDataReceived, Sub(s, e)
                                               If e.Data IsNot Nothing Then SyncLock log : log.AppendLine(e.Data) : End SyncLock
                                           End Sub
        _sql.BeginOutputReadLine()
        _sql.BeginErrorReadLine()
        While Not ready.WaitOne(500)
            If _sql.HasExited Then Throw New InvalidOperationException("SQL Server stand-in stopped: " & log.ToString())
        End While
        ' The shipped server.INI (copied beside Inventory.exe by App.vbproj), its server names pointed at this stand-in.
        Dim ini As String = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "server.INI"))
        ini = Text.RegularExpressions.Regex.Replace(ini, "(?m)^(server_nm|Fac_Server_Nm)=.*$", "$1=127.0.0.1," & Port)
        File.WriteAllText(Path.Combine(AppDir, "server.INI"), ini)
        Environment.CurrentDirectory = AppDir
    End Sub

    Public ReadOnly Property ConnString(Optional database As String = "Inventory") As String
        Get
            Return "Server=127.0.0.1," & Port & ";Database=" & database & ";User ID=sa;Password=sa;Pooling=false"
        End Get
    End Property

    ''' <summary>One value from the stand-in, for checking what the program stored.</summary>
    Public Function Scalar(sql As String, ParamArray args() As Object) As Object
        Using cn As New SqlConnection(ConnString), cmd As New SqlCommand(sql, cn)
            For i As Integer = 0 To args.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, args(i))
            Next
            cn.Open()
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Public Sub Exec(sql As String, ParamArray args() As Object)
        Using cn As New SqlConnection(ConnString), cmd As New SqlCommand(sql, cn)
            For i As Integer = 0 To args.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, args(i))
            Next
            cn.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Shared Function FreePort() As Integer
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim p As Integer = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        Return p
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        KillTree(_sql.Id)
        _sql.WaitForExit(5000)
        Try
            Directory.Delete(_data, True)
        Catch ex As IOException
        Catch ex As UnauthorizedAccessException
        End Try
    End Sub

    ''' <summary>dotnet run starts the server as a child process: stop the children first.</summary>
    Shared Sub KillTree(pid As Integer)
        Dim tasks As String = "/proc/" & pid & "/task"
        If Directory.Exists(tasks) Then
            For Each t In Directory.GetDirectories(tasks)
                Dim children As String = Path.Combine(t, "children")
                If File.Exists(children) Then
                    For Each c In File.ReadAllText(children).Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                        KillTree(Integer.Parse(c))
                    Next
                End If
            Next
        End If
        Try
            Process.GetProcessById(pid).Kill()
        Catch ex As ArgumentException
        Catch ex As InvalidOperationException
        End Try
    End Sub
End Class

<CollectionDefinition("Inventory")>
Public Class InventoryCollection
    Implements ICollectionFixture(Of InventoryHost)
End Class

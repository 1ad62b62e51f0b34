Imports System.Data.SqlServerCe

' CF Sync in command-line mode (CFSync.exe <address> <port>), run as a program under Mono against
' the stand-in office server (stubs/SyncServer) over the socket transport. Needs an X display
' (the program builds its splash form at start), e.g. xvfb-run -a dotnet test.
Public Class CommandLineSyncTests

    Private Const PROGRAM_FOLDER As String = "/Program Files/EvriVan/CF Sync"
    Private ReadOnly dir As String = AppDomain.CurrentDomain.BaseDirectory
    Private ReadOnly table As String = "T" & Process.GetCurrentProcess().Id & "_" & Environment.TickCount Mod 100000

    Public Sub New()
        ' What the device's installation and first program start leave behind: the program folder
        ' and the shared database.
        Directory.CreateDirectory(PROGRAM_FOLDER)
        Try
            LibraryMaster.Database.dbEngine.CreateDatabase()
        Catch ex As Exception
        End Try
    End Sub

    <Fact>
    Public Sub FullSyncOverSocket()
        Dim serverOut As New StringBuilder()
        Dim port As Integer = FreePort()
        ' SYNCINIT names a program that is not running (a program that runs stops the sync).
        Dim server As Process = StartServer(port, serverOut,
            "SYNCINIT " & table & "~,~",
            "CREATETABLE " & table & "~,~BOOLEAN:Active~;~INTEGER:Qty~;~DOUBLE:Price~;~DATE:LastSold~;~STRING:AAItemCode(10)~;~STRING:Descr(30)~,~0",
            "WRITERECORDS " & table & "~,~1~.~5~.~2.5~.~20240102~.~K1~.~Widget~;~0~.~7~.~3~.~20231231~.~K2~.~Gadget~,~~,~0~,~0~,~0",
            "READRECORDS " & table & "~,~K1~;~K2~,~",
            "DIRECTSQL UPDATE " & table & " SET Modified=1 WHERE AAItemCode='K2'",
            "GETMODIFIEDRECORDS " & table & "~,~0~,~",
            "DELETERECORDS " & table & "~,~K1~;~K2",
            "READRECORDS " & table & "~,~K2~,~",
            "DELETETABLE " & table,
            "ENDSYNC 0~,~")
        Try
            Assert.Equal(0, RunCFSync(port).Item1)
        Finally
            server.Kill()
        End Try

        Dim log As String = serverOut.ToString()
        Assert.Contains("<- SYNCINIT answered: " & table & "~,~0", log)
        Assert.Contains("<- READRECORDS answered: " & table & "~,~K1~;~K2~,~True~.~5~.~2.5~.~20240102~.~K1~.~Widget~;~False~.~7~.~3~.~20231231~.~K2~.~Gadget", log)
        Assert.Contains("<- GETMODIFIEDRECORDS answered: " & table & "~,~1~,~False~.~7~.~3~.~20231231~.~K2~.~Gadget", log)
        ' The deleted key is no longer found; no other command reported an error.
        Assert.Matches("<- READRECORDS error: 1006\^[^\n]*\^K2", log)
        Assert.Equal(1, log.Split({"error:"}, StringSplitOptions.None).Length - 1)
        Assert.Contains("-> ENDSYNC 0~,~", log)

        Using conn As New SqlCeConnection("Data Source=" & LibraryMaster.Database.DATABASE_FILE)
            conn.Open()
            Using cmd As New SqlCeCommand("SELECT COUNT(*) FROM information_schema.tables WHERE TABLE_NAME = @TableName", conn)
                cmd.Parameters.AddWithValue("@TableName", table)
                Assert.Equal(0, CInt(cmd.ExecuteScalar()))
            End Using
        End Using
    End Sub

    ' Counts come back in their slots; the upload keeps the right table's key after another table was
    ' written, starts again after CLEARMODIFIEDBITS, and sends dates as YYYYMMDD even with a time.
    ' A table whose columns are not in wire order (B) is written and updated field by field, and a
    ' table dropped and created again in the same sync is written in its new layout.
    <Fact>
    Public Sub UploadAndCountsAcrossTablesAndPasses()
        Dim serverOut As New StringBuilder()
        Dim port As Integer = FreePort()
        Dim server As Process = StartServer(port, serverOut,
            "SYNCINIT " & table & "~,~",
            "CREATETABLE " & table & "~,~BOOLEAN:Active~;~INTEGER:Qty~;~DOUBLE:Price~;~DATE:LastSold~;~STRING:AAItemCode(10)~;~STRING:Descr(30)~,~0",
            "CREATETABLE " & table & "B~,~DATE:Since~;~STRING:AAOther(10)~;~INTEGER:Num~,~0",
            "WRITERECORDS " & table & "~,~1~.~5~.~2.5~.~20240102~.~K1~.~Widget~;~0~.~7~.~3~.~20231231~.~K2~.~Gadget~,~~,~0~,~0~,~0",
            "DIRECTSQL UPDATE " & table & " SET Modified=1",
            "GETMODIFIEDRECORDS " & table & "~,~0~,~",
            "WRITERECORDS " & table & "B~,~3~.~20240105~.~B1~,~~,~0~,~0~,~0",
            "WRITERECORDS " & table & "B~,~4~.~20240106~.~B1~,~~,~0~,~0~,~0",
            "READRECORDS " & table & "B~,~B1~,~",
            "GETMODIFIEDRECORDS " & table & "~,~0~,~",
            "CLEARMODIFIEDBITS " & table & "~,~0~,~0",
            "DIRECTSQL UPDATE " & table & " SET Modified=1, LastSold='2024-01-02 15:04:05' WHERE AAItemCode='K1'",
            "GETMODIFIEDRECORDS " & table & "~,~0~,~",
            "DELETETABLE " & table,
            "CREATETABLE " & table & "~,~STRING:AAKey(10)~;~STRING:City(20)~;~STRING:Name(20)~,~0",
            "WRITERECORDS " & table & "~,~C003~.~Boston~.~Gamma~,~~,~0~,~0~,~0",
            "READRECORDS " & table & "~,~C003~,~",
            "DELETETABLE " & table,
            "DELETETABLE " & table & "B",
            "ENDSYNC 0~,~")
        Try
            RunCFSync(port)
        Finally
            server.Kill()
        End Try

        Dim log As String = serverOut.ToString()
        Dim both As String = "True~.~5~.~2.5~.~20240102~.~K1~.~Widget~;~False~.~7~.~3~.~20231231~.~K2~.~Gadget"
        Assert.Contains("<- WRITERECORDS answered: " & table & "~,~~,~~,~0~,~2~,~0", log)
        Assert.Equal(2, log.Split({"<- GETMODIFIEDRECORDS answered: " & table & "~,~2~,~" & both & vbLf}, StringSplitOptions.None).Length - 1)
        Assert.Equal(2, log.Split({"<- WRITERECORDS answered: " & table & "B~,~~,~~,~0~,~1~,~0"}, StringSplitOptions.None).Length - 1)
        Assert.Contains("<- READRECORDS answered: " & table & "B~,~B1~,~4~.~20240106~.~B1", log)
        Assert.Contains("<- CLEARMODIFIEDBITS answered: " & table & "~,~0~,~2", log)
        Assert.Contains("<- GETMODIFIEDRECORDS answered: " & table & "~,~1~,~True~.~5~.~2.5~.~20240102~.~K1~.~Widget" & vbLf, log)
        Assert.Contains("<- READRECORDS answered: " & table & "~,~C003~,~C003~.~Boston~.~Gamma", log)
        Assert.DoesNotContain("error:", log)
    End Sub

    ' An error that concerns no key carries "0" as its key, also after a command that set one, and a
    ' lowercase endsync ends the sync as the uppercase one does.
    <Fact>
    Public Sub ErrorKeyAndLowercaseEndsync()
        Dim serverOut As New StringBuilder()
        Dim port As Integer = FreePort()
        Dim server As Process = StartServer(port, serverOut,
            "SYNCINIT " & table & "~,~",
            "CREATETABLE " & table & "~,~STRING:AAItemCode(10)~,~0",
            "WRITERECORDS " & table & "~,~K1~,~~,~0~,~0~,~0",
            "DELETETABLE " & table,
            "DELETETABLE " & table,
            "endsync 0~,~",
            "DIRECTSQL after endsync")
        Try
            RunCFSync(port)
        Finally
            server.Kill()
        End Try

        Dim log As String = serverOut.ToString()
        Assert.Matches("<- DELETETABLE error: 1000\^[^\n]*\^0\n", log)
        Assert.DoesNotContain("after endsync", log)
    End Sub

    ' A command the device cannot carry out, a program of the sync's that is running (the server
    ' then ends the sync), or a server that is not there, aborts the sync: the message goes to
    ' syncLog.txt beside the program and to its output, and no further command is carried out.
    <Theory>
    <InlineData("bad command", "Conversion from string ""many""")>
    <InlineData("program running", "Close SyncServer on the device")>
    <InlineData("server gone", "Connection refused")>
    Public Sub FailedSyncIsAbortedAndLogged(ByVal kind As String, ByVal message As String)
        Dim serverOut As New StringBuilder()
        Dim port As Integer = FreePort()
        Dim server As Process = Nothing
        If kind <> "server gone" Then
            server = StartServer(port, serverOut,
                "SYNCINIT " & If(kind = "program running", "SyncServer", table) & "~,~",
                "WRITERECORDS " & table & "~,~~,~~,~many~,~0~,~0",
                "DELETETABLE " & table,
                "ENDSYNC 0~,~")
        End If
        Dim logFile As String = Path.Combine(dir, "syncLog.txt")
        Dim logBefore As Long = If(File.Exists(logFile), New FileInfo(logFile).Length, 0)

        Dim run As Tuple(Of Integer, String)
        Try
            run = RunCFSync(port)
        Finally
            If server IsNot Nothing Then server.Kill()
        End Try

        Assert.Equal(0, run.Item1)
        Dim logText As String = File.ReadAllText(logFile)
        Assert.Contains(message, logText.Substring(CInt(logBefore)))
        Assert.Contains(message, run.Item2)
        If server IsNot Nothing Then
            Assert.DoesNotContain("<- WRITERECORDS", serverOut.ToString())
            Assert.DoesNotContain("-> DELETETABLE", serverOut.ToString())
        End If
    End Sub

    Private Function FreePort() As Integer
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        FreePort = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
    End Function

    Private Function StartServer(ByVal port As Integer, ByVal output As StringBuilder, ByVal ParamArray commands() As String) As Process
        Dim script As String = Path.Combine(dir, table & ".txt")
        File.WriteAllLines(script, commands)
        Dim ready As New Threading.ManualResetEvent(False)
        Dim server As Process = NewMono("SyncServer.exe", port & " """ & script & """")
        AddHandler server.OutputDataReceived,
            Sub(sender, e)
                If e.Data Is Nothing Then Exit Sub
                SyncLock output
                    output.Append(e.Data).Append(vbLf)
                End SyncLock
                ready.Set()
            End Sub
        server.Start()
        server.BeginOutputReadLine()
        Assert.True(ready.WaitOne(30000), "SyncServer did not start")
        Return server
    End Function

    ' Runs the program to its end and returns its exit code and output.
    Private Function RunCFSync(ByVal port As Integer) As Tuple(Of Integer, String)
        Dim run As Process = NewMono("CFSync.exe", "127.0.0.1 " & port)
        run.Start()
        Dim output As Threading.Tasks.Task(Of String) = run.StandardOutput.ReadToEndAsync()
        Dim errors As Threading.Tasks.Task(Of String) = run.StandardError.ReadToEndAsync()
        If Not run.WaitForExit(60000) Then
            run.Kill()
            Assert.Fail("CFSync did not end")
        End If
        Assert.True(run.ExitCode = 0, "CFSync ended with " & run.ExitCode & ": " & errors.Result)
        Return Tuple.Create(run.ExitCode, output.Result)
    End Function

    Private Function NewMono(ByVal exe As String, ByVal arguments As String) As Process
        Dim p As New Process()
        p.StartInfo.FileName = "mono"
        p.StartInfo.Arguments = """" & Path.Combine(dir, exe) & """ " & arguments
        p.StartInfo.UseShellExecute = False
        p.StartInfo.RedirectStandardOutput = True
        p.StartInfo.RedirectStandardError = True
        p.StartInfo.EnvironmentVariables("MONO_IOMAP") = "all"
        p.StartInfo.EnvironmentVariables("LANG") = "en_US.UTF-8"
        Return p
    End Function

End Class

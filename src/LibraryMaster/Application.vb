Option Explicit On

Imports System.IO

''' <summary>
''' Tells whether one of the device programs is running, so that the database is not changed
''' under it.
''' </summary>
Public Class Application

    ''' <summary>
    ''' Returns "0" when no other process of that program name (spaces ignored, any case) runs,
    ''' otherwise the number of such processes.
    ''' </summary>
    Public Shared Function IsApplicationRunning(ByVal strAppName As String) As String
        Dim intCount As Integer = 0
        Dim intOwnId As Integer = Process.GetCurrentProcess().Id
        Dim strName As String = Replace(strAppName, " ", "")

        For Each prcRunning As Process In Process.GetProcesses()
            If prcRunning.Id <> intOwnId AndAlso String.Compare(Replace(ProgramName(prcRunning), " ", ""), strName, True) = 0 Then
                intCount = intCount + 1
            End If
        Next
        Return CStr(intCount)
    End Function

    ''' <summary>
    ''' A program run by Mono shows as the runtime ("mono-sgen"); its name is then that of the
    ''' .exe on its command line.
    ''' </summary>
    Private Shared Function ProgramName(ByVal prcRunning As Process) As String
        Try
            If prcRunning.ProcessName.StartsWith("mono") Then
                For Each strArg As String In File.ReadAllText("/proc/" & prcRunning.Id & "/cmdline").Split(Chr(0))
                    If strArg.EndsWith(".exe", StringComparison.OrdinalIgnoreCase) Then
                        Return Path.GetFileNameWithoutExtension(strArg)
                    End If
                Next
            End If
            Return prcRunning.ProcessName
        Catch ex As Exception
            ' The process has ended meanwhile.
            Return ""
        End Try
    End Function

End Class

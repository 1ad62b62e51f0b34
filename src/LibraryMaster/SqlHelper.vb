Imports System.Data.SqlServerCe

''' <summary>
''' Runs one statement on the given connection, the one helper of this kind that the data layer
''' (BLLDB) calls.
''' </summary>
Public NotInheritable Class SqlHelper

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Returns the number of rows affected, or -1 for a statement that affects no rows, such as
    ''' CREATE TABLE or DROP TABLE. Errors are passed on to the caller.
    ''' </summary>
    Public Shared Function ExecuteNonQuery(ByVal connection As SqlCeConnection, ByVal commandType As CommandType, ByVal commandText As String) As Integer
        Dim cmd As New SqlCeCommand(commandText, connection)
        Try
            cmd.CommandType = commandType
            Return cmd.ExecuteNonQuery()
        Finally
            cmd.Dispose()
        End Try
    End Function

End Class

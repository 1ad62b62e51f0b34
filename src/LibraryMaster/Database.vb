Option Explicit On

Imports System.Data.SqlServerCe

''' <summary>
''' The one local database shared by CF Sync and Remote Salesperson: its place, its engine and
''' its connection.
''' </summary>
Public Module Database

    Public Const DATABASE_FILE As String = "\Program Files\EvriVan\EvriVan.sdf"
    Private Const CONNECTION_STRING As String = "Data Source=" & DATABASE_FILE

    Public dbConnection As SqlCeConnection = New SqlCeConnection(CONNECTION_STRING)
    Public dbEngine As SqlCeEngine = New SqlCeEngine(CONNECTION_STRING)

    ''' <summary>
    ''' Opens dbConnection. The engine throws when the database file does not exist;
    ''' dbEngine.CreateDatabase makes it.
    ''' </summary>
    Public Sub OpenDatabase()
        If dbConnection.State <> ConnectionState.Open Then
            dbConnection.Open()
        End If
    End Sub

    Public Sub CloseDatabase()
        dbConnection.Close()
    End Sub

    ''' <summary>
    ''' Returns the name of the table's primary key column, or "" when the table or its key does
    ''' not exist.
    ''' </summary>
    Public Function GetKeyColumnName(ByVal strTableName As String) As String
        Dim cmdKey As SqlCeCommand = Nothing
        Dim objResult As Object

        Try
            cmdKey = New SqlCeCommand("SELECT COLUMN_NAME FROM INFORMATION_SCHEMA.INDEXES WHERE TABLE_NAME = @TableName AND PRIMARY_KEY = 1 ORDER BY ORDINAL_POSITION", dbConnection)
            cmdKey.Parameters.AddWithValue("@TableName", strTableName)
            objResult = cmdKey.ExecuteScalar()
            If objResult Is Nothing OrElse IsDBNull(objResult) Then
                Return ""
            End If
            Return CStr(objResult)
        Finally
            If Not cmdKey Is Nothing Then
                cmdKey.Dispose()
            End If
        End Try
    End Function

End Module

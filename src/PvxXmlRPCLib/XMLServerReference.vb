' Shared entry point that builds one IClient on demand and forwards XML-RPC calls to it. Client
' type LOCAL selects SocketClient and anything else selects WebClient, and each new client gets
' its own XMLRPCGenerator. A settings file name must be known before MakeCall, either set through
' XMLSettingsFile or defaulted by GetNewClient when DisplaySettings or ResetClient builds a
' client.
Imports System
Imports System.IO
Imports System.Xml

Public Class XMLServerReference

    Private Shared _serverXMLFile As String

    Private Const _serverFile As String = "XMLRPC"

    Private Shared _xmlRpcGen As XMLRPCGenerator
    Private Shared _server As XMLServerReference
    Private Shared _client As IClient
    Private Shared _xmlGenerator As IXMLGenerator
    Public Shared _clientType As String

    Public Shared Property XMLSettingsFile() As String
        Get
            Return _serverXMLFile
        End Get
        Set(ByVal Value As String)
            _serverXMLFile = Value
            If _serverXMLFile = "" Then
                Throw New System.ArgumentNullException("_serverXMLFile", "Settings file may not be null")
            End If

            ' Rebuilds the client with the last client type, then hands it the file so address and
            ' port are reloaded from it.
            _client = GetNewClient(_clientType)
            _xmlRpcGen = New XMLRPCGenerator()

            _client.XMLSettingsFile = _serverXMLFile
        End Set
    End Property

    Public Shared Sub DisplaySettings()
        Try
            If _client Is Nothing Then
                _client = GetNewClient(_clientType)
            End If

        Catch Ex As ServerSettingsException

        End Try
        _client.DisplaySettings()
    End Sub

    Private Shared Function GetServer() As IClient
        If _server Is Nothing Then
            _server = New XMLServerReference
        End If
        ' Throws unless a file name is known; an existing client is reused, so changing
        ' _clientType alone has no effect until ResetClient or XMLSettingsFile runs.
        If _serverXMLFile <> "" Then
            If _client Is Nothing Then
                _client = GetNewClient(_clientType)
            End If
            Return _client
        Else
            Throw New System.ArgumentNullException("_serverXMLFile", "Server Settings file not specified")
        End If
    End Function

    Public Overloads Shared Sub MakeCall(ByVal MethodName As String, _
                                             ByVal Arguments() As Object)
        ' Arguments is passed by value, but the client writes results into the same array
        ' elements, so callers still see them.
        GetServer().MakeCall(MethodName, Arguments)
    End Sub

    Public Overloads Shared Sub ResetClient(ByVal Type As String)
        If _xmlRpcGen Is Nothing Then
            _xmlRpcGen = New XMLRPCGenerator()
        End If

        _client = GetNewClient(Type)
    End Sub

    Private Overloads Shared Function GetNewClient(ByVal Type As String) As IClient
        Dim NewClient As IClient

        ' Default name, which the clients prefix with the install directory.
        If _serverXMLFile = "" Then
            _serverXMLFile = "ServerSettings.xml"
        End If

        If UCase(Type) = "LOCAL" Then
            NewClient = New SocketClient
            NewClient.XMLSettingsFile = _serverXMLFile
        Else
            NewClient = New WebClient(_serverXMLFile)
            ' Any other value, including lower-case web or an empty string, is stored as WEB.
            Type = "WEB"
        End If
        _clientType = Type
        _xmlGenerator = New XMLRPCGenerator
        NewClient.Generator = _xmlGenerator

        Return NewClient
    End Function
End Class

Imports System
Imports System.IO
Imports System.Xml
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

''' <summary>
''' Sends XML-RPC over one TCP socket that stays open between calls. The OK handshake runs only when
''' the socket is not yet connected.
''' </summary>
Public Class SocketClient
    Implements IClient

    Private _serverAddress As String
    Private _serverFile As String = "XMLRPC"
    Private _serverPort As String
    Private _generator As IXMLGenerator

    'Tied to the XMLServerReference 
    Private _serverXMLFile As String

    Private _socket As Socket

    Private Const ROOT_DIRECTORY As String = "\Program Files\EvriVan\"

    Public ReadOnly Property Version() As String _
            Implements IClient.Version
        Get
            Return "0.1a"
        End Get

    End Property

    Public ReadOnly Property Build() As String _
            Implements IClient.Build
        Get
            Return "1"
        End Get
    End Property

    Public Sub DisplaySettings() Implements IClient.DisplaySettings
        MsgBox("Settings for sockets are set automatically.", MsgBoxStyle.Critical)
    End Sub

    Public Property Generator() As IXMLGenerator _
        Implements IClient.Generator
        Get
            Return _generator
        End Get

        Set(ByVal value As IXMLGenerator)
            _generator = value
        End Set
    End Property

    'Goes through the process of opening a connection (in blocking mode) by
    'sending and receiving data indicating readiness. A string of 'OK' was
    'chosen and sending the actual call, the servers are parsing it can tell 
    'how long the data is going to be because ASP.net does this but PHP does 
    'not.

    'The call is made in a loop that gets data until all the data is received
    '.net and php do send out a terminator but windows does not, so we look for
    'the end of the resopnse tag

    'It is important to get out of the socket loop when it is interrupted from
    'the other end either when program ends or when no data is being sent. When
    'nothing has been sent back, a problem is that the pvx car loop becomes 
    'blocked on the receive

    'Blocking every process in the program except the connect from happening 
    'when the car loop is stuck on the receiving is another problem

    'It has been noted that getting out of the loop can be quite difficult when
    'the server interrupts and doesn't send data back or that everything
    'has been received.  On occasion the server can send a value that is not
    'expected and the the loop can be stuck on "OK" and nothing else comes 
    'through.

    'Here, we check for the long holding length value being returned from 
    'windows or php, for .net we check for a specific xml terminater
    Public Sub MakeCall(ByVal functionName As String, _
                        ByRef arguments() As Object) _
                        Implements IClient.MakeCall

        '----TELLS THE XML GENERATOR WHAT FUNCTION IS GOING TO BE CALLED 
        'AND WHAT PARAMETERS ARE TO BE SENT---

        Dim returnedData As String

        ' Both values must be present before any XML is built or the socket is touched.
        If _serverAddress = "" Or _serverPort = "" Then
            Throw New UriFormatException()
        End If

        'Resets IXMLGenerator implementation so that new XML string can be generated
        _generator.ResetXML()

        'Sets the method name and parameters of IXMLGenerator
        _generator.MethodName = functionName
        _generator.SetParameters(arguments)

        Dim i As Integer

        'Retrieves the textdocy of our xml doc
        Dim data As String = _generator.GetXML()

        'Converts the string into a byte. Uses ASCIIEncoding class
        Dim encoder As ASCIIEncoding = New ASCIIEncoding()

        'Holds the encoder string which has been parsed byte by byte
        'into an array
        Dim encodedData() As Byte = encoder.GetBytes(data)

        ' 128 bytes hold the handshake reply. The reply must arrive whole in a single Receive.
        Dim receiveBytes(127) As Byte

        '-------------------------------------------------------
        '----------SOCKET STUFF-----------------
        'Begins with an exchange of data
        'This insures that the server is prepared to receive the message

        If Not _socket.Connected Then

            Dim listeningIPAddress As IPAddress = New IPAddress(0)
            ' Parse accepts only a literal IP address. A host name throws FormatException.
            listeningIPAddress = IPAddress.Parse(_serverAddress)
            ' CInt fails on non-numeric text. IPEndPoint throws ArgumentOutOfRangeException for
            ' ports outside 0 to 65535.
            Dim listeningEndPoint As New IPEndPoint(listeningIPAddress, _
                                                        CInt(_serverPort))

            'Open the connection in blocking mode
            '*connect, send, and receive must occur as one block
            '*since the socket is blocking and does not return until
            '*it has either received what it expects or has timed out
            _socket.Connect(listeningEndPoint)

            ' Connect, the OK exchange and the request must happen in this order, because each
            ' blocking call returns only after the server has answered or the call has failed.
            _socket.Send(System.Text.Encoding.Default.GetBytes("OK"))

            i = _socket.Receive(receiveBytes)
            Dim ReturnValue As String = _
                    System.Text.Encoding.ASCII.GetString(receiveBytes, 0, i)

            ' On a wrong reply the method returns without an exception, sending nothing and
            ' leaving arguments unchanged.
            If Not ReturnValue = "OK" Then
                MsgBox("Could not start communication with desktop PC.", MsgBoxStyle.Critical)
                Exit Sub
            End If
        End If

        'Now that the connection is assured, send the message
        _socket.Send(encodedData)

        '-------------------------------------------------------
        'Now, receive the response and loop until the message has
        'been fully received.
        '
        'The connection can also end unexpectedely. This can happen 
        'within a loop if no data keeps getting sent. So there needs to
        'be a check to make sure that the data being sent out is not 
        'more than the buffer size can handol
        'SEND AND RECEIVE DATA UNTIL THE END OF DATA RECEIVED

        Try

            'Creates a new receive buffer to be used by the receive calls
            Dim receiveBytes2(2048) As Byte

            'This loop takes of accounting for when the data is too long to be sent
            'through descreet calls to receive on the socket
            Do
                ' Each Receive blocks and returns up to 2049 bytes. A return of 0 means the server
                ' closed the connection, which ends the loop.
                i = _socket.Receive(receiveBytes2, receiveBytes2.Length, _
                                                    SocketFlags.None)
                ' Each chunk is decoded as ASCII. Once the closing methodResponse tag appears past
                ' index 1, i is forced to 0 to stop reading.
                returnedData = returnedData & _
                        System.Text.Encoding.ASCII.GetString(receiveBytes2, 0, i)

                'as lon as we've encountered an outerxml response tag, we know that
                'we've received everything and are done
                If returnedData.IndexOf("</methodResponse>") > 1 Then i = 0
            Loop While i > 0

            'The genertor grabs the parameters passed by the server and the server
            'will throw an xmlrpcexception with its method GetResults if values 
            'are not set. The returning value by reference of arguments will still hold
            'the values passed in. In this code, this normally happens when an invalid 
            'username/password is passed in.
            If Not returnedData Is Nothing Then
                ' Values come back through the ByRef arguments array. A fault surfaces as
                ' PvxException.
                _generator.GetResults(returnedData, arguments)
            End If

            '-------------------------------------------------------
            'Technically, the XMLRpcException is thrown by the generator when it cannot
            'set all the values of the paramters
        Catch PE As PvxException
            Throw PE
        Finally
            If Not receiveBytes Is Nothing Then
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same path and validation rules as WebClient. Only the address and port are taken from the
    ''' file.
    ''' </summary>
    Public Overloads Property XMLSettingsFile() As String _
        Implements IClient.XMLSettingsFile
        Get
            Return _serverXMLFile
        End Get
        Set(ByVal value As String)

            'Default is current directory unless a full path is specified
            'to the pvx, the servers file will be placed into the current
            'directory.
            If InStr(value, "\Program Files\EvriVan\") = 0 Then
                _serverXMLFile = ROOT_DIRECTORY & value
            Else
                _serverXMLFile = value
            End If

            'Determine whether to throw an exception or do nothing
            'when an empty string is passed in as file name
            If _serverXMLFile = "" Then
                Throw New System.ArgumentNullException("_serverXMLFile", "Settings file may not be null")
            End If

            'reads XMLServer
            Dim xmlServerSettings As XmlDocument = New XmlDocument
            Dim ServerAddress As XmlNodeList
            Dim ServerPort As XmlNodeList

            Try
                xmlServerSettings.Load(_serverXMLFile)

                'Sets the server address arguments
                ServerAddress = xmlServerSettings.GetElementsByTagName("address")
                ServerPort = xmlServerSettings.GetElementsByTagName("port")
                _serverAddress = ServerAddress.Item(0).InnerText
                _serverPort = ServerPort.Item(0).InnerText

                'The xmlserversettings isn't used by the client other than specifying
                'a ip address of the destop to connect to

            Catch FNFe As FileNotFoundException

            Catch XMLe As XmlException

            Finally
                If _serverAddress = "" Or _serverPort = "" Then
                    Throw New ServerSettingsException("Server settings are not specified")
                End If

            End Try
        End Set
    End Property

    Public Sub New()
        ' The socket is IPv4 TCP, so only IPv4 addresses can be connected.
        _socket = New Socket(AddressFamily.InterNetwork, _
                                SocketType.Stream, _
                                ProtocolType.Tcp)
    End Sub
End Class

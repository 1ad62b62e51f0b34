'--------------------------NOTES-----------------------------------
'This class makes a HttpWebRequest and would not work on the PVX
'unless you have a server.
'
'The server variable services as the servers ip address or url
'If you specify a URL and you're not using .net as your server
'you must set the serverFile variable as your service file
'HttpWebRequest lets you set the ip address or the URL. If using IP Address,
'you must also set the serverFile variable when using .net services
'------------------------------------------------------------------
Imports System
Imports System.IO
Imports System.Xml
Imports System.Net
Imports System.Text
Imports Microsoft.VisualBasic

Public Class WebClient
    Implements IClient

    Private _serverAddress As String
    Private _serverFile As String = "XMLRPC"
    Private _serverPort As String
    Private _generator As IXMLGenerator
    Private _serverXMLFile As String
    Private Const MAX_PORT As Integer = 65535
    ''' <summary>
    ''' The path starts with a backslash and has no drive letter, so it resolves against the current
    ''' drive.
    ''' </summary>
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

    Public Property Server() As String
        Get
            Return Trim(_serverAddress)
        End Get
        Set(ByVal value As String)
            _serverAddress = value
        End Set
    End Property

    Public Property Port() As String
        Get
            Return Trim(_serverPort)
        End Get
        Set(ByVal value As String)
            _serverPort = value
        End Set
    End Property

    Public Property XMLSettingsFile() As String _
            Implements IClient.XMLSettingsFile
        Get
            Return _serverXMLFile
        End Get
        Set(ByVal value As String)
            'Default is current directory unless a full path is specified
            'to the pvx, the servers file will be placed into the current
            'directory.
            If InStr(value, "\Program Files\EvriVan\") = 0 Then
                ' Any name that does not contain the install path is prefixed with it. For
                ' example, ServerSettings.xml becomes \Program Files\EvriVan\ServerSettings.xml.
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
                ' A missing file or malformed XML is ignored. If loading fails, the address and
                ' port from any earlier load are kept, and the Finally check decides the outcome.
                xmlServerSettings.Load(_serverXMLFile)

                'Sets the server address arguments
                ServerAddress = xmlServerSettings.GetElementsByTagName("address")
                ServerPort = xmlServerSettings.GetElementsByTagName("port")
                _serverAddress = ServerAddress.Item(0).InnerText
                _serverPort = ServerPort.Item(0).InnerText

            Catch FNFe As FileNotFoundException

            Catch XMLe As XmlException

            Finally
                ' VB treats Nothing as equal to "", so unset fields fail this check too. A throw
                ' here replaces any exception still propagating, such as
                ' DirectoryNotFoundException.
                If _serverAddress = "" Or _serverPort = "" Then
                    Throw New ServerSettingsException("Server settings are not specified")
                End If

            End Try
        End Set
    End Property


    Public Property Generator() As IXMLGenerator _
    Implements IClient.Generator
        Get
            Return _generator
        End Get

        Set(ByVal value As IXMLGenerator)
            Dim exceptionMessage As String
            If value Is Nothing Then
                exceptionMessage = exceptionMessage & "XML-RPC Generator may not be nothing (null)." & vbLf
            End If
            If Not exceptionMessage = "" Then
                Throw New Exception(exceptionMessage)
            End If
            _generator = value
        End Set
    End Property

    'Creates an HttpWebRequest to send our XML docdy
    'Recieves a HttpWebResponse and does nothing with it for now
    '*throws an XMLRPCException if not all parameters are set by the fault string
    '*passed in from the server. Not sure what errors exactly
    'to the listview just yet
    Public Sub MakeCall(ByVal functionName As String, _
                        ByRef arguments() As Object) _
                        Implements IClient.MakeCall

        ' Both values must be present before any XML is built. Otherwise UriFormatException is
        ' thrown.
        If _serverAddress = "" Or _serverPort = "" Then
            Throw New UriFormatException()
        End If

        'Resets IXMLGenerator implementation so that new XML string can be generated
        _generator.ResetXML()


        'Sets the method name and parameters of IXMLGenerator so it can be converted 
        'to a xml doc
        _generator.MethodName = functionName
        ' ResetXML must come first and MethodName before SetParameters, because AddParameter
        ' rejects parameters until a name is set.
        _generator.SetParameters(arguments)

        'The string to post
        '---XML doc converted into a string
        Dim data As String = _generator.GetXML()

        'Converts the string into a byte. Uses ASCIIEncoding class
        Dim encoder As ASCIIEncoding = New ASCIIEncoding()

        'Holds the encoder string which has been parsed byte by byte
        'into an array
        Dim encodedData() As Byte = encoder.GetBytes(data)

        'This is the default file specified in new projects in VS2001 and 2003
        'that serves as a web service request
        Dim url As String = "http://" & _serverAddress & ":" & _serverPort & "/" & _serverFile
        Dim request As HttpWebRequest = _
            CType(WebRequest.Create(url), HttpWebRequest)
        request.Method = "POST"
        ' ContentLength counts encoded bytes, not characters. ASCIIEncoding turns each non-ASCII
        ' character into one '?' byte, so the two counts match.
        request.ContentLength = encodedData.Length
        request.ContentType = "text/xml"

        'Gets write stream and dumps our document into the stream
        Dim newStream As Stream = request.GetRequestStream()
        newStream.Write(encodedData, 0, encodedData.Length)
        ' Closing the request stream finishes the body before GetResponse is called.
        newStream.Close()

        'Creates HttpWebResponce
        Dim response As WebResponse = Nothing

        Try
            'Recieves a response
            response = request.GetResponse()

            ' Define a stream to read the response stream
            Dim outStream As StreamReader = New StreamReader( _
              response.GetResponseStream, _
              System.Text.Encoding.GetEncoding("utf-8"))

            ' Read the stream a hunk at a time, appending to the results
            Dim buff(2048) As Char
            Dim count As Integer
            Dim results As String
            ' buff has 2049 slots, but reads take at most 2048 chars. Reading stops when Read
            ' returns 0 at the end of the stream.
            count = outStream.Read(buff, 0, 2048)
            While count > 0
                results = results & New String(buff, 0, count)
                count = outStream.Read(buff, 0, 2048)
            End While

            'The genertor grabs the parameters passed by the server and the server
            'will throw an xmlrpcexception with its method GetResults if values 
            'are not set. The returning value by reference of arguments will still hold
            'the values passed in. In this code, this normally happens when an invalid 
            'username/password is passed in.
            If Not results Is Nothing Then
                ' An empty body leaves results as Nothing, so GetResults is skipped and arguments
                ' keep the values passed in.
                _generator.GetResults(results, arguments)
            End If
        Catch PE As PvxException

            'Technically, the XMLRpcException is thrown by the generator when it cannot
            'set all the values of the paramters
            Throw PE
        Finally
            ' The response is closed on every path, including a PvxException raised by a fault.
            If Not response Is Nothing Then
                response.Close()
            End If
        End Try
    End Sub

    Public Sub DisplaySettings() Implements IClient.DisplaySettings
        Dim ServerSet As New ServerSettings
        ServerSet._wclient = Me
        ServerSet.Show()
    End Sub

    ''' <summary>
    ''' Rewrites the settings file with the server/address/port layout that XMLSettingsFile reads
    ''' back. A missing directory is created, and other delete errors are ignored.
    ''' </summary>
    Public Sub WriteXML()
        Try
            System.IO.File.Delete(_serverXMLFile)
        Catch DirNotFound As DirectoryNotFoundException
            System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(_serverXMLFile))
        Catch ex As Exception
        End Try

        Dim xmlWriteSet As XmlTextWriter
        Try
            ' A Nothing encoding makes XmlTextWriter write UTF-8.
            xmlWriteSet = New XmlTextWriter(_serverXMLFile, Nothing)

        Catch DirNotFound As DirectoryNotFoundException
            System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(_serverXMLFile))
            xmlWriteSet = New XmlTextWriter(_serverXMLFile, Nothing)
        End Try

        xmlWriteSet.Formatting = Formatting.Indented
        xmlWriteSet.Indentation = 3
        xmlWriteSet.WriteStartDocument()

        xmlWriteSet.WriteStartElement("server")

        xmlWriteSet.WriteStartElement("address")
        xmlWriteSet.WriteString(_serverAddress)
        xmlWriteSet.WriteEndElement()

        xmlWriteSet.WriteStartElement("port")
        xmlWriteSet.WriteString(_serverPort)
        xmlWriteSet.WriteEndElement()

        xmlWriteSet.WriteEndElement()

        xmlWriteSet.Flush()
        xmlWriteSet.Close()

    End Sub

    ''' <summary>
    ''' Creates the install directory if needed and loads settings. Missing or empty settings are
    ''' tolerated here, so MakeCall raises UriFormatException until an address and port are set.
    ''' </summary>
    Public Sub New(ByVal serverFile As String)
        If InStr(serverFile, "\Program Files\EvriVan\") = 0 Then
            _serverXMLFile = ROOT_DIRECTORY & serverFile
        Else
            _serverXMLFile = serverFile
        End If

        ' SetCurrentDirectory changes the current directory for the whole process, not just this
        ' client.
        Try
            'Doing this to create our directory if not there
            System.IO.Directory.SetCurrentDirectory(ROOT_DIRECTORY)

        Catch DirMissing As IO.DirectoryNotFoundException
            System.IO.Directory.CreateDirectory(ROOT_DIRECTORY)
        End Try

        Try
            'Loads our information if there is any and sets values in memory
            XMLSettingsFile = _serverXMLFile

        Catch DirNotFound As DirectoryNotFoundException
            System.IO.Directory.CreateDirectory(ROOT_DIRECTORY)
            ' After creating the directory, the caller gets a FileNotFoundException.
            Throw New FileNotFoundException
        Catch ServerSettingsEx As ServerSettingsException
        End Try
    End Sub
End Class

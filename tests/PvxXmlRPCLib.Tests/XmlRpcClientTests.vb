''' <summary>
''' Drives the XML-RPC client as CF Sync does: a settings file, ResetClient, then MakeCall against a
''' listener on 127.0.0.1 that speaks both transports and echoes the call's params as its response.
''' </summary>
<Collection("XMLServerReference")>
Public Class XmlRpcClientTests
    Implements IDisposable

    ''' <summary>
    ''' Port 0 lets the system pick a free port. WriteSettings reads the chosen port back from
    ''' LocalEndpoint, so every settings file written here points at this listener.
    ''' </summary>
    Private ReadOnly _listener As New TcpListener(IPAddress.Loopback, 0)
    ''' <summary>
    ''' Every test that calls WriteSettings overwrites this one path. The path is rooted on the
    ''' current drive rather than on a fixed drive letter.
    ''' </summary>
    Private ReadOnly _settingsFile As String = "\Program Files\EvriVan\PvxTests.xml"

    ''' <summary>
    ''' The listener is started before the accept thread runs, so AcceptTcpClient has a bound socket
    ''' to wait on. The thread is a background thread, so a blocked accept cannot keep the test
    ''' process alive.
    ''' </summary>
    Public Sub New()
        _listener.Start()
        Dim acceptor As New Thread(AddressOf AcceptLoop)
        acceptor.IsBackground = True
        acceptor.Start()
    End Sub

    ''' <summary>
    ''' Stopping the listener makes the blocked AcceptTcpClient throw, and AcceptLoop catches that
    ''' to end itself. Connections already being served carry on until their client closes.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        _listener.Stop()
    End Sub

    ''' <summary>
    ''' The address is inserted into the XML verbatim. An empty string therefore yields an empty
    ''' address element, which is the case SettingsFileWithNoAddressGivesServerSettingsException
    ''' relies on.
    ''' </summary>
    Private Sub WriteSettings(ByVal address As String)
        ' CreateDirectory does nothing when the folder already exists, so repeated calls are
        ' harmless.
        Directory.CreateDirectory("\Program Files\EvriVan")
        File.WriteAllText(_settingsFile, "<?xml version=""1.0""?><server><address>" & address & _
            "</address><port>" & CType(_listener.LocalEndpoint, IPEndPoint).Port & "</port></server>")
    End Sub

    ''' <summary>
    ''' Each accepted connection gets its own thread. A connection held open across calls by the
    ''' socket transport therefore cannot stop the next connection from being accepted.
    ''' </summary>
    Private Sub AcceptLoop()
        ' Both exceptions are what Stop causes in a pending accept, so catching them lets the loop
        ' end without an unhandled exception on a background thread.
        Try
            Do
                Dim client As TcpClient = _listener.AcceptTcpClient()
                Dim worker As New Thread(Sub() Serve(client))
                worker.IsBackground = True
                worker.Start()
            Loop
        Catch ex As SocketException
        Catch ex As ObjectDisposedException
        End Try
    End Sub

    ''' <summary>
    ''' Everything before the first methodCall tag is cut off, so HTTP headers never reach the
    ''' checks below. A call to the method named fail gets a fault response with code 4; any other
    ''' call gets its own params back.
    ''' </summary>
    Private Shared Function Answer(ByVal request As String) As String
        Dim body As String = request.Substring(request.IndexOf("<methodCall>"))
        If body.Contains("<methodName>fail</methodName>") Then
            Return "<?xml version=""1.0""?><methodResponse><fault><value><struct>" & _
                "<member><name>faultCode</name><value><int>4</int></value></member>" & _
                "<member><name>faultString</name><value><string>Too many parameters</string></value></member>" & _
                "</struct></value></fault></methodResponse>"
        End If
        ' Echo each param back with its text upper-cased, so the results differ from what was sent.
        Dim params As String = body.Substring(body.IndexOf("<params>"))
        ' Adding 9, the length of "</params>", keeps the closing tag. If the tag starts at index
        ' 100, the substring has length 109 and ends just after its '>'.
        params = params.Substring(0, params.IndexOf("</params>") + 9)
        ' Only the exact text abc is replaced, so strings become upper case both at the top level
        ' and inside nested arrays, while numbers, booleans and dates come back unchanged.
        Return "<?xml version=""1.0""?><methodResponse>" & params.Replace("abc", "ABC") & "</methodResponse>"
    End Function

    ''' <summary>
    ''' Text is accumulated across reads until it forms one complete message. Three shapes are
    ''' recognised: a bare OK, HTTP headers waiting for 100-continue, or a whole methodCall.
    ''' </summary>
    Private Shared Sub Serve(ByVal client As TcpClient)
        Using client
            Dim stream As NetworkStream = client.GetStream()
            ' Declaring the array with an upper bound of 65535 gives 65536 bytes per read.
            Dim buffer(65535) As Byte
            Dim received As String = ""
            Do
                Dim count As Integer = stream.Read(buffer, 0, buffer.Length)
                ' A read of zero bytes means the client closed its side. Exit Sub leaves the Using
                ' block, which disposes the client.
                If count = 0 Then Exit Sub
                received &= Encoding.ASCII.GetString(buffer, 0, count)
                ' The comparison is against the whole buffer, so OK is echoed only when it arrives
                ' with nothing else pending. The buffer is cleared afterwards so the next message
                ' starts fresh.
                If received = "OK" Then
                    stream.Write(Encoding.ASCII.GetBytes("OK"), 0, 2)
                    received = ""
                ElseIf received.StartsWith("POST ") AndAlso received.Contains("Expect: 100-continue") _
                        AndAlso Not received.Contains("<methodCall>") Then
                    ' The client has sent headers and is waiting before it sends the body. The
                    ' interim 100 Continue lets it send the body. The buffer is not cleared, so
                    ' the body is appended to the headers and the methodCall branch sees both.
                    Dim goOn() As Byte = Encoding.ASCII.GetBytes("HTTP/1.1 100 Continue" & vbCrLf & vbCrLf)
                    stream.Write(goOn, 0, goOn.Length)
                ElseIf received.Contains("</methodCall>") Then
                    ' The reply is encoded as UTF-8 first so that Content-Length below counts
                    ' bytes rather than characters.
                    Dim reply() As Byte = Encoding.UTF8.GetBytes(Answer(received))
                    ' Only a POST to /XMLRPC is answered as HTTP, and that connection is then
                    ' closed, matching Connection: close. Any other complete call gets the bare
                    ' XML, and the buffer is cleared so the same connection can carry the next
                    ' call.
                    If received.StartsWith("POST /XMLRPC ") Then
                        Dim header() As Byte = Encoding.ASCII.GetBytes("HTTP/1.1 200 OK" & vbCrLf & _
                            "Content-Type: text/xml" & vbCrLf & "Content-Length: " & reply.Length & vbCrLf & _
                            "Connection: close" & vbCrLf & vbCrLf)
                        stream.Write(header, 0, header.Length)
                        stream.Write(reply, 0, reply.Length)
                        Exit Sub
                    End If
                    stream.Write(reply, 0, reply.Length)
                    received = ""
                End If
            Loop
        End Using
    End Sub

    ''' <summary>
    ''' MakeCall is run twice on the same settings to show that a second call still works. The first
    ''' echo has already upper-cased the strings, so the second echo changes nothing and the asserts
    ''' hold after either call.
    ''' </summary>
    Private Sub CallsWriteResultsBack(ByVal transport As String)
        WriteSettings("127.0.0.1")
        XMLServerReference.XMLSettingsFile = _settingsFile
        XMLServerReference.ResetClient(transport)
        ' The Decimal 1.25D is expected back as the Double 1.25R.
        ' ParametersAreWrittenInXmlRpcForms shows that a Decimal is sent as a double, so the echo
        ' reads it back as a Double.
        Dim args() As Object = {"abc", 7, True, 2.5R, 1.25D, New DateTime(2024, 1, 2, 3, 4, 5), New Object() {"abc", 1}}

        XMLServerReference.MakeCall("echo", args)
        XMLServerReference.MakeCall("echo", args)

        Assert.Equal("ABC", args(0))
        Assert.Equal(7, args(1))
        Assert.Equal(True, args(2))
        Assert.Equal(2.5R, args(3))
        Assert.Equal(1.25R, args(4))
        Assert.Equal(New DateTime(2024, 1, 2, 3, 4, 5), args(5))
        Assert.Equal(New Object() {"ABC", 1}, CType(args(6), Object()))
    End Sub

    <Fact>
    Public Sub WebTransportWritesResultsIntoArguments()
        CallsWriteResultsBack("WEB")
    End Sub

    <Fact>
    Public Sub SocketTransportWritesResultsIntoArguments()
        CallsWriteResultsBack("LOCAL")
    End Sub

    ''' <summary>
    ''' de-DE uses a comma as its decimal separator, so any culture-dependent formatting or parsing
    ''' of 2.5 would produce or expect "2,5". The Finally block restores the thread's culture even
    ''' when an assertion throws.
    ''' </summary>
    Private Shared Sub UnderCommaCulture(ByVal test As Action)
        Dim culture As Globalization.CultureInfo = Thread.CurrentThread.CurrentCulture
        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            test()
        Finally
            Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    ' Numbers and dates go out in XML-RPC's own forms whatever the machine's culture.
    <Fact>
    Public Sub ParametersAreWrittenInXmlRpcForms()
        UnderCommaCulture(Sub()
                              Dim generator As New XMLRPCGenerator
                              generator.MethodName = "echo"
                              ' The expected date form is the compact yyyyMMddTHH:mm:ss with no
                              ' dashes and no time zone.
                              generator.SetParameters(New Object() {2.5R, 1.25D, New DateTime(2024, 1, 2, 3, 4, 5)})
                              Dim xml As String = generator.GetXML()
                              Assert.Contains("<double>2.5</double>", xml)
                              Assert.Contains("<double>1.25</double>", xml)
                              Assert.Contains("<dateTime.iso8601>20240102T03:04:05</dateTime.iso8601>", xml)
                          End Sub)
    End Sub

    ' A double, a compact ISO 8601 date, and an array holding an empty string and a nested array.
    <Fact>
    Public Sub ResponsesInXmlRpcFormsAreRead()
        UnderCommaCulture(Sub()
                              ' Three slots are allocated, one per param in the response. The
                              ' asserts below check that GetResults fills them in param order.
                              Dim results(2) As Object
                              Dim response As String = "<methodResponse><params>" & _
                                  "<param><value><double>2.5</double></value></param>" & _
                                  "<param><value><dateTime.iso8601>20240102T03:04:05</dateTime.iso8601></value></param>" & _
                                  "<param><value><array><data><value><string></string></value><value><array><data>" & _
                                  "<value><string>abc</string></value><value><int>1</int></value>" & _
                                  "</data></array></value></data></array></value></param></params></methodResponse>"
                              Dim generator As New XMLRPCGenerator
                              generator.GetResults(response, results)
                              Assert.Equal(Of Object)(2.5R, results(0))
                              Assert.Equal(Of Object)(New DateTime(2024, 1, 2, 3, 4, 5), results(1))
                              ' The empty string element must come back as "" and not as Nothing,
                              ' and the nested array must come back as its own Object array.
                              Assert.Equal(New Object() {"", New Object() {"abc", 1}}, CType(results(2), Object()))
                          End Sub)
    End Sub

    <Fact>
    Public Sub FaultBecomesPvxExceptionWithItsText()
        ' The settings file is written once. ResetClient is called inside the loop so that each
        ' pass switches to the other transport.
        WriteSettings("127.0.0.1")
        XMLServerReference.XMLSettingsFile = _settingsFile
        For Each transport As String In New String() {"WEB", "LOCAL"}
            XMLServerReference.ResetClient(transport)
            Dim ex As PvxException = Assert.Throws(Of PvxException)(Sub() XMLServerReference.MakeCall("fail", New Object() {"x"}))
            ' The exception text is the fault's faultString, not its faultCode.
            Assert.Equal("Too many parameters", ex.Message)
        Next
    End Sub

    <Fact>
    Public Sub UnsupportedArgumentTypeIsRefused()
        WriteSettings("127.0.0.1")
        XMLServerReference.XMLSettingsFile = _settingsFile
        XMLServerReference.ResetClient("LOCAL")
        ' A Long is not one of the types the generator writes, so MakeCall raises the base
        ' Exception type. Assert.Throws matches the exact type, so a subclass would fail this
        ' test.
        Dim ex As Exception = Assert.Throws(Of Exception)(Sub() XMLServerReference.MakeCall("echo", New Object() {5L}))
        Assert.Equal("Unknown type.", ex.Message)
    End Sub

    <Fact>
    Public Sub SettingsFileWithNoAddressGivesServerSettingsException()
        ' Both statements sit inside the lambda so the test passes whichever of the two raises the
        ' exception.
        WriteSettings("")
        Assert.Throws(Of ServerSettingsException)(Sub()
                                                      XMLServerReference.XMLSettingsFile = _settingsFile
                                                      XMLServerReference.ResetClient("LOCAL")
                                                  End Sub)
    End Sub

    ' The settings dialog saves into CF Sync's own folder (\Program Files\EvriVan\CF Sync\), which a
    ' fresh device does not have yet: the file's folder is created and the settings read back.
    <Fact>
    Public Sub SettingsAreSavedIntoAMissingFolder()
        ' Environment.TickCount makes a folder name that is unlikely to exist yet, so WriteXML has
        ' to create the folder itself.
        Dim file As String = "\Program Files\EvriVan\PvxTests" & Environment.TickCount & "\ServerSettings.xml"
        Dim client As New Pvx_Xml_RPCLib.WebClient(file)
        client.Server = "127.0.0.1"
        client.Port = "8080"
        client.WriteXML()
        ' A second client over the same path reads the file back, showing the values were written
        ' and not just held in memory.
        Dim saved As New Pvx_Xml_RPCLib.WebClient(file)
        Assert.Equal("127.0.0.1", saved.Server)
        Assert.Equal("8080", saved.Port)
    End Sub

    ' The settings dialog with saved settings, and its About box, are laid out for the device's
    ' screen: their buttons lie inside the window.
    <Fact>
    Public Sub SettingsDialogAndAboutShowTheirButtons()
        WriteSettings("127.0.0.1")
        Dim client As New Pvx_Xml_RPCLib.WebClient(_settingsFile)
        client.DisplaySettings()
        ' DisplaySettings returns with the dialog still open. Last picks the most recently opened
        ' ServerSettings form.
        Dim settings As ServerSettings = Application.OpenForms.OfType(Of ServerSettings)().Last()
        ' The first item of the first menu opens the About box, which is then found among the open
        ' forms.
        settings.Menu.MenuItems(0).MenuItems(0).PerformClick()
        Dim about As FormAbout = Application.OpenForms.OfType(Of FormAbout)().Last()
        Try
            ' Single also checks that each form has exactly one Button. Its Bottom must fall
            ' between 0 and the client height.
            Assert.InRange(settings.Controls.OfType(Of Button)().Single().Bottom, 0, settings.ClientSize.Height)
            Assert.InRange(about.Controls.OfType(Of Button)().Single().Bottom, 0, about.ClientSize.Height)
        Finally
            ' Both forms are disposed in Finally so they do not linger in OpenForms, where later
            ' lookups with Last would find them.
            about.Dispose()
            settings.Dispose()
        End Try
    End Sub

End Class

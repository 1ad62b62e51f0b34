Imports System
Imports System.IO
Imports System.Xml
Imports System.Globalization

''' <summary>
''' Builds XML-RPC methodCall documents and reads methodResponse documents. Each request must follow
''' the order ResetXML, then MethodName, then SetParameters, then GetXML.
''' </summary>
Public Class XMLRPCGenerator
    Implements IXMLGenerator

    Private _XMLRequest As XmlDocument
    Private _XMLOutput As StringWriter
    Private _XMLWriter As XmlTextWriter
    Private _MethodCall As XmlNode
    Private _MethodNameNode As XmlNode
    Private _Params As XmlNode
    Private _MethodNameSet As Boolean = False
    Private _MethodName As String

    Private Const _PVXMode As Boolean = True

    Private Const INTEGER_TAG As String = "int"
    Private Const BOOLEAN_TAG As String = "boolean"
    Private Const STRING_TAG As String = "string"
    Private Const DOUBLE_TAG As String = "double"
    Private Const DATE_TAG As String = "dateTime.iso8601"
    ' XML-RPC's compact ISO 8601 form, e.g. 19980717T14:08:55.
    Private Const ISO_DATE_FORMAT As String = "yyyyMMdd\THH:mm:ss"
    Private Const BASE64_TAG As String = "base64"
    Private Const PARAM_TAG As String = "param"
    'Windows xml server sends dates and integers a bit differently than .net server
    Private Const I4_Tag As String = "i4"
    Private Const STRUCT_TAG As String = "struct"
    Private Const ARRAY_TAG As String = "array"
    Private Const DATA_TAG As String = "data"
    Private Const VALUE_TAG As String = "value"
    Private Const METHODCALL_TAG As String = "methodCall"
    Private Const METHODNAME_TAG As String = "methodName"

    Public Sub New()
        ResetXML()
    End Sub

    Public ReadOnly Property ProvideXMode() As Boolean
        Get
            Return _PVXMode
        End Get
    End Property

    Public Property MethodName() As String _
            Implements IXMLGenerator.MethodName
        Get
            Return _MethodName
        End Get
        Set(ByVal value As String)
            ' Setting this twice before ResetXML leaves two methodName elements, because each set
            ' appends a new node.
            _MethodName = value
            _MethodNameSet = True

            _MethodNameNode = _XMLRequest.CreateNode(XmlNodeType.Element, METHODNAME_TAG, "")
            _MethodNameNode.InnerText = value

            _MethodCall.AppendChild(_MethodNameNode)
        End Set
    End Property

    ''' <summary>
    ''' The params node is created once per reset, so repeated calls keep adding param elements. An
    ''' empty array still yields an empty params element.
    ''' </summary>
    Public Sub SetParameters(ByVal parameters() As Object) Implements IXMLGenerator.SetParameters
        If _Params Is Nothing Then
            _Params = _XMLRequest.CreateNode("element", "params", "")
        End If
        Dim i As Integer
        ' Each argument is wrapped as param/value/type. AddParameter throws unless MethodName was
        ' set first.
        For i = 0 To parameters.Length - 1
            Dim newParam As XmlNode
            newParam = _XMLRequest.CreateNode("element", PARAM_TAG, "")

            Dim paramValue As XmlNode = _XMLRequest.CreateNode(XmlNodeType.Element, VALUE_TAG, "")
            AddParameter(parameters(i), paramValue)
            newParam.AppendChild(paramValue)

            _Params.AppendChild(newParam)
        Next
    End Sub

    ''' <summary>
    ''' For a param node the type is the grandchild element's name. For example, param/value/i4 with
    ''' text 7 returns 7. For a struct member it is the value element's child. For an array item it
    ''' is the element passed in. Unknown types return Nothing.
    ''' </summary>
    Private Function GetValue(ByVal node As XmlNode, Optional ByVal isStruct As Boolean = False, Optional ByVal isArray As Boolean = False) As Object
        Dim type As String
        Dim value As String

        'Need to know if it is a struct or array or else it doesn't appear as 
        'an exception is thrown from the .net services library

        'need to know if in .net metadata php parsing library needs to
        'convert values to be interpreted correctly

        'Gets value as inner text 
        value = node.InnerText

        'Work-around for PVX and parsing structures in windows
        If isStruct And Not isArray Then
            ' A member is name then value, so LastChild is the value element.
            type = node.LastChild.FirstChild.Name
            value = node.LastChild.FirstChild.InnerText

        ElseIf isArray And Not isStruct Then
            If node.Name = DATA_TAG Then
                ' A nested array arrives as its data element.
                type = ARRAY_TAG
            Else
                ' Array items arrive as the type element itself, whose only child is text (none
                ' for an empty string), so its own name is the type.
                type = node.Name
            End If

        Else    '-------isn't a struct nor an array
            'gets actual type 
            type = node.FirstChild.FirstChild.Name
            If type = ARRAY_TAG Then
                ' Moves to the data element so GetArray sees the value elements as top-level
                ' children.
                node = node.FirstChild.FirstChild.FirstChild
            End If
        End If

        '--------Returns value based on type--------
        Select Case type
            Case INTEGER_TAG, I4_Tag
                Return CInt(value)
            Case BOOLEAN_TAG
                Return CBool(value)
            Case STRING_TAG, BASE64_TAG
                Return value
            Case DOUBLE_TAG
                Return Double.Parse(value, CultureInfo.InvariantCulture)
            Case DATE_TAG
                Dim dateValue As DateTime
                If DateTime.TryParseExact(value, ISO_DATE_FORMAT, CultureInfo.InvariantCulture, DateTimeStyles.None, dateValue) Then
                    Return dateValue
                End If
                Return CDate(value)
            Case ARRAY_TAG
                Return GetArray(node)
        End Select
        Return Nothing
    End Function

    Private Function GetTopLevelValues(ByRef xmldoc As XmlDocument) As Collection
        Dim topLevelValues As New Collection
        ' The document's first child is the root element here, because LoadXml of OuterXml carries
        ' no declaration.
        For Each node As XmlNode In xmldoc.FirstChild
            topLevelValues.Add(node)
        Next
        Return topLevelValues
    End Function

    '-----------RECURSES-------------
    Private Function GetArray(ByRef node As XmlNode) As Array
        Dim valueArray As Array
        Dim xmlDoc As New XmlDocument

        ' Copying into a separate document makes the data element the root and its value children
        ' the top level.
        xmlDoc.LoadXml(node.OuterXml)

        'Used to loop through values and add them to the array
        Dim i As Integer
        Dim TopChildren As Collection = GetTopLevelValues(xmlDoc)

        ' The array length equals the number of value elements, and every element is typed Object.
        valueArray = Array.CreateInstance(GetType(Object), TopChildren.Count)
        For Each topChild As XmlNode In TopChildren
            ' is the Top-level node an array?
            If topChild.FirstChild.Name = ARRAY_TAG Then
                ' get the array's data, and set that as toplevel node
                topChild = topChild.FirstChild.FirstChild
                ' if toplevel isn't an array, just use it.
            Else
                topChild = topChild.FirstChild
            End If

            ' isArray is True so GetValue takes the passed element's name as the type, or array for data.
            valueArray.SetValue(GetValue(topChild, , True), i)
            i += 1
        Next

        Return valueArray
    End Function

    '--------------NOTES----------------
    'A variant ByVal variants() As Object was used for params. since 
    'optional isn't supported in .net web services and the generator
    'doesn't have to know about specific methods, which it won't
    Public Sub GetResults(ByRef xmlResults As String, ByRef results() As Object) Implements IXMLGenerator.GetResults
        Dim i As Integer
        Dim params As XmlNodeList
        Dim paramNode As XmlNode

        Dim reader As New XmlDocument()
        ' With no resolver, the response cannot make the parser load external DTDs or entities.
        reader.XmlResolver = Nothing

        'Creates and loads the parameters into an XMLNodeList
        reader.LoadXml(xmlResults)
        ' Results are filled only when the number of param elements equals results.Length exactly.
        ' For example, two params fill an Object(1) array. A count mismatch with no fault leaves
        ' results unchanged and raises nothing.
        params = reader.GetElementsByTagName(PARAM_TAG)

        'This loop is all written according to how php_server parses its arguments assuming
        'that the responses are in the correct order
        If params.Count = results.Length Then

            'For each value in results
            For i = 0 To results.Length - 1

                'set by reference the value of each items in the passed in parameter
                results(i) = GetValue(params.Item(i))

            Next

        ElseIf reader.GetElementsByTagName("fault").Count = 1 Then

            ' The fault struct is read by position: the first member is faultCode, the second
            ' faultString. Only the string is carried into the exception.
            params = reader.GetElementsByTagName("member")

            paramNode = params.Item(0)
            Dim faultCode As Integer = GetValue(paramNode, True)

            paramNode = params.Item(1)
            Dim faultString As String = GetValue(paramNode, True)

            Throw New PvxException(faultString)

        End If
    End Sub

    Private Sub AddParam(ByVal type As String, ByVal value As String, _
                         ByRef valueNode As XmlNode)

        Dim element As XmlNode = _XMLRequest.CreateNode(XmlNodeType.Element, type, "")
        element.InnerText = value

        valueNode.AppendChild(element)

    End Sub

    '--------Takes object types and adds its values of necessary---------
    Private Sub AddParameter(ByVal param As Object, ByRef valueNode As XmlNode)

        ' Array elements come through here too, so the method name rule also holds for nested
        ' values.
        If Not _MethodNameSet Then
            Throw New Exception("A method name must be set before parameters " & _
                            "may be added.")
        End If

        'Passes values based on the type of the object passed in
        If TypeOf param Is Integer Then
            AddParam(INTEGER_TAG, CInt(param).ToString(), valueNode)

        ElseIf TypeOf param Is Boolean Then
            ' CInt(True) is -1 in VB, so multiplying by -1 sends 1 for True and 0 for False.
            AddParam(BOOLEAN_TAG, (CInt(CBool(param)) * -1).ToString(), valueNode)

        ElseIf TypeOf param Is String Then
            AddParam(STRING_TAG, CStr(param), valueNode)

        ElseIf TypeOf param Is Double Then
            AddParam(DOUBLE_TAG, CDbl(param).ToString(CultureInfo.InvariantCulture), valueNode)

        ElseIf TypeOf param Is Decimal Then
            AddParam(DOUBLE_TAG, CDec(param).ToString(CultureInfo.InvariantCulture), valueNode)

        ElseIf TypeOf param Is DateTime Then
            AddParam(DATE_TAG, CDate(param).ToString(ISO_DATE_FORMAT, CultureInfo.InvariantCulture), valueNode)

        ElseIf TypeOf param Is Array Then
            ' Arrays recurse through ParseArray. Nothing and types not listed above, such as Long
            ' or Single, reach the Unknown type branch.
            ParseArray(CType(param, Array), valueNode)

        Else
            Throw New Exception("Unknown type.")
        End If

    End Sub

    '----Arrays need a tag for the array type and a tag for the array_data
    '-----must contain data element
    '<array>
    ' <data>
    '  <value>{request}...{/request}</value>
    ' </data>
    '</array>

    'Looks into the array type and loops thru its values calling addParam on each item
    Private Sub ParseArray(ByRef valueArray As Array, ByRef newParamNode As XmlNode)

        ' Each element is wrapped as value inside data inside array. An empty array yields array
        ' with an empty data element.
        Dim arrayNode As XmlNode = _XMLRequest.CreateNode(XmlNodeType.Element, ARRAY_TAG, "")
        Dim dataNode As XmlNode = _XMLRequest.CreateNode(XmlNodeType.Element, DATA_TAG, "")

        Dim arrayIndex As Integer
        For arrayIndex = 0 To valueArray.Length - 1
            Dim node As XmlNode = _XMLRequest.CreateNode(XmlNodeType.Element, VALUE_TAG, "")

            AddParameter(valueArray.GetValue(arrayIndex), node)
            dataNode.AppendChild(node)
        Next
        arrayNode.AppendChild(dataNode)
        newParamNode.AppendChild(arrayNode)
    End Sub

    '------------------------------------------------
    'Resets XML document for more XML-RPC calls
    Public Sub ResetXML() Implements IXMLGenerator.ResetXML
        ' Output accumulates in the StringWriter and nodes in the document, so each request needs
        ' fresh ones.
        _XMLRequest = New XmlDocument
        _XMLOutput = New StringWriter

        _XMLWriter = New XmlTextWriter(_XMLOutput)

        _MethodCall = _XMLRequest.CreateNode(XmlNodeType.Element, METHODCALL_TAG, "")

        _MethodNameNode = Nothing

        _MethodNameSet = False

        _Params = Nothing
    End Sub

    'To be used with web services
    Public Function GetXML() As String Implements IXMLGenerator.GetXML
        ' XML-RPC expects methodName before params. The node is already a child, so appending it
        ' again moves it instead of adding a copy.
        _MethodCall.AppendChild(_MethodNameNode)
        _MethodCall.AppendChild(_Params)

        _XMLRequest.AppendChild(_MethodCall)

        'Dumps the XMLdocument into the StringWriter
        _XMLRequest.WriteTo(_XMLWriter)
        'Return the string object of the StringWriter
        Return _XMLOutput.ToString()
    End Function
End Class

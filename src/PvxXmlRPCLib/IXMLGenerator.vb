Option Explicit On 

Public Interface IXMLGenerator

    'enough specific for functions that call a method on the server.
    ' note - will not work for functionName.method.parameter yet.

    'data
    Property MethodName() As String
    Sub SetParameters(ByVal parameters() As Object)
    ''' <summary>
    ''' Both arguments are ByRef, so an implementation can replace the caller's string and results
    ''' array.
    ''' </summary>
    Sub GetResults(ByRef xmlResults As String, ByRef results() As Object)

    'functionality
    Sub ResetXML()

    'properties
    Function GetXML() As String

End Interface

Option Explicit On 

''' <summary>
''' Proxy classes depend on MakeCall. Because arguments is ByRef, an implementation can replace the
''' whole array with the results.
''' </summary>
Public Interface IClient
    'Generic XML-RPC Client Interface

    'the MakeCall function gets used by the proxy classes
    ' to make calls to the server. It should create
    ' an instance of the xml-rpc generator object, package
    ' the data for the call, make the call to the server,
    ' and process the results of the call.
    Sub MakeCall(ByVal functionName As String, ByRef arguments() As Object)

#Region " Properties "

#Region " Public Properties "
    'The Version and Build properties are intended for 
    ' displaying on an about form.
    ReadOnly Property Version() As String
    ''' <summary>
    ''' Version and Build are read-only here, and the about form reads both when it loads.
    ''' </summary>
    ReadOnly Property Build() As String

    'This property contains the path & filename
    ' of the xml settings file.
    Property XMLSettingsFile() As String

    'This property determines what data is used to 
    ' generate the xml message.
    Property Generator() As IXMLGenerator
#End Region

#Region " Methods "
    ' Show the Settings form.
    Sub DisplaySettings()
#End Region

#End Region
End Interface

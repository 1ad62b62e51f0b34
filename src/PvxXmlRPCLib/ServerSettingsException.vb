''' <summary>
''' Signals a missing server address or port; the private parameterless constructor forces callers
''' to supply a message.
''' </summary>
Public Class ServerSettingsException
    Inherits System.ApplicationException

    Private Sub New()

    End Sub

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

    Public Sub New(ByVal Message As String, ByVal InnerException As Exception)
        MyBase.New(Message, InnerException)
    End Sub

End Class

Option Explicit On

''' <summary>
''' Class for creating ProvideX specific exceptions.
''' </summary>
''' <remarks></remarks>
Public Class PvxException
    Inherits System.ApplicationException

    ''' <summary>
    ''' Private, so every instance has to carry a message.
    ''' </summary>
    Private Sub New()
    End Sub
    ''' <summary>
    ''' Constructor with message passed in from caller.
    ''' </summary>
    ''' <param name="Message"></param>
    ''' <remarks></remarks>
    Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
    ''' <summary>
    ''' Constructor with message and inner exception passed in from caller.
    ''' </summary>
    ''' <param name="Message"></param>
    ''' <param name="InnerException"></param>
    ''' <remarks></remarks>
    Sub New(ByVal Message As String, ByVal InnerException As System.Exception)
        ' The original exception is kept as InnerException, so its detail survives being wrapped
        ' in this type.
        MyBase.new(Message, InnerException)
    End Sub
End Class

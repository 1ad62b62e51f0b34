''' <summary>
''' Shown from Main before the device check when started without arguments.
''' </summary>
Public Class Splash
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

End Class

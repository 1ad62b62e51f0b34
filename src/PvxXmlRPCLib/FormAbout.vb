Option Explicit On

Public Class FormAbout

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region " Declarations and Enums "

    ''' <summary>
    ''' Must be set before Show, because Load reads Build and Version from it.
    ''' </summary>
    Friend _wclient As WebClient

#End Region

#Region " Constructors "

#End Region

#Region " Properties "

#End Region

#Region " Methods "

#End Region

#Region " Event Handlers "

#End Region

    Private Sub FormAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set PidForm options
        Me.MinimizeBox = False

        ' Set the copyright message with the current year
        lblCopyright.Text = "© " & CStr(DateTime.Today.Year) & " EvriVan, Inc."

        ' Set file date and version
        lblBuild.Text = _wclient.Build
        lblVersion.Text = _wclient.Version

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Me.Close()

    End Sub

    Private Sub FormAbout_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Me.Hide()
    End Sub
End Class

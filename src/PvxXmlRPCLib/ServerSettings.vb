Option Explicit On

''' <summary>
''' Settings form for the server address and port; it reads them from _wclient on load and writes
''' them back on Test and on close.
''' </summary>
Public Class ServerSettings

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region " Declarations and Enums "

    ''' <summary>
    ''' Must be assigned before the form loads, because Load reads Server and Port from it. The same
    ''' client is passed on to the about form.
    ''' </summary>
    Friend _wclient As WebClient

    ' A valid port number can be 1 to 65535, so we use a constant here
    Const MAX_PORT_NUM = 65536

#End Region

#Region " Event Handlers " ' Form Events:

    Private Sub ServerSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Set PidForm options
        Me.MinimizeBox = False

        ' Set the server address and port from the client settings.
        tbxServerAddress.Text = _wclient.Server
        tbxServerPort.Text = _wclient.Port

        ' Set the focus to either the address or port text box if it's empty
        ' to assign an address or port.
        If tbxServerAddress.Text = "" Then
            ' Only one box gets focus, and an empty address takes precedence over an empty port.
            tbxServerAddress.Focus()
        ElseIf tbxServerPort.Text = "" Then
            tbxServerPort.Focus()
        End If

    End Sub

    Private Sub tbxServerAddress_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbxServerAddress.GotFocus

        ' Turn on the SIP to allow the user to enter an address.
        iplSIP.Enabled = True

    End Sub

    Private Sub tbxServerAddress_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbxServerAddress.TextChanged

    End Sub

    Private Sub tbxServerPort_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbxServerPort.GotFocus

        ' Turn on the SIP to allow the user to enter a port number
        iplSIP.Enabled = True

    End Sub

    Private Sub tbxServerPort_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbxServerPort.TextChanged

        ' Port number must be a number. If not a number display an error message.
        If tbxServerPort.Text <> "" Then
            Try
                Dim nPort As Integer
                nPort = CInt(tbxServerPort.Text)
                ' MAX_PORT_NUM is exclusive, so 1 to 65535 pass. MaxLength 5 keeps the text within
                ' Integer range.
                If nPort <= 0 Or nPort >= MAX_PORT_NUM Then
                    MsgBox("Port Number must be greater than 0 and less than " & MAX_PORT_NUM, MsgBoxStyle.Critical)
                    ' Clearing the text raises TextChanged again, and the empty-text check above
                    ' skips it.
                    tbxServerPort.Text = ""
                    tbxServerPort.Focus()
                End If
            Catch InvalidCast As InvalidCastException
                ' Remove the character that could not be converted.
                Dim nPos As Integer
                ' This assumes the rejected character sits just before the caret. For "80a8" with
                ' the caret at 3, the text becomes "808" and the caret moves to 2. Setting Text
                ' raises TextChanged again, so the shortened text is checked again.
                nPos = tbxServerPort.SelectionStart
                If nPos = 0 Then nPos = Len(tbxServerPort.Text)
                If nPos <> Len(tbxServerPort.Text) Then
                    tbxServerPort.Text = _
                        Mid(tbxServerPort.Text, 1, nPos - 1) & Mid(tbxServerPort.Text, nPos + 1)
                Else
                    tbxServerPort.Text = Mid(tbxServerPort.Text, 1, nPos - 1)
                End If
                ' Assigning Text does not keep the caret where it was, so it is put back here.
                tbxServerPort.SelectionStart = nPos - 1
            End Try
        End If

    End Sub

    Private Sub btnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTest.Click

        ' The user has clicked the button to test whether we can connect to the server
        ' with the address and port specified.

        _wclient.Port = tbxServerPort.Text
        _wclient.Server = tbxServerAddress.Text
        _wclient.WriteXML()

        Try
            ' Try to call a web function on the test server, to see if the connection
            ' is good.
            Dim test As Decimal
            XMLServerReference.ResetClient(XMLServerReference._clientType)
            ' A result other than 1, or any exception, is reported as a bad connection.
            Call HT_TESTSERVERProxy.test(test)
            If test = 1 Then
                MsgBox("Connection is good!")
            Else
                MsgBox("Connection is not good.")
            End If
        Catch exp As Exception
            MsgBox("Connection is not good, and an exception occurred: " & exp.Message)
        End Try

    End Sub

    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click

        ' Show about form
        Dim fmAbout As New FormAbout
        fmAbout._wclient = Me._wclient
        fmAbout.Show()

    End Sub

    Private Sub iplSIP_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles iplSIP.EnabledChanged
        Try
            If iplSIP.Enabled Then
                ' Moves the button above the input panel while the panel is open. 244 is the
                ' position set in the designer.
                btnTest.Top = 164
            Else
                btnTest.Top = 244
            End If
        Catch ex As Exception
            ' On CE 2.11, this property event will fire even when the property is assigned in the designer.
            ' At that time the btnTest object won't be initialized yet, so this will go to this catch
            ' and then run through the initialization process again, setting up the design time value.
        End Try
    End Sub

#End Region

#Region " UI Functions "

#End Region

#Region " XML-RPC Connection Handling "

#End Region

#Region "Close Form with message"
    Private Sub ServerSettings_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Disabling the input panel also raises EnabledChanged, which moves the test button back.
        iplSIP.Enabled = False
        Me.Hide()
    End Sub

    Private Sub ServerSettings_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        ' Closing always saves what is on screen, including an empty address or port.
        _wclient.Port = tbxServerPort.Text
        _wclient.Server = tbxServerAddress.Text
        _wclient.WriteXML()
    End Sub
#End Region


End Class

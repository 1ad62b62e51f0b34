Partial Class ServerSettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents tbxServerAddress As System.Windows.Forms.TextBox
    Friend WithEvents tbxServerPort As System.Windows.Forms.TextBox
    Friend WithEvents btnTest As System.Windows.Forms.Button
    Friend WithEvents mnuMain As System.Windows.Forms.MainMenu
    Friend WithEvents mnuOptions As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem
    Friend WithEvents lblServerAddress As System.Windows.Forms.Label
    Friend WithEvents lblServerPort As System.Windows.Forms.Label
    Friend WithEvents iplSIP As Microsoft.WindowsCE.Forms.InputPanel

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblServerAddress = New System.Windows.Forms.Label
        Me.lblServerPort = New System.Windows.Forms.Label
        Me.tbxServerAddress = New System.Windows.Forms.TextBox
        Me.tbxServerPort = New System.Windows.Forms.TextBox
        Me.btnTest = New System.Windows.Forms.Button
        Me.mnuMain = New System.Windows.Forms.MainMenu
        Me.mnuOptions = New System.Windows.Forms.MenuItem
        Me.mnuAbout = New System.Windows.Forms.MenuItem
        Me.iplSIP = New Microsoft.WindowsCE.Forms.InputPanel
        '
        'lblServerAddress
        '
        Me.lblServerAddress.Location = New System.Drawing.Point(8, 10)
        Me.lblServerAddress.Size = New System.Drawing.Size(224, 16)
        Me.lblServerAddress.Text = "Server Address"
        '
        'lblServerPort
        '
        Me.lblServerPort.Location = New System.Drawing.Point(8, 64)
        Me.lblServerPort.Size = New System.Drawing.Size(224, 16)
        Me.lblServerPort.Text = "Server Port"
        '
        'tbxServerAddress
        '
        Me.tbxServerAddress.Location = New System.Drawing.Point(8, 30)
        Me.tbxServerAddress.Size = New System.Drawing.Size(224, 22)
        Me.tbxServerAddress.Text = ""
        '
        'tbxServerPort
        '
        Me.tbxServerPort.Location = New System.Drawing.Point(8, 84)
        Me.tbxServerPort.MaxLength = 5
        Me.tbxServerPort.Size = New System.Drawing.Size(224, 22)
        Me.tbxServerPort.Text = ""
        '
        'btnTest
        '
        Me.btnTest.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnTest.Location = New System.Drawing.Point(2, 244)
        Me.btnTest.Size = New System.Drawing.Size(50, 22)
        Me.btnTest.Text = "Test"
        '
        'mnuMain
        '
        Me.mnuMain.MenuItems.Add(Me.mnuOptions)
        '
        'mnuOptions
        '
        Me.mnuOptions.MenuItems.Add(Me.mnuAbout)
        Me.mnuOptions.Text = "Options"
        '
        'mnuAbout
        '
        Me.mnuAbout.Text = "About..."
        '
        'ServerSettings
        '
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.btnTest)
        Me.Controls.Add(Me.tbxServerPort)
        Me.Controls.Add(Me.tbxServerAddress)
        Me.Controls.Add(Me.lblServerPort)
        Me.Controls.Add(Me.lblServerAddress)
        Me.Menu = Me.mnuMain
        Me.Text = "Server Settings"

    End Sub

End Class

Partial Class FormAbout
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents lblBuild As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents lblProductName As System.Windows.Forms.Label
    Friend WithEvents lblCopyright As System.Windows.Forms.Label
    Friend WithEvents lblBuildLabel As System.Windows.Forms.Label
    Friend WithEvents lblVersionLabel As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents mnuMain As System.Windows.Forms.MainMenu
    Friend WithEvents picLogo As System.Windows.Forms.PictureBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FormAbout))
        Me.lblProductName = New System.Windows.Forms.Label
        Me.lblCopyright = New System.Windows.Forms.Label
        Me.lblBuildLabel = New System.Windows.Forms.Label
        Me.lblBuild = New System.Windows.Forms.Label
        Me.lblVersion = New System.Windows.Forms.Label
        Me.lblVersionLabel = New System.Windows.Forms.Label
        Me.btnOK = New System.Windows.Forms.Button
        Me.mnuMain = New System.Windows.Forms.MainMenu
        Me.picLogo = New System.Windows.Forms.PictureBox
        '
        'lblProductName
        '
        Me.lblProductName.Location = New System.Drawing.Point(48, 95)
        Me.lblProductName.Size = New System.Drawing.Size(144, 16)
        Me.lblProductName.Text = "ProvideX XML-RPC Client"
        '
        'lblCopyright
        '
        Me.lblCopyright.Location = New System.Drawing.Point(10, 119)
        Me.lblCopyright.Size = New System.Drawing.Size(214, 16)
        Me.lblCopyright.Text = "Copyright"
        Me.lblCopyright.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblBuildLabel
        '
        Me.lblBuildLabel.Location = New System.Drawing.Point(45, 152)
        Me.lblBuildLabel.Size = New System.Drawing.Size(50, 16)
        Me.lblBuildLabel.Text = "Build:"
        '
        'lblBuild
        '
        Me.lblBuild.Location = New System.Drawing.Point(104, 152)
        Me.lblBuild.Size = New System.Drawing.Size(120, 16)
        '
        'lblVersion
        '
        Me.lblVersion.Location = New System.Drawing.Point(104, 176)
        Me.lblVersion.Size = New System.Drawing.Size(120, 16)
        '
        'lblVersionLabel
        '
        Me.lblVersionLabel.Location = New System.Drawing.Point(45, 176)
        Me.lblVersionLabel.Size = New System.Drawing.Size(50, 16)
        Me.lblVersionLabel.Text = "Version:"
        '
        'btnOK
        '
        Me.btnOK.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnOK.Location = New System.Drawing.Point(2, 244)
        Me.btnOK.Size = New System.Drawing.Size(44, 20)
        Me.btnOK.Text = "OK"
        '
        'picLogo
        '
        Me.picLogo.Image = CType(resources.GetObject("picLogo.Image"), System.Drawing.Image)
        Me.picLogo.Location = New System.Drawing.Point(32, 30)
        Me.picLogo.Size = New System.Drawing.Size(184, 40)
        '
        'FormAbout
        '
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.picLogo)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lblVersionLabel)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.lblBuild)
        Me.Controls.Add(Me.lblBuildLabel)
        Me.Controls.Add(Me.lblCopyright)
        Me.Controls.Add(Me.lblProductName)
        Me.Menu = Me.mnuMain
        Me.Text = "About XML-RPC Client"

    End Sub

End Class

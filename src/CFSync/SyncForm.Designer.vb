Partial Public Class SyncForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnSync As System.Windows.Forms.Button
    Friend WithEvents lblCopyright As System.Windows.Forms.Label
    Friend WithEvents mnuServerSettings As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMain As System.Windows.Forms.MainMenu
    Friend WithEvents lblProgress As System.Windows.Forms.Label
    Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOptions As System.Windows.Forms.MenuItem
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lblSyncUpdate As System.Windows.Forms.Label
    Friend WithEvents picSyncProgress As System.Windows.Forms.PictureBox
    Friend WithEvents picSyncComplete As System.Windows.Forms.PictureBox
    Friend WithEvents picSyncConnecting As System.Windows.Forms.PictureBox
    Friend WithEvents picSync1 As System.Windows.Forms.PictureBox
    Friend WithEvents picSync2 As System.Windows.Forms.PictureBox
    Friend WithEvents picSync3 As System.Windows.Forms.PictureBox
    Friend WithEvents picSync4 As System.Windows.Forms.PictureBox

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SyncForm))
        Me.lblSyncUpdate = New System.Windows.Forms.Label
        Me.btnSync = New System.Windows.Forms.Button
        Me.lblCopyright = New System.Windows.Forms.Label
        Me.mnuOptions = New System.Windows.Forms.MenuItem
        Me.mnuServerSettings = New System.Windows.Forms.MenuItem
        Me.mnuAbout = New System.Windows.Forms.MenuItem
        Me.mnuMain = New System.Windows.Forms.MainMenu
        Me.lblName = New System.Windows.Forms.Label
        Me.picSyncProgress = New System.Windows.Forms.PictureBox
        Me.picSyncComplete = New System.Windows.Forms.PictureBox
        Me.picSyncConnecting = New System.Windows.Forms.PictureBox
        Me.picSync1 = New System.Windows.Forms.PictureBox
        Me.picSync2 = New System.Windows.Forms.PictureBox
        Me.picSync3 = New System.Windows.Forms.PictureBox
        Me.picSync4 = New System.Windows.Forms.PictureBox
        Me.lblProgress = New System.Windows.Forms.Label
        '
        'lblSyncUpdate
        '
        Me.lblSyncUpdate.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblSyncUpdate.Location = New System.Drawing.Point(4, 86)
        Me.lblSyncUpdate.Size = New System.Drawing.Size(232, 19)
        Me.lblSyncUpdate.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnSync
        '
        Me.btnSync.Location = New System.Drawing.Point(72, 168)
        Me.btnSync.Size = New System.Drawing.Size(90, 22)
        Me.btnSync.Text = "Synchronize"
        '
        'lblCopyright
        '
        Me.lblCopyright.Location = New System.Drawing.Point(0, 56)
        Me.lblCopyright.Size = New System.Drawing.Size(240, 16)
        Me.lblCopyright.Text = "Copyright"
        Me.lblCopyright.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'mnuOptions
        '
        Me.mnuOptions.MenuItems.Add(Me.mnuServerSettings)
        Me.mnuOptions.MenuItems.Add(Me.mnuAbout)
        Me.mnuOptions.Text = "Options"
        '
        'mnuServerSettings
        '
        Me.mnuServerSettings.Text = "Server Settings..."
        '
        'mnuAbout
        '
        Me.mnuAbout.Text = "About"
        '
        'mnuMain
        '
        Me.mnuMain.MenuItems.Add(Me.mnuOptions)
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(46, 32)
        Me.lblName.Size = New System.Drawing.Size(144, 16)
        Me.lblName.Text = "Library Master"
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'picSyncProgress
        '
        Me.picSyncProgress.Location = New System.Drawing.Point(86, 196)
        Me.picSyncProgress.Size = New System.Drawing.Size(64, 26)
        '
        'picSyncComplete
        '
        Me.picSyncComplete.Image = CType(resources.GetObject("picSyncComplete.Image"), System.Drawing.Image)
        Me.picSyncComplete.Location = New System.Drawing.Point(86, 196)
        Me.picSyncComplete.Size = New System.Drawing.Size(64, 26)
        Me.picSyncComplete.Visible = False
        '
        'picSyncConnecting
        '
        Me.picSyncConnecting.Image = CType(resources.GetObject("picSyncConnecting.Image"), System.Drawing.Image)
        Me.picSyncConnecting.Location = New System.Drawing.Point(86, 196)
        Me.picSyncConnecting.Size = New System.Drawing.Size(64, 26)
        Me.picSyncConnecting.Visible = False
        '
        'picSync1
        '
        Me.picSync1.Image = CType(resources.GetObject("picSync1.Image"), System.Drawing.Image)
        Me.picSync1.Location = New System.Drawing.Point(86, 196)
        Me.picSync1.Size = New System.Drawing.Size(64, 26)
        Me.picSync1.Visible = False
        '
        'picSync2
        '
        Me.picSync2.Image = CType(resources.GetObject("picSync2.Image"), System.Drawing.Image)
        Me.picSync2.Location = New System.Drawing.Point(86, 196)
        Me.picSync2.Size = New System.Drawing.Size(64, 26)
        Me.picSync2.Visible = False
        '
        'picSync3
        '
        Me.picSync3.Image = CType(resources.GetObject("picSync3.Image"), System.Drawing.Image)
        Me.picSync3.Location = New System.Drawing.Point(86, 196)
        Me.picSync3.Size = New System.Drawing.Size(64, 26)
        Me.picSync3.Visible = False
        '
        'picSync4
        '
        Me.picSync4.Image = CType(resources.GetObject("picSync4.Image"), System.Drawing.Image)
        Me.picSync4.Location = New System.Drawing.Point(86, 196)
        Me.picSync4.Size = New System.Drawing.Size(64, 26)
        Me.picSync4.Visible = False
        '
        'lblProgress
        '
        Me.lblProgress.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblProgress.Location = New System.Drawing.Point(5, 114)
        Me.lblProgress.Size = New System.Drawing.Size(232, 51)
        Me.lblProgress.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'SyncForm
        '
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.lblProgress)
        Me.Controls.Add(Me.picSync4)
        Me.Controls.Add(Me.picSync3)
        Me.Controls.Add(Me.picSync2)
        Me.Controls.Add(Me.picSync1)
        Me.Controls.Add(Me.picSyncConnecting)
        Me.Controls.Add(Me.picSyncComplete)
        Me.Controls.Add(Me.picSyncProgress)
        Me.Controls.Add(Me.btnSync)
        Me.Controls.Add(Me.lblCopyright)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.lblSyncUpdate)
        Me.Menu = Me.mnuMain
        Me.Text = "Sync"

    End Sub

End Class

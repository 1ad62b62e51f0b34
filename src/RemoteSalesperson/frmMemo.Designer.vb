<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMemo
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private mnuMain As System.Windows.Forms.MainMenu

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMemo))
        Me.mnuMain = New System.Windows.Forms.MainMenu
        Me.mnuEdit = New System.Windows.Forms.MenuItem
        Me.mnuOptions = New System.Windows.Forms.MenuItem
        Me.mnuSync = New System.Windows.Forms.MenuItem
        Me.mnuAboutSP = New System.Windows.Forms.MenuItem
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtSubject = New System.Windows.Forms.TextBox
        Me.txtMemoCode = New System.Windows.Forms.TextBox
        Me.txtMemo = New System.Windows.Forms.TextBox
        Me.btnAccept = New System.Windows.Forms.Button
        Me.btnBack = New System.Windows.Forms.Button
        Me.SIP = New Microsoft.WindowsCE.Forms.InputPanel
        Me.btnLookup = New System.Windows.Forms.PictureBox
        Me.lblMemoDate = New System.Windows.Forms.Label
        Me.btnCancel = New System.Windows.Forms.Button
        Me.txtMemoDummy = New System.Windows.Forms.TextBox
        Me.btnOkay = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'mnuMain
        '
        Me.mnuMain.MenuItems.Add(Me.mnuEdit)
        Me.mnuMain.MenuItems.Add(Me.mnuOptions)
        '
        'mnuEdit
        '
        Me.mnuEdit.Text = "Edit"
        '
        'mnuOptions
        '
        Me.mnuOptions.MenuItems.Add(Me.mnuSync)
        Me.mnuOptions.MenuItems.Add(Me.mnuAboutSP)
        Me.mnuOptions.Text = "Options"
        '
        'mnuSync
        '
        Me.mnuSync.Text = "Sync"
        '
        'mnuAboutSP
        '
        Me.mnuAboutSP.Text = "About..."
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(0, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 16)
        Me.Label1.Text = "Memo  Code"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(-1, 27)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(81, 18)
        Me.Label2.Text = "Subject"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(0, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(68, 18)
        Me.Label3.Text = "Memo Date"
        '
        'txtSubject
        '
        Me.txtSubject.Location = New System.Drawing.Point(74, 25)
        Me.txtSubject.MaxLength = 30
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.Size = New System.Drawing.Size(163, 21)
        Me.txtSubject.TabIndex = 1
        '
        'txtMemoCode
        '
        Me.txtMemoCode.Location = New System.Drawing.Point(74, 5)
        Me.txtMemoCode.MaxLength = 10
        Me.txtMemoCode.Name = "txtMemoCode"
        Me.txtMemoCode.Size = New System.Drawing.Size(131, 21)
        Me.txtMemoCode.TabIndex = 0
        Me.txtMemoCode.TabStop = False
        '
        'txtMemo
        '
        Me.txtMemo.Location = New System.Drawing.Point(0, 66)
        Me.txtMemo.MaxLength = 7168
        Me.txtMemo.Multiline = True
        Me.txtMemo.Name = "txtMemo"
        Me.txtMemo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMemo.Size = New System.Drawing.Size(237, 180)
        Me.txtMemo.TabIndex = 3
        '
        'btnAccept
        '
        Me.btnAccept.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnAccept.Location = New System.Drawing.Point(98, 247)
        Me.btnAccept.Name = "btnAccept"
        Me.btnAccept.Size = New System.Drawing.Size(45, 20)
        Me.btnAccept.TabIndex = 11
        Me.btnAccept.Text = "Accept"
        '
        'btnBack
        '
        Me.btnBack.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnBack.Location = New System.Drawing.Point(192, 247)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(45, 20)
        Me.btnBack.TabIndex = 12
        Me.btnBack.Text = "Back"
        '
        'btnLookup
        '
        Me.btnLookup.Image = CType(resources.GetObject("btnLookup.Image"), System.Drawing.Image)
        Me.btnLookup.Location = New System.Drawing.Point(211, 5)
        Me.btnLookup.Name = "btnLookup"
        Me.btnLookup.Size = New System.Drawing.Size(26, 19)
        '
        'lblMemoDate
        '
        Me.lblMemoDate.Enabled = False
        Me.lblMemoDate.Location = New System.Drawing.Point(74, 47)
        Me.lblMemoDate.Name = "lblMemoDate"
        Me.lblMemoDate.Size = New System.Drawing.Size(163, 19)
        Me.lblMemoDate.Visible = False
        '
        'btnCancel
        '
        Me.btnCancel.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnCancel.Location = New System.Drawing.Point(145, 247)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(45, 20)
        Me.btnCancel.TabIndex = 17
        Me.btnCancel.Text = "Cancel"
        '
        'txtMemoDummy
        '
        Me.txtMemoDummy.Enabled = False
        Me.txtMemoDummy.Location = New System.Drawing.Point(74, 43)
        Me.txtMemoDummy.Name = "txtMemoDummy"
        Me.txtMemoDummy.Size = New System.Drawing.Size(163, 21)
        Me.txtMemoDummy.TabIndex = 2
        Me.txtMemoDummy.TabStop = False
        Me.txtMemoDummy.Visible = False
        '
        'btnOkay
        '
        Me.btnOkay.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnOkay.Location = New System.Drawing.Point(192, 247)
        Me.btnOkay.Name = "btnOkay"
        Me.btnOkay.Size = New System.Drawing.Size(45, 20)
        Me.btnOkay.TabIndex = 24
        Me.btnOkay.TabStop = False
        Me.btnOkay.Text = "OK"
        '
        'frmMemo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.btnOkay)
        Me.Controls.Add(Me.txtMemoDummy)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblMemoDate)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.btnAccept)
        Me.Controls.Add(Me.txtMemo)
        Me.Controls.Add(Me.btnLookup)
        Me.Controls.Add(Me.txtMemoCode)
        Me.Controls.Add(Me.txtSubject)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Menu = Me.mnuMain
        Me.Name = "frmMemo"
        Me.Text = "Memo"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtSubject As System.Windows.Forms.TextBox
    Friend WithEvents txtMemoCode As System.Windows.Forms.TextBox
    Friend WithEvents mnuEdit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOptions As System.Windows.Forms.MenuItem
    Friend WithEvents txtMemo As System.Windows.Forms.TextBox
    Friend WithEvents btnAccept As System.Windows.Forms.Button
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents SIP As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents btnLookup As System.Windows.Forms.PictureBox
    Friend WithEvents lblMemoDate As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents txtMemoDummy As System.Windows.Forms.TextBox
    Friend WithEvents btnOkay As System.Windows.Forms.Button
    Friend WithEvents mnuSync As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAboutSP As System.Windows.Forms.MenuItem
#End Region

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmContactMaintenance
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Private mnuMain As System.Windows.Forms.MainMenu

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmContactMaintenance))
        Me.mnuMain = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.mnuOptions = New System.Windows.Forms.MenuItem
        Me.mnuSync = New System.Windows.Forms.MenuItem
        Me.mnuAbout = New System.Windows.Forms.MenuItem
        Me.iplSIP = New Microsoft.WindowsCE.Forms.InputPanel
        Me.pnlMain = New System.Windows.Forms.Panel
        Me.pnlMiddle = New System.Windows.Forms.Panel
        Me.txtContactEmail = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtContactExt2 = New System.Windows.Forms.TextBox
        Me.txtContactExt1 = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtContactFax = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtContactPhone2 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtContactPhone1 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.chkPrimary = New System.Windows.Forms.CheckBox
        Me.txtContactName = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtContactTitle = New System.Windows.Forms.TextBox
        Me.lblTitle = New System.Windows.Forms.Label
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.btnLookup = New System.Windows.Forms.PictureBox
        Me.txtContactCode = New System.Windows.Forms.TextBox
        Me.lblCustomerNo = New System.Windows.Forms.Label
        Me.pnlBottom = New System.Windows.Forms.Panel
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnEdit = New System.Windows.Forms.Button
        Me.btnDelete = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnAccept = New System.Windows.Forms.Button
        Me.pnlMain.SuspendLayout()
        Me.pnlMiddle.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuMain
        '
        Me.mnuMain.MenuItems.Add(Me.MenuItem1)
        Me.mnuMain.MenuItems.Add(Me.mnuOptions)
        '
        'MenuItem1
        '
        Me.MenuItem1.MenuItems.Add(Me.MenuItem5)
        Me.MenuItem1.Text = "Edit"
        '
        'MenuItem5
        '
        Me.MenuItem5.Text = "-"
        '
        'mnuOptions
        '
        Me.mnuOptions.MenuItems.Add(Me.mnuSync)
        Me.mnuOptions.MenuItems.Add(Me.mnuAbout)
        Me.mnuOptions.Text = "Options"
        '
        'mnuSync
        '
        Me.mnuSync.Text = "Sync"
        '
        'mnuAbout
        '
        Me.mnuAbout.Text = "About..."
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.pnlMiddle)
        Me.pnlMain.Controls.Add(Me.pnlTop)
        Me.pnlMain.Controls.Add(Me.pnlBottom)
        Me.pnlMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(240, 268)
        '
        'pnlMiddle
        '
        Me.pnlMiddle.AutoScroll = True
        Me.pnlMiddle.Controls.Add(Me.txtContactEmail)
        Me.pnlMiddle.Controls.Add(Me.Label8)
        Me.pnlMiddle.Controls.Add(Me.txtContactExt2)
        Me.pnlMiddle.Controls.Add(Me.txtContactExt1)
        Me.pnlMiddle.Controls.Add(Me.Label7)
        Me.pnlMiddle.Controls.Add(Me.Label6)
        Me.pnlMiddle.Controls.Add(Me.txtContactFax)
        Me.pnlMiddle.Controls.Add(Me.Label5)
        Me.pnlMiddle.Controls.Add(Me.txtContactPhone2)
        Me.pnlMiddle.Controls.Add(Me.Label4)
        Me.pnlMiddle.Controls.Add(Me.txtContactPhone1)
        Me.pnlMiddle.Controls.Add(Me.Label3)
        Me.pnlMiddle.Controls.Add(Me.Label2)
        Me.pnlMiddle.Controls.Add(Me.chkPrimary)
        Me.pnlMiddle.Controls.Add(Me.txtContactName)
        Me.pnlMiddle.Controls.Add(Me.Label1)
        Me.pnlMiddle.Controls.Add(Me.txtContactTitle)
        Me.pnlMiddle.Controls.Add(Me.lblTitle)
        Me.pnlMiddle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMiddle.Location = New System.Drawing.Point(0, 31)
        Me.pnlMiddle.Name = "pnlMiddle"
        Me.pnlMiddle.Size = New System.Drawing.Size(240, 205)
        '
        'txtContactEmail
        '
        Me.txtContactEmail.Location = New System.Drawing.Point(54, 268)
        Me.txtContactEmail.MaxLength = 50
        Me.txtContactEmail.Name = "txtContactEmail"
        Me.txtContactEmail.Size = New System.Drawing.Size(170, 21)
        Me.txtContactEmail.TabIndex = 32
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(3, 272)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(51, 17)
        Me.Label8.Text = "Email"
        '
        'txtContactExt2
        '
        Me.txtContactExt2.Location = New System.Drawing.Point(175, 228)
        Me.txtContactExt2.MaxLength = 5
        Me.txtContactExt2.Name = "txtContactExt2"
        Me.txtContactExt2.Size = New System.Drawing.Size(49, 21)
        Me.txtContactExt2.TabIndex = 21
        '
        'txtContactExt1
        '
        Me.txtContactExt1.Location = New System.Drawing.Point(175, 208)
        Me.txtContactExt1.MaxLength = 5
        Me.txtContactExt1.Name = "txtContactExt1"
        Me.txtContactExt1.Size = New System.Drawing.Size(49, 21)
        Me.txtContactExt1.TabIndex = 20
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(160, 230)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(12, 18)
        Me.Label7.Text = "X"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(160, 211)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(12, 18)
        Me.Label6.Text = "X"
        '
        'txtContactFax
        '
        Me.txtContactFax.Location = New System.Drawing.Point(54, 248)
        Me.txtContactFax.MaxLength = 17
        Me.txtContactFax.Name = "txtContactFax"
        Me.txtContactFax.Size = New System.Drawing.Size(170, 21)
        Me.txtContactFax.TabIndex = 14
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(3, 251)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(51, 17)
        Me.Label5.Text = "Fax"
        '
        'txtContactPhone2
        '
        Me.txtContactPhone2.Location = New System.Drawing.Point(54, 228)
        Me.txtContactPhone2.MaxLength = 17
        Me.txtContactPhone2.Name = "txtContactPhone2"
        Me.txtContactPhone2.Size = New System.Drawing.Size(100, 21)
        Me.txtContactPhone2.TabIndex = 12
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(3, 231)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(51, 17)
        Me.Label4.Text = "Phone 2"
        '
        'txtContactPhone1
        '
        Me.txtContactPhone1.Location = New System.Drawing.Point(54, 208)
        Me.txtContactPhone1.MaxLength = 17
        Me.txtContactPhone1.Name = "txtContactPhone1"
        Me.txtContactPhone1.Size = New System.Drawing.Size(100, 21)
        Me.txtContactPhone1.TabIndex = 10
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(3, 210)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(51, 17)
        Me.Label3.Text = "Phone 1"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(153, 54)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 16)
        Me.Label2.Text = "Primary"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkPrimary
        '
        Me.chkPrimary.Location = New System.Drawing.Point(202, 50)
        Me.chkPrimary.Name = "chkPrimary"
        Me.chkPrimary.Size = New System.Drawing.Size(20, 24)
        Me.chkPrimary.TabIndex = 5
        '
        'txtContactName
        '
        Me.txtContactName.Location = New System.Drawing.Point(54, 23)
        Me.txtContactName.MaxLength = 30
        Me.txtContactName.Name = "txtContactName"
        Me.txtContactName.Size = New System.Drawing.Size(170, 21)
        Me.txtContactName.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(3, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(51, 17)
        Me.Label1.Text = "Name"
        '
        'txtContactTitle
        '
        Me.txtContactTitle.Location = New System.Drawing.Point(54, 3)
        Me.txtContactTitle.MaxLength = 15
        Me.txtContactTitle.Name = "txtContactTitle"
        Me.txtContactTitle.Size = New System.Drawing.Size(170, 21)
        Me.txtContactTitle.TabIndex = 1
        '
        'lblTitle
        '
        Me.lblTitle.Location = New System.Drawing.Point(2, 6)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(51, 17)
        Me.lblTitle.Text = "Title"
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.btnLookup)
        Me.pnlTop.Controls.Add(Me.txtContactCode)
        Me.pnlTop.Controls.Add(Me.lblCustomerNo)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(240, 31)
        '
        'btnLookup
        '
        Me.btnLookup.Image = CType(resources.GetObject("btnLookup.Image"), System.Drawing.Image)
        Me.btnLookup.Location = New System.Drawing.Point(195, 5)
        Me.btnLookup.Name = "btnLookup"
        Me.btnLookup.Size = New System.Drawing.Size(25, 20)
        '
        'txtContactCode
        '
        Me.txtContactCode.Location = New System.Drawing.Point(84, 5)
        Me.txtContactCode.MaxLength = 10
        Me.txtContactCode.Name = "txtContactCode"
        Me.txtContactCode.Size = New System.Drawing.Size(109, 21)
        Me.txtContactCode.TabIndex = 4
        Me.txtContactCode.Text = " "
        '
        'lblCustomerNo
        '
        Me.lblCustomerNo.Location = New System.Drawing.Point(5, 8)
        Me.lblCustomerNo.Name = "lblCustomerNo"
        Me.lblCustomerNo.Size = New System.Drawing.Size(84, 17)
        Me.lblCustomerNo.Text = "Contact Code"
        '
        'pnlBottom
        '
        Me.pnlBottom.Controls.Add(Me.btnOK)
        Me.pnlBottom.Controls.Add(Me.btnEdit)
        Me.pnlBottom.Controls.Add(Me.btnDelete)
        Me.pnlBottom.Controls.Add(Me.btnCancel)
        Me.pnlBottom.Controls.Add(Me.btnAccept)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 236)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(240, 32)
        '
        'btnOK
        '
        Me.btnOK.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnOK.Location = New System.Drawing.Point(3, 6)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(45, 20)
        Me.btnOK.TabIndex = 11
        Me.btnOK.Text = "OK"
        '
        'btnEdit
        '
        Me.btnEdit.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnEdit.Location = New System.Drawing.Point(49, 6)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(45, 20)
        Me.btnEdit.TabIndex = 10
        Me.btnEdit.Text = "Edit"
        '
        'btnDelete
        '
        Me.btnDelete.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnDelete.Location = New System.Drawing.Point(141, 6)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(45, 20)
        Me.btnDelete.TabIndex = 9
        Me.btnDelete.Text = "Delete"
        '
        'btnCancel
        '
        Me.btnCancel.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnCancel.Location = New System.Drawing.Point(95, 6)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(45, 20)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = "Cancel"
        '
        'btnAccept
        '
        Me.btnAccept.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnAccept.Location = New System.Drawing.Point(3, 6)
        Me.btnAccept.Name = "btnAccept"
        Me.btnAccept.Size = New System.Drawing.Size(45, 20)
        Me.btnAccept.TabIndex = 7
        Me.btnAccept.Text = "Accept"
        '
        'frmContactMaintenance
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.pnlMain)
        Me.Menu = Me.mnuMain
        Me.Name = "frmContactMaintenance"
        Me.Text = "Contact"
        Me.pnlMain.ResumeLayout(False)
        Me.pnlMiddle.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.pnlBottom.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOptions As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSync As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem
    Friend WithEvents iplSIP As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnAccept As System.Windows.Forms.Button
    Friend WithEvents pnlMiddle As System.Windows.Forms.Panel
    Friend WithEvents txtContactEmail As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtContactExt2 As System.Windows.Forms.TextBox
    Friend WithEvents txtContactExt1 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtContactFax As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtContactPhone2 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtContactPhone1 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkPrimary As System.Windows.Forms.CheckBox
    Friend WithEvents txtContactName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtContactTitle As System.Windows.Forms.TextBox
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents btnLookup As System.Windows.Forms.PictureBox
    Private WithEvents txtContactCode As System.Windows.Forms.TextBox
    Friend WithEvents lblCustomerNo As System.Windows.Forms.Label
End Class

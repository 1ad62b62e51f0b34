<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCustomerView
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCustomerView))
        Me.mnuMainCust = New System.Windows.Forms.MainMenu()
        Me.mnuGoTo = New System.Windows.Forms.MenuItem()
        Me.mnuInventory = New System.Windows.Forms.MenuItem()
        Me.mnuOrderEntry = New System.Windows.Forms.MenuItem()
        Me.mnuViewMemo = New System.Windows.Forms.MenuItem()
        Me.mnuOptions = New System.Windows.Forms.MenuItem()
        Me.mnuLookupByName = New System.Windows.Forms.MenuItem()
        Me.mnuSync = New System.Windows.Forms.MenuItem()
        Me.mnuChangeCom = New System.Windows.Forms.MenuItem()
        Me.MenuItem10 = New System.Windows.Forms.MenuItem()
        Me.mnuAboutSP = New System.Windows.Forms.MenuItem()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.tabCustomer = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.btnContactLookup = New System.Windows.Forms.PictureBox()
        Me.txtPrimaryContact = New System.Windows.Forms.TextBox()
        Me.txtExt = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtAddress3 = New System.Windows.Forms.TextBox()
        Me.txtAddress2 = New System.Windows.Forms.TextBox()
        Me.txtAddress1 = New System.Windows.Forms.TextBox()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtFax = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtPhone = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtZip = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtState = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtCity = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.dgOrder = New System.Windows.Forms.DataGrid()
        Me.txtCreditAvail = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.btnEdit = New System.Windows.Forms.Button()
        Me.btnOrder = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnAccept = New System.Windows.Forms.Button()
        Me.btnLastRec = New System.Windows.Forms.PictureBox()
        Me.btnNextRec = New System.Windows.Forms.PictureBox()
        Me.btnPrevRec = New System.Windows.Forms.PictureBox()
        Me.btnFirstRec = New System.Windows.Forms.PictureBox()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.txtCustomerName = New System.Windows.Forms.TextBox()
        Me.btnLookup = New System.Windows.Forms.PictureBox()
        Me.lblName = New System.Windows.Forms.Label()
        Me.btnContacts = New System.Windows.Forms.Button()
        Me.txtCustomerNo = New System.Windows.Forms.TextBox()
        Me.lblCustomerNo = New System.Windows.Forms.Label()
        Me.iplSIP = New Microsoft.WindowsCE.Forms.InputPanel()
        Me.bdsCustomer = New System.Windows.Forms.BindingSource(Me.components)
        Me.pnlMain.SuspendLayout()
        Me.tabCustomer.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuMainCust
        '
        Me.mnuMainCust.MenuItems.Add(Me.mnuGoTo)
        Me.mnuMainCust.MenuItems.Add(Me.mnuOptions)
        '
        'mnuGoTo
        '
        Me.mnuGoTo.MenuItems.Add(Me.mnuInventory)
        Me.mnuGoTo.MenuItems.Add(Me.mnuOrderEntry)
        Me.mnuGoTo.MenuItems.Add(Me.mnuViewMemo)
        Me.mnuGoTo.Text = "Goto"
        '
        'mnuInventory
        '
        Me.mnuInventory.Text = "Inventory"
        '
        'mnuOrderEntry
        '
        Me.mnuOrderEntry.Text = "Order Entry"
        '
        'mnuViewMemo
        '
        Me.mnuViewMemo.Text = "View memos"
        '
        'mnuOptions
        '
        Me.mnuOptions.MenuItems.Add(Me.mnuLookupByName)
        Me.mnuOptions.MenuItems.Add(Me.mnuSync)
        Me.mnuOptions.MenuItems.Add(Me.mnuChangeCom)
        Me.mnuOptions.MenuItems.Add(Me.MenuItem10)
        Me.mnuOptions.MenuItems.Add(Me.mnuAboutSP)
        Me.mnuOptions.Text = "Options"
        '
        'mnuLookupByName
        '
        Me.mnuLookupByName.Text = "Lookup by Name"
        '
        'mnuSync
        '
        Me.mnuSync.Text = "Sync"
        '
        'mnuChangeCom
        '
        Me.mnuChangeCom.Text = "Change Company"
        '
        'MenuItem10
        '
        Me.MenuItem10.Text = "-"
        '
        'mnuAboutSP
        '
        Me.mnuAboutSP.Text = "About..."
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.tabCustomer)
        Me.pnlMain.Controls.Add(Me.pnlBottom)
        Me.pnlMain.Controls.Add(Me.pnlTop)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(240, 268)
        '
        'tabCustomer
        '
        Me.tabCustomer.Controls.Add(Me.TabPage1)
        Me.tabCustomer.Controls.Add(Me.TabPage2)
        Me.tabCustomer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabCustomer.Location = New System.Drawing.Point(0, 46)
        Me.tabCustomer.Name = "tabCustomer"
        Me.tabCustomer.SelectedIndex = 0
        Me.tabCustomer.Size = New System.Drawing.Size(240, 175)
        Me.tabCustomer.TabIndex = 3
        '
        'TabPage1
        '
        Me.TabPage1.AutoScroll = True
        Me.TabPage1.Controls.Add(Me.btnContactLookup)
        Me.TabPage1.Controls.Add(Me.txtPrimaryContact)
        Me.TabPage1.Controls.Add(Me.txtExt)
        Me.TabPage1.Controls.Add(Me.Label10)
        Me.TabPage1.Controls.Add(Me.txtAddress3)
        Me.TabPage1.Controls.Add(Me.txtAddress2)
        Me.TabPage1.Controls.Add(Me.txtAddress1)
        Me.TabPage1.Controls.Add(Me.txtEmail)
        Me.TabPage1.Controls.Add(Me.Label8)
        Me.TabPage1.Controls.Add(Me.txtFax)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Controls.Add(Me.txtPhone)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.txtZip)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.txtState)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.txtCity)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Location = New System.Drawing.Point(0, 0)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(240, 152)
        Me.TabPage1.Text = "Main"
        '
        'btnContactLookup
        '
        Me.btnContactLookup.Image = CType(resources.GetObject("btnContactLookup.Image"), System.Drawing.Image)
        Me.btnContactLookup.Location = New System.Drawing.Point(197, 101)
        Me.btnContactLookup.Name = "btnContactLookup"
        Me.btnContactLookup.Size = New System.Drawing.Size(25, 19)
        '
        'txtPrimaryContact
        '
        Me.txtPrimaryContact.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.txtPrimaryContact.Location = New System.Drawing.Point(115, 100)
        Me.txtPrimaryContact.MaxLength = 10
        Me.txtPrimaryContact.Name = "txtPrimaryContact"
        Me.txtPrimaryContact.ReadOnly = True
        Me.txtPrimaryContact.Size = New System.Drawing.Size(80, 21)
        Me.txtPrimaryContact.TabIndex = 47
        '
        'txtExt
        '
        Me.txtExt.Location = New System.Drawing.Point(179, 120)
        Me.txtExt.MaxLength = 5
        Me.txtExt.Name = "txtExt"
        Me.txtExt.Size = New System.Drawing.Size(44, 21)
        Me.txtExt.TabIndex = 37
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(166, 122)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(11, 18)
        Me.Label10.Text = "X"
        '
        'txtAddress3
        '
        Me.txtAddress3.Location = New System.Drawing.Point(65, 40)
        Me.txtAddress3.MaxLength = 30
        Me.txtAddress3.Name = "txtAddress3"
        Me.txtAddress3.Size = New System.Drawing.Size(159, 21)
        Me.txtAddress3.TabIndex = 27
        '
        'txtAddress2
        '
        Me.txtAddress2.Location = New System.Drawing.Point(65, 20)
        Me.txtAddress2.MaxLength = 30
        Me.txtAddress2.Name = "txtAddress2"
        Me.txtAddress2.Size = New System.Drawing.Size(159, 21)
        Me.txtAddress2.TabIndex = 26
        '
        'txtAddress1
        '
        Me.txtAddress1.Location = New System.Drawing.Point(65, 0)
        Me.txtAddress1.MaxLength = 30
        Me.txtAddress1.Name = "txtAddress1"
        Me.txtAddress1.Size = New System.Drawing.Size(159, 21)
        Me.txtAddress1.TabIndex = 25
        '
        'txtEmail
        '
        Me.txtEmail.Location = New System.Drawing.Point(64, 159)
        Me.txtEmail.MaxLength = 50
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(159, 21)
        Me.txtEmail.TabIndex = 16
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(2, 162)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(42, 18)
        Me.Label8.Text = "Email"
        '
        'txtFax
        '
        Me.txtFax.Location = New System.Drawing.Point(64, 140)
        Me.txtFax.MaxLength = 17
        Me.txtFax.Name = "txtFax"
        Me.txtFax.Size = New System.Drawing.Size(159, 21)
        Me.txtFax.TabIndex = 14
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(2, 141)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(40, 16)
        Me.Label7.Text = "Fax"
        '
        'txtPhone
        '
        Me.txtPhone.Location = New System.Drawing.Point(64, 120)
        Me.txtPhone.MaxLength = 17
        Me.txtPhone.Name = "txtPhone"
        Me.txtPhone.Size = New System.Drawing.Size(100, 21)
        Me.txtPhone.TabIndex = 12
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(2, 124)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(53, 15)
        Me.Label6.Text = "Phone"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(2, 104)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(92, 16)
        Me.Label5.Text = "Primary Contact"
        '
        'txtZip
        '
        Me.txtZip.Location = New System.Drawing.Point(115, 80)
        Me.txtZip.MaxLength = 10
        Me.txtZip.Name = "txtZip"
        Me.txtZip.Size = New System.Drawing.Size(109, 21)
        Me.txtZip.TabIndex = 8
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(92, 84)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(22, 15)
        Me.Label4.Text = "Zip"
        '
        'txtState
        '
        Me.txtState.Location = New System.Drawing.Point(65, 80)
        Me.txtState.MaxLength = 2
        Me.txtState.Name = "txtState"
        Me.txtState.Size = New System.Drawing.Size(25, 21)
        Me.txtState.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(2, 84)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 14)
        Me.Label3.Text = "State"
        '
        'txtCity
        '
        Me.txtCity.Location = New System.Drawing.Point(65, 60)
        Me.txtCity.MaxLength = 20
        Me.txtCity.Name = "txtCity"
        Me.txtCity.Size = New System.Drawing.Size(159, 21)
        Me.txtCity.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(2, 65)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 13)
        Me.Label2.Text = "City"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(2, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 16)
        Me.Label1.Text = "Address"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.dgOrder)
        Me.TabPage2.Controls.Add(Me.txtCreditAvail)
        Me.TabPage2.Controls.Add(Me.Label9)
        Me.TabPage2.Location = New System.Drawing.Point(0, 0)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(240, 152)
        Me.TabPage2.Text = "Orders"
        '
        'dgOrder
        '
        Me.dgOrder.BackgroundColor = System.Drawing.Color.FromArgb(CType(128, Byte), CType(128, Byte), CType(128, Byte))
        Me.dgOrder.Location = New System.Drawing.Point(3, 22)
        Me.dgOrder.Name = "dgOrder"
        Me.dgOrder.Size = New System.Drawing.Size(234, 129)
        Me.dgOrder.TabIndex = 5
        '
        'txtCreditAvail
        '
        Me.txtCreditAvail.Location = New System.Drawing.Point(74, 0)
        Me.txtCreditAvail.Name = "txtCreditAvail"
        Me.txtCreditAvail.ReadOnly = True
        Me.txtCreditAvail.Size = New System.Drawing.Size(163, 21)
        Me.txtCreditAvail.TabIndex = 1
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(3, 4)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(67, 18)
        Me.Label9.Text = "Credit Avail"
        '
        'pnlBottom
        '
        Me.pnlBottom.Controls.Add(Me.btnEdit)
        Me.pnlBottom.Controls.Add(Me.btnOrder)
        Me.pnlBottom.Controls.Add(Me.btnDelete)
        Me.pnlBottom.Controls.Add(Me.btnCancel)
        Me.pnlBottom.Controls.Add(Me.btnAccept)
        Me.pnlBottom.Controls.Add(Me.btnLastRec)
        Me.pnlBottom.Controls.Add(Me.btnNextRec)
        Me.pnlBottom.Controls.Add(Me.btnPrevRec)
        Me.pnlBottom.Controls.Add(Me.btnFirstRec)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 221)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(240, 47)
        '
        'btnEdit
        '
        Me.btnEdit.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnEdit.Location = New System.Drawing.Point(49, 25)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(45, 20)
        Me.btnEdit.TabIndex = 15
        Me.btnEdit.Text = "Edit"
        '
        'btnOrder
        '
        Me.btnOrder.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnOrder.Location = New System.Drawing.Point(141, 25)
        Me.btnOrder.Name = "btnOrder"
        Me.btnOrder.Size = New System.Drawing.Size(45, 20)
        Me.btnOrder.TabIndex = 10
        Me.btnOrder.Text = "Order"
        '
        'btnDelete
        '
        Me.btnDelete.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnDelete.Location = New System.Drawing.Point(95, 25)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(45, 20)
        Me.btnDelete.TabIndex = 9
        Me.btnDelete.Text = "Delete"
        '
        'btnCancel
        '
        Me.btnCancel.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnCancel.Location = New System.Drawing.Point(49, 25)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(45, 20)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = "Cancel"
        '
        'btnAccept
        '
        Me.btnAccept.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnAccept.Location = New System.Drawing.Point(3, 25)
        Me.btnAccept.Name = "btnAccept"
        Me.btnAccept.Size = New System.Drawing.Size(45, 20)
        Me.btnAccept.TabIndex = 7
        Me.btnAccept.Text = "Accept"
        '
        'btnLastRec
        '
        Me.btnLastRec.Image = CType(resources.GetObject("btnLastRec.Image"), System.Drawing.Image)
        Me.btnLastRec.Location = New System.Drawing.Point(79, 3)
        Me.btnLastRec.Name = "btnLastRec"
        Me.btnLastRec.Size = New System.Drawing.Size(20, 20)
        Me.btnLastRec.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'btnNextRec
        '
        Me.btnNextRec.Image = CType(resources.GetObject("btnNextRec.Image"), System.Drawing.Image)
        Me.btnNextRec.Location = New System.Drawing.Point(53, 3)
        Me.btnNextRec.Name = "btnNextRec"
        Me.btnNextRec.Size = New System.Drawing.Size(20, 20)
        Me.btnNextRec.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'btnPrevRec
        '
        Me.btnPrevRec.Image = CType(resources.GetObject("btnPrevRec.Image"), System.Drawing.Image)
        Me.btnPrevRec.Location = New System.Drawing.Point(27, 3)
        Me.btnPrevRec.Name = "btnPrevRec"
        Me.btnPrevRec.Size = New System.Drawing.Size(20, 20)
        Me.btnPrevRec.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'btnFirstRec
        '
        Me.btnFirstRec.Image = CType(resources.GetObject("btnFirstRec.Image"), System.Drawing.Image)
        Me.btnFirstRec.Location = New System.Drawing.Point(1, 3)
        Me.btnFirstRec.Name = "btnFirstRec"
        Me.btnFirstRec.Size = New System.Drawing.Size(20, 20)
        Me.btnFirstRec.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.txtCustomerName)
        Me.pnlTop.Controls.Add(Me.btnLookup)
        Me.pnlTop.Controls.Add(Me.lblName)
        Me.pnlTop.Controls.Add(Me.btnContacts)
        Me.pnlTop.Controls.Add(Me.txtCustomerNo)
        Me.pnlTop.Controls.Add(Me.lblCustomerNo)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(240, 46)
        '
        'txtCustomerName
        '
        Me.txtCustomerName.Location = New System.Drawing.Point(44, 23)
        Me.txtCustomerName.MaxLength = 30
        Me.txtCustomerName.Name = "txtCustomerName"
        Me.txtCustomerName.Size = New System.Drawing.Size(193, 21)
        Me.txtCustomerName.TabIndex = 5
        '
        'btnLookup
        '
        Me.btnLookup.Image = CType(resources.GetObject("btnLookup.Image"), System.Drawing.Image)
        Me.btnLookup.Location = New System.Drawing.Point(151, 2)
        Me.btnLookup.Name = "btnLookup"
        Me.btnLookup.Size = New System.Drawing.Size(25, 20)
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(3, 27)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(36, 17)
        Me.lblName.Text = "Name"
        '
        'btnContacts
        '
        Me.btnContacts.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnContacts.Location = New System.Drawing.Point(179, 3)
        Me.btnContacts.Name = "btnContacts"
        Me.btnContacts.Size = New System.Drawing.Size(58, 19)
        Me.btnContacts.TabIndex = 3
        Me.btnContacts.Text = "Contacts"
        '
        'txtCustomerNo
        '
        Me.txtCustomerNo.Location = New System.Drawing.Point(44, 3)
        Me.txtCustomerNo.MaxLength = 10
        Me.txtCustomerNo.Name = "txtCustomerNo"
        Me.txtCustomerNo.Size = New System.Drawing.Size(106, 21)
        Me.txtCustomerNo.TabIndex = 1
        Me.txtCustomerNo.TabStop = False
        Me.txtCustomerNo.Text = " "
        '
        'lblCustomerNo
        '
        Me.lblCustomerNo.Location = New System.Drawing.Point(3, 7)
        Me.lblCustomerNo.Name = "lblCustomerNo"
        Me.lblCustomerNo.Size = New System.Drawing.Size(22, 17)
        Me.lblCustomerNo.Text = "No."
        '
        'frmCustomerView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.pnlMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Menu = Me.mnuMainCust
        Me.MinimizeBox = False
        Me.Name = "frmCustomerView"
        Me.Text = " Customer"
        Me.pnlMain.ResumeLayout(False)
        Me.tabCustomer.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private mnuMainCust As System.Windows.Forms.MainMenu
    Friend WithEvents mnuGoTo As System.Windows.Forms.MenuItem
    Friend WithEvents mnuInventory As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOrderEntry As System.Windows.Forms.MenuItem
    Friend WithEvents mnuViewMemo As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOptions As System.Windows.Forms.MenuItem
    Friend WithEvents mnuLookupByName As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSync As System.Windows.Forms.MenuItem
    Friend WithEvents mnuChangeCom As System.Windows.Forms.MenuItem
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents btnLookup As System.Windows.Forms.PictureBox
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents btnContacts As System.Windows.Forms.Button
    Private WithEvents txtCustomerNo As System.Windows.Forms.TextBox
    Friend WithEvents lblCustomerNo As System.Windows.Forms.Label
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents btnOrder As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnAccept As System.Windows.Forms.Button
    Friend WithEvents iplSIP As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents tabCustomer As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAboutSP As System.Windows.Forms.MenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtZip As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtState As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtCity As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtPhone As System.Windows.Forms.TextBox
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtFax As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents bdsCustomer As System.Windows.Forms.BindingSource
    Friend WithEvents txtAddress2 As System.Windows.Forms.TextBox
    Friend WithEvents txtAddress1 As System.Windows.Forms.TextBox
    Friend WithEvents txtAddress3 As System.Windows.Forms.TextBox
    Friend WithEvents btnLastRec As System.Windows.Forms.PictureBox
    Friend WithEvents btnNextRec As System.Windows.Forms.PictureBox
    Friend WithEvents btnPrevRec As System.Windows.Forms.PictureBox
    Friend WithEvents btnFirstRec As System.Windows.Forms.PictureBox
    Friend WithEvents txtCreditAvail As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents txtExt As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtPrimaryContact As System.Windows.Forms.TextBox
    Friend WithEvents btnContactLookup As System.Windows.Forms.PictureBox
    Friend WithEvents txtCustomerName As System.Windows.Forms.TextBox
    Friend WithEvents dgOrder As System.Windows.Forms.DataGrid
End Class

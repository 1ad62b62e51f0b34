<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOrderLines
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Private mainMenu1 As System.Windows.Forms.MainMenu

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOrderLines))
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.mnuPrice = New System.Windows.Forms.MenuItem
        Me.mnuPricing = New System.Windows.Forms.MenuItem
        Me.mnuOptions = New System.Windows.Forms.MenuItem
        Me.mnuSync = New System.Windows.Forms.MenuItem
        Me.mnuAboutSP = New System.Windows.Forms.MenuItem
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.txtWhse = New System.Windows.Forms.TextBox
        Me.btnWhseLookup = New System.Windows.Forms.PictureBox
        Me.txtComment = New System.Windows.Forms.TextBox
        Me.btnItemLookup = New System.Windows.Forms.PictureBox
        Me.txtExtension = New System.Windows.Forms.TextBox
        Me.lblExtension = New System.Windows.Forms.Label
        Me.chkDisc = New System.Windows.Forms.CheckBox
        Me.txtPrice = New System.Windows.Forms.TextBox
        Me.lblPrice = New System.Windows.Forms.Label
        Me.txtQty = New System.Windows.Forms.TextBox
        Me.txtDisc = New System.Windows.Forms.TextBox
        Me.lblDiscount = New System.Windows.Forms.Label
        Me.txtUM = New System.Windows.Forms.TextBox
        Me.lblUM = New System.Windows.Forms.Label
        Me.txtPriceLevel = New System.Windows.Forms.TextBox
        Me.lblPriceLevel = New System.Windows.Forms.Label
        Me.txtDesc1 = New System.Windows.Forms.TextBox
        Me.txtItemNo = New System.Windows.Forms.TextBox
        Me.cboType = New System.Windows.Forms.ComboBox
        Me.lblQty = New System.Windows.Forms.Label
        Me.lblWhse = New System.Windows.Forms.Label
        Me.lblDesc = New System.Windows.Forms.Label
        Me.lblItemNo = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.pnlBottom = New System.Windows.Forms.Panel
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnDelete = New System.Windows.Forms.Button
        Me.btnAccept = New System.Windows.Forms.Button
        Me.iplSIP = New Microsoft.WindowsCE.Forms.InputPanel
        Me.pnlTop.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.mnuPrice)
        Me.mainMenu1.MenuItems.Add(Me.mnuOptions)
        '
        'mnuPrice
        '
        Me.mnuPrice.MenuItems.Add(Me.mnuPricing)
        Me.mnuPrice.Text = "Pricing"
        '
        'mnuPricing
        '
        Me.mnuPricing.Text = "Pricing"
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
        'pnlTop
        '
        Me.pnlTop.AutoScroll = True
        Me.pnlTop.Controls.Add(Me.txtWhse)
        Me.pnlTop.Controls.Add(Me.btnWhseLookup)
        Me.pnlTop.Controls.Add(Me.txtComment)
        Me.pnlTop.Controls.Add(Me.btnItemLookup)
        Me.pnlTop.Controls.Add(Me.txtExtension)
        Me.pnlTop.Controls.Add(Me.lblExtension)
        Me.pnlTop.Controls.Add(Me.chkDisc)
        Me.pnlTop.Controls.Add(Me.txtPrice)
        Me.pnlTop.Controls.Add(Me.lblPrice)
        Me.pnlTop.Controls.Add(Me.txtQty)
        Me.pnlTop.Controls.Add(Me.txtDisc)
        Me.pnlTop.Controls.Add(Me.lblDiscount)
        Me.pnlTop.Controls.Add(Me.txtUM)
        Me.pnlTop.Controls.Add(Me.lblUM)
        Me.pnlTop.Controls.Add(Me.txtPriceLevel)
        Me.pnlTop.Controls.Add(Me.lblPriceLevel)
        Me.pnlTop.Controls.Add(Me.txtDesc1)
        Me.pnlTop.Controls.Add(Me.txtItemNo)
        Me.pnlTop.Controls.Add(Me.cboType)
        Me.pnlTop.Controls.Add(Me.lblQty)
        Me.pnlTop.Controls.Add(Me.lblWhse)
        Me.pnlTop.Controls.Add(Me.lblDesc)
        Me.pnlTop.Controls.Add(Me.lblItemNo)
        Me.pnlTop.Controls.Add(Me.Label1)
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(240, 240)
        '
        'txtWhse
        '
        Me.txtWhse.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.txtWhse.Location = New System.Drawing.Point(38, 87)
        Me.txtWhse.Name = "txtWhse"
        Me.txtWhse.Size = New System.Drawing.Size(38, 18)
        Me.txtWhse.TabIndex = 71
        '
        'btnWhseLookup
        '
        Me.btnWhseLookup.Image = CType(resources.GetObject("btnWhseLookup.Image"), System.Drawing.Image)
        Me.btnWhseLookup.Location = New System.Drawing.Point(78, 87)
        Me.btnWhseLookup.Name = "btnWhseLookup"
        Me.btnWhseLookup.Size = New System.Drawing.Size(18, 18)
        '
        'txtComment
        '
        Me.txtComment.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.txtComment.Location = New System.Drawing.Point(58, 49)
        Me.txtComment.MaxLength = 100
        Me.txtComment.Multiline = True
        Me.txtComment.Name = "txtComment"
        Me.txtComment.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtComment.Size = New System.Drawing.Size(166, 32)
        Me.txtComment.TabIndex = 45
        '
        'btnItemLookup
        '
        Me.btnItemLookup.Image = CType(resources.GetObject("btnItemLookup.Image"), System.Drawing.Image)
        Me.btnItemLookup.Location = New System.Drawing.Point(202, 27)
        Me.btnItemLookup.Name = "btnItemLookup"
        Me.btnItemLookup.Size = New System.Drawing.Size(18, 18)
        '
        'txtExtension
        '
        Me.txtExtension.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.txtExtension.Location = New System.Drawing.Point(150, 160)
        Me.txtExtension.Name = "txtExtension"
        Me.txtExtension.Size = New System.Drawing.Size(74, 19)
        Me.txtExtension.TabIndex = 34
        '
        'lblExtension
        '
        Me.lblExtension.Location = New System.Drawing.Point(88, 163)
        Me.lblExtension.Name = "lblExtension"
        Me.lblExtension.Size = New System.Drawing.Size(61, 16)
        Me.lblExtension.Text = "Extension"
        Me.lblExtension.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkDisc
        '
        Me.chkDisc.Location = New System.Drawing.Point(37, 159)
        Me.chkDisc.Name = "chkDisc"
        Me.chkDisc.Size = New System.Drawing.Size(45, 20)
        Me.chkDisc.TabIndex = 31
        Me.chkDisc.Text = "DC"
        '
        'txtPrice
        '
        Me.txtPrice.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.txtPrice.Location = New System.Drawing.Point(150, 135)
        Me.txtPrice.Name = "txtPrice"
        Me.txtPrice.Size = New System.Drawing.Size(74, 19)
        Me.txtPrice.TabIndex = 30
        '
        'lblPrice
        '
        Me.lblPrice.Location = New System.Drawing.Point(114, 138)
        Me.lblPrice.Name = "lblPrice"
        Me.lblPrice.Size = New System.Drawing.Size(35, 16)
        Me.lblPrice.Text = "Price"
        Me.lblPrice.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtQty
        '
        Me.txtQty.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.txtQty.Location = New System.Drawing.Point(37, 135)
        Me.txtQty.MaxLength = 10
        Me.txtQty.Name = "txtQty"
        Me.txtQty.Size = New System.Drawing.Size(59, 19)
        Me.txtQty.TabIndex = 27
        '
        'txtDisc
        '
        Me.txtDisc.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.txtDisc.Location = New System.Drawing.Point(150, 111)
        Me.txtDisc.Name = "txtDisc"
        Me.txtDisc.Size = New System.Drawing.Size(74, 19)
        Me.txtDisc.TabIndex = 26
        '
        'lblDiscount
        '
        Me.lblDiscount.Location = New System.Drawing.Point(97, 114)
        Me.lblDiscount.Name = "lblDiscount"
        Me.lblDiscount.Size = New System.Drawing.Size(52, 16)
        Me.lblDiscount.Text = "Discount"
        '
        'txtUM
        '
        Me.txtUM.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.txtUM.Location = New System.Drawing.Point(176, 87)
        Me.txtUM.MaxLength = 4
        Me.txtUM.Name = "txtUM"
        Me.txtUM.ReadOnly = True
        Me.txtUM.Size = New System.Drawing.Size(48, 18)
        Me.txtUM.TabIndex = 23
        '
        'lblUM
        '
        Me.lblUM.Location = New System.Drawing.Point(150, 87)
        Me.lblUM.Name = "lblUM"
        Me.lblUM.Size = New System.Drawing.Size(31, 16)
        Me.lblUM.Text = "U/M"
        '
        'txtPriceLevel
        '
        Me.txtPriceLevel.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.txtPriceLevel.Location = New System.Drawing.Point(118, 87)
        Me.txtPriceLevel.MaxLength = 1
        Me.txtPriceLevel.Name = "txtPriceLevel"
        Me.txtPriceLevel.Size = New System.Drawing.Size(26, 18)
        Me.txtPriceLevel.TabIndex = 20
        '
        'lblPriceLevel
        '
        Me.lblPriceLevel.Location = New System.Drawing.Point(100, 87)
        Me.lblPriceLevel.Name = "lblPriceLevel"
        Me.lblPriceLevel.Size = New System.Drawing.Size(19, 16)
        Me.lblPriceLevel.Text = "PL"
        '
        'txtDesc1
        '
        Me.txtDesc1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.txtDesc1.Location = New System.Drawing.Point(37, 49)
        Me.txtDesc1.MaxLength = 30
        Me.txtDesc1.Multiline = True
        Me.txtDesc1.Name = "txtDesc1"
        Me.txtDesc1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDesc1.Size = New System.Drawing.Size(187, 32)
        Me.txtDesc1.TabIndex = 16
        '
        'txtItemNo
        '
        Me.txtItemNo.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.txtItemNo.Location = New System.Drawing.Point(38, 27)
        Me.txtItemNo.MaxLength = 15
        Me.txtItemNo.Name = "txtItemNo"
        Me.txtItemNo.Size = New System.Drawing.Size(161, 19)
        Me.txtItemNo.TabIndex = 15
        '
        'cboType
        '
        Me.cboType.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.cboType.Items.Add("Inventory Item")
        Me.cboType.Items.Add("Misc COmment Code")
        Me.cboType.Items.Add("Misc Item Code")
        Me.cboType.Items.Add("Misc Change Code")
        Me.cboType.Items.Add("Comment")
        Me.cboType.Items.Add("Misc Charge")
        Me.cboType.Location = New System.Drawing.Point(38, 4)
        Me.cboType.Name = "cboType"
        Me.cboType.Size = New System.Drawing.Size(186, 20)
        Me.cboType.TabIndex = 9
        '
        'lblQty
        '
        Me.lblQty.Location = New System.Drawing.Point(5, 138)
        Me.lblQty.Name = "lblQty"
        Me.lblQty.Size = New System.Drawing.Size(28, 16)
        Me.lblQty.Text = "Qty"
        '
        'lblWhse
        '
        Me.lblWhse.Location = New System.Drawing.Point(2, 87)
        Me.lblWhse.Name = "lblWhse"
        Me.lblWhse.Size = New System.Drawing.Size(38, 16)
        Me.lblWhse.Text = "Whse"
        '
        'lblDesc
        '
        Me.lblDesc.Location = New System.Drawing.Point(3, 49)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Size = New System.Drawing.Size(57, 18)
        Me.lblDesc.Text = "Desc"
        '
        'lblItemNo
        '
        Me.lblItemNo.Location = New System.Drawing.Point(5, 27)
        Me.lblItemNo.Name = "lblItemNo"
        Me.lblItemNo.Size = New System.Drawing.Size(38, 16)
        Me.lblItemNo.Text = "No"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(3, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 16)
        Me.Label1.Text = "Type"
        '
        'pnlBottom
        '
        Me.pnlBottom.Controls.Add(Me.btnCancel)
        Me.pnlBottom.Controls.Add(Me.btnDelete)
        Me.pnlBottom.Controls.Add(Me.btnAccept)
        Me.pnlBottom.Location = New System.Drawing.Point(0, 244)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(240, 24)
        '
        'btnCancel
        '
        Me.btnCancel.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnCancel.Location = New System.Drawing.Point(97, 0)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(45, 20)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        '
        'btnDelete
        '
        Me.btnDelete.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnDelete.Location = New System.Drawing.Point(50, 0)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(45, 20)
        Me.btnDelete.TabIndex = 1
        Me.btnDelete.Text = "Delete"
        '
        'btnAccept
        '
        Me.btnAccept.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnAccept.Location = New System.Drawing.Point(3, 0)
        Me.btnAccept.Name = "btnAccept"
        Me.btnAccept.Size = New System.Drawing.Size(45, 20)
        Me.btnAccept.TabIndex = 0
        Me.btnAccept.Text = "Accept"
        '
        'frmOrderLines
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlTop)
        Me.Menu = Me.mainMenu1
        Me.MinimizeBox = False
        Me.Name = "frmOrderLines"
        Me.Text = "Order Lines"
        Me.pnlTop.ResumeLayout(False)
        Me.pnlBottom.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents lblItemNo As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboType As System.Windows.Forms.ComboBox
    Friend WithEvents lblQty As System.Windows.Forms.Label
    Friend WithEvents lblWhse As System.Windows.Forms.Label
    Friend WithEvents lblDesc As System.Windows.Forms.Label
    Friend WithEvents txtDesc1 As System.Windows.Forms.TextBox
    Friend WithEvents txtItemNo As System.Windows.Forms.TextBox
    Friend WithEvents txtPrice As System.Windows.Forms.TextBox
    Friend WithEvents lblPrice As System.Windows.Forms.Label
    Friend WithEvents txtQty As System.Windows.Forms.TextBox
    Friend WithEvents txtDisc As System.Windows.Forms.TextBox
    Friend WithEvents lblDiscount As System.Windows.Forms.Label
    Friend WithEvents txtUM As System.Windows.Forms.TextBox
    Friend WithEvents lblUM As System.Windows.Forms.Label
    Friend WithEvents txtPriceLevel As System.Windows.Forms.TextBox
    Friend WithEvents lblPriceLevel As System.Windows.Forms.Label
    Friend WithEvents txtExtension As System.Windows.Forms.TextBox
    Friend WithEvents lblExtension As System.Windows.Forms.Label
    Friend WithEvents chkDisc As System.Windows.Forms.CheckBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnAccept As System.Windows.Forms.Button
    Friend WithEvents btnItemLookup As System.Windows.Forms.PictureBox
    Friend WithEvents mnuPrice As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPricing As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOptions As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSync As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAboutSP As System.Windows.Forms.MenuItem
    Friend WithEvents txtComment As System.Windows.Forms.TextBox
    Friend WithEvents txtWhse As System.Windows.Forms.TextBox
    Friend WithEvents btnWhseLookup As System.Windows.Forms.PictureBox
    Friend WithEvents iplSIP As Microsoft.WindowsCE.Forms.InputPanel
End Class

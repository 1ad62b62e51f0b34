<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInventory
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInventory))
        Me.mnuMain = New System.Windows.Forms.MainMenu()
        Me.mnuGoTo = New System.Windows.Forms.MenuItem()
        Me.mnuCustomer = New System.Windows.Forms.MenuItem()
        Me.mnuOrderEntry = New System.Windows.Forms.MenuItem()
        Me.mnuOptions = New System.Windows.Forms.MenuItem()
        Me.mnuLookUpByName = New System.Windows.Forms.MenuItem()
        Me.mnuSync = New System.Windows.Forms.MenuItem()
        Me.mnuChangeCompany = New System.Windows.Forms.MenuItem()
        Me.MenuItem8 = New System.Windows.Forms.MenuItem()
        Me.mnuAbout = New System.Windows.Forms.MenuItem()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtItemNo = New System.Windows.Forms.TextBox()
        Me.btnLookup = New System.Windows.Forms.PictureBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtItemDesc = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtPrice = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtStdUM = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtFactor = New System.Windows.Forms.TextBox()
        Me.txtSalesUM = New System.Windows.Forms.TextBox()
        Me.dgInventList = New System.Windows.Forms.DataGrid()
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTextBoxColumn1 = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.DataGridTextBoxColumn2 = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.DataGridTextBoxColumn3 = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.btnLastRec = New System.Windows.Forms.PictureBox()
        Me.btnNextRec = New System.Windows.Forms.PictureBox()
        Me.btnPrevRec = New System.Windows.Forms.PictureBox()
        Me.btnFirstRec = New System.Windows.Forms.PictureBox()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.pnlBottom.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuMain
        '
        Me.mnuMain.MenuItems.Add(Me.mnuGoTo)
        Me.mnuMain.MenuItems.Add(Me.mnuOptions)
        '
        'mnuGoTo
        '
        Me.mnuGoTo.MenuItems.Add(Me.mnuCustomer)
        Me.mnuGoTo.MenuItems.Add(Me.mnuOrderEntry)
        Me.mnuGoTo.Text = "GoTo"
        '
        'mnuCustomer
        '
        Me.mnuCustomer.Text = "Customer"
        '
        'mnuOrderEntry
        '
        Me.mnuOrderEntry.Text = "Order Entry"
        '
        'mnuOptions
        '
        Me.mnuOptions.MenuItems.Add(Me.mnuLookUpByName)
        Me.mnuOptions.MenuItems.Add(Me.mnuSync)
        Me.mnuOptions.MenuItems.Add(Me.mnuChangeCompany)
        Me.mnuOptions.MenuItems.Add(Me.MenuItem8)
        Me.mnuOptions.MenuItems.Add(Me.mnuAbout)
        Me.mnuOptions.Text = "Options"
        '
        'mnuLookUpByName
        '
        Me.mnuLookUpByName.Text = "Lookup by Name"
        '
        'mnuSync
        '
        Me.mnuSync.Text = "Sync"
        '
        'mnuChangeCompany
        '
        Me.mnuChangeCompany.Text = "Change Company"
        '
        'MenuItem8
        '
        Me.MenuItem8.Text = "-"
        '
        'mnuAbout
        '
        Me.mnuAbout.Text = "About..."
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(3, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 14)
        Me.Label1.Text = "Item No"
        '
        'txtItemNo
        '
        Me.txtItemNo.Location = New System.Drawing.Point(71, 6)
        Me.txtItemNo.Name = "txtItemNo"
        Me.txtItemNo.Size = New System.Drawing.Size(133, 21)
        Me.txtItemNo.TabIndex = 1
        '
        'btnLookup
        '
        Me.btnLookup.Image = CType(resources.GetObject("btnLookup.Image"), System.Drawing.Image)
        Me.btnLookup.Location = New System.Drawing.Point(208, 5)
        Me.btnLookup.Name = "btnLookup"
        Me.btnLookup.Size = New System.Drawing.Size(25, 20)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(3, 31)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 14)
        Me.Label2.Text = "Description"
        '
        'txtItemDesc
        '
        Me.txtItemDesc.Location = New System.Drawing.Point(71, 26)
        Me.txtItemDesc.Name = "txtItemDesc"
        Me.txtItemDesc.Size = New System.Drawing.Size(163, 21)
        Me.txtItemDesc.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(3, 53)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(39, 14)
        Me.Label3.Text = "Price"
        '
        'txtPrice
        '
        Me.txtPrice.Location = New System.Drawing.Point(71, 46)
        Me.txtPrice.Name = "txtPrice"
        Me.txtPrice.Size = New System.Drawing.Size(51, 21)
        Me.txtPrice.TabIndex = 9
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(3, 71)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(52, 14)
        Me.Label4.Text = "Std U/M"
        '
        'txtStdUM
        '
        Me.txtStdUM.Location = New System.Drawing.Point(71, 65)
        Me.txtStdUM.Name = "txtStdUM"
        Me.txtStdUM.Size = New System.Drawing.Size(51, 21)
        Me.txtStdUM.TabIndex = 12
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(145, 50)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(39, 14)
        Me.Label5.Text = "Factor"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(126, 69)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(61, 18)
        Me.Label6.Text = "Sales U/M"
        '
        'txtFactor
        '
        Me.txtFactor.Location = New System.Drawing.Point(184, 46)
        Me.txtFactor.Name = "txtFactor"
        Me.txtFactor.Size = New System.Drawing.Size(50, 21)
        Me.txtFactor.TabIndex = 17
        '
        'txtSalesUM
        '
        Me.txtSalesUM.Location = New System.Drawing.Point(184, 65)
        Me.txtSalesUM.Name = "txtSalesUM"
        Me.txtSalesUM.Size = New System.Drawing.Size(50, 21)
        Me.txtSalesUM.TabIndex = 18
        '
        'dgInventList
        '
        Me.dgInventList.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.dgInventList.Location = New System.Drawing.Point(3, 88)
        Me.dgInventList.Name = "dgInventList"
        Me.dgInventList.RowHeadersVisible = False
        Me.dgInventList.Size = New System.Drawing.Size(231, 156)
        Me.dgInventList.TabIndex = 19
        Me.dgInventList.TableStyles.Add(Me.DataGridTableStyle1)
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.GridColumnStyles.Add(Me.DataGridTextBoxColumn1)
        Me.DataGridTableStyle1.GridColumnStyles.Add(Me.DataGridTextBoxColumn2)
        Me.DataGridTableStyle1.GridColumnStyles.Add(Me.DataGridTextBoxColumn3)
        '
        'DataGridTextBoxColumn1
        '
        Me.DataGridTextBoxColumn1.HeaderText = "Warehouse"
        Me.DataGridTextBoxColumn1.NullText = "Warehouse"
        Me.DataGridTextBoxColumn1.Width = 85
        '
        'DataGridTextBoxColumn2
        '
        Me.DataGridTextBoxColumn2.HeaderText = "On Hand"
        Me.DataGridTextBoxColumn2.NullText = "On Hand"
        Me.DataGridTextBoxColumn2.Width = 70
        '
        'DataGridTextBoxColumn3
        '
        Me.DataGridTextBoxColumn3.HeaderText = "Available"
        Me.DataGridTextBoxColumn3.NullText = "Available"
        Me.DataGridTextBoxColumn3.Width = 70
        '
        'pnlBottom
        '
        Me.pnlBottom.AutoScroll = True
        Me.pnlBottom.Controls.Add(Me.btnLastRec)
        Me.pnlBottom.Controls.Add(Me.btnNextRec)
        Me.pnlBottom.Controls.Add(Me.btnPrevRec)
        Me.pnlBottom.Controls.Add(Me.btnFirstRec)
        Me.pnlBottom.Location = New System.Drawing.Point(0, 244)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(240, 24)
        '
        'btnLastRec
        '
        Me.btnLastRec.Image = CType(resources.GetObject("btnLastRec.Image"), System.Drawing.Image)
        Me.btnLastRec.Location = New System.Drawing.Point(213, 2)
        Me.btnLastRec.Name = "btnLastRec"
        Me.btnLastRec.Size = New System.Drawing.Size(20, 20)
        Me.btnLastRec.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'btnNextRec
        '
        Me.btnNextRec.Image = CType(resources.GetObject("btnNextRec.Image"), System.Drawing.Image)
        Me.btnNextRec.Location = New System.Drawing.Point(189, 2)
        Me.btnNextRec.Name = "btnNextRec"
        Me.btnNextRec.Size = New System.Drawing.Size(20, 20)
        Me.btnNextRec.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'btnPrevRec
        '
        Me.btnPrevRec.Image = CType(resources.GetObject("btnPrevRec.Image"), System.Drawing.Image)
        Me.btnPrevRec.Location = New System.Drawing.Point(164, 2)
        Me.btnPrevRec.Name = "btnPrevRec"
        Me.btnPrevRec.Size = New System.Drawing.Size(20, 20)
        Me.btnPrevRec.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'btnFirstRec
        '
        Me.btnFirstRec.Image = CType(resources.GetObject("btnFirstRec.Image"), System.Drawing.Image)
        Me.btnFirstRec.Location = New System.Drawing.Point(139, 2)
        Me.btnFirstRec.Name = "btnFirstRec"
        Me.btnFirstRec.Size = New System.Drawing.Size(20, 20)
        Me.btnFirstRec.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'pnlTop
        '
        Me.pnlTop.AutoScroll = True
        Me.pnlTop.Controls.Add(Me.dgInventList)
        Me.pnlTop.Controls.Add(Me.Label4)
        Me.pnlTop.Controls.Add(Me.btnLookup)
        Me.pnlTop.Controls.Add(Me.Label2)
        Me.pnlTop.Controls.Add(Me.txtItemNo)
        Me.pnlTop.Controls.Add(Me.txtItemDesc)
        Me.pnlTop.Controls.Add(Me.Label1)
        Me.pnlTop.Controls.Add(Me.txtFactor)
        Me.pnlTop.Controls.Add(Me.txtSalesUM)
        Me.pnlTop.Controls.Add(Me.Label5)
        Me.pnlTop.Controls.Add(Me.txtStdUM)
        Me.pnlTop.Controls.Add(Me.Label3)
        Me.pnlTop.Controls.Add(Me.txtPrice)
        Me.pnlTop.Controls.Add(Me.Label6)
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(240, 244)
        '
        'frmInventory
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.pnlTop)
        Me.Controls.Add(Me.pnlBottom)
        Me.Menu = Me.mnuMain
        Me.MinimizeBox = False
        Me.Name = "frmInventory"
        Me.Text = "Inventory Inquiry"
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtItemNo As System.Windows.Forms.TextBox
    Friend WithEvents btnLookup As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtItemDesc As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtPrice As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtStdUM As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtFactor As System.Windows.Forms.TextBox
    Friend WithEvents txtSalesUM As System.Windows.Forms.TextBox
    Friend WithEvents dgInventList As System.Windows.Forms.DataGrid
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents btnLastRec As System.Windows.Forms.PictureBox
    Friend WithEvents btnNextRec As System.Windows.Forms.PictureBox
    Friend WithEvents btnPrevRec As System.Windows.Forms.PictureBox
    Friend WithEvents btnFirstRec As System.Windows.Forms.PictureBox
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents mnuGoTo As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCustomer As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOrderEntry As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOptions As System.Windows.Forms.MenuItem
    Friend WithEvents mnuLookUpByName As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSync As System.Windows.Forms.MenuItem
    Friend WithEvents mnuChangeCompany As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTextBoxColumn1 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn2 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn3 As System.Windows.Forms.DataGridTextBoxColumn

End Class

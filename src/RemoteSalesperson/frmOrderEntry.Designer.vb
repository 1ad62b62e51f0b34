<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOrderEntry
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
    Private mnuMain As System.Windows.Forms.MainMenu

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOrderEntry))
        Me.mnuMain = New System.Windows.Forms.MainMenu
        Me.mnuGoTo = New System.Windows.Forms.MenuItem
        Me.mnuCustomer = New System.Windows.Forms.MenuItem
        Me.mnuInventory = New System.Windows.Forms.MenuItem
        Me.mnuOrderList = New System.Windows.Forms.MenuItem
        Me.mnuOptions = New System.Windows.Forms.MenuItem
        Me.mnuSync = New System.Windows.Forms.MenuItem
        Me.mnuChangeCompany = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.mnuAboutSP = New System.Windows.Forms.MenuItem
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.lblOrderNo = New System.Windows.Forms.Label
        Me.txtOrderNo = New System.Windows.Forms.TextBox
        Me.lblOrderDate = New System.Windows.Forms.Label
        Me.txtOrderDate = New System.Windows.Forms.TextBox
        Me.lblCustomerNo = New System.Windows.Forms.Label
        Me.txtCustomerNo = New System.Windows.Forms.TextBox
        Me.btnCustLookup = New System.Windows.Forms.PictureBox
        Me.txtCustomerName = New System.Windows.Forms.TextBox
        Me.tabOrder = New System.Windows.Forms.TabControl
        Me.tabLines = New System.Windows.Forms.TabPage
        Me.dgLines = New System.Windows.Forms.DataGrid
        Me.tsLines = New System.Windows.Forms.DataGridTableStyle
        Me.colItemCode = New System.Windows.Forms.DataGridTextBoxColumn
        Me.colItemDesc = New System.Windows.Forms.DataGridTextBoxColumn
        Me.colQty = New System.Windows.Forms.DataGridTextBoxColumn
        Me.colExtension = New System.Windows.Forms.DataGridTextBoxColumn
        Me.tabHeader = New System.Windows.Forms.TabPage
        Me.lblShipTo = New System.Windows.Forms.Label
        Me.txtShipTo = New System.Windows.Forms.TextBox
        Me.lblShipVia = New System.Windows.Forms.Label
        Me.txtShipVia = New System.Windows.Forms.TextBox
        Me.lblConfirmTo = New System.Windows.Forms.Label
        Me.txtConfirmTo = New System.Windows.Forms.TextBox
        Me.lblPONumber = New System.Windows.Forms.Label
        Me.txtPONumber = New System.Windows.Forms.TextBox
        Me.tabTotals = New System.Windows.Forms.TabPage
        Me.lblTotal = New System.Windows.Forms.Label
        Me.txtTotal = New System.Windows.Forms.TextBox
        Me.lblAmtSubject = New System.Windows.Forms.Label
        Me.txtAmtSubject = New System.Windows.Forms.TextBox
        Me.lblDiscRate = New System.Windows.Forms.Label
        Me.txtDiscRate = New System.Windows.Forms.TextBox
        Me.lblDiscAmt = New System.Windows.Forms.Label
        Me.txtDiscAmt = New System.Windows.Forms.TextBox
        Me.lblTotalAfterDisc = New System.Windows.Forms.Label
        Me.txtTotalAfterDisc = New System.Windows.Forms.TextBox
        Me.pnlBottom = New System.Windows.Forms.Panel
        Me.lblNetTotal = New System.Windows.Forms.Label
        Me.txtNetTotal = New System.Windows.Forms.TextBox
        Me.btnNewLine = New System.Windows.Forms.Button
        Me.btnAccept = New System.Windows.Forms.Button
        Me.btnDelete = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.pnlTop.SuspendLayout()
        Me.tabOrder.SuspendLayout()
        Me.tabLines.SuspendLayout()
        Me.tabHeader.SuspendLayout()
        Me.tabTotals.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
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
        Me.mnuGoTo.MenuItems.Add(Me.mnuInventory)
        Me.mnuGoTo.MenuItems.Add(Me.mnuOrderList)
        Me.mnuGoTo.Text = "Goto"
        '
        'mnuCustomer
        '
        Me.mnuCustomer.Text = "Customer"
        '
        'mnuInventory
        '
        Me.mnuInventory.Text = "Inventory"
        '
        'mnuOrderList
        '
        Me.mnuOrderList.Text = "Order List"
        '
        'mnuOptions
        '
        Me.mnuOptions.MenuItems.Add(Me.mnuSync)
        Me.mnuOptions.MenuItems.Add(Me.mnuChangeCompany)
        Me.mnuOptions.MenuItems.Add(Me.MenuItem7)
        Me.mnuOptions.MenuItems.Add(Me.mnuAboutSP)
        Me.mnuOptions.Text = "Options"
        '
        'mnuSync
        '
        Me.mnuSync.Text = "Sync"
        '
        'mnuChangeCompany
        '
        Me.mnuChangeCompany.Text = "Change Company"
        '
        'MenuItem7
        '
        Me.MenuItem7.Text = "-"
        '
        'mnuAboutSP
        '
        Me.mnuAboutSP.Text = "About..."
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.txtCustomerName)
        Me.pnlTop.Controls.Add(Me.btnCustLookup)
        Me.pnlTop.Controls.Add(Me.txtCustomerNo)
        Me.pnlTop.Controls.Add(Me.lblCustomerNo)
        Me.pnlTop.Controls.Add(Me.txtOrderDate)
        Me.pnlTop.Controls.Add(Me.lblOrderDate)
        Me.pnlTop.Controls.Add(Me.txtOrderNo)
        Me.pnlTop.Controls.Add(Me.lblOrderNo)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(240, 46)
        '
        'lblOrderNo
        '
        Me.lblOrderNo.Location = New System.Drawing.Point(3, 7)
        Me.lblOrderNo.Name = "lblOrderNo"
        Me.lblOrderNo.Size = New System.Drawing.Size(40, 17)
        Me.lblOrderNo.Text = "Order"
        '
        'txtOrderNo
        '
        Me.txtOrderNo.Location = New System.Drawing.Point(44, 3)
        Me.txtOrderNo.Name = "txtOrderNo"
        Me.txtOrderNo.ReadOnly = True
        Me.txtOrderNo.Size = New System.Drawing.Size(80, 21)
        Me.txtOrderNo.TabIndex = 1
        Me.txtOrderNo.TabStop = False
        '
        'lblOrderDate
        '
        Me.lblOrderDate.Location = New System.Drawing.Point(120, 7)
        Me.lblOrderDate.Name = "lblOrderDate"
        Me.lblOrderDate.Size = New System.Drawing.Size(32, 17)
        Me.lblOrderDate.Text = "Date"
        '
        'txtOrderDate
        '
        Me.txtOrderDate.Location = New System.Drawing.Point(154, 3)
        Me.txtOrderDate.Name = "txtOrderDate"
        Me.txtOrderDate.ReadOnly = True
        Me.txtOrderDate.Size = New System.Drawing.Size(83, 21)
        Me.txtOrderDate.TabIndex = 2
        Me.txtOrderDate.TabStop = False
        '
        'lblCustomerNo
        '
        Me.lblCustomerNo.Location = New System.Drawing.Point(3, 27)
        Me.lblCustomerNo.Name = "lblCustomerNo"
        Me.lblCustomerNo.Size = New System.Drawing.Size(40, 17)
        Me.lblCustomerNo.Text = "Cust"
        '
        'txtCustomerNo
        '
        Me.txtCustomerNo.Location = New System.Drawing.Point(44, 24)
        Me.txtCustomerNo.MaxLength = 10
        Me.txtCustomerNo.Name = "txtCustomerNo"
        Me.txtCustomerNo.Size = New System.Drawing.Size(80, 21)
        Me.txtCustomerNo.TabIndex = 3
        '
        'btnCustLookup
        '
        Me.btnCustLookup.Image = CType(resources.GetObject("btnCustLookup.Image"), System.Drawing.Image)
        Me.btnCustLookup.Location = New System.Drawing.Point(126, 25)
        Me.btnCustLookup.Name = "btnCustLookup"
        Me.btnCustLookup.Size = New System.Drawing.Size(25, 20)
        '
        'txtCustomerName
        '
        Me.txtCustomerName.Location = New System.Drawing.Point(153, 24)
        Me.txtCustomerName.Name = "txtCustomerName"
        Me.txtCustomerName.ReadOnly = True
        Me.txtCustomerName.Size = New System.Drawing.Size(84, 21)
        Me.txtCustomerName.TabIndex = 4
        Me.txtCustomerName.TabStop = False
        '
        'tabOrder
        '
        Me.tabOrder.Controls.Add(Me.tabLines)
        Me.tabOrder.Controls.Add(Me.tabHeader)
        Me.tabOrder.Controls.Add(Me.tabTotals)
        Me.tabOrder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabOrder.Location = New System.Drawing.Point(0, 46)
        Me.tabOrder.Name = "tabOrder"
        Me.tabOrder.SelectedIndex = 0
        Me.tabOrder.Size = New System.Drawing.Size(240, 175)
        Me.tabOrder.TabIndex = 5
        '
        'tabLines
        '
        Me.tabLines.Controls.Add(Me.dgLines)
        Me.tabLines.Location = New System.Drawing.Point(0, 0)
        Me.tabLines.Name = "tabLines"
        Me.tabLines.Size = New System.Drawing.Size(240, 152)
        Me.tabLines.Text = "Lines"
        '
        'dgLines
        '
        Me.dgLines.BackgroundColor = System.Drawing.Color.FromArgb(CType(128, Byte), CType(128, Byte), CType(128, Byte))
        Me.dgLines.CaptionVisible = False
        Me.dgLines.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgLines.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.dgLines.Location = New System.Drawing.Point(0, 0)
        Me.dgLines.Name = "dgLines"
        Me.dgLines.ReadOnly = True
        Me.dgLines.RowHeadersVisible = False
        Me.dgLines.Size = New System.Drawing.Size(240, 152)
        Me.dgLines.TabIndex = 6
        Me.dgLines.TableStyles.Add(Me.tsLines)
        '
        'tsLines
        '
        Me.tsLines.GridColumnStyles.Add(Me.colItemCode)
        Me.tsLines.GridColumnStyles.Add(Me.colItemDesc)
        Me.tsLines.GridColumnStyles.Add(Me.colQty)
        Me.tsLines.GridColumnStyles.Add(Me.colExtension)
        Me.tsLines.MappingName = "SO_SalesOrderDetail"
        Me.tsLines.RowHeadersVisible = False
        '
        'colItemCode
        '
        Me.colItemCode.HeaderText = "Item"
        Me.colItemCode.MappingName = "ItemCode"
        Me.colItemCode.Width = 62
        '
        'colItemDesc
        '
        Me.colItemDesc.HeaderText = "Desc"
        Me.colItemDesc.MappingName = "ItemCodeDesc"
        Me.colItemDesc.Width = 70
        '
        'colQty
        '
        Me.colQty.HeaderText = "Qty"
        Me.colQty.MappingName = "QuantityOrdered"
        Me.colQty.Width = 35
        '
        'colExtension
        '
        Me.colExtension.Format = "N2"
        Me.colExtension.HeaderText = "Ext"
        Me.colExtension.MappingName = "ExtensionAmt"
        Me.colExtension.Width = 52
        '
        'tabHeader
        '
        Me.tabHeader.Controls.Add(Me.txtPONumber)
        Me.tabHeader.Controls.Add(Me.lblPONumber)
        Me.tabHeader.Controls.Add(Me.txtConfirmTo)
        Me.tabHeader.Controls.Add(Me.lblConfirmTo)
        Me.tabHeader.Controls.Add(Me.txtShipVia)
        Me.tabHeader.Controls.Add(Me.lblShipVia)
        Me.tabHeader.Controls.Add(Me.txtShipTo)
        Me.tabHeader.Controls.Add(Me.lblShipTo)
        Me.tabHeader.Location = New System.Drawing.Point(0, 0)
        Me.tabHeader.Name = "tabHeader"
        Me.tabHeader.Size = New System.Drawing.Size(240, 152)
        Me.tabHeader.Text = "Header"
        '
        'lblShipTo
        '
        Me.lblShipTo.Location = New System.Drawing.Point(2, 6)
        Me.lblShipTo.Name = "lblShipTo"
        Me.lblShipTo.Size = New System.Drawing.Size(70, 16)
        Me.lblShipTo.Text = "Ship To"
        '
        'txtShipTo
        '
        Me.txtShipTo.Location = New System.Drawing.Point(75, 3)
        Me.txtShipTo.MaxLength = 4
        Me.txtShipTo.Name = "txtShipTo"
        Me.txtShipTo.Size = New System.Drawing.Size(60, 21)
        Me.txtShipTo.TabIndex = 7
        '
        'lblShipVia
        '
        Me.lblShipVia.Location = New System.Drawing.Point(2, 27)
        Me.lblShipVia.Name = "lblShipVia"
        Me.lblShipVia.Size = New System.Drawing.Size(70, 16)
        Me.lblShipVia.Text = "Ship Via"
        '
        'txtShipVia
        '
        Me.txtShipVia.Location = New System.Drawing.Point(75, 24)
        Me.txtShipVia.MaxLength = 15
        Me.txtShipVia.Name = "txtShipVia"
        Me.txtShipVia.Size = New System.Drawing.Size(150, 21)
        Me.txtShipVia.TabIndex = 8
        '
        'lblConfirmTo
        '
        Me.lblConfirmTo.Location = New System.Drawing.Point(2, 48)
        Me.lblConfirmTo.Name = "lblConfirmTo"
        Me.lblConfirmTo.Size = New System.Drawing.Size(70, 16)
        Me.lblConfirmTo.Text = "Confirm To"
        '
        'txtConfirmTo
        '
        Me.txtConfirmTo.Location = New System.Drawing.Point(75, 45)
        Me.txtConfirmTo.MaxLength = 30
        Me.txtConfirmTo.Name = "txtConfirmTo"
        Me.txtConfirmTo.Size = New System.Drawing.Size(150, 21)
        Me.txtConfirmTo.TabIndex = 9
        '
        'lblPONumber
        '
        Me.lblPONumber.Location = New System.Drawing.Point(2, 69)
        Me.lblPONumber.Name = "lblPONumber"
        Me.lblPONumber.Size = New System.Drawing.Size(70, 16)
        Me.lblPONumber.Text = "PO No."
        '
        'txtPONumber
        '
        Me.txtPONumber.Location = New System.Drawing.Point(75, 66)
        Me.txtPONumber.MaxLength = 15
        Me.txtPONumber.Name = "txtPONumber"
        Me.txtPONumber.Size = New System.Drawing.Size(150, 21)
        Me.txtPONumber.TabIndex = 10
        '
        'tabTotals
        '
        Me.tabTotals.Controls.Add(Me.txtTotalAfterDisc)
        Me.tabTotals.Controls.Add(Me.lblTotalAfterDisc)
        Me.tabTotals.Controls.Add(Me.txtDiscAmt)
        Me.tabTotals.Controls.Add(Me.lblDiscAmt)
        Me.tabTotals.Controls.Add(Me.txtDiscRate)
        Me.tabTotals.Controls.Add(Me.lblDiscRate)
        Me.tabTotals.Controls.Add(Me.txtAmtSubject)
        Me.tabTotals.Controls.Add(Me.lblAmtSubject)
        Me.tabTotals.Controls.Add(Me.txtTotal)
        Me.tabTotals.Controls.Add(Me.lblTotal)
        Me.tabTotals.Location = New System.Drawing.Point(0, 0)
        Me.tabTotals.Name = "tabTotals"
        Me.tabTotals.Size = New System.Drawing.Size(240, 152)
        Me.tabTotals.Text = "Totals"
        '
        'lblTotal
        '
        Me.lblTotal.Location = New System.Drawing.Point(2, 6)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(110, 16)
        Me.lblTotal.Text = "Total"
        '
        'txtTotal
        '
        Me.txtTotal.Location = New System.Drawing.Point(115, 3)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.ReadOnly = True
        Me.txtTotal.Size = New System.Drawing.Size(110, 21)
        Me.txtTotal.TabIndex = 11
        Me.txtTotal.TabStop = False
        Me.txtTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblAmtSubject
        '
        Me.lblAmtSubject.Location = New System.Drawing.Point(2, 27)
        Me.lblAmtSubject.Name = "lblAmtSubject"
        Me.lblAmtSubject.Size = New System.Drawing.Size(110, 16)
        Me.lblAmtSubject.Text = "Subject to Disc"
        '
        'txtAmtSubject
        '
        Me.txtAmtSubject.Location = New System.Drawing.Point(115, 24)
        Me.txtAmtSubject.Name = "txtAmtSubject"
        Me.txtAmtSubject.ReadOnly = True
        Me.txtAmtSubject.Size = New System.Drawing.Size(110, 21)
        Me.txtAmtSubject.TabIndex = 12
        Me.txtAmtSubject.TabStop = False
        Me.txtAmtSubject.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblDiscRate
        '
        Me.lblDiscRate.Location = New System.Drawing.Point(2, 48)
        Me.lblDiscRate.Name = "lblDiscRate"
        Me.lblDiscRate.Size = New System.Drawing.Size(110, 16)
        Me.lblDiscRate.Text = "Disc Rate %"
        '
        'txtDiscRate
        '
        Me.txtDiscRate.Location = New System.Drawing.Point(115, 45)
        Me.txtDiscRate.Name = "txtDiscRate"
        Me.txtDiscRate.Size = New System.Drawing.Size(110, 21)
        Me.txtDiscRate.TabIndex = 13
        Me.txtDiscRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblDiscAmt
        '
        Me.lblDiscAmt.Location = New System.Drawing.Point(2, 69)
        Me.lblDiscAmt.Name = "lblDiscAmt"
        Me.lblDiscAmt.Size = New System.Drawing.Size(110, 16)
        Me.lblDiscAmt.Text = "Disc Amount"
        '
        'txtDiscAmt
        '
        Me.txtDiscAmt.Location = New System.Drawing.Point(115, 66)
        Me.txtDiscAmt.Name = "txtDiscAmt"
        Me.txtDiscAmt.Size = New System.Drawing.Size(110, 21)
        Me.txtDiscAmt.TabIndex = 14
        Me.txtDiscAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTotalAfterDisc
        '
        Me.lblTotalAfterDisc.Location = New System.Drawing.Point(2, 90)
        Me.lblTotalAfterDisc.Name = "lblTotalAfterDisc"
        Me.lblTotalAfterDisc.Size = New System.Drawing.Size(110, 16)
        Me.lblTotalAfterDisc.Text = "Total after Disc"
        '
        'txtTotalAfterDisc
        '
        Me.txtTotalAfterDisc.Location = New System.Drawing.Point(115, 87)
        Me.txtTotalAfterDisc.Name = "txtTotalAfterDisc"
        Me.txtTotalAfterDisc.ReadOnly = True
        Me.txtTotalAfterDisc.Size = New System.Drawing.Size(110, 21)
        Me.txtTotalAfterDisc.TabIndex = 15
        Me.txtTotalAfterDisc.TabStop = False
        Me.txtTotalAfterDisc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'pnlBottom
        '
        Me.pnlBottom.Controls.Add(Me.btnCancel)
        Me.pnlBottom.Controls.Add(Me.btnDelete)
        Me.pnlBottom.Controls.Add(Me.btnAccept)
        Me.pnlBottom.Controls.Add(Me.btnNewLine)
        Me.pnlBottom.Controls.Add(Me.txtNetTotal)
        Me.pnlBottom.Controls.Add(Me.lblNetTotal)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 221)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(240, 47)
        '
        'lblNetTotal
        '
        Me.lblNetTotal.Location = New System.Drawing.Point(1, 6)
        Me.lblNetTotal.Name = "lblNetTotal"
        Me.lblNetTotal.Size = New System.Drawing.Size(36, 18)
        Me.lblNetTotal.Text = "Total"
        '
        'txtNetTotal
        '
        Me.txtNetTotal.Location = New System.Drawing.Point(38, 2)
        Me.txtNetTotal.Name = "txtNetTotal"
        Me.txtNetTotal.ReadOnly = True
        Me.txtNetTotal.Size = New System.Drawing.Size(102, 21)
        Me.txtNetTotal.TabIndex = 16
        Me.txtNetTotal.TabStop = False
        Me.txtNetTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnNewLine
        '
        Me.btnNewLine.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnNewLine.Location = New System.Drawing.Point(192, 3)
        Me.btnNewLine.Name = "btnNewLine"
        Me.btnNewLine.Size = New System.Drawing.Size(45, 20)
        Me.btnNewLine.TabIndex = 17
        Me.btnNewLine.Text = "New"
        '
        'btnAccept
        '
        Me.btnAccept.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnAccept.Location = New System.Drawing.Point(3, 25)
        Me.btnAccept.Name = "btnAccept"
        Me.btnAccept.Size = New System.Drawing.Size(45, 20)
        Me.btnAccept.TabIndex = 18
        Me.btnAccept.Text = "Accept"
        '
        'btnDelete
        '
        Me.btnDelete.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnDelete.Location = New System.Drawing.Point(49, 25)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(45, 20)
        Me.btnDelete.TabIndex = 19
        Me.btnDelete.Text = "Delete"
        '
        'btnCancel
        '
        Me.btnCancel.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnCancel.Location = New System.Drawing.Point(95, 25)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(45, 20)
        Me.btnCancel.TabIndex = 20
        Me.btnCancel.Text = "Cancel"
        '
        'frmOrderEntry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.tabOrder)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlTop)
        Me.KeyPreview = True
        Me.Menu = Me.mnuMain
        Me.MinimizeBox = False
        Me.Name = "frmOrderEntry"
        Me.Text = "Order Entry"
        Me.pnlTop.ResumeLayout(False)
        Me.tabOrder.ResumeLayout(False)
        Me.tabLines.ResumeLayout(False)
        Me.tabHeader.ResumeLayout(False)
        Me.tabTotals.ResumeLayout(False)
        Me.pnlBottom.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents mnuGoTo As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCustomer As System.Windows.Forms.MenuItem
    Friend WithEvents mnuInventory As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOrderList As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOptions As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSync As System.Windows.Forms.MenuItem
    Friend WithEvents mnuChangeCompany As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAboutSP As System.Windows.Forms.MenuItem
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents lblOrderNo As System.Windows.Forms.Label
    Friend WithEvents txtOrderNo As System.Windows.Forms.TextBox
    Friend WithEvents lblOrderDate As System.Windows.Forms.Label
    Friend WithEvents txtOrderDate As System.Windows.Forms.TextBox
    Friend WithEvents lblCustomerNo As System.Windows.Forms.Label
    Friend WithEvents txtCustomerNo As System.Windows.Forms.TextBox
    Friend WithEvents btnCustLookup As System.Windows.Forms.PictureBox
    Friend WithEvents txtCustomerName As System.Windows.Forms.TextBox
    Friend WithEvents tabOrder As System.Windows.Forms.TabControl
    Friend WithEvents tabLines As System.Windows.Forms.TabPage
    Friend WithEvents dgLines As System.Windows.Forms.DataGrid
    Friend WithEvents tsLines As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents colItemCode As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents colItemDesc As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents colQty As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents colExtension As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents tabHeader As System.Windows.Forms.TabPage
    Friend WithEvents lblShipTo As System.Windows.Forms.Label
    Friend WithEvents txtShipTo As System.Windows.Forms.TextBox
    Friend WithEvents lblShipVia As System.Windows.Forms.Label
    Friend WithEvents txtShipVia As System.Windows.Forms.TextBox
    Friend WithEvents lblConfirmTo As System.Windows.Forms.Label
    Friend WithEvents txtConfirmTo As System.Windows.Forms.TextBox
    Friend WithEvents lblPONumber As System.Windows.Forms.Label
    Friend WithEvents txtPONumber As System.Windows.Forms.TextBox
    Friend WithEvents tabTotals As System.Windows.Forms.TabPage
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents txtTotal As System.Windows.Forms.TextBox
    Friend WithEvents lblAmtSubject As System.Windows.Forms.Label
    Friend WithEvents txtAmtSubject As System.Windows.Forms.TextBox
    Friend WithEvents lblDiscRate As System.Windows.Forms.Label
    Friend WithEvents txtDiscRate As System.Windows.Forms.TextBox
    Friend WithEvents lblDiscAmt As System.Windows.Forms.Label
    Friend WithEvents txtDiscAmt As System.Windows.Forms.TextBox
    Friend WithEvents lblTotalAfterDisc As System.Windows.Forms.Label
    Friend WithEvents txtTotalAfterDisc As System.Windows.Forms.TextBox
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents lblNetTotal As System.Windows.Forms.Label
    Friend WithEvents txtNetTotal As System.Windows.Forms.TextBox
    Friend WithEvents btnNewLine As System.Windows.Forms.Button
    Friend WithEvents btnAccept As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOrderList
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private mnuMain As System.Windows.Forms.MainMenu
    Friend WithEvents dgOrderList As System.Windows.Forms.DataGrid
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents txtTotal As System.Windows.Forms.TextBox
    Friend WithEvents btnNewOrder As System.Windows.Forms.Button
    Friend WithEvents mnuGoTo As System.Windows.Forms.MenuItem
    Friend WithEvents mnuInventory As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCustomer As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOptions As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSync As System.Windows.Forms.MenuItem
    Friend WithEvents mnuChangeCompany As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAboutSP As System.Windows.Forms.MenuItem

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.mnuMain = New System.Windows.Forms.MainMenu
        Me.mnuGoTo = New System.Windows.Forms.MenuItem
        Me.mnuInventory = New System.Windows.Forms.MenuItem
        Me.mnuCustomer = New System.Windows.Forms.MenuItem
        Me.mnuOptions = New System.Windows.Forms.MenuItem
        Me.mnuSync = New System.Windows.Forms.MenuItem
        Me.mnuChangeCompany = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.mnuAboutSP = New System.Windows.Forms.MenuItem
        Me.dgOrderList = New System.Windows.Forms.DataGrid
        Me.lblTotal = New System.Windows.Forms.Label
        Me.txtTotal = New System.Windows.Forms.TextBox
        Me.btnNewOrder = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'mnuMain
        '
        Me.mnuMain.MenuItems.Add(Me.mnuGoTo)
        Me.mnuMain.MenuItems.Add(Me.mnuOptions)
        '
        'mnuGoTo
        '
        Me.mnuGoTo.MenuItems.Add(Me.mnuInventory)
        Me.mnuGoTo.MenuItems.Add(Me.mnuCustomer)
        Me.mnuGoTo.Text = "Goto"
        '
        'mnuInventory
        '
        Me.mnuInventory.Text = "Inventory"
        '
        'mnuCustomer
        '
        Me.mnuCustomer.Text = "Customer"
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
        'dgOrderList
        '
        Me.dgOrderList.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.dgOrderList.Location = New System.Drawing.Point(2, 0)
        Me.dgOrderList.Name = "dgOrderList"
        Me.dgOrderList.Size = New System.Drawing.Size(237, 244)
        Me.dgOrderList.TabIndex = 0
        '
        'lblTotal
        '
        Me.lblTotal.Location = New System.Drawing.Point(1, 249)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(36, 18)
        Me.lblTotal.Text = "Total"
        '
        'txtTotal
        '
        Me.txtTotal.Location = New System.Drawing.Point(34, 246)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.ReadOnly = True
        Me.txtTotal.Size = New System.Drawing.Size(84, 21)
        Me.txtTotal.TabIndex = 2
        '
        'btnNewOrder
        '
        Me.btnNewOrder.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnNewOrder.Location = New System.Drawing.Point(192, 247)
        Me.btnNewOrder.Name = "btnNewOrder"
        Me.btnNewOrder.Size = New System.Drawing.Size(45, 20)
        Me.btnNewOrder.TabIndex = 3
        Me.btnNewOrder.Text = "New"
        '
        'frmOrderList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.btnNewOrder)
        Me.Controls.Add(Me.txtTotal)
        Me.Controls.Add(Me.lblTotal)
        Me.Controls.Add(Me.dgOrderList)
        Me.KeyPreview = True
        Me.Menu = Me.mnuMain
        Me.MinimizeBox = False
        Me.Name = "frmOrderList"
        Me.Text = "Order List"
        Me.ResumeLayout(False)

    End Sub
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrice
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
    Private mainMenu1 As System.Windows.Forms.MainMenu

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.mnuOptions = New System.Windows.Forms.MenuItem
        Me.mnuSync = New System.Windows.Forms.MenuItem
        Me.mnuAboutSP = New System.Windows.Forms.MenuItem
        Me.pnlMid = New System.Windows.Forms.Panel
        Me.lsvPrice = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.pnlBottom = New System.Windows.Forms.Panel
        Me.btnBack = New System.Windows.Forms.Button
        Me.lblPriceCode = New System.Windows.Forms.Label
        Me.lblCustomerPL = New System.Windows.Forms.Label
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.txtPriceLevel = New System.Windows.Forms.TextBox
        Me.txtPriceCode = New System.Windows.Forms.TextBox
        Me.pnlMid.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.mnuOptions)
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
        'pnlMid
        '
        Me.pnlMid.Controls.Add(Me.lsvPrice)
        Me.pnlMid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMid.Location = New System.Drawing.Point(0, 67)
        Me.pnlMid.Name = "pnlMid"
        Me.pnlMid.Size = New System.Drawing.Size(240, 201)
        '
        'lsvPrice
        '
        Me.lsvPrice.Columns.Add(Me.ColumnHeader1)
        Me.lsvPrice.Columns.Add(Me.ColumnHeader2)
        Me.lsvPrice.Columns.Add(Me.ColumnHeader3)
        Me.lsvPrice.Columns.Add(Me.ColumnHeader4)
        Me.lsvPrice.FullRowSelect = True
        Me.lsvPrice.Location = New System.Drawing.Point(6, 3)
        Me.lsvPrice.Name = "lsvPrice"
        Me.lsvPrice.Size = New System.Drawing.Size(229, 168)
        Me.lsvPrice.TabIndex = 0
        Me.lsvPrice.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Width = 29
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Qty From"
        Me.ColumnHeader2.Width = 66
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Qty To"
        Me.ColumnHeader3.Width = 57
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Price"
        Me.ColumnHeader4.Width = 77
        '
        'pnlBottom
        '
        Me.pnlBottom.Controls.Add(Me.btnBack)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 241)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(240, 27)
        '
        'btnBack
        '
        Me.btnBack.Location = New System.Drawing.Point(190, 3)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(45, 20)
        Me.btnBack.TabIndex = 0
        Me.btnBack.Text = "Back"
        '
        'lblPriceCode
        '
        Me.lblPriceCode.Location = New System.Drawing.Point(7, 5)
        Me.lblPriceCode.Name = "lblPriceCode"
        Me.lblPriceCode.Size = New System.Drawing.Size(93, 16)
        '
        'lblCustomerPL
        '
        Me.lblCustomerPL.Location = New System.Drawing.Point(6, 25)
        Me.lblCustomerPL.Name = "lblCustomerPL"
        Me.lblCustomerPL.Size = New System.Drawing.Size(94, 34)
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.txtPriceLevel)
        Me.pnlTop.Controls.Add(Me.txtPriceCode)
        Me.pnlTop.Controls.Add(Me.lblCustomerPL)
        Me.pnlTop.Controls.Add(Me.lblPriceCode)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(240, 67)
        '
        'txtPriceLevel
        '
        Me.txtPriceLevel.Location = New System.Drawing.Point(105, 25)
        Me.txtPriceLevel.Name = "txtPriceLevel"
        Me.txtPriceLevel.Size = New System.Drawing.Size(130, 21)
        Me.txtPriceLevel.TabIndex = 3
        '
        'txtPriceCode
        '
        Me.txtPriceCode.Location = New System.Drawing.Point(105, 2)
        Me.txtPriceCode.Name = "txtPriceCode"
        Me.txtPriceCode.Size = New System.Drawing.Size(130, 21)
        Me.txtPriceCode.TabIndex = 2
        '
        'frmPrice
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlMid)
        Me.Controls.Add(Me.pnlTop)
        Me.Menu = Me.mainMenu1
        Me.MinimizeBox = False
        Me.Name = "frmPrice"
        Me.Text = "Order Lines"
        Me.pnlMid.ResumeLayout(False)
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents mnuOptions As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSync As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAboutSP As System.Windows.Forms.MenuItem
    Friend WithEvents pnlMid As System.Windows.Forms.Panel
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents lsvPrice As System.Windows.Forms.ListView
    Friend WithEvents lblPriceCode As System.Windows.Forms.Label
    Friend WithEvents lblCustomerPL As System.Windows.Forms.Label
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents txtPriceLevel As System.Windows.Forms.TextBox
    Friend WithEvents txtPriceCode As System.Windows.Forms.TextBox
End Class

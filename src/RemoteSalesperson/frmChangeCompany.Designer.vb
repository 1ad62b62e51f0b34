<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChangeCompany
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
        Me.mnuMain = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.lblCurrentCompany = New System.Windows.Forms.Label
        Me.lblNewCompany = New System.Windows.Forms.Label
        Me.txtNewCompany = New System.Windows.Forms.TextBox
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnAccept = New System.Windows.Forms.Button
        Me.iplSIP = New Microsoft.WindowsCE.Forms.InputPanel
        Me.txtCurrentCompany = New System.Windows.Forms.TextBox
        Me.txtDescription = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'mnuMain
        '
        Me.mnuMain.MenuItems.Add(Me.MenuItem1)
        '
        'MenuItem1
        '
        Me.MenuItem1.Text = "Edit"
        '
        'lblCurrentCompany
        '
        Me.lblCurrentCompany.Location = New System.Drawing.Point(3, 10)
        Me.lblCurrentCompany.Name = "lblCurrentCompany"
        Me.lblCurrentCompany.Size = New System.Drawing.Size(103, 16)
        Me.lblCurrentCompany.Text = "Current Company"
        '
        'lblNewCompany
        '
        Me.lblNewCompany.Location = New System.Drawing.Point(3, 34)
        Me.lblNewCompany.Name = "lblNewCompany"
        Me.lblNewCompany.Size = New System.Drawing.Size(103, 16)
        Me.lblNewCompany.Text = "New Company"
        '
        'txtNewCompany
        '
        Me.txtNewCompany.Location = New System.Drawing.Point(127, 32)
        Me.txtNewCompany.MaxLength = 3
        Me.txtNewCompany.Name = "txtNewCompany"
        Me.txtNewCompany.Size = New System.Drawing.Size(87, 21)
        Me.txtNewCompany.TabIndex = 4
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(61, 245)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(56, 20)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "Cancel"
        '
        'btnAccept
        '
        Me.btnAccept.Location = New System.Drawing.Point(3, 245)
        Me.btnAccept.Name = "btnAccept"
        Me.btnAccept.Size = New System.Drawing.Size(56, 20)
        Me.btnAccept.TabIndex = 8
        Me.btnAccept.Text = "Accept"
        '
        'txtCurrentCompany
        '
        Me.txtCurrentCompany.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCurrentCompany.Location = New System.Drawing.Point(127, 7)
        Me.txtCurrentCompany.Name = "txtCurrentCompany"
        Me.txtCurrentCompany.Size = New System.Drawing.Size(87, 21)
        Me.txtCurrentCompany.TabIndex = 11
        '
        'txtDescription
        '
        Me.txtDescription.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtDescription.Location = New System.Drawing.Point(3, 70)
        Me.txtDescription.Multiline = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(211, 47)
        Me.txtDescription.TabIndex = 12
        Me.txtDescription.Text = "The information entered will be used in the next full sync or ""SP Updates MAS 90" & _
            "/MAS 200 sync""."
        '
        'frmChangeCompany
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.txtCurrentCompany)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnAccept)
        Me.Controls.Add(Me.txtNewCompany)
        Me.Controls.Add(Me.lblNewCompany)
        Me.Controls.Add(Me.lblCurrentCompany)
        Me.Menu = Me.mnuMain
        Me.Name = "frmChangeCompany"
        Me.Text = "Change Company"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblCurrentCompany As System.Windows.Forms.Label
    Friend WithEvents lblNewCompany As System.Windows.Forms.Label
    Friend WithEvents txtNewCompany As System.Windows.Forms.TextBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnAccept As System.Windows.Forms.Button
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents iplSIP As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents txtCurrentCompany As System.Windows.Forms.TextBox
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
End Class

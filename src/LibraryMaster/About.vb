Option Explicit On

''' <summary>
''' About screen of a device program: its name, version and executable, set by the program before
''' LoadAbout. The program keeps one instance and shows it again, so closing it only hides it.
''' </summary>
Public Class About
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Read only by LoadAbout; changes made after it reach the screen only when LoadAbout runs
    ''' again.
    ''' </summary>
    Public AppName As String = ""
    Public AppVersion As String = ""
    Public AppExecutable As String = ""

    ''' <summary>
    ''' WithEvents lets btnOK_Click bind to the button's Click through its Handles clause.
    ''' </summary>
    Private WithEvents btnOK As System.Windows.Forms.Button
    Private lblAppName As System.Windows.Forms.Label
    Private lblVersion As System.Windows.Forms.Label
    Private lblExecutable As System.Windows.Forms.Label
    Private txtExecutable As System.Windows.Forms.TextBox

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.lblAppName = New System.Windows.Forms.Label
        Me.lblVersion = New System.Windows.Forms.Label
        Me.lblExecutable = New System.Windows.Forms.Label
        Me.txtExecutable = New System.Windows.Forms.TextBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblAppName
        '
        Me.lblAppName.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblAppName.Location = New System.Drawing.Point(3, 10)
        Me.lblAppName.Name = "lblAppName"
        Me.lblAppName.Size = New System.Drawing.Size(234, 20)
        '
        'lblVersion
        '
        Me.lblVersion.Location = New System.Drawing.Point(3, 36)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(234, 16)
        '
        'lblExecutable
        '
        Me.lblExecutable.Location = New System.Drawing.Point(3, 60)
        Me.lblExecutable.Name = "lblExecutable"
        Me.lblExecutable.Size = New System.Drawing.Size(234, 16)
        Me.lblExecutable.Text = "Executable"
        '
        'txtExecutable
        '
        Me.txtExecutable.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtExecutable.Location = New System.Drawing.Point(3, 78)
        Me.txtExecutable.Multiline = True
        Me.txtExecutable.Name = "txtExecutable"
        Me.txtExecutable.ReadOnly = True
        Me.txtExecutable.Size = New System.Drawing.Size(234, 60)
        Me.txtExecutable.TabStop = False
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(3, 245)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(56, 20)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        '
        'About
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.txtExecutable)
        Me.Controls.Add(Me.lblExecutable)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.lblAppName)
        Me.MinimizeBox = False
        Me.Name = "About"
        Me.Text = "About"
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' Fills the screen from AppName, AppVersion and AppExecutable.
    ''' </summary>
    Public Sub LoadAbout()
        Me.Text = "About " & AppName
        lblAppName.Text = AppName
        lblVersion.Text = "Version " & AppVersion
        ' The box is multiline and read-only, so a long executable path wraps and can be selected
        ' or copied but not edited.
        txtExecutable.Text = AppExecutable
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Hiding keeps the form and its filled labels, so the next Show needs no new LoadAbout
        ' unless the fields changed.
        Me.Hide()
    End Sub

    Private Sub About_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Only the user's close is turned into a hide; the program's exit still closes it.
        If e.CloseReason = System.Windows.Forms.CloseReason.UserClosing Then
            ' Cancelling keeps the form from being disposed; without it the reused instance could
            ' not be shown again.
            e.Cancel = True
            Me.Hide()
        End If
    End Sub

End Class

Option Explicit On

Imports System.IO

''' <summary>
''' Sync screen of a device program. It shows what will be synced (the program's creator code and
''' company) and starts the CF Sync program in its window mode; the calling program then ends so
''' that the database is free for the sync. The program keeps one instance, so closing only hides
''' it.
''' </summary>
Public Class Sync
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' CF Sync's executable: first looked for beside the running program, then in its install
    ''' folder on the device.
    ''' </summary>
    Public Const CFSYNC_EXECUTABLE As String = "CFSync.exe"
    Public Const CFSYNC_FOLDER As String = "\Program Files\EvriVan\CF Sync"

    Public ModCreatorCode As String = ""
    Public CompanyCode As String = ""

    Private WithEvents btnSync As System.Windows.Forms.Button
    Private WithEvents btnCancel As System.Windows.Forms.Button
    Private lblModule As System.Windows.Forms.Label
    Private txtModule As System.Windows.Forms.TextBox
    Private lblCompany As System.Windows.Forms.Label
    Private txtCompany As System.Windows.Forms.TextBox
    Private txtDescription As System.Windows.Forms.TextBox

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.lblModule = New System.Windows.Forms.Label
        Me.txtModule = New System.Windows.Forms.TextBox
        Me.lblCompany = New System.Windows.Forms.Label
        Me.txtCompany = New System.Windows.Forms.TextBox
        Me.txtDescription = New System.Windows.Forms.TextBox
        Me.btnSync = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblModule
        '
        Me.lblModule.Location = New System.Drawing.Point(3, 10)
        Me.lblModule.Name = "lblModule"
        Me.lblModule.Size = New System.Drawing.Size(103, 16)
        Me.lblModule.Text = "Module"
        '
        'txtModule
        '
        Me.txtModule.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtModule.Location = New System.Drawing.Point(127, 10)
        Me.txtModule.Name = "txtModule"
        Me.txtModule.ReadOnly = True
        Me.txtModule.Size = New System.Drawing.Size(110, 16)
        Me.txtModule.TabStop = False
        '
        'lblCompany
        '
        Me.lblCompany.Location = New System.Drawing.Point(3, 34)
        Me.lblCompany.Name = "lblCompany"
        Me.lblCompany.Size = New System.Drawing.Size(103, 16)
        Me.lblCompany.Text = "Company"
        '
        'txtCompany
        '
        Me.txtCompany.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCompany.Location = New System.Drawing.Point(127, 34)
        Me.txtCompany.Name = "txtCompany"
        Me.txtCompany.ReadOnly = True
        Me.txtCompany.Size = New System.Drawing.Size(110, 16)
        Me.txtCompany.TabStop = False
        '
        'txtDescription
        '
        Me.txtDescription.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtDescription.Location = New System.Drawing.Point(3, 70)
        Me.txtDescription.Multiline = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.ReadOnly = True
        Me.txtDescription.Size = New System.Drawing.Size(234, 60)
        Me.txtDescription.TabStop = False
        Me.txtDescription.Text = "Sync closes this program and starts CF Sync, which exchanges the data with the office."
        '
        'btnSync
        '
        Me.btnSync.Location = New System.Drawing.Point(3, 245)
        Me.btnSync.Name = "btnSync"
        Me.btnSync.Size = New System.Drawing.Size(56, 20)
        Me.btnSync.TabIndex = 0
        Me.btnSync.Text = "Sync"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(61, 245)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(56, 20)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        '
        'Sync
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSync)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.txtCompany)
        Me.Controls.Add(Me.lblCompany)
        Me.Controls.Add(Me.txtModule)
        Me.Controls.Add(Me.lblModule)
        Me.MinimizeBox = False
        Me.Name = "Sync"
        Me.Text = "Sync"
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' Fills the screen from ModCreatorCode and CompanyCode.
    ''' </summary>
    Public Sub LoadSync()
        txtModule.Text = ModCreatorCode
        txtCompany.Text = CompanyCode
    End Sub

    ''' <summary>
    ''' Returns the path of CF Sync's executable, or "" when it is in neither place.
    ''' </summary>
    Private Function FindCFSync() As String
        Dim strPath As String = Path.Combine(System.Windows.Forms.Application.StartupPath, CFSYNC_EXECUTABLE)
        If File.Exists(strPath) Then
            Return strPath
        End If
        strPath = CFSYNC_FOLDER & "\" & CFSYNC_EXECUTABLE
        If File.Exists(strPath) Then
            Return strPath
        End If
        Return ""
    End Function

    Private Sub btnSync_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSync.Click
        Dim strPath As String = FindCFSync()
        Dim prcInfo As System.Diagnostics.ProcessStartInfo

        If strPath = "" Then
            MsgBox("CF Sync cannot be found.", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Sync")
            Exit Sub
        End If
        Try
            ' No arguments: CF Sync runs in its window mode.
            prcInfo = New System.Diagnostics.ProcessStartInfo(strPath)
            prcInfo.UseShellExecute = False
            prcInfo.WorkingDirectory = Path.GetDirectoryName(strPath)
            System.Diagnostics.Process.Start(prcInfo)
        Catch ex As Exception
            MsgBox("CF Sync could not be started. " & ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Sync")
            Exit Sub
        End Try

        ' The program ends, through its own closing handlers, so that CF Sync finds the database
        ' free.
        Me.Hide()
        System.Windows.Forms.Application.Exit()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Hide()
    End Sub

    Private Sub Sync_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Only the user's close is turned into a hide; the program's exit still closes it.
        If e.CloseReason = System.Windows.Forms.CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        End If
    End Sub

End Class

Partial Public Class Splash

    'Form overrides dispose.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents lblLoading As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblLoading = New System.Windows.Forms.Label()
        '
        'lblLoading
        '
        Me.lblLoading.Location = New System.Drawing.Point(24, 115)
        Me.lblLoading.Size = New System.Drawing.Size(192, 15)
        Me.lblLoading.Text = "Loading..."
        Me.lblLoading.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Splash
        '
        Me.Controls.Add(Me.lblLoading)
        Me.Text = "Sync"

    End Sub

End Class

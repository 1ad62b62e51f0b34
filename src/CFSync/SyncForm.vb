' Runs a single, button-triggered sync from this form. On load it shows the idle picture and a
' prompt, reads a caption from the current user's registry with a fallback, and checks the server
' settings. The button checks the settings again, shows the connecting state with that caption,
' runs Synchronize and then exits the application. ServerSettingsPresent is the shared gate: if
' the settings file cannot be assigned, it warns the user and opens the settings display.
Option Explicit On 
Imports Pvx_Xml_RPCLib
Imports LibraryMaster.DeviceRegistry

Partial Public Class SyncForm

    Private strMasCaption As String

    ''' <summary>
    ''' Returns True only when assigning the settings file raises none of the three caught
    ''' exceptions. On any of them it warns, opens the settings display and falls through to False;
    ''' other exceptions propagate to the caller.
    ''' </summary>
    Private Function ServerSettingsPresent() As Boolean
        Try
            XMLServerReference.XMLSettingsFile = REM_SETTINGS_XML_DOC
            Return True
        Catch ex1 As ServerSettingsException
            MsgBox("Server settings are not specified!", MsgBoxStyle.Exclamation)
            XMLServerReference.DisplaySettings()
        Catch ex2 As IO.FileNotFoundException
            MsgBox("Server settings are not specified!")
            XMLServerReference.DisplaySettings()
        Catch ex3 As IO.DirectoryNotFoundException
            MsgBox("Server settings are not specified!")
            XMLServerReference.DisplaySettings()
        Finally

        End Try
        Return False
    End Function

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Private Sub SyncForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.MinimizeBox = False
        ' Publishes this instance through frmSync and then closes the splash form, so the splash
        ' disappears once the main form has loaded.
        frmSync = Me
        frmSplash.Close()
        Me.lblCopyright.Text = "© " & Today.Year & " EvriVan"
        Me.picSyncProgress.Image = Me.picSyncComplete.Image
        Me.picSyncProgress.Refresh()
        Me.lblSyncUpdate.Text = "Press the button to start"
        Me.lblSyncUpdate.Refresh()
        ' An empty result falls back to the default caption, which later appears in the connecting
        ' message.
        strMasCaption = GetRegistryKey(HKEY_CURRENT_USER, "Software\VB and VBA Program Settings\{0F8739B5-0704-4696-B1E5-D8E412DF9EB6}\72847677", "776797112")
        If strMasCaption = "" Then
            strMasCaption = "MAS 90"
        End If
        ' The result is ignored here; the call only prompts for missing settings at startup.
        ServerSettingsPresent()
    End Sub

    Private Sub btnSync_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSync.Click
        ' Checked again at click time; while settings are missing, nothing is synchronized.
        If Not ServerSettingsPresent() Then
            Exit Sub
        End If
        Me.picSyncProgress.Image = Me.picSyncConnecting.Image
        ' Forces a repaint now, because Synchronize runs on the UI thread and would delay the
        ' update.
        Me.picSyncProgress.Refresh()
        Me.lblSyncUpdate.Text = "Connecting to " & strMasCaption
        Me.lblSyncUpdate.Refresh()

        Call Synchronize()

        ' The application exits after Synchronize returns, whatever its outcome.
        Application.Exit()
    End Sub

    Private Sub mnuServerSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuServerSettings.Click
        XMLServerReference.DisplaySettings()
    End Sub

    Private Sub SyncForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Application.Exit raises Closing again on the open forms (on Mono with no re-entry guard), so the handler runs once.
        RemoveHandler MyBase.Closing, AddressOf SyncForm_Closing
        Application.Exit()
    End Sub

    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        Dim strAboutText As String
        Dim strSyncVersion As String

        strSyncVersion = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString()

        strAboutText = "© " & Today.Year & " EvriVan" & vbCr _
                    & "Version " & strSyncVersion

        MsgBox(strAboutText, MsgBoxStyle.Information, "Compact Framework Sync")
    End Sub
End Class

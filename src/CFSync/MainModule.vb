' Runs a device synchronisation client against an XML-RPC server. Main picks one of two paths.
' With command-line arguments it writes the given address and port into a local settings XML file,
' points the RPC library at that file and runs Synchronize straight away. Without arguments it
' shows the splash form, checks the registry for a device ID and runs SyncForm. Synchronize
' repeatedly calls PdaSync to exchange eight values with the server, then passes each returned
' command to ExecuteCommand until the server answers ENDSYNC.
Imports Pvx_Xml_RPCLib.XMLServerReference
Imports System.Xml
Imports Pvx_Xml_RPCLib.ServerSettings
Imports LibraryMaster.DeviceRegistry
Imports System.IO

Module MainModule

    Public frmSync As SyncForm
    Public frmSplash As New Splash()
    ''' <summary>
    ''' Set only in Main's interactive path; Synchronize declares its own local of the same name,
    ''' which hides this field.
    ''' </summary>
    Private strDeviceID As String
    Private blnLocalSync As Boolean
    ''' <summary>
    ''' Target of CreateLocalSettingsFile, and the file handed to XMLSettingsFile when an address is
    ''' given on the command line.
    ''' </summary>
    Public LOC_SETTINGS_XML_DOC As String = "\Program Files\EvriVan\CF Sync\LocalServerSettings.xml"
    Public REM_SETTINGS_XML_DOC As String = "\Program Files\EvriVan\CF Sync\ServerSettings.xml"
    Private strIPAddress As String
    Private strPort As String
    ''' <summary>
    ''' Starts at 0, so the first DisplayProgress call matches no Case and leaves the image
    ''' unchanged; after that it cycles 1 to 4.
    ''' </summary>
    Private intSyncProgressImage As Integer

    Public Sub CreateLocalSettingsFile()

        ' Any failure to delete is ignored, and the writer below still tries to create the file.
        Try
            File.Delete(LOC_SETTINGS_XML_DOC)
        Catch ex As Exception
        End Try

        ' strIPAddress and strPort must already be set, because they are written as the file's
        ' contents.
        Dim xmlWriterLocal As XmlTextWriter

        Try
            ' Passing Nothing as the encoding gives the writer's default UTF-8.
            xmlWriterLocal = New XmlTextWriter(LOC_SETTINGS_XML_DOC, Nothing)
        Catch ex As Exception
            MsgBox("Settings file could not be created.", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
            Exit Sub
        End Try

        xmlWriterLocal.Formatting = Formatting.Indented
        xmlWriterLocal.Indentation = 3

        'Write the Xml declaration.
        xmlWriterLocal.WriteStartDocument()

        xmlWriterLocal.WriteStartElement("server")
        xmlWriterLocal.WriteStartElement("address")
        xmlWriterLocal.WriteString(strIPAddress)
        xmlWriterLocal.WriteEndElement()
        xmlWriterLocal.WriteStartElement("port")
        xmlWriterLocal.WriteString(strPort)
        xmlWriterLocal.WriteEndElement()
        xmlWriterLocal.WriteEndElement()

        'Write the XML to file and close the writer
        xmlWriterLocal.Flush()
        xmlWriterLocal.Close()

    End Sub

    ''' <summary>
    ''' Does nothing when frmSync is Nothing, so the same calls are harmless when no sync form
    ''' exists.
    ''' </summary>
    Public Sub DisplayProgress(ByVal strMessage As String, Optional ByVal blnSyncFinished As Boolean = False)

        If Not frmSync Is Nothing Then
            frmSync.lblSyncUpdate.Text = strMessage
            frmSync.lblSyncUpdate.Refresh()

            Select Case intSyncProgressImage
                Case 1
                    frmSync.picSyncProgress.Image = frmSync.picSync1.Image
                Case 2
                    frmSync.picSyncProgress.Image = frmSync.picSync2.Image
                Case 3
                    frmSync.picSyncProgress.Image = frmSync.picSync3.Image
                Case 4
                    frmSync.picSyncProgress.Image = frmSync.picSync4.Image
            End Select
            frmSync.picSyncProgress.Refresh()

            ' Advancing after drawing gives the sequence 1, 2, 3, 4, 1, and so on.
            intSyncProgressImage = intSyncProgressImage + 1
            If intSyncProgressImage > 4 Then
                intSyncProgressImage = 1
            End If

            ' The completion image replaces the cycled frame, but the counter has already moved
            ' on.
            If blnSyncFinished Then
                frmSync.picSyncProgress.Image = frmSync.picSyncComplete.Image
            End If

        End If

    End Sub

    ''' <summary>
    ''' Every argument is ByRef: the caller's values are sent, and the caller's variables are
    ''' overwritten with the values read back.
    ''' </summary>
    Private Sub PdaSync(ByRef Command As String, ByRef Parameters As String, ByRef DeviceID As String _
      , ByRef errorDesc As String, ByRef commandClass As String, ByRef Application As String, ByRef Entry As String, ByRef Company As String)

        ' Object(7) allocates eight slots, indexes 0 to 7, one per argument in this order.
        Dim args As Object() = New Object(7) {}

        args(0) = Command
        args(1) = Parameters
        args(2) = DeviceID
        args(3) = errorDesc
        args(4) = commandClass
        args(5) = Application
        args(6) = Entry
        args(7) = Company

        Try
            ' The array is read back after the call, so the server's reply is expected in these
            ' same slots.
            MakeCall("ht_pdasync.pda_sync", args)
        Catch ex As Pvx_Xml_RPCLib.PvxException
            ' A failed call becomes an ENDSYNC command whose parameters are SYNC_ABORTED and the
            ' message joined by PRM_DEL. This lets Synchronize run ExecuteCommand once more and
            ' then leave its loop.
            args(0) = "ENDSYNC"
            args(1) = CStr(SYNC_ABORTED) + PRM_DEL + ex.Message
        Catch ex As Exception
            args(0) = "ENDSYNC"
            args(1) = CStr(SYNC_ABORTED) + PRM_DEL + ex.Message
        End Try

        Command = Trim(CStr(args(0)))
        Parameters = Trim(CStr(args(1)))
        DeviceID = Trim(CStr(args(2)))
        errorDesc = Trim(CStr(args(3)))
        commandClass = Trim(CStr(args(4)))
        Application = Trim(CStr(args(5)))
        Entry = Trim(CStr(args(6)))
        Company = Trim(CStr(args(7)))

        If frmSync IsNot Nothing And errorDesc.Length > 0 Then

            frmSync.lblProgress.Text = errorDesc
            frmSync.lblProgress.Refresh()

        End If

        ' Cleared so the same error text is not sent to the server again on the next call.
        errorDesc = ""

    End Sub

    Public Sub Synchronize()

        Dim strCommand As String = ""
        Dim strParams As String = ""
        Dim strDeviceID As String = ""
        Dim strCommandClass As String = ""
        Dim strApplication As String = ""
        Dim strEntry As String = ""
        Dim strErrors As String = ""
        Dim strCompany As String = ""

        strDeviceID = GetRegistryKey(HKEY_CURRENT_USER, "Software\VB and VBA Program Settings\{0F8739B5-0704-4696-B1E5-D8E412DF9EB6}\72847677", "1007368")

        If CheckDatabase() = False Then

            MsgBox("Unable to access Database. Please close all EvriVan Applications.", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
            Exit Sub

        End If

        ' The command starts empty, so at least one call is made. The loop ends only when the
        ' server, or an abort, returns ENDSYNC in any letter case.
        Do While UCase(strCommand) <> "ENDSYNC"

            ' An exception left by the previous ExecuteCommand is reported to the server in the
            ' next call.
            If strException <> "" Then

                strErrors = strException

            End If

            PdaSync(strCommand, strParams, strDeviceID, strErrors _
              , strCommandClass, strApplication, strEntry, strCompany)

            ' Cleared before running the command, so only this command's exception is carried into
            ' the next round.
            strException = ""
            ExecuteCommand(strCommand, strParams)

        Loop

    End Sub

    Sub Main(ByVal args As String())

        blnLocalSync = False
        Try
            ' With no arguments, args(0) throws and is caught below, so blnLocalSync stays False.
            If args(0) <> "" Then
                blnLocalSync = True
            End If
        Catch ex As Exception
            ' Ignore exceptions resulting from reading of command line args that don't exist
        End Try

        If blnLocalSync = True Then

            strIPAddress = args(0)
            strPort = args(1)
            CreateLocalSettingsFile()
            Try
                ' Any of the three listed exceptions from loading the settings file makes the
                ' application exit.
                XMLSettingsFile = LOC_SETTINGS_XML_DOC
            Catch ex As Pvx_Xml_RPCLib.ServerSettingsException
                Application.Exit()
                Exit Sub
            Catch ex As FileNotFoundException
                Application.Exit()
                Exit Sub
            Catch ex As DirectoryNotFoundException
                Application.Exit()
                Exit Sub
            End Try
            ResetClient("LOCAL")
            Synchronize()

        Else
            frmSplash.Show()
            Application.DoEvents()

            strDeviceID = GetRegistryKey(HKEY_CURRENT_USER, "Software\VB and VBA Program Settings\{0F8739B5-0704-4696-B1E5-D8E412DF9EB6}\72847677", "1007368")
            ' An empty device ID means the device is treated as not activated.
            If strDeviceID = "" Then

                MsgBox("This device has not been activated to synchronize with MAS 90 or MAS 200. Please activate this device via the Install PDA Application wizard.", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)

                Application.Exit()

            Else

                ' Blocks until SyncForm closes.
                Application.Run(New SyncForm)

            End If

        End If

    End Sub

End Module

Imports System.IO
Imports System.Reflection

''' <summary>
''' Global state, shared constants, database connect and create, and the entry point.
''' </summary>
Module Main

    ' GUI HELPER CLASSES
    Public UserRightsDB As BLLDB.BLLDB.UserMaintenanceDB
    Public SOOptionsDB As BLLDB.BLLDB.SO_OptionsDB
    Public IMOptionsDB As BLLDB.BLLDB.IM0OptionsDB
    Public DivisionDB As BLLDB.BLLDB.ARDivisionDB
    Public SYCompanyDB As BLLDB.BLLDB.SYCompanyDB

    '---------------------------------------------------------------------------------------------------
    ' Common CONSTANTS
    Public Const SP_CREATOR_CODE As String = "PRIRONIA"  'creator lib code

    ''' <summary>
    ''' Suffix on every local table name. Changing it means tables already created are no longer
    ''' found.
    ''' </summary>
    Public Const TBL_POFIX As String = "_HTMS"

    Public Const DEFAULT_DIVISION As String = "00" ' default division code for ar setup

    Public Const TBL_CUSTOMER As String = "AR_Customer" & TBL_POFIX
    Public Const TBL_CONTACT As String = "AR_CustomerContact" & TBL_POFIX
    Public Const TBL_CIITEM As String = "CI_Item" & TBL_POFIX
    Public Const TBL_ARMEMO As String = "AR_CustomerMemo" & TBL_POFIX
    Public Const TBL_SHIPVIA As String = "SO_ShippingRateHeader" & TBL_POFIX
    Public Const TBL_SHIPTO As String = "SO_ShipToAddress" & TBL_POFIX
    Public Const TBL_WHSEDETAIL As String = "IM_ItemWarehouse" & TBL_POFIX

    '' ----------------------------- Global Variables for the GUI Application -----------------------------
    Public GUI As GUIProcessor

    Public frmAbout As New LibraryMaster.About
    Public frmSync As New LibraryMaster.Sync
    Public APP_NAME As String = System.Reflection.Assembly.GetExecutingAssembly.GetName.Name
    Public APP_VERSION As String = System.Reflection.Assembly.GetExecutingAssembly.GetName.Version.ToString
    Public APP_EXECUTABLE As String = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.GetName.CodeBase) & "\" & _
                                       System.Reflection.Assembly.GetExecutingAssembly.GetName.Name & ".exe"
    Public APP_PATH As String = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.GetName.CodeBase)

    Public COMPANY As String = ""
    Public ClosedByGUI As Boolean = False
    ''' <summary>
    ''' This is evaluated once when the module starts, while COMPANY is still empty. Later changes
    ''' to COMPANY do not update it.
    ''' </summary>
    Public SEP As String = IIf(COMPANY = "", BLLDB.BLLDB.general.SEP_EMPTY, BLLDB.BLLDB.general.SEP_UNDERSCORE)

    Public NewCompanyEntered As Boolean = False

    '-----------------------------------------------------------------------------------------------------------------


    Public Sub Connect()

        Try
            ' Closing first lets Connect be called again, as after CreateDatabase, without a
            ' leftover open connection. Errors from closing are ignored.
            LibraryMaster.Database.CloseDatabase()
        Catch ex As Exception
        End Try

        Try
            LibraryMaster.Database.OpenDatabase()
        Catch ex As Exception

            Throw New Exception("Cannot connect to the database.")
        End Try
    End Sub
    Public Sub CreateDatabase()
        Try
            LibraryMaster.Database.dbEngine.CreateDatabase()
        Catch ex As Exception
            Throw New Exception("Error in creating the database.")
        End Try
    End Sub

    Public Sub Main()
        ' Only ApplicationException is caught here, which is what the GUIProcessor constructor
        ' throws on setup failure. Other exceptions propagate.
        Try
            GUI = New GUIProcessor
            Application.Run(GUI)
        Catch ex As ApplicationException
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Application.Exit()
        End Try
    End Sub

    Public Sub CloseApp()
        ' Each cleanup step runs even if an earlier one fails, so the application still exits.
        On Error Resume Next
        ' The detail table is dropped before the header table. The header table's presence is what
        ' Load checks to resume an order.
        If BLLDB.BLLDB.general.TableExists(COMPANY & SEP & "tmpSO_SalesOrderDetail" & TBL_POFIX, LibraryMaster.Database.dbConnection) Then
            BLLDB.BLLDB.general.dropTable(LibraryMaster.Database.dbConnection, COMPANY & SEP & "tmpSO_SalesOrderDetail" & TBL_POFIX)
        End If
        If BLLDB.BLLDB.general.TableExists(COMPANY & SEP & "tmpSO_SalesOrderHeader" & TBL_POFIX, LibraryMaster.Database.dbConnection) Then
            BLLDB.BLLDB.general.dropTable(LibraryMaster.Database.dbConnection, COMPANY & SEP & "tmpSO_SalesOrderHeader" & TBL_POFIX)
        End If

        LibraryMaster.Database.CloseDatabase()
        frmAbout = Nothing
        frmSync = Nothing
        UserRightsDB = Nothing
        SOOptionsDB = Nothing
        IMOptionsDB = Nothing
        DivisionDB = Nothing
        ' Application.Exit closes the remaining screens; their Closing handlers must not start
        ' CloseApp again. Under Mono, an Exit from inside a modal screen's message loop ends only
        ' that loop, and the program's own loop then runs on with no screen; so the timer runs
        ' it from the program's loop, once the modal screens are closed.
        ClosedByGUI = True
        Dim tmrExit As New Timer With {.Interval = 10}
        AddHandler tmrExit.Tick, AddressOf tmrExit_Tick
        tmrExit.Start()
    End Sub

    ''' <summary>
    ''' Closes one modal screen a tick, which ends its message loop; with none left, exits.
    ''' </summary>
    Private Sub tmrExit_Tick(ByVal sender As Object, ByVal e As EventArgs)
        For Each frmOpen As Form In Application.OpenForms
            If frmOpen.Modal Then
                frmOpen.Close()
                Exit Sub
            End If
        Next
        CType(sender, Timer).Dispose()
        Application.Exit()
    End Sub

End Module

''' <summary>
''' Hidden host form that starts the program and opens and closes each of its screens. Its
''' constructor connects to the database, creating it if the first connection fails. It then makes
''' sure the company information table exists and reads the stored company. The Load handler opens
''' the company prompt, a resumed order or the customer screen. Each screen is kept in one public
''' field that is created on first show and reused until its close method clears it, so other code
''' reaches the open screen through Main's GUI instance.
''' </summary>
Public Class GUIProcessor
Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Each screen field is Nothing until its show method runs and again after its close method.
    ''' While it is set, later show calls reuse that instance along with the arguments it was
    ''' created with.
    ''' </summary>
    Public Customer As frmCustomerView
    Public Contact As frmContactMaintenance
    Public Memo As frmMemo
    Public OrderEntry As frmOrderEntry
    Public OrderList As frmOrderList
    Public Orderlines As frmOrderLines
    Public Inventory As frmInventory
    Public Price As frmPrice
    Public ChangeCompany As frmChangeCompany
    ''' <summary>
    ''' Set when no company code is stored or the option helpers cannot be built for it. Load then
    ''' opens only the change-company screen.
    ''' </summary>
    Private PromptForCompany As Boolean = False
    ''' <summary>
    ''' Company record read in the constructor, or a new one if none is stored. It goes to the
    ''' change-company screen and to the sync form.
    ''' </summary>
    Private compInfo As BLL.Schemas.SP_CompanyInfo.SP_CompanyInfoRow = Nothing
    ''' <summary>
    ''' When False, closing the change-company screen ends the program through CloseApp.
    ''' </summary>
    Public openChangeCompanyfrmMenu As Boolean = False
    ''' <summary>
    ''' Builds Main's shared option and rights helpers for the current COMPANY on the open
    ''' connection. The constructor calls it only once a company code is stored.
    ''' </summary>
    Public Sub getOptions()
        UserRightsDB = New BLLDB.BLLDB.UserMaintenanceDB(LibraryMaster.Database.dbConnection, COMPANY)
        SOOptionsDB = New BLLDB.BLLDB.SO_OptionsDB(LibraryMaster.Database.dbConnection, COMPANY)
        IMOptionsDB = New BLLDB.BLLDB.IM0OptionsDB(LibraryMaster.Database.dbConnection, COMPANY)
        DivisionDB = New BLLDB.BLLDB.ARDivisionDB(LibraryMaster.Database.dbConnection, COMPANY)
        SYCompanyDB = New BLLDB.BLLDB.SYCompanyDB(LibraryMaster.Database.dbConnection, Main.COMPANY)
    End Sub
    ''' <summary>
    ''' Order matters here: the connection must exist before the company table is checked, and the
    ''' company read decides whether options load and what Load shows. Fatal failures raise
    ''' ApplicationException, which Main reports before exiting.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        Dim e As Exception
        Try
            ' A failed connection is treated as a missing database. The database is created once
            ' and the connection retried, and a second failure ends startup.
            RemoteSalesperson.Main.Connect()
        Catch ex As Exception
            Try
                RemoteSalesperson.Main.CreateDatabase()
                RemoteSalesperson.Main.Connect()
            Catch se As Exception
                e = se
                Throw New ApplicationException("Unable to create a database")
            End Try
        End Try

        Dim spCompanyInfoTblDB As BLLDB.BLLDB.SP_CompanyInfoDB = Nothing
        Try
            spCompanyInfoTblDB = New BLLDB.BLLDB.SP_CompanyInfoDB(LibraryMaster.Database.dbConnection, COMPANY)

            ' Unlike the order tables checked in Load, this table name has no COMPANY prefix. It
            ' is created on the first run and kept afterwards.
            If Not BLLDB.BLLDB.general.TableExists("SP_CompanyInfo" & TBL_POFIX, LibraryMaster.Database.dbConnection) Then
                spCompanyInfoTblDB.createSPTable()
            End If

        Catch ex As Exception
            Throw New ApplicationException("Unable to create sp company information table")
        End Try

        Try
            ' With no stored row a new record is used, and its empty code leads to the company
            ' prompt below.
            Me.compInfo = spCompanyInfoTblDB.GetSPCompanyInfo()
            If compInfo Is Nothing Then
                compInfo = spCompanyInfoTblDB.NewSPCompanyInfo()
            End If

            If compInfo.CompanyCode = "" Then ' called new company = "" upon creation of the table
                PromptForCompany = True
            Else

                ' Records in Main that a company code is already stored. It is cleared again if
                ' loading the options fails.
                NewCompanyEntered = True

            End If
        Catch ex As Exception
            Throw New ApplicationException("Unable to read sp company information table")
        End Try

        If Not PromptForCompany Then
            Try
                getOptions()
            Catch
                ' Options that cannot be loaded for the stored company fall back to the prompt, as
                ' if no company had been entered.
                PromptForCompany = True
                NewCompanyEntered = False
            End Try
        End If


        With frmAbout
            .AppName = APP_NAME
            .AppVersion = APP_VERSION
            .AppExecutable = APP_EXECUTABLE
        End With

        With frmSync
            .ModCreatorCode = SP_CREATOR_CODE
            Try
                ' If the company code cannot be read, the sync form gets an empty code instead of
                ' stopping startup.
                .CompanyCode = compInfo.CompanyCode
            Catch
                .CompanyCode = ""
            End Try
        End With
    End Sub
    ''' <summary>
    ''' Modeless. A failure to create or show the screen is ignored without a message.
    ''' </summary>
    Public Sub showCustomer()
        Try
            If Customer Is Nothing Then
                Customer = New frmCustomerView
            End If
            Customer.Show()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Shared by every close method: ClosedByGUI is True only while Close runs, the same flag
    ''' CloseApp raises before closing screens. If the field is already Nothing, the exception is
    ''' swallowed and Finally still lowers the flag.
    ''' </summary>
    Public Sub closeCustomer()
        Try
            RemoteSalesperson.Main.ClosedByGUI = True
            Customer.Close()
            Customer = Nothing
        Catch ex As Exception
        Finally
            RemoteSalesperson.Main.ClosedByGUI = False
        End Try
    End Sub
    ''' <summary>
    ''' Modal, so this call returns only after the contact screen closes. A cached screen keeps its
    ''' first customer until closeContact clears the field.
    ''' </summary>
    Public Sub ShowContact(ByVal myCustomer As BLL.Schemas.AR_Customer.AR_CustomerDataSetRow)
        Try
            If Contact Is Nothing Then
                Contact = New frmContactMaintenance(myCustomer)
            End If
            Contact.ShowDialog()

        Catch ex As Exception
        End Try
    End Sub

    Public Sub closeContact()
        Try
            RemoteSalesperson.Main.ClosedByGUI = True
            Contact.Close()
            Contact = Nothing
        Catch ex As Exception
        Finally
            RemoteSalesperson.Main.ClosedByGUI = False
        End Try
    End Sub
    Public Sub showOrderEntry(ByVal myOrder As BLL.Schemas.SO_SalesOrderHeader.SO_SalesOrderHeaderRow)
        Try
            If OrderEntry Is Nothing Then
                OrderEntry = New frmOrderEntry(myOrder)
            End If
            OrderEntry.Show()
        Catch ex As Exception
            ' Unlike most show methods, a failure here is shown to the user.
            MsgBox(ex.Message)
        End Try
    End Sub
    Public Sub closeOrderEntry()
        Try
            RemoteSalesperson.Main.ClosedByGUI = True
            OrderEntry.Close()
            OrderEntry = Nothing
        Catch ex As Exception
        Finally
            RemoteSalesperson.Main.ClosedByGUI = False
        End Try
    End Sub
    Public Sub showInventory()
        Try
            If Inventory Is Nothing Then
                Inventory = New frmInventory()
            End If
            Inventory.Show()
        Catch ex As Exception
        End Try
    End Sub
    Public Sub closeInventory()
        Try
            RemoteSalesperson.Main.ClosedByGUI = True
            Inventory.Close()
            Inventory = Nothing
        Catch ex As Exception
        Finally
            RemoteSalesperson.Main.ClosedByGUI = False
        End Try
    End Sub
    Public Sub showOrderList()
        Try
            If OrderList Is Nothing Then
                OrderList = New frmOrderList()
            End If
            OrderList.Show()
        Catch ex As Exception
        End Try
    End Sub
    Public Sub closeOrderList()
        Try
            RemoteSalesperson.Main.ClosedByGUI = True
            OrderList.Close()
            OrderList = Nothing
        Catch ex As Exception
        Finally
            RemoteSalesperson.Main.ClosedByGUI = False
        End Try
    End Sub
    ''' <summary>
    ''' An existing order-lines screen is reloaded with the new line and header through
    ''' SetOrderHeaderDetail instead of being recreated, so one instance serves every line.
    ''' </summary>
    Public Sub showOrderLines(ByVal SOLine As BLL.Schemas.SO_SalesOrderDetail.SO_SalesOrderDetailRow, ByVal SOHeader As BLL.Schemas.SO_SalesOrderHeader.SO_SalesOrderHeaderRow)
        Try
            If Orderlines Is Nothing Then
                Orderlines = New frmOrderLines(SOLine, SOHeader)
            Else
                Orderlines.SetOrderHeaderDetail(SOLine, SOHeader)
            End If
            Orderlines.ShowDialog()
        Catch ex As Exception

            MsgBox(ex.Message & " in show orderLines", MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    Public Sub closeOrderLines()
        Try
            RemoteSalesperson.Main.ClosedByGUI = True
            Orderlines.Close()
            Orderlines = Nothing
        Catch ex As Exception

        Finally
            RemoteSalesperson.Main.ClosedByGUI = False
        End Try
    End Sub

    Public Sub showMemo(ByVal customer As BLL.Schemas.AR_Customer.AR_CustomerDataSetRow, Optional ByVal _AutoMemo As BLL.Schemas.AR_CustomerMemo.AR_CustomerMemoDataSetRow = Nothing)
        Try
            If Memo Is Nothing Then
                Memo = New frmMemo(customer, _AutoMemo)
            End If
            Memo.Show()
        Catch ex As Exception
            MsgBox("There is a problem loading Memo", MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Shows one modal memo per row, each a new screen stored in Memo, so the next appears only
    ''' after the previous one closes. Any exception skips the remaining rows. With zero rows
    ''' nothing is shown and Memo keeps its old value.
    ''' </summary>
    Public Sub showAutoMemo(ByVal customer As BLL.Schemas.AR_Customer.AR_CustomerDataSetRow, ByVal autoMemos As BLL.Schemas.AR_CustomerMemo.AR_CustomerMemoDataSetDataTable)
        Dim i As Integer
        Try
            For i = 0 To autoMemos.Rows.Count - 1
                Memo = New frmMemo(customer, autoMemos.Rows(i))
                Memo.ShowDialog()
            Next
        Catch ex As Exception
            MsgBox("There is a problem loading Memo", MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    Public Sub closeAutoMemo()
        Try
            RemoteSalesperson.Main.ClosedByGUI = True
            Memo.Close()
            Memo = Nothing
        Catch ex As Exception
            ' Unlike most close methods, this reports a failure, including when no memo is open.
            MsgBox("There is a problem closing Memo", MsgBoxStyle.Critical, "Error")
        Finally
            RemoteSalesperson.Main.ClosedByGUI = False
        End Try
    End Sub
    Public Sub closeMemo()
        Try
            RemoteSalesperson.Main.ClosedByGUI = True
            Memo.Close()
            Memo = Nothing
        Catch ex As Exception
            MsgBox("There is a problem closing Memo", MsgBoxStyle.Critical, "Error")
        Finally
            RemoteSalesperson.Main.ClosedByGUI = False
        End Try
    End Sub
    Private Sub GUIProcessor_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated, MyBase.Shown
        ' The host form hides itself whenever it is shown or activated. Application.Run keeps it as the
        ' main form while only the child screens are visible.
        Me.Hide()
    End Sub

    Public Sub ClosePrice()
        Try
            RemoteSalesperson.Main.ClosedByGUI = True
            Price.Close()
            Price = Nothing
        Catch ex As Exception
        Finally
            RemoteSalesperson.Main.ClosedByGUI = False
        End Try
    End Sub
    ''' <summary>
    ''' No error handling, so exceptions reach the caller. A cached price screen keeps its first
    ''' item, customer and price level.
    ''' </summary>
    Public Sub showPrice(ByRef theItem As BLL.Schemas.CI_Item.CI_ItemDataSetRow, ByRef theCustomer As BLL.Schemas.AR_Customer.AR_CustomerDataSetRow, Optional ByVal priceLevel As String = "")
        If Price Is Nothing Then
            Price = New frmPrice(theItem, theCustomer, priceLevel)
        End If
        Price.ShowDialog()
    End Sub
    Public Sub showChangeCompany(ByVal SpCompanyInfo As BLL.Schemas.SP_CompanyInfo.SP_CompanyInfoRow, _
                                 Optional ByVal frmMenu As Boolean = False)
        If ChangeCompany Is Nothing Then
            ChangeCompany = New frmChangeCompany(SpCompanyInfo)
        End If
        ' Set on every call, even when the cached screen is reused, so the latest caller decides
        ' what closing it does.
        openChangeCompanyfrmMenu = frmMenu
        ChangeCompany.Show()
    End Sub
    Public Sub closeChangeCompany()
        Try
            RemoteSalesperson.Main.ClosedByGUI = True
            ChangeCompany.Close()

            ChangeCompany = Nothing
            ' At startup the screen is opened with frmMenu False. Closing it then ends the
            ' program, because Load showed nothing else.
            If Not openChangeCompanyfrmMenu Then
                RemoteSalesperson.Main.CloseApp()
            End If
        Catch ex As Exception
        Finally
            RemoteSalesperson.Main.ClosedByGUI = False
        End Try
    End Sub

    Private Sub GUIProcessor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' With no usable company, only the change-company screen opens.
            If PromptForCompany Then
                showChangeCompany(compInfo)
                Exit Sub
            End If

            ' CloseApp drops the temporary order tables on exit, so finding this table means an
            ' earlier session ended without that cleanup.
            If BLLDB.BLLDB.general.TableExists(COMPANY & SEP & "tmpSO_SalesOrderHeader" & TBL_POFIX, LibraryMaster.Database.dbConnection) Then
                Dim DB As New BLLDB.BLLDB.OrderListDB(LibraryMaster.Database.dbConnection, COMPANY)
                Dim SOHeader As BLL.Schemas.SO_SalesOrderHeader.SO_SalesOrderHeaderRow
                With DB.GetSOHeaders(True)
                    ' For example, one saved header opens order entry on it after recalculation,
                    ' while zero or two headers open the customer screen instead.
                    If .Count = 1 Then
                        SOHeader = .Rows.Item(0)
                        ' Totals, the amount subject to discount and then the discount are
                        ' recomputed on the header before order entry receives it.
                        DB.CalcTotal(SOHeader, 2)
                        DB.CalcTotalAmtSubjectToDiscount(SOHeader, 2)
                        DB.CalculateDiscount(SOHeader, 2, False)
                        showOrderEntry(SOHeader)
                    Else
                        showCustomer()
                    End If
                End With
            Else
                showCustomer()
            End If
        Catch ex As Exception
            ' An order that cannot be resumed is reported, and the customer screen opens as when
            ' there is none; the hidden host form alone would leave the program running unseen.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            showCustomer()
        End Try
    End Sub

End Class

' Shows one inventory item at a time, with its per-warehouse quantities in a grid. The navigation
' buttons and the item lookup each set _Item; LoadItem then fills the read-only text boxes, and
' LoadWarehouseInfo fetches that item's warehouse rows and rebinds the grid through FormatGrid.
' FormatGrid adds a computed Available column whose expression comes from qtyAvailFormular. The
' _browseBtnHit and _loadingItem flags are raised around these loads and read by the item-number
' TextChanged handler, which otherwise reloads the item from the lookup's SelectedRecID. Menu
' handlers switch screens through Main.GUI, and closing the form ends the application unless
' Main.ClosedByGUI is set.
Imports BLLDB
Imports BLL
Imports LibraryMaster
Public Class frmInventory
    Private _browseBtnHit As Boolean = False 'determine whether user hit the record browsing buttons
    Private _loadingItem As Boolean = False 'prevent the lookup user control from returning immediatly
    Private LookupByName As Boolean 'indicate whether the lookup lists items by description

    Dim frmItemLookup As LibraryMaster.PageLookup = Nothing
    Dim _ItemDB As BLLDB.BLLDB.CIITEMDB = Nothing
    Dim _Item As BLL.Schemas.CI_Item.CI_ItemDataSetRow = Nothing
    Dim _WareHouseDb As BLLDB.BLLDB.ItemWareHouseDB = Nothing
    Dim _WareHouseOptionDb As BLLDB.BLLDB.IM0OptionsDB = Nothing
    Dim _Warehouse As BLL.Schemas.IM_ItemWarehouse.IM2ItemWarehouseDataDataTable = Nothing
    ''' <summary>
    ''' Read once in the constructor from the shared IM options; qtyAvailFormular recognises "W",
    ''' "P", "B" and "N", and any other value leaves the base formula unchanged.
    ''' </summary>
    Private _IncludePOOrWOInQtyAvailable As String = ""
    Private _state As modGeneral.formState

    Public Sub New()
        ' The data-access objects are built before InitializeComponent, using the shared
        ' dbConnection and COMPANY, so they already exist when the Load handler binds the grid.
        _ItemDB = New BLLDB.BLLDB.CIITEMDB(dbConnection, COMPANY)
        _WareHouseDb = New BLLDB.BLLDB.ItemWareHouseDB(dbConnection, COMPANY)
        _WareHouseOptionDb = New BLLDB.BLLDB.IM0OptionsDB(dbConnection, COMPANY)
        _IncludePOOrWOInQtyAvailable = Main.IMOptionsDB.IncludePOOrWOInQtyAvailable 'bug 2247 

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    'show the first record from DB
    Private Sub btnFirstRec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirstRec.Click
        Try
            ' Setting txtItemNo.Text inside LoadItem raises TextChanged, so this flag marks the
            ' change as coming from browsing; Finally clears it even when the fetch throws.
            _browseBtnHit = True
            _Item = _ItemDB.FirstItem
            LoadItem(_Item)
            LoadWarehouseInfo(_Item.ItemCode)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Information")
        Finally
            _browseBtnHit = False
        End Try
    End Sub

    'show the previous record of the current item
    Private Sub btnPrevRec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrevRec.Click
        Try
            _browseBtnHit = True
            ' An empty item number means no item has been shown yet and _Item may still be
            ' Nothing, so browsing starts from the first item instead of reading _Item.ItemCode.
            If txtItemNo.Text = "" Then
                _Item = _ItemDB.FirstItem
            Else
                _Item = _ItemDB.PreviousItem(_Item.ItemCode)
            End If

            LoadItem(_Item)
            LoadWarehouseInfo(_Item.ItemCode)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Information")
        Finally
            _browseBtnHit = False
        End Try
    End Sub

    'show the next record of the current item
    Private Sub btnNextRec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNextRec.Click
        Try
            _browseBtnHit = True
            ' Same fallback as the previous-record button: with no item shown there is no current
            ' ItemCode to step from.
            If txtItemNo.Text = "" Then
                _Item = _ItemDB.FirstItem
            Else
                _Item = _ItemDB.NextItem(_Item.ItemCode)
            End If

            LoadItem(_Item)
            LoadWarehouseInfo(_Item.ItemCode)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Information")
        Finally
            _browseBtnHit = False
        End Try
    End Sub

    'show the last record from DB
    Private Sub btnLastRec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLastRec.Click
        Try
            _browseBtnHit = True
            _Item = _ItemDB.LastItem

            LoadItem(_Item)
            LoadWarehouseInfo(_Item.ItemCode)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Information")
        Finally
            _browseBtnHit = False
        End Try
    End Sub

    'control all the read only textboxes
    Private Sub makeReadOnly(ByVal myreadonly As Boolean)
        ' Called only from formStateHandler with True, which leaves every item field view-only.
        txtItemNo.ReadOnly = myreadonly
        txtItemDesc.ReadOnly = myreadonly
        txtPrice.ReadOnly = myreadonly
        txtFactor.ReadOnly = myreadonly
        txtSalesUM.ReadOnly = myreadonly
        txtStdUM.ReadOnly = myreadonly
    End Sub

    'initialize the lookup control
    Private Sub InitLookup()
        ' The lookup is created once and reused, but its settings are reapplied on every open, so
        ' a change to LookupByName takes effect the next time the lookup is shown.
        If frmItemLookup Is Nothing Then
            frmItemLookup = New LibraryMaster.PageLookup()
        End If

        With frmItemLookup
            .DbTableName = COMPANY & SEP & TBL_CIITEM
            .DbColumnName1 = "AAAAAAAAAAAAAAA"

            ' Swapping columns 2 and 3 decides whether the code or the description is listed
            ' first; the sort column below follows the same switch.
            If LookupByName = False Then
                .DbColumnName2 = "ItemCode"
                .DbColumnName3 = "ItemCodeDesc"
            Else
                .DbColumnName2 = "ItemCodeDesc"
                .DbColumnName3 = "ItemCode"
            End If

            .GrdSortByColumns = "ItemCode:ItemCode;Description:ItemCodeDesc"
            ' txtItemNo is handed to the lookup, and txtItemNo_TextChanged is where the chosen
            ' record is read back through SelectedRecID.
            .TextBoxControl = txtItemNo
            .GrdHiddenColumn = "0"
            .GrdIDColumn = "0"
            If LookupByName = False Then
                .DbSortByColumnName = "AAAAAAAAAAAAAAA"
            Else
                .DbSortByColumnName = "ItemCodeDesc"
            End If
            .DbSortOrder = "a"
            ' Only rows whose ItemType is the string '1' are offered in the lookup.
            .DbWhereClause = " where ItemType ='1'"
            .SearchText = ""
            .LoadLookup()
        End With
    End Sub

    'bring up the item lookup screen
    Private Sub btnLookup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLookup.Click
        Try
            InitLookup()
            frmItemLookup.Show()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub LoadItem(ByVal Item As BLL.Schemas.CI_Item.CI_ItemDataSetRow)
        Dim theItem As BLL.Schemas.CI_Item.CI_ItemDataSetRow

        Try
            theItem = Item
            ' Raised while the text boxes are filled, because setting txtItemNo.Text fires
            ' TextChanged during the load.
            _loadingItem = True

            txtItemNo.Text = theItem.ItemCode
            txtItemDesc.Text = theItem.ItemCodeDesc
            ' With a positive PriceDecimal, the format pattern is built by Pad from "##,##0." and
            ' '0' characters. At zero or below, the whole-number pattern is used, so 1234.2 shows
            ' as "1,234".
            If _WareHouseOptionDb.PriceDecimal > 0 Then
                txtPrice.Text = Format(theItem.StandardUnitPrice, Pad("##,##0.", _WareHouseOptionDb.PriceDecimal, "0"c))
            Else
                txtPrice.Text = Format(theItem.StandardUnitPrice, "##,##0")
            End If
            ' The conversion factor follows the same rule, driven by QtyDecimal instead of
            ' PriceDecimal.
            If _WareHouseOptionDb.QtyDecimal > 0 Then
                txtFactor.Text = Format(theItem.SalesUMConvFctr, Pad("##,##0.", _WareHouseOptionDb.QtyDecimal, "0"c))
            Else
                txtFactor.Text = Format(theItem.SalesUMConvFctr, "##,##0")
            End If
            txtStdUM.Text = theItem.StandardUnitOfMeasure
            txtSalesUM.Text = theItem.SalesUnitOfMeasure

            _loadingItem = False

            theItem = Nothing

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally

        End Try
    End Sub

    Private Function qtyAvailFormular() As String
        Dim Formula As String
        ' The result is a DataColumn expression over warehouse columns. With "B", it becomes
        ' QtyOnHand-QtyOnSalesOrder-QtyOnBackOrder+QtyOnWO-QtyRequiredForWO+QtyOnPurchaseOrder: on
        ' hand 100, sales order 20, back order 5, WO 10, required 4, PO 15 gives 96. With "N", the
        ' same row gives 75.
        Formula = "QtyOnHand-QtyOnSalesOrder-QtyOnBackOrder"
        Select Case _IncludePOOrWOInQtyAvailable
            Case "W"
                Formula = Formula & "+QtyOnWO-QtyRequiredForWO"
            Case "P"
                Formula = Formula & "+QtyOnPurchaseOrder"
            Case "B"
                Formula = Formula & "+QtyOnWO-QtyRequiredForWO"
                Formula = Formula & "+QtyOnPurchaseOrder"
            Case "N"
        End Select
        Return Formula
    End Function

    Private Sub FormatGrid()
        Try
            dgInventList.RowHeadersVisible = False
            ' ADO.NET evaluates the expression for each row. Adding a second column named
            ' Available to the same table throws, so this relies on LoadWarehouseInfo supplying a
            ' freshly fetched table before each call.
            Dim availQtyCol As New DataColumn("Available", System.Type.GetType("System.Decimal"))
            availQtyCol.Expression = qtyAvailFormular()
            _Warehouse.Columns.Add(availQtyCol)

            With dgInventList
                ' The grid is hidden while it is rebound and restyled, and shown again once the
                ' new table style is in place.
                .Visible = False
                .DataSource = _Warehouse
                .RowHeadersVisible = False
                .ColumnHeadersVisible = True
                .Font = New Font("Tahoma", 9, FontStyle.Regular)
            End With
            Dim tbs As New DataGridTableStyle
            ' A DataGrid applies a table style only when its MappingName matches the bound table's
            ' name, so only the three columns listed here are shown.
            tbs.MappingName = _Warehouse.TableName

            Dim col As New DataGridTextBoxColumn
            col.MappingName = "WhseCode"
            col.HeaderText = "Warehouse"
            col.Width = 81
            tbs.GridColumnStyles.Add(col)

            col = New DataGridTextBoxColumn
            col.MappingName = "QtyOnHand"
            col.HeaderText = "On Hand"
            col.Width = 72
            tbs.GridColumnStyles.Add(col)

            col = New DataGridTextBoxColumn
            col.MappingName = "Available"
            col.HeaderText = "Available"
            col.Width = 72
            tbs.GridColumnStyles.Add(col)

            With dgInventList
                ' Earlier styles are cleared first so each rebind leaves exactly one style for the
                ' table.
                .TableStyles.Clear()
                .TableStyles.Add(tbs)
                .Visible = True
            End With
        Catch xx As Exception
            MsgBox(xx.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Called with "" from the Load handler so the grid is bound and styled before any item is
    ''' chosen.
    ''' </summary>
    Private Sub LoadWarehouseInfo(ByVal theItemCode As String)
        Try
            _Warehouse = _WareHouseDb.GetWarehouse(theItemCode)
            FormatGrid()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub txtItemNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtItemNo.TextChanged
        Try
            If Not _browseBtnHit Or Not _loadingItem Then
                ' Before the lookup has been opened, frmItemLookup is Nothing and edits to the
                ' item number load nothing.
                If Not frmItemLookup Is Nothing Then
                    Dim Value As String = frmItemLookup.SelectedRecID
                    _Item = _ItemDB.GetItem(Value)
                    LoadItem(_Item)
                    LoadWarehouseInfo(_Item.ItemCode)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    'pop up customer screen
    Private Sub mnuCustomer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCustomer.Click
        Try
            ' The target screen is shown before this one is closed; any exception here is ignored.
            Main.GUI.showCustomer()
            Main.GUI.closeInventory()

        Catch ex As Exception

        End Try
    End Sub

    'pop up order entry screen
    Private Sub mnuOrderEntry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOrderEntry.Click
        Try
            Main.GUI.showOrderList()
            Main.GUI.closeInventory()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The state value is not consulted; the form is put into read-only mode in every case.
    ''' </summary>
    Private Sub formStateHandler(ByVal state As Integer)
        makeReadOnly(True)
    End Sub

    Private Sub frmInventory_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' The closed state is recorded before deciding whether the whole application should end.
        _state = formState.FORM_CLOSED

        Try
            ' ClosedByGUI separates a screen switch made through Main.GUI from the user closing
            ' the window, and only the latter calls CloseApp.
            If Not Main.ClosedByGUI Then
                CloseApp()
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub frmInventory_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MinimizeBox = False
        ' Order entry is enabled when the user may add either orders or quotes.
        mnuOrderEntry.Enabled = IIf(Main.UserRightsDB.AddOrdersAllow() Or _
                                Main.UserRightsDB.AddQuotesAllow(), True, False)
        'For dgInventList
        LoadWarehouseInfo("")

        ' The state is set after the grid is bound, and formStateHandler then locks the text
        ' boxes.
        _state = formState.FORM_LOAD
        formStateHandler(_state)
    End Sub

    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        Main.frmAbout.LoadAbout()
        Main.frmAbout.Show()
    End Sub

    Private Sub mnuLookUpByName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLookUpByName.Click
        ' This only flips the flag; the lookup picks it up on its next InitLookup.
        If mnuLookUpByName.Checked = True Then
            mnuLookUpByName.Checked = False
            LookupByName = False
        Else
            mnuLookUpByName.Checked = True
            LookupByName = True
        End If
    End Sub

    Private Sub mnuSync_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSync.Click
        Main.frmSync.LoadSync()
        Main.frmSync.Show()
    End Sub

    Private Sub mnuChangeCompany_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuChangeCompany.Click
        Try
            'bug 3299
            Dim _SPCompanyInfoDb As New BLLDB.BLLDB.SP_CompanyInfoDB(dbConnection, COMPANY)
            ' The current company info is read fresh on each click and passed to the
            ' change-company screen. Any failure, including the read, shows the same fixed
            ' message.
            Dim _SPCompanyInfo As BLL.Schemas.SP_CompanyInfo.SP_CompanyInfoRow = _SPCompanyInfoDb.GetSPCompanyInfo

            Main.GUI.showChangeCompany(_SPCompanyInfo, True)

        Catch ex As Exception
            'bug 3816
            MsgBox("Error in showing change company screen.")
        End Try
    End Sub
End Class

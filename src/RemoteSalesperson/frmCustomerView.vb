' Shows one customer record at a time and lets the user browse, look up, add, edit and delete
' customers, see the customer's order history and start a new order. The current row is held in
' Customer, and _formState, passed to formStateHandler, sets which buttons work and which boxes
' can be typed in. A number typed into txtCustomerNo is handled on LostFocus: it is split into
' division and number, and then the customer is loaded through LoadCustomerByKey and loadOrder or
' offered as a new customer. _oldCustomer keeps the "Division-CustomerNo" key of the last loaded
' customer so bad input or Cancel can return to it. While code fills the boxes, _loading and
' _browseBtnHit stop the text and focus handlers from reacting.
Imports System.Data

Imports LibraryMaster
Imports LibraryMaster.Database
Imports BLLDB
Imports BLL
Imports BLL.Schemas
Imports BLLDB.BLLDB
Imports System.Windows.Forms

Public Class frmCustomerView
    ''' <summary>
    ''' Area reported by iplSIP.VisibleDesktop when the input panel opens; its height becomes
    ''' pnlMain's height.
    ''' </summary>
    Dim VisibleRect As Rectangle
    ''' <summary>
    ''' Heights captured once in Load, before any input-panel resize; the panel handler restores
    ''' them and computes the shrunk tab height from them.
    ''' </summary>
    Dim pnlMainHeight As Integer
    Dim pnlTabCustomerHeight As Integer
    ''' <summary>
    ''' Only Y is ever set, by each editable box's GotFocus, to that box's top; the panel handler
    ''' scrolls TabPage1 to it so the focused box stays in view.
    ''' </summary>
    Dim pnlScrollPoint As Point

    ''' <summary>
    ''' All three data objects are built in New with the shared dbConnection and COMPANY, so they
    ''' exist before Load calls loadOrder.
    ''' </summary>
    Dim customerDB As BLLDB.BLLDB.CustomerDB
    ''' <summary>
    ''' The displayed customer row, or Nothing when none is selected. Most button handlers and
    ''' formStateHandler dereference it, so they rely on the state rules that keep their buttons off
    ''' while it is Nothing.
    ''' </summary>
    Dim Customer As AR_Customer.AR_CustomerDataSetRow
    Dim _memoDB As BLLDB.BLLDB.MemoDB
    Dim _autoMemo As AR_CustomerMemo.AR_CustomerMemoDataSetDataTable
    Dim OrderHistoryDB As BLLDB.BLLDB.OrderHistoryDB
    ''' <summary>
    ''' Table bound to dgOrder; loadOrder replaces it on every customer change and
    ''' FormatGrid_OrderHistory adds the computed Amount column to it.
    ''' </summary>
    Dim OrderHistory As SO_SalesOrderHistoryHeader.SO_SalesOrderHistoryHeaderDataTable

    ''' <summary>
    ''' Toggled by the Lookup By Name menu item and read by InitCustomerLookup each time the lookup
    ''' opens.
    ''' </summary>
    Dim LookupByName As Boolean

    ''' <summary>
    ''' Both lookups are created on first use and reused, then reconfigured before every Show.
    ''' </summary>
    Dim frmCstLookup As LibraryMaster.Lookup
    Dim frmContactLookup As LibraryMaster.Lookup

    ''' <summary>
    ''' True only while a browse button handler runs, so the TextChanged fired by the refilled
    ''' number box is ignored; each handler resets it in Finally.
    ''' </summary>
    Dim _browseBtnHit As Boolean
    ''' <summary>
    ''' True while code writes into the boxes; TextChanged, LostFocus and the number box's GotFocus
    ''' check it so programmatic text is not treated as user input.
    ''' </summary>
    Dim _loading As Boolean
    Dim _formState As formState
    ''' <summary>
    ''' "Division-CustomerNo" of the last loaded customer, or "" when none. It is not changed by
    ''' addNewCustomer, so cancelling a new customer can go back to it.
    ''' </summary>
    Dim _oldCustomer As String
    Dim _Division As String
    Dim _CustomerNo As String
    ''' <summary>
    ''' Two-element result of extractCustomer: index 0 is the division, index 1 the customer number.
    ''' </summary>
    Dim _temp() As String
    ''' <summary>
    ''' Set around the SaveChangeToCustomer call in txtCustomerNo_GotFocus so a second GotFocus
    ''' while that prompt is open does not start another prompt.
    ''' </summary>
    Private SaveChangeCalled As Boolean

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        customerDB = New BLLDB.BLLDB.CustomerDB(dbConnection, COMPANY)
        _memoDB = New BLLDB.BLLDB.MemoDB(dbConnection, COMPANY)
        OrderHistoryDB = New BLLDB.BLLDB.OrderHistoryDB(dbConnection, COMPANY)
    End Sub

    ''' <summary>
    ''' Reconfigures the shared customer lookup before each Show, so a change of LookupByName takes
    ''' effect on the next open. Column 1 is always AAAAAAAAA, hidden and used as the row ID;
    ''' txtCustomerNo_TextChanged later splits that ID into division and number.
    ''' </summary>
    Private Sub InitCustomerLookup()
        With frmCstLookup
            .DbTableName = COMPANY & SEP & TBL_CUSTOMER
            .DbColumnName1 = "AAAAAAAAA"

            ' With division rights the grid shows division, number and name. For example, with
            ' LookupByName False the columns are AAAAAAAAA, ARDivisionNo, CustomerNo, CustomerName
            ' and the sort is by AAAAAAAAA; with it True the name comes first and is the sort
            ' column.
            If UserRightsDB.Division = True Then
                If LookupByName = False Then
                    .DbColumnName2 = "ARDivisionNo"
                    .DbColumnName3 = "CustomerNo"
                    .DbColumnName4 = "CustomerName"
                Else
                    .DbColumnName2 = "CustomerName"
                    .DbColumnName3 = "ARDivisionNo"
                    .DbColumnName4 = "CustomerNo"
                End If
                ' Each entry is "Caption:Column", with entries separated by semicolons.
                .GrdSortByColumns = "Division:ARDivisionNo;Customer:CustomerNo;Name:CustomerName"
            Else
                If LookupByName = False Then
                    .DbColumnName2 = "CustomerNo"
                    .DbColumnName3 = "CustomerName"
                Else
                    .DbColumnName2 = "CustomerName"
                    .DbColumnName3 = "CustomerNo"
                End If
                .GrdSortByColumns = "Customer:CustomerNo;Name:CustomerName"
            End If

            .GrdHiddenColumn = "0"
            If LookupByName = False Then
                .DbSortByColumnName = "AAAAAAAAA"
            Else
                .DbSortByColumnName = "CustomerName"
            End If
            .GrdIDColumn = "0"

            ' The lookup writes its result into txtCustomerNo, and that box's TextChanged handler
            ' then reads SelectedRecID.
            .TextBoxControl = txtCustomerNo
            .DbSortOrder = "a"
            .SearchText = ""
            .LoadLookup()
        End With
    End Sub

    Private Sub frmCustomerView_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Try
            ' When the form comes back after a close (FORM_CLOSED) with no customer loaded, it
            ' returns to the empty state.
            If Customer Is Nothing Then
                If _formState = formState.FORM_CLOSED Then
                    _formState = formState.FORM_LOAD
                    formStateHandler(_formState)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub frmCustomerView_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' FORM_CLOSED marks the form as closed for the Activated check.
        _formState = formState.FORM_CLOSED
        Try
            ' When ClosedByGUI is False, closing this form calls CloseApp; any error is swallowed
            ' so the close is not interrupted.
            If ClosedByGUI = False Then
                CloseApp()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Form1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Up Then
        End If
        If e.KeyCode = Keys.Down Then
        End If
        If e.KeyCode = Keys.Left Then
        End If
        If e.KeyCode = Keys.Right Then
        End If
        If e.KeyCode = Keys.Enter Then
        End If
    End Sub

    ''' <summary>
    ''' Resizes the layout when the input panel opens or closes, but only while the form is visible,
    ''' so changes made before Load has captured the heights are skipped.
    ''' </summary>
    Private Sub iplSIP_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles iplSIP.EnabledChanged
        Try
            If Me.Visible Then
                If iplSIP.Enabled = False Then
                    ' Hiding the panel restores the saved heights. The tab refills pnlMain through
                    ' Fill docking; its own height is set back too, so that the next undocking
                    ' starts from it: Mono then puts back the height set last without resizing the
                    ' tab's window.
                    Me.pnlMain.Height = pnlMainHeight
                    Me.tabCustomer.Height = pnlTabCustomerHeight
                Else
                    ' Docked controls take their size from the parent, so both are undocked before
                    ' their heights are set.
                    Me.tabCustomer.Dock = DockStyle.None
                    Me.pnlMain.Dock = DockStyle.None

                    VisibleRect = iplSIP.VisibleDesktop
                    Me.pnlMain.Height = VisibleRect.Height
                    ' The tab shrinks by exactly the height pnlMain loses. For example, with saved
                    ' heights 240 and 200 and a visible height of 150, the tab becomes 200 - (240
                    ' - 150) = 110.
                    Me.tabCustomer.Height = pnlTabCustomerHeight - (pnlMainHeight - Me.pnlMain.Height)

                    Me.pnlTop.Dock = DockStyle.Top
                    Me.pnlBottom.Dock = DockStyle.Bottom
                    Me.tabCustomer.Dock = DockStyle.Fill
                    ' pnlScrollPoint was set by the GotFocus handler that enabled the panel, so
                    ' the focused box scrolls into view above it.
                    Me.TabPage1.AutoScrollPosition = pnlScrollPoint
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Drives the buttons and read-only state from _formState. FORM_LOAD shows no customer,
    ''' RECORD_LOAD a customer just loaded; DELETE_CLICKED clears the fields. FORM_CLOSED is set
    ''' only on Closing and is turned back into FORM_LOAD by Activated. EDIT_ClICKED,
    ''' ACCEPT_CLICKED and RECORD_LOAD read Customer.NewCustomerFlag, so Customer must not be
    ''' Nothing when they are entered.
    ''' </summary>
    Private Sub formStateHandler(ByVal state As formState)
        Select Case state
            Case formState.FORM_LOAD
                btnAccept.Visible = False
                btnEdit.Visible = True
                btnEdit.Enabled = False
                btnCancel.Visible = False
                btnOrder.Enabled = False
                btnDelete.Enabled = False
                btnContacts.Enabled = False

                makeReadOnly(True)
            Case formState.RECORD_LOAD
                btnAccept.Visible = False
                btnEdit.Visible = True
                ' Edit is allowed with AllowEditCustomer, or with AllowAddNewCustomer when the row
                ' is still flagged new ("Y").
                If UserRightsDB.AllowEditCustomer = True Then
                    btnEdit.Enabled = True
                Else
                    If UserRightsDB.AllowAddNewCustomer = True And Customer.NewCustomerFlag = "Y" Then
                        btnEdit.Enabled = True
                    Else
                        btnEdit.Enabled = False
                    End If
                End If
                btnCancel.Visible = False
                ' Ordering needs either the orders right or the quotes right.
                btnOrder.Enabled = IIf(UserRightsDB.AddOrdersAllow = True Or UserRightsDB.AddQuotesAllow = True, True, False)
                btnDelete.Enabled = False
                btnContacts.Enabled = True

                makeReadOnly(True)
            Case formState.EDIT_ClICKED
                btnAccept.Visible = True
                btnAccept.Enabled = True
                btnCancel.Visible = True
                btnCancel.Enabled = True
                btnEdit.Visible = False
                btnOrder.Enabled = IIf(UserRightsDB.AddOrdersAllow = True Or UserRightsDB.AddQuotesAllow = True, True, False)
                ' Only a customer still flagged new can be deleted, and only by a user who may add
                ' customers.
                If Customer.NewCustomerFlag = "Y" And UserRightsDB.AllowAddNewCustomer = True Then
                    btnDelete.Enabled = True
                Else
                    btnDelete.Enabled = False
                End If
                btnContacts.Enabled = True

                makeReadOnly(False)
            Case formState.ACCEPT_CLICKED
                btnAccept.Visible = False
                btnCancel.Visible = False
                btnEdit.Visible = True
                If UserRightsDB.AllowEditCustomer = True Then
                    btnEdit.Enabled = True
                Else
                    If UserRightsDB.AllowAddNewCustomer = True And Customer.NewCustomerFlag = "Y" Then
                        btnEdit.Enabled = True
                    Else
                        btnEdit.Enabled = False
                    End If
                End If
                btnOrder.Enabled = IIf(UserRightsDB.AddOrdersAllow = True Or UserRightsDB.AddQuotesAllow = True, True, False)
                btnDelete.Enabled = False
                btnContacts.Enabled = True
                makeReadOnly(True)
            Case formState.CANCEL_CLICKED
                btnAccept.Visible = False
                btnCancel.Visible = False
                btnEdit.Visible = True
                btnEdit.Enabled = True
                btnOrder.Enabled = IIf(UserRightsDB.AddOrdersAllow = True Or UserRightsDB.AddQuotesAllow = True, True, False)
                btnDelete.Enabled = False
                btnContacts.Enabled = True
                makeReadOnly(True)
            Case formState.DELETE_CLICKED
                btnAccept.Visible = False
                btnEdit.Visible = True
                btnEdit.Enabled = False
                btnCancel.Visible = False
                btnOrder.Enabled = False
                btnDelete.Enabled = False
                btnContacts.Enabled = False

                ' Form_Clean empties the boxes but leaves Customer and _oldCustomer as they were.
                Form_Clean()
                makeReadOnly(True)
            Case formState.ADD_NEW
                btnAccept.Visible = True
                btnAccept.Enabled = True
                btnCancel.Visible = True
                btnCancel.Enabled = True
                btnEdit.Visible = False
                btnOrder.Enabled = False
                btnDelete.Enabled = False
                btnContacts.Enabled = False
                makeReadOnly(False)
        End Select
    End Sub

    ''' <summary>
    ''' Sets the tab to Fill before measuring, so the saved heights are the filled sizes the panel
    ''' handler later restores.
    ''' </summary>
    Private Sub frmCustomerView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            _loading = True
            Me.MinimizeBox = False
            Me.tabCustomer.Dock = DockStyle.Fill
            pnlMainHeight = Me.pnlMain.Height
            pnlTabCustomerHeight = Me.tabCustomer.Height

            ' Binds and styles the order grid once with empty keys before any customer is chosen.
            loadOrder("", "")
            _formState = formState.FORM_LOAD
            formStateHandler(formState.FORM_LOAD)
            ' The order entry menu follows the same orders-or-quotes right as btnOrder.
            mnuOrderEntry.Enabled = IIf(UserRightsDB.AddOrdersAllow = True Or UserRightsDB.AddQuotesAllow = True, True, False)
        Catch ex As Exception
            ' The Finally still clears _loading after an error, so the handlers are not left
            ' disabled.
            MsgBox(ex.Message & " in form load.", MsgBoxStyle.Critical, "Error")
        Finally
            _loading = False
        End Try
    End Sub

    ''' <summary>
    ''' Empties the entry boxes only; txtCreditAvail and the order grid keep their contents.
    ''' </summary>
    Private Sub Form_Clean()
        Me.txtCustomerNo.Text = ""
        Me.txtCustomerName.Text = ""
        Me.txtAddress1.Text = ""
        Me.txtAddress2.Text = ""
        Me.txtAddress3.Text = ""
        Me.txtCity.Text = ""
        Me.txtState.Text = ""
        Me.txtZip.Text = ""
        Me.txtEmail.Text = ""
        Me.txtPhone.Text = ""
        Me.txtExt.Text = ""
        Me.txtPrimaryContact.Text = ""
        Me.txtFax.Text = ""
    End Sub

    ''' <summary>
    ''' Puts the last good key back in the number box. With division rights the key is shown as
    ''' stored ("Division-CustomerNo").
    ''' </summary>
    Private Sub resetCustomrNoOnGUI(ByVal oldCustomer As String)
        Try
            If UserRightsDB.Division = True Then
                txtCustomerNo.Text = oldCustomer
            Else
                If oldCustomer <> "" Then
                    ' Without division rights the first three characters are skipped: "01-ABC"
                    ' (length 6) gives Mid from position 4 for 4 characters, and because Mid stops
                    ' at the end of the string the result is "ABC".
                    txtCustomerNo.Text = Mid(oldCustomer, 4, Len(oldCustomer) - 2)
                Else
                    txtCustomerNo.Text = ""
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message & " in resetting customrNo on GUI", MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Builds an unsaved row through customerDB.newCustomer with blank or zero defaults and
    ''' NewCustomerFlag "Y", which later allows the name to be edited and the row to be deleted.
    ''' </summary>
    Private Sub addNewCustomer(ByVal Division As String, ByVal CustomerNo As String)
        Customer = customerDB.newCustomer
        With Customer
            .CreditLimit = 0
            .CustomerDiscountRate = 0
            .ContactCode = ""
            .CreditHold = "N"
            .CustomerName = ""
            .CustomerType = ""
            .NewCustomerFlag = "Y"
            .PriceLevel = ""
            .PrimaryShipToCode = ""
            .SalespersonDivisionNo = ""
            .SalespersonNo = ""
            .ShipMethod = ""
            .URLAddress = ""
            .ARDivisionNo = Division
            .CustomerNo = CustomerNo
            ' The key is division and number joined with no separator, e.g. "01" and "ABC" give
            ' "01ABC", the same shape the lookup's ID split expects.
            .AAAAAAAAA = Division & CustomerNo
        End With

        Me.txtPrimaryContact.Text = ""
        ' ADD_NEW opens the fields for entry but keeps Order, Delete and Contacts disabled until
        ' the record is saved.
        _formState = formState.ADD_NEW
        formStateHandler(_formState)
    End Sub

    ''' <summary>
    ''' Copies a row into the boxes while _loading is set, marks it as loaded and shows its
    ''' automatic memos unless AutoMemo is False. btnCancel_Click passes False so memos are not
    ''' shown again.
    ''' </summary>
    Public Sub LoadCustomer(ByVal myCustomer As BLL.Schemas.AR_Customer.AR_CustomerDataSetRow, Optional ByVal AutoMemo As Boolean = True)
        Try
            _loading = True
            With myCustomer
                If UserRightsDB.Division = True Then
                    txtCustomerNo.Text = .ARDivisionNo & "-" & .CustomerNo
                Else
                    txtCustomerNo.Text = .CustomerNo
                End If
                txtCustomerName.Text = .CustomerName

                txtAddress1.Text = .AddressLine1
                txtAddress2.Text = .AddressLine2
                txtAddress3.Text = .AddressLine3
                txtPrimaryContact.Text = .ContactCode
                txtCity.Text = .City
                txtState.Text = .State
                txtZip.Text = .ZipCode
                txtPhone.Text = .TelephoneNo
                txtExt.Text = .TelephoneExt
                txtFax.Text = .FaxNo
                txtEmail.Text = .EMailAddress
                ' For example, a CreditLimit of 1234.5 is shown as "1,234.50"; a negative limit is
                ' also shown in red.
                txtCreditAvail.Text = Format(.CreditLimit, "##,##0.00")
                If .CreditLimit >= 0 Then
                    txtCreditAvail.ForeColor = Color.Black
                Else
                    txtCreditAvail.ForeColor = Color.Red
                End If
            End With

            ' The key is built from the Customer field, not from myCustomer, so callers pass
            ' Customer itself.
            _oldCustomer = Customer.ARDivisionNo & "-" & Customer.CustomerNo
            _formState = formState.RECORD_LOAD
            formStateHandler(_formState)

            If AutoMemo = True Then
                showAutoMemos()
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        Finally
            _loading = False
        End Try
    End Sub

    ''' <summary>
    ''' A MemoRight of "1" skips the automatic memos. Errors are ignored so a memo problem does not
    ''' stop the customer from loading.
    ''' </summary>
    Private Sub showAutoMemos()
        Try
            If UserRightsDB.MemoRight <> "1" Then
                _autoMemo = _memoDB.GetAutoSettingYesMemos(Customer.ARDivisionNo, Customer.CustomerNo)
                GUI.showAutoMemo(Customer, _autoMemo)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Fetches the row by key into Customer and fills the boxes the same way LoadCustomer does,
    ''' except that the credit is shown unformatted. Keep the two in step when a field is added.
    ''' </summary>
    Public Sub LoadCustomerByKey(ByVal Division As String, ByVal customerNo As String)
        Try
            Customer = customerDB.GetCustomer(Division, customerNo)
            ' _loading is set only after GetCustomer returns; if GetCustomer fails, the Finally
            ' still leaves it False.
            _loading = True
            With Customer
                If UserRightsDB.Division = True Then
                    txtCustomerNo.Text = .ARDivisionNo & "-" & .CustomerNo
                Else
                    txtCustomerNo.Text = .CustomerNo
                End If
                txtCustomerName.Text = .CustomerName
                txtAddress1.Text = .AddressLine1
                txtAddress2.Text = .AddressLine2
                txtAddress3.Text = .AddressLine3
                txtPrimaryContact.Text = .ContactCode
                txtCity.Text = .City
                txtState.Text = .State
                txtZip.Text = .ZipCode
                txtPhone.Text = .TelephoneNo
                txtExt.Text = .TelephoneExt
                txtFax.Text = .FaxNo
                txtEmail.Text = .EMailAddress
                txtCreditAvail.Text = .CreditLimit
                If .CreditLimit >= 0 Then
                    txtCreditAvail.ForeColor = Color.Black
                Else
                    txtCreditAvail.ForeColor = Color.Red
                End If
            End With

            _formState = formState.RECORD_LOAD
            formStateHandler(_formState)

            _oldCustomer = Customer.ARDivisionNo & "-" & Customer.CustomerNo
            showAutoMemos()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        Finally
            _loading = False
        End Try
    End Sub

    ''' <summary>
    ''' Binds OrderHistory to dgOrder with a four-column table style. The grid is hidden while it is
    ''' restyled and shown again at the end.
    ''' </summary>
    Private Sub FormatGrid_OrderHistory()
        Try
            dgOrder.RowHeadersVisible = False

            Dim newColumn As New System.Data.DataColumn("Amount", Type.GetType("System.Decimal"))
            ' Amount is computed per row. For example, taxable 100, non-taxable 20, tax 8, freight
            ' 5 and discount 10 give 123.
            newColumn.Expression = "TaxableAmt+NonTaxableAmt+SalesTaxAmt+FreightAmt-DiscountAmt"
            ' The table must not already have an Amount column, or Add throws and the grid keeps
            ' its old style.
            OrderHistory.Columns.Add(newColumn)
            With dgOrder
                .Visible = False
                .DataSource = OrderHistory
                .RowHeadersVisible = False
                .ColumnHeadersVisible = True
                .Font = New Font("Tahoma", 8, FontStyle.Regular)
            End With

            Dim t As New DataGridTableStyle
            ' The style applies only because its MappingName equals the bound table's name;
            ' columns without a style entry are not shown.
            t.MappingName = OrderHistory.TableName

            Dim GridCol As DataGridTextBoxColumn

            GridCol = New DataGridTextBoxColumn
            GridCol.MappingName = "SalesOrderNo"
            GridCol.HeaderText = "Order"
            GridCol.Width = 48
            t.GridColumnStyles.Add(GridCol)

            GridCol = New DataGridTextBoxColumn
            GridCol.MappingName = "CustomerPONo"
            GridCol.HeaderText = "P.O. No."
            GridCol.Width = 65
            t.GridColumnStyles.Add(GridCol)

            GridCol = New DataGridTextBoxColumn
            GridCol.MappingName = "OrderStatus"
            GridCol.HeaderText = "Status"
            GridCol.Width = 40
            t.GridColumnStyles.Add(GridCol)

            GridCol = New DataGridTextBoxColumn
            GridCol.MappingName = "Amount"
            GridCol.HeaderText = "Amount"
            GridCol.Width = 62
            t.GridColumnStyles.Add(GridCol)

            With dgOrder
                .TableStyles.Clear()
                .TableStyles.Add(t)
                .Visible = True
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub loadOrder(ByVal Division As String, ByVal CustomerNo As String)
        Try
            ' If GetOrders throws, OrderHistory stays Nothing and the error is shown.
            OrderHistory = Nothing
            OrderHistory = OrderHistoryDB.GetOrders(Division, CustomerNo)
            FormatGrid_OrderHistory()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the input panel for typing unless code is loading. During an edit, focus reaching the
    ''' number box asks to save first, because a different number left here is acted on in
    ''' LostFocus.
    ''' </summary>
    Private Sub txtCustomerNo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCustomerNo.GotFocus
        If _loading = False Then
            iplSIP.Enabled = True
            If _formState = formState.EDIT_ClICKED And SaveChangeCalled = False Then
                SaveChangeCalled = True
                SaveChangeToCustomer()
                SaveChangeCalled = False
            End If
        Else
            iplSIP.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Handles a number the user finished typing. It does nothing when the parsed key equals
    ''' _oldCustomer, so leaving the box without a change does not reload.
    ''' </summary>
    Private Sub txtCustomerNo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCustomerNo.LostFocus
        Try
            If _loading = False Then
                _Division = ""
                _CustomerNo = ""

                _temp = extractCustomer(txtCustomerNo.Text, IIf(UserRightsDB.Division = True, True, False))
                _Division = _temp(0)
                _CustomerNo = _temp(1)

                If _Division & "-" & _CustomerNo <> _oldCustomer Then
                    If _Division <> "" And _CustomerNo <> "" Then
                        ' A known customer is loaded together with its order history.
                        If customerDB.ExistingCustomer(_Division, _CustomerNo) = True Then
                            LoadCustomerByKey(_Division, _CustomerNo)
                            loadOrder(_Division, _CustomerNo)
                        Else
                            ' While editing (EDIT_ClICKED), an unknown number only puts the previous
                            ' number back in the box. The record being edited is kept.
                            If _formState <> formState.EDIT_ClICKED Then
                                If UserRightsDB.AllowAddNewCustomer = True Then
                                    If MsgBox("The customer " & txtCustomerNo.Text & " was not found. Would you like to add this New Customer?", MsgBoxStyle.OkCancel, "Information") = MsgBoxResult.Ok Then
                                        ' Without division rights a new customer always gets
                                        ' DEFAULT_DIVISION, whatever division the parse produced.
                                        addNewCustomer(IIf(UserRightsDB.Division = True, _Division, DEFAULT_DIVISION), _CustomerNo)
                                        ' addNewCustomer does not touch the credit box, so it is
                                        ' set to 0.00 here.
                                        txtCreditAvail.Text = Format(0, "##,##0.00")
                                        loadOrder(Customer.ARDivisionNo, Customer.CustomerNo)
                                    Else
                                        ' Declining the add reloads the previous customer, or
                                        ' clears the form when there is none.
                                        LoadPreviousCustomer(_oldCustomer, True)
                                    End If
                                Else
                                    ' A user who may not add customers gets the old number back in
                                    ' the box and stays on the current record.
                                    resetCustomrNoOnGUI(_oldCustomer)
                                End If
                            Else
                                resetCustomrNoOnGUI(_oldCustomer)
                            End If
                        End If
                    Else
                        ' A blank division or number clears the form and leaves no customer
                        ' selected (FORM_LOAD).
                        _oldCustomer = ""
                        LoadPreviousCustomer(_oldCustomer, True)
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Fires both for typing and for the lookup writing its choice into the box. It is skipped
    ''' during browsing, loading and while maskOn is True, so text set there is not handled again.
    ''' </summary>
    Private Sub txtCustomerNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCustomerNo.TextChanged
        Try
            If _browseBtnHit = False And _loading = False And maskOn = False Then
                If Not frmCstLookup Is Nothing Then
                    If frmCstLookup.SelectedRecID <> "" Then
                        _Division = ""
                        _CustomerNo = ""

                        ' The lookup ID is AAAAAAAAA: the first two characters are the division
                        ' and the rest is the number, e.g. "01ABC" gives "01" and "ABC".
                        Dim temp As String = frmCstLookup.SelectedRecID
                        _Division = Mid(temp, 1, 2)
                        _CustomerNo = Mid(temp, 3, Len(temp) - 2)

                        LoadCustomerByKey(_Division, _CustomerNo)
                        loadOrder(_Division, _CustomerNo)
                        ' Clearing the ID makes later typing go to the mask instead of being read
                        ' as a lookup pick.
                        frmCstLookup.SelectedRecID = ""
                    Else
                        maskCustomerNo(txtCustomerNo)
                    End If
                Else
                    maskCustomerNo(txtCustomerNo)
                End If

            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Function SaveChangeToCustomer() As MsgBoxResult
        Dim tempResult As MsgBoxResult = MsgBox("Save any changes to customer " & Customer.ARDivisionNo & SEP & Customer.CustomerNo & "?", MsgBoxStyle.YesNoCancel, "Information")
        ' Yes saves through btnAccept_Click and No reverts through btnCancel_Click. Cancel, or a
        ' Yes whose save fails, leaves the form in its current state and answers Cancel, and
        ' browse callers then stay on the current record.
        If tempResult = MsgBoxResult.Yes Then
            btnAccept_Click(btnAccept, Nothing)
            SaveChangeToCustomer = IIf(_formState = formState.ACCEPT_CLICKED, MsgBoxResult.Yes, MsgBoxResult.Cancel)
        ElseIf tempResult = MsgBoxResult.No Then
            btnCancel_Click(btnCancel, Nothing)
            SaveChangeToCustomer = MsgBoxResult.No
        Else
            SaveChangeToCustomer = MsgBoxResult.Cancel
        End If
    End Function

    ''' <summary>
    ''' Moves to the first customer. The Finally clears _browseBtnHit even after an error, and any
    ''' error is shown as information while Customer keeps its value.
    ''' </summary>
    Private Sub btnFirstRec_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFirstRec.Click
        Try
            _browseBtnHit = True
            ' EDIT_ClICKED and ADD_NEW hold unsaved edits, so moving to another record is allowed
            ' only after Yes or No.
            If _formState = formState.EDIT_ClICKED Or _formState = formState.ADD_NEW Then
                Dim tempResult As MsgBoxResult = SaveChangeToCustomer()
                ' Only Yes (saved) or No (reverted) moves on; Cancel stays on the record being
                ' edited.
                If tempResult = MsgBoxResult.Yes Or tempResult = MsgBoxResult.No Then
                    Customer = customerDB.FirstCustomer
                    LoadCustomer(Customer)
                    loadOrder(Customer.ARDivisionNo, Customer.CustomerNo)
                End If
            Else
                Customer = customerDB.FirstCustomer
                LoadCustomer(Customer)
                loadOrder(Customer.ARDivisionNo, Customer.CustomerNo)
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Information")
        Finally
            _browseBtnHit = False
        End Try
    End Sub

    ''' <summary>
    ''' Moves to the customer before the current one by key. With no current customer it starts at
    ''' the first.
    ''' </summary>
    Private Sub btnPrevRec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrevRec.Click
        Try
            _browseBtnHit = True
            If _formState = formState.EDIT_ClICKED Or _formState = formState.ADD_NEW Then
                Dim tempResult As MsgBoxResult = SaveChangeToCustomer()
                If tempResult = MsgBoxResult.Yes Or tempResult = MsgBoxResult.No Then
                    Customer = customerDB.PreviousCustomer(Customer.ARDivisionNo, Customer.CustomerNo)
                    LoadCustomer(Customer)
                    loadOrder(Customer.ARDivisionNo, Customer.CustomerNo)
                End If
            Else
                If Customer Is Nothing Then
                    Customer = customerDB.FirstCustomer
                Else
                    Customer = customerDB.PreviousCustomer(Customer.ARDivisionNo, Customer.CustomerNo)
                End If
                LoadCustomer(Customer)
                loadOrder(Customer.ARDivisionNo, Customer.CustomerNo)
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Information")
        Finally
            _browseBtnHit = False
        End Try
    End Sub

    ''' <summary>
    ''' Moves to the customer after the current one by key. With no current customer it starts at
    ''' the first.
    ''' </summary>
    Private Sub btnNextRec_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNextRec.Click
        Try
            _browseBtnHit = True
            If _formState = formState.EDIT_ClICKED Or _formState = formState.ADD_NEW Then
                Dim tempResult As MsgBoxResult = SaveChangeToCustomer()
                If tempResult = MsgBoxResult.Yes Or tempResult = MsgBoxResult.No Then
                    Customer = customerDB.NextCustomer(Customer.ARDivisionNo, Customer.CustomerNo)
                    LoadCustomer(Customer)
                    loadOrder(Customer.ARDivisionNo, Customer.CustomerNo)
                End If
            Else
                If Customer Is Nothing Then
                    Customer = customerDB.FirstCustomer
                Else
                    Customer = customerDB.NextCustomer(Customer.ARDivisionNo, Customer.CustomerNo)
                End If
                LoadCustomer(Customer)
                loadOrder(Customer.ARDivisionNo, Customer.CustomerNo)
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Information")
        Finally
            _browseBtnHit = False
        End Try
    End Sub

    ''' <summary>
    ''' Moves to the last customer, with the same save prompt during an edit or add as the other
    ''' browse buttons.
    ''' </summary>
    Private Sub btnLastRec_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLastRec.Click
        Try
            _browseBtnHit = True
            If _formState = formState.EDIT_ClICKED Or _formState = formState.ADD_NEW Then
                Dim tempResult As MsgBoxResult = SaveChangeToCustomer()
                If tempResult = MsgBoxResult.Yes Or tempResult = MsgBoxResult.No Then
                    Customer = customerDB.LastCustomer
                    LoadCustomer(Customer)
                    loadOrder(Customer.ARDivisionNo, Customer.CustomerNo)
                End If
            Else
                Customer = customerDB.LastCustomer
                LoadCustomer(Customer)
                loadOrder(Customer.ARDivisionNo, Customer.CustomerNo)
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Information")
        Finally
            _browseBtnHit = False
        End Try
    End Sub


    ''' <summary>
    ''' Switches to the order list and closes this form through GUI, dropping the memo table first.
    ''' </summary>
    Private Sub mnuOrderEntry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOrderEntry.Click
        _autoMemo = Nothing
        GUI.showOrderList()
        GUI.closeCustomer()
    End Sub

    ''' <summary>
    ''' Memos need a selected customer; without one, focus goes to the number box to choose one.
    ''' </summary>
    Private Sub mnuViewMemo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewMemo.Click
        If Not Customer Is Nothing Then
            GUI.showMemo(Customer, Nothing)
        Else
            MsgBox("Please select a customer before viewing memos", MsgBoxStyle.Critical, "Error")
            txtCustomerNo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Drops the current customer and memos before switching to inventory and closing this form.
    ''' </summary>
    Private Sub mnuInventory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuInventory.Click
        Customer = Nothing
        _autoMemo = Nothing
        GUI.showInventory()
        GUI.closeCustomer()
    End Sub

    Private Sub mnuChangeCom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuChangeCom.Click
        Try
            ' Reads the company information fresh and hands it to the change-company screen; any
            ' failure shows one fixed message.
            Dim spDB As New BLLDB.BLLDB.SP_CompanyInfoDB(dbConnection, COMPANY)
            Dim tempSP As SP_CompanyInfo.SP_CompanyInfoRow = spDB.GetSPCompanyInfo
            GUI.showChangeCompany(tempSP, True)
        Catch ex As Exception
            MsgBox("Error in showing change company screen.")
        End Try
    End Sub

    Private Sub btnLookup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLookup.Click
        Try
            ' Cancel keeps the edit, so the lookup does not open.
            If _formState = formState.EDIT_ClICKED Then
                If SaveChangeToCustomer() = MsgBoxResult.Cancel Then
                    Exit Sub
                End If
            End If

            ' Created on first use; InitCustomerLookup runs on every open so the current
            ' LookupByName setting applies.
            If frmCstLookup Is Nothing Then
                frmCstLookup = New LibraryMaster.Lookup
            End If
            InitCustomerLookup()
            frmCstLookup.Show()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Starts a new sales order for Customer and hands it to order entry, then closes this form.
    ''' Customer must be set, which the states that enable btnOrder require.
    ''' </summary>
    Private Sub btnOrder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOrder.Click
        Dim orderListDB As BLLDB.BLLDB.OrderListDB = Nothing
        Dim orderListRow As SO_SalesOrderHeader.SO_SalesOrderHeaderRow = Nothing
        Dim shippingDB As BLLDB.BLLDB.ShippingDB = Nothing

        Dim newOrder As Boolean = True

        Try
            orderListDB = New BLLDB.BLLDB.OrderListDB(dbConnection, COMPANY)
            ' The temporary header table is created on first use if it does not exist yet.
            If general.TableExists(COMPANY & SEP & OrderListDB.TBL_TEMPSOHEADER, dbConnection) = False Then
                orderListDB.createTempSOHeaderTable()
            End If
            orderListRow = orderListDB.NewSalesOrder(Customer, newOrder)
            shippingDB = New BLLDB.BLLDB.ShippingDB(dbConnection, COMPANY)
            With orderListRow
                .SalesOrderNo = orderListDB.nextSalesOrderNo
                ' The order date and the ship-expire date are both today, converted by
                ' translateToMASDate.
                .OrderDate = translateToMASDate(Today)
                .OrderType = "S"
                .ShipExpireDate = translateToMASDate(Today)
                ' Ship-to, ship method and confirm-to come from the customer's defaults; the
                ' discount and total fields start at zero.
                .ShipToCode = Customer.PrimaryShipToCode
                .ShipVia = Customer.ShipMethod
                .ConfirmTo = Customer.ContactCode
                .PONumber = ""
                .ARDivisionNo = Customer.ARDivisionNo
                .CustomerNo = Customer.CustomerNo

                .DiscountAmt = 0
                .DiscountRate = 0
                .TotalAmtAfterDisc = 0
                .TotalAmtSubjectToDiscount = 0
                .Total = 0
            End With
            ' The row is written to the temporary table before order entry opens with it.
            orderListDB.SaveToTempTable(orderListRow)
            GUI.showOrderEntry(orderListRow)
            GUI.closeCustomer()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        Finally
            ' The Finally drops the local references whether or not the order was started.
            orderListDB = Nothing
            orderListRow = Nothing
            shippingDB = Nothing
        End Try
    End Sub

    Private Sub btnContacts_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnContacts.Click
        GUI.ShowContact(Customer)
    End Sub

    ''' <summary>
    ''' Copies the boxes into Customer, then validates and saves it. SaveChangeToCustomer also calls
    ''' this with a Nothing argument and judges success by whether the state became ACCEPT_CLICKED.
    ''' </summary>
    Private Sub btnAccept_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAccept.Click
        Try
            SaveToCustomerFromGUI(Customer)
            If customerDB.IsValid(Customer) = True Then
                customerDB.Save(Customer)
                _formState = formState.ACCEPT_CLICKED
                formStateHandler(_formState)
            Else
                ' general.ErrMsg is shown as the validation message.
                MsgBox(general.ErrMsg, MsgBoxStyle.Information, "Invalid fields")
                ' Failed validation rolls a stored row back, but the typed text stays on screen. A
                ' new row is kept as it is: rejecting it would take it out of its table.
                If Customer.RowState <> DataRowState.Added Then Customer.RejectChanges()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            ' Rolling back has its own Try so a failure there does not raise a second error box.
            Try
                Customer.RejectChanges()
            Catch exp As Exception
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Only the state changes; formStateHandler opens the boxes according to the user's rights.
    ''' </summary>
    Private Sub btnEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        _formState = formState.EDIT_ClICKED
        formStateHandler(_formState)
    End Sub

    ''' <summary>
    ''' Drops unsaved edits. A new (Added) row is discarded by reloading the previous customer by
    ''' _oldCustomer, which always has the "Division-CustomerNo" form, so True is passed as
    ''' DivisionOn.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        If Customer.RowState = DataRowState.Added Then
            LoadPreviousCustomer(_oldCustomer, True)
        Else
            ' For a stored row the boxes are refilled from the row without reshowing memos.
            Customer.CancelEdit()
            LoadCustomer(Customer, False)
        End If
        ' With no customer to go back to, the screen stays in FORM_LOAD.
        If Customer Is Nothing Then Exit Sub
        _formState = formState.CANCEL_CLICKED
        formStateHandler(_formState)
    End Sub

    ''' <summary>
    ''' Deletes the current customer after confirmation and clears the boxes through DELETE_CLICKED.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Try
            Dim cstDeleteNo As String = ""
            ' With division rights the prompt shows division and number joined by an underscore.
            cstDeleteNo = IIf(UserRightsDB.Division = True, Customer.ARDivisionNo & "_" & Customer.CustomerNo, Customer.CustomerNo)

            If MsgBox("Would you like to delete Customer " & cstDeleteNo & "?", MsgBoxStyle.OkCancel, "Information") = MsgBoxResult.Ok Then
                customerDB.Delete(Customer)
                _formState = formState.DELETE_CLICKED
                formStateHandler(formState.DELETE_CLICKED)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Only EDIT_ClICKED opens the contact lookup; in any other state the click does nothing.
    ''' </summary>
    Private Sub btnContactLookup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnContactLookup.Click
        Try
            If _formState = formState.EDIT_ClICKED Then
                If frmContactLookup Is Nothing Then
                    frmContactLookup = New LibraryMaster.Lookup
                End If
                initContactLookup()
                frmContactLookup.Show()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub


    ''' <summary>
    ''' Writes the editable boxes into the row passed in, which shadows the Customer field. Division
    ''' and number are not read from the boxes, so an edit cannot change the key. The row is also
    ''' marked Modified.
    ''' </summary>
    Private Sub SaveToCustomerFromGUI(ByVal Customer As AR_Customer.AR_CustomerDataSetRow)
        With Customer
            .ARDivisionNo = Customer.ARDivisionNo
            .CustomerNo = Customer.CustomerNo
            .CustomerName = ConvertFromNull(txtCustomerName)
            .AddressLine1 = ConvertFromNull(txtAddress1)
            .AddressLine2 = ConvertFromNull(txtAddress2)
            .AddressLine3 = ConvertFromNull(txtAddress3)
            .City = ConvertFromNull(txtCity)
            .State = ConvertFromNull(txtState)
            .ZipCode = ConvertFromNull(txtZip)
            .EMailAddress = ConvertFromNull(txtEmail)
            .TelephoneNo = ConvertFromNull(txtPhone)
            .TelephoneExt = ConvertFromNull(txtExt)
            .ContactCode = ConvertFromNull(txtPrimaryContact)
            .FaxNo = ConvertFromNull(txtFax)
            .Modified = True
        End With
    End Sub


    ''' <summary>
    ''' Reloads a customer from a "Division-CustomerNo" key, split by extractCustomer, together with
    ''' its order history.
    ''' </summary>
    Private Sub LoadPreviousCustomer(ByVal previousCustomer As String, ByVal DivisionOn As Boolean)
        ' An empty key means there is no previous customer, so the form is cleared and returns to
        ' FORM_LOAD.
        If previousCustomer = "" Then
            Form_Clean()
            Customer = Nothing
            _formState = formState.FORM_LOAD
            formStateHandler(_formState)
        Else
            _Division = ""
            _CustomerNo = ""

            _temp = extractCustomer(previousCustomer, DivisionOn)
            _Division = _temp(0)
            _CustomerNo = _temp(1)

            LoadCustomerByKey(_Division, _CustomerNo)
            loadOrder(_Division, _CustomerNo)
        End If
    End Sub

    ''' <summary>
    ''' Sets which boxes can be typed in. The border is FixedSingle in both modes, so only ReadOnly
    ''' changes.
    ''' </summary>
    Private Sub makeReadOnly(ByVal myReadOnly As Boolean)
        Dim myBorderStyle As System.Windows.Forms.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        If Not Customer Is Nothing Then
            ' The name is editable only for a new ("Y") row when the user has both edit and add
            ' rights. For example, with both rights, flag "N" and myReadOnly False, the name stays
            ' read-only.
            Dim AllowAddNewCust As Boolean = UserRightsDB.AllowEditCustomer And UserRightsDB.AllowAddNewCustomer And Customer.NewCustomerFlag = "Y"
            txtCustomerName.ReadOnly = (Not AllowAddNewCust) Or myReadOnly
        Else
            ' With no customer loaded the name simply follows myReadOnly.
            txtCustomerName.ReadOnly = myReadOnly
        End If
        txtCustomerName.BorderStyle = myBorderStyle

        txtAddress1.ReadOnly = myReadOnly
        txtAddress1.BorderStyle = myBorderStyle
        txtAddress2.ReadOnly = myReadOnly
        txtAddress2.BorderStyle = myBorderStyle
        txtAddress3.ReadOnly = myReadOnly
        txtAddress3.BorderStyle = myBorderStyle
        txtCity.ReadOnly = myReadOnly
        txtCity.BorderStyle = myBorderStyle
        txtState.ReadOnly = myReadOnly
        txtState.BorderStyle = myBorderStyle
        txtZip.ReadOnly = myReadOnly
        txtZip.BorderStyle = myBorderStyle

        ' The primary contact box is always read-only and disabled; it changes only through the
        ' contact lookup, whose button is enabled whenever the boxes are editable.
        txtPrimaryContact.ReadOnly = True
        txtPrimaryContact.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        txtPrimaryContact.Enabled = False
        btnContactLookup.Enabled = Not myReadOnly

        txtPhone.ReadOnly = myReadOnly
        txtPhone.BorderStyle = myBorderStyle
        txtExt.ReadOnly = myReadOnly
        txtExt.BorderStyle = myBorderStyle
        txtFax.ReadOnly = myReadOnly
        txtFax.BorderStyle = myBorderStyle
        txtEmail.ReadOnly = myReadOnly
        txtEmail.BorderStyle = myBorderStyle
    End Sub

    Private Sub txtPrimaryContact_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPrimaryContact.TextChanged
        If _loading = False Then
            ' The lookup result goes straight into the row, outside SaveToCustomerFromGUI.
            ' Customer must be set, which EDIT_ClICKED requires before the contact lookup can open.
            Customer.ContactCode = txtPrimaryContact.Text
        End If
    End Sub

    ''' <summary>
    ''' Restricts the contact lookup to the current customer's contacts. Single quotes in the key
    ''' are passed through ConvertSingleQuote before being placed in the where clause, and the
    ''' chosen code is written into txtPrimaryContact.
    ''' </summary>
    Private Sub initContactLookup()
        With frmContactLookup
            .DbTableName = COMPANY & SEP & TBL_CONTACT
            .DbColumnName1 = "ContactCode"
            .DbColumnName2 = "ContactName"
            .DbWhereClause = " where ARDivisionNo ='" & GenericFunctions.ConvertSingleQuote(Customer.ARDivisionNo) & "' and CustomerNo= '" & GenericFunctions.ConvertSingleQuote(Customer.CustomerNo) & "'"
            .GrdIDColumn = "0"
            .GrdSortByColumns = "Contact Code:ContactCode;Name:ContactName"
            .DbSortByColumnName = "ContactCode"
            .DbSortOrder = "a"
            .SearchText = ""
            .TextBoxControl = txtPrimaryContact
            .LoadLookup()
        End With
    End Sub

    ''' <summary>
    ''' The input panel opens for the name only when a new customer is being edited, the case in
    ''' which makeReadOnly can leave the name editable.
    ''' </summary>
    Private Sub txtCustomerName_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCustomerName.GotFocus
        If _formState = formState.EDIT_ClICKED Then
            If Customer.NewCustomerFlag = "Y" Then
                iplSIP.Enabled = True
            Else
                iplSIP.Enabled = False
            End If
        Else
            iplSIP.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The box's top is recorded before Enabled changes, so the panel handler scrolls to this box.
    ''' The panel opens only if the box can be typed in.
    ''' </summary>
    Private Sub txtAddress1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAddress1.GotFocus
        pnlScrollPoint.Y = txtAddress1.Location.Y
        If txtAddress1.ReadOnly = True Then
            iplSIP.Enabled = False
        Else
            iplSIP.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Same as the first address line: records the scroll target, then opens the panel only if the
    ''' box is editable.
    ''' </summary>
    Private Sub txtAddress2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAddress2.GotFocus
        pnlScrollPoint.Y = txtAddress2.Location.Y
        If txtAddress2.ReadOnly = True Then
            iplSIP.Enabled = False
        Else
            iplSIP.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the third address line.
    ''' </summary>
    Private Sub txtAddress3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAddress3.GotFocus
        pnlScrollPoint.Y = txtAddress3.Location.Y
        If txtAddress3.ReadOnly = True Then
            iplSIP.Enabled = False
        Else
            iplSIP.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the city box.
    ''' </summary>
    Private Sub txtCity_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCity.GotFocus
        pnlScrollPoint.Y = txtCity.Location.Y
        If txtCity.ReadOnly = True Then
            iplSIP.Enabled = False
        Else
            iplSIP.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the e-mail box.
    ''' </summary>
    Private Sub txtEmail_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEmail.GotFocus
        pnlScrollPoint.Y = txtEmail.Location.Y
        If txtEmail.ReadOnly = True Then
            iplSIP.Enabled = False
        Else
            iplSIP.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the extension box.
    ''' </summary>
    Private Sub txtExt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtExt.GotFocus
        pnlScrollPoint.Y = txtExt.Location.Y
        If txtExt.ReadOnly = True Then
            iplSIP.Enabled = False
        Else
            iplSIP.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the fax box.
    ''' </summary>
    Private Sub txtFax_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFax.GotFocus
        pnlScrollPoint.Y = txtFax.Location.Y
        If txtFax.ReadOnly = True Then
            iplSIP.Enabled = False
        Else
            iplSIP.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the phone box.
    ''' </summary>
    Private Sub txtPhone_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPhone.GotFocus
        pnlScrollPoint.Y = txtPhone.Location.Y
        If txtPhone.ReadOnly = True Then
            iplSIP.Enabled = False
        Else
            iplSIP.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the state box.
    ''' </summary>
    Private Sub txtState_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtState.GotFocus
        pnlScrollPoint.Y = txtState.Location.Y
        If txtState.ReadOnly = True Then
            iplSIP.Enabled = False
        Else
            iplSIP.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the zip box.
    ''' </summary>
    Private Sub txtZip_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtZip.GotFocus
        pnlScrollPoint.Y = txtZip.Location.Y
        If txtZip.ReadOnly = True Then
            iplSIP.Enabled = False
        Else
            iplSIP.Enabled = True
        End If
    End Sub

    Private Sub mnuAboutSP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAboutSP.Click
        ' LoadAbout runs before Show on every open.
        frmAbout.LoadAbout()
        frmAbout.Show()
    End Sub

    ''' <summary>
    ''' Flips both the check mark and LookupByName; the new order is used the next time the customer
    ''' lookup opens.
    ''' </summary>
    Private Sub mnuLookupByName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLookupByName.Click
        If mnuLookupByName.Checked = True Then
            mnuLookupByName.Checked = False
            LookupByName = False
        Else
            mnuLookupByName.Checked = True
            LookupByName = True
        End If
    End Sub

    Private Sub mnuSync_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSync.Click
        ' LoadSync runs before Show on every open.
        frmSync.LoadSync()
        frmSync.Show()
    End Sub

End Class

' Lists the stored sales order headers in a grid showing customer, date and total after discount,
' with the sum of those totals in a text box. Load and every later Activated reload the headers
' through OrderListDB and rebuild the grid, and the _loading flag makes Activated skip its reload
' while Load is in progress. Creating a new order and opening an existing one take the same path:
' make sure the temp header table exists, save the row to it, then pass the row to
' GUI.showOrderEntry. Paint then draws formatted dates and totals over the raw cell text.
Imports BLL.Schemas
Imports BLLDB.BLLDB
Imports LibraryMaster.Database

Public Class frmOrderList

    ''' <summary>
    ''' Replaced by a fresh table on each Load and Activated, so a row added by New Order lives only
    ''' until the next reload.
    ''' </summary>
    Private existingOrders As SO_SalesOrderHeader.SO_SalesOrderHeaderDataTable
    ''' <summary>
    ''' Built in the constructor so it is ready before Load runs.
    ''' </summary>
    Private OrderDB As OrderListDB = Nothing
    ' View changes
    Private tempTable As Boolean = True
    ''' <summary>
    ''' True only during Load, so an Activated raised in that time does not load and format the grid
    ''' a second time.
    ''' </summary>
    Private _loading As Boolean = False

    Private Sub btnNewOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewOrder.Click

        ' The table name joins COMPANY, SEP and the temp header name, and the table is created
        ' only when it is missing so that SaveToTempTable has a target.
        If Not BLLDB.BLLDB.general.TableExists(COMPANY + SEP + OrderListDB.TBL_TEMPSOHEADER, dbConnection) Then
            OrderDB.createTempSOHeaderTable()
        End If

        ' Create New order
        Dim row As SO_SalesOrderHeader.SO_SalesOrderHeaderRow = existingOrders.Rows.Add()
        ' The row is already in existingOrders at this point, so any failure below must remove it
        ' again.
        Try
            With row
                ' Text fields are set to empty strings and amounts to zero, so the new row has a
                ' value in each of these columns.
                .SalesOrderNo = OrderDB.nextSalesOrderNo()
                .OrderDate = translateToMASDate(Today)
                .OrderType = "S"
                .ShipExpireDate = translateToMASDate(Today)
                .ShipToCode = ""
                .ShipVia = ""
                .ConfirmTo = ""
                .PONumber = ""
                .ARDivisionNo = ""
                .CustomerNo = ""
                .DiscountAmt = 0
                .DiscountRate = 0
                .TotalAmtAfterDisc = 0
                .TotalAmtSubjectToDiscount = 0
                .Total = 0
            End With
            ' The row reaches the temp table before the entry screen opens, matching the path used
            ' for existing orders.
            OrderDB.SaveToTempTable(row)
            GUI.showOrderEntry(row)
        Catch ex As Exception
            ' Must do this because otherwise a row is inserted into table everytime new button is pushed
            Try
                ' The inner Try swallows a failed delete so that the message below is still shown.
                row.Delete()
            Catch ex2 As Exception

            End Try

            MsgBox("New order not created because of an error.")
        End Try
    End Sub

    ''' <summary>
    ''' Kept across calls, so FormatGrid reuses one style and clears its columns each time.
    ''' </summary>
    Dim ts As DataGridTableStyle
    Private Sub FormatGrid()

        Try
            dgOrderList.RowHeadersVisible = False
            ' A computed column, e.g. ARDivisionNo "01" and CustomerNo "ABC" show as "01-ABC" with
            ' division rights, or as "ABC" without. existingOrders must be a newly loaded table,
            ' because adding a second Customer column to the same table throws.
            Dim custCol As New DataColumn("Customer", System.Type.GetType("System.String"))
            If UserRightsDB.Division() Then
                custCol.Expression = "ARDivisionNo + '-' +  CustomerNo"
            Else
                custCol.Expression = "CustomerNo"
            End If
            existingOrders.Columns.Add(custCol)

            'Datagrid setup
            With dgOrderList
                ' Hidden while the data source and styles are replaced.
                .Visible = False
                .DataSource = existingOrders
                .RowHeadersVisible = False
                .ColumnHeadersVisible = False
                .Font = New Font("Tahoma", 9, FontStyle.Regular)
            End With

            If ts Is Nothing Then
                ts = New DataGridTableStyle
            End If
            ' The style applies only when its MappingName equals the bound table's name.
            ts.MappingName = existingOrders.TableName
            ts.GridColumnStyles.Clear()
            Dim OrdCol As DataGridTextBoxColumn = New DataGridTextBoxColumn
            OrdCol.MappingName = "SalesOrderNo"
            OrdCol.HeaderText = "OrderNum"
            ' Width 0 hides the order number while keeping it as column 0.
            OrdCol.Width = 0
            ts.GridColumnStyles.Add(OrdCol)

            Dim CustomerCol As DataGridTextBoxColumn = New DataGridTextBoxColumn
            CustomerCol.MappingName = "Customer"
            CustomerCol.HeaderText = "Customer"
            CustomerCol.Width = 90
            ts.GridColumnStyles.Add(CustomerCol)

            Dim DateCol As DataGridTextBoxColumn = New DataGridTextBoxColumn
            DateCol.MappingName = "OrderDate"
            DateCol.HeaderText = "Date"
            DateCol.Width = 70
            ts.GridColumnStyles.Add(DateCol)

            Dim TotlCol As DataGridTextBoxColumn = New DataGridTextBoxColumn
            TotlCol.MappingName = "TotalAmtAfterDisc"
            TotlCol.HeaderText = "Total"
            TotlCol.Width = 90
            ts.GridColumnStyles.Add(TotlCol)

            With dgOrderList
                .TableStyles.Clear()
                .TableStyles.Add(ts)
                .Visible = True
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub frmOrderList_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Try
            If Not (_loading) Then
                ' Reloading on each activation lets the list pick up orders saved while another
                ' screen was in front.
                existingOrders = OrderDB.GetSOHeaders(False)
                FormatGrid()
                txtTotal.Text = CalcTotalOrderAmt(existingOrders)
                ' Two decimals, leading zero, no parentheses and no digit grouping, e.g. 1234.5
                ' becomes "1234.50".
                txtTotal.Text = FormatNumber(CDec(txtTotal.Text), 2, TriState.True, TriState.False, TriState.False)
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Function CalcTotalOrderAmt(ByVal Orders As SO_SalesOrderHeader.SO_SalesOrderHeaderDataTable) As Decimal
        Dim i As Integer
        Dim Total As Decimal = 0
        Try
            ' An empty table gives 0; an exception while reading a row ends the loop and returns
            ' the sum up to that row.
            For i = 0 To Orders.Count - 1
                Total = Total + Orders(i).TotalAmtAfterDisc
            Next
        Catch ex As Exception

        End Try

        Return Total
    End Function

    Private Sub frmOrderList_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            ' When ClosedByGUI is not set, closing this form closes the application.
            If Not (ClosedByGUI) Then
                CloseApp()
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub frmOrderList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            _loading = True
            Me.MinimizeBox = False
            ' Enabled when the user may add either orders or quotes.
            btnNewOrder.Enabled = IIf(UserRightsDB.AddOrdersAllow() Or UserRightsDB.AddQuotesAllow(), True, False)
            existingOrders = OrderDB.GetSOHeaders(False)
            FormatGrid()
            ' Unlike Activated, the total here is not passed through FormatNumber.
            txtTotal.Text = CalcTotalOrderAmt(existingOrders)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "Error")
        Finally
            _loading = False
        End Try

    End Sub

    Private Sub dgOrderList_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgOrderList.MouseUp

        Try
            dgOrderList.Refresh()
            ' A click into an empty list opens nothing.
            If dgOrderList.CurrentRowIndex < 0 Or dgOrderList.CurrentRowIndex >= existingOrders.Rows.Count Then Exit Sub
            'datagrid reference to selected item
            Dim row As SO_SalesOrderHeader.SO_SalesOrderHeaderRow = existingOrders.Rows(dgOrderList.CurrentRowIndex)

            'view the selected order on the view order screen
            If Not BLLDB.BLLDB.general.TableExists(COMPANY + SEP + OrderListDB.TBL_TEMPSOHEADER, dbConnection) Then
                OrderDB.createTempSOHeaderTable()
            End If
            ' Saves the selected row to the temp table before the entry screen opens, as New Order
            ' does.
            OrderDB.SaveToTempTable(row)
            GUI.showOrderEntry(row)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "Error")
        End Try

    End Sub

    Private Sub mnuInventory_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuInventory.Click
        ' The next screen is shown before this list is closed.
        GUI.showInventory()
        GUI.closeOrderList()
    End Sub

    Private Sub mnuCustomer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCustomer.Click
        GUI.showCustomer()
        GUI.closeOrderList()
    End Sub

    Private Sub mnuAboutSP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAboutSP.Click
        Main.frmAbout.LoadAbout()
        Main.frmAbout.Show()

    End Sub

    Private Sub mnuSync_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSync.Click
        Main.frmSync.LoadSync()
        Main.frmSync.Show()
    End Sub

    ''' <summary>
    ''' The constructor builds OrderDB from the shared dbConnection and COMPANY after the designer
    ''' controls exist.
    ''' </summary>
    Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        OrderDB = New OrderListDB(dbConnection, COMPANY)
    End Sub

    Private Sub mnuChangeCompany_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuChangeCompany.Click
        ' Get Company Info
        Try
            Dim info As SP_CompanyInfo.SP_CompanyInfoRow
            Dim DB As New SP_CompanyInfoDB(dbConnection, COMPANY)
            ' The company info row is read first and then handed to the change company screen.
            info = DB.GetSPCompanyInfo()
            GUI.showChangeCompany(info, True)
        Catch ex As Exception
            MsgBox("Error in showing change company screen.", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub dgOrderList_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles dgOrderList.Paint
        Try
            ' A font and two brushes are created on each paint: black for text and white to blank
            ' the cell first.
            Dim gridFont As System.Drawing.Font = New Font("Arial", 9, FontStyle.Regular)
            Dim sb As New SolidBrush(Color.Black)
            Dim sb2 As New SolidBrush(Color.White)

            ' The Date and Total cells of the visible rows are drawn over with formatted text; the
            ' first visible row is the vertical scroll bar's value. Columns 2 and 3 must stay Date
            ' and Total in the table style order.
            Dim first As Integer = 0
            For Each ctl As Control In dgOrderList.Controls
                ' The grid's vertical scroll bar value gives the index of the top visible row.
                If TypeOf ctl Is VScrollBar Then first = CType(ctl, VScrollBar).Value
            Next
            For r As Integer = first To first + dgOrderList.VisibleRowCount - 1
                ' The stored MAS date text is turned into a long date, and the cell is filled
                ' white before the new text is drawn so the raw value does not show through.
                Dim val As String = translateFromMASDate(dgOrderList.Item(r, 2).ToString, DateFormat.LONG_DATE)
                e.Graphics.FillRectangle(sb2, dgOrderList.GetCellBounds(r, 2))
                e.Graphics.DrawString(val, gridFont, sb, dgOrderList.GetCellBounds(r, 2))

                ' The total is shown with two decimals, e.g. "1500" is drawn as "1500.00".
                val = FormatNumber(dgOrderList.Item(r, 3).ToString, 2, TriState.True, TriState.False, TriState.False)
                e.Graphics.FillRectangle(sb2, dgOrderList.GetCellBounds(r, 3))
                e.Graphics.DrawString(val, gridFont, sb, dgOrderList.GetCellBounds(r, 3))
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
End Class

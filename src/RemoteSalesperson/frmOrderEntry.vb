Imports BLL.Schemas
Imports LibraryMaster.Database

''' <summary>
''' The order being entered. Its header is the row the caller saved into the temp header table,
''' and its lines are staged in the temp detail table until Accept copies both into the main
''' tables. Lines are added and opened through the order lines screen.
''' </summary>
Public Class frmOrderEntry

    ''' <summary>
    ''' The caller's row, kept by reference: the change handlers and the order lines screen write
    ''' into it directly, and SaveToTempTable stores it back after each recalculation.
    ''' </summary>
    Private _header As SO_SalesOrderHeader.SO_SalesOrderHeaderRow
    ''' <summary>
    ''' Replaced by each ShowLines call. dgLines_MouseUp indexes this table by the grid's current
    ''' row, so the grid must stay bound to this same table.
    ''' </summary>
    Private _lines As SO_SalesOrderDetail.SO_SalesOrderDetailDataTable
    Private _OrderListDB As BLLDB.BLLDB.OrderListDB
    Private _OrderLinesDB As BLLDB.BLLDB.OrderLinesDB
    Private _CustomerDB As BLLDB.BLLDB.CustomerDB
    ''' <summary>
    ''' Created on the first lookup click and then reused, so its SelectedRecID is still set when
    ''' txtCustomerNo_TextChanged reacts to the pick.
    ''' </summary>
    Private frmCstLookup As LibraryMaster.Lookup
    ''' <summary>
    ''' Set while the form fills its own controls, so the change handlers leave the header alone.
    ''' </summary>
    Private _loading As Boolean = False

    ''' <summary>
    ''' Only stores the row and builds the data helpers. The temp tables are prepared and read in
    ''' Load, so nothing is shown before then.
    ''' </summary>
    Public Sub New(ByVal order As SO_SalesOrderHeader.SO_SalesOrderHeaderRow)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        _header = order
        _OrderListDB = New BLLDB.BLLDB.OrderListDB(dbConnection, COMPANY)
        _OrderLinesDB = New BLLDB.BLLDB.OrderLinesDB(dbConnection, COMPANY)
        _CustomerDB = New BLLDB.BLLDB.CustomerDB(dbConnection, COMPANY)
    End Sub

    Private Sub frmOrderEntry_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.MinimizeBox = False
            ' The detail temp table is created on first use, before the Count, GetLineDetails and
            ' SaveToTempTbl calls below touch it.
            If Not BLLDB.BLLDB.general.TableExists(COMPANY & SEP & BLLDB.BLLDB.OrderLinesDB.TBL_TEMPSODETAIL, dbConnection) Then
                _OrderLinesDB.createTempSODetailTable()
            End If
            ' A saved order opened from the list brings its lines into the temp table, marked
            ' Modified so that Accept writes them all back for upload. A resumed order already has
            ' them there.
            If _OrderLinesDB.Count(_header.SalesOrderNo, True) = 0 And _OrderLinesDB.Count(_header.SalesOrderNo, False) > 0 Then
                ' Runs only when the temp table has none of this order's lines and the main table
                ' has some. Both Counts are always evaluated, because the condition uses And
                ' rather than AndAlso. A new order with no lines anywhere skips the loop.
                For Each line As SO_SalesOrderDetail.SO_SalesOrderDetailRow In _OrderLinesDB.GetLineDetails(_header.SalesOrderNo, "000", 0, False).Rows
                    line.Modified = True
                    _OrderLinesDB.SaveToTempTbl(line)
                Next
            End If
            ' ShowLines recalculates the totals and saves the header, so even opening an order
            ' without editing it rewrites its temp header row.
            ShowHeader()
            ShowLines()
        Catch ex As Exception
            ' A load error is reported, but the form still opens, possibly with some fields
            ' unfilled.
            MsgBox(ex.Message, MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub frmOrderEntry_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' An error while ending the application is swallowed, so the close itself goes ahead.
        Try
            ' Closing this form other than through the GUI ends the application.
            If Not (ClosedByGUI) Then
                CloseApp()
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ShowHeader()
        ' Raised so the TextChanged handlers neither copy the trimmed text back into _header nor,
        ' for txtCustomerNo, start a lookup or mask.
        _loading = True
        With _header
            txtOrderNo.Text = .SalesOrderNo
            ' Display only: no handler writes the date back to the header.
            txtOrderDate.Text = translateFromMASDate(.OrderDate, DateFormat.SHORT_DATE)
            If .CustomerNo = "" Then
                txtCustomerNo.Text = ""
                txtCustomerName.Text = ""
            Else
                ' With division rights the number is shown as division, dash, number, for example
                ' division 01 and customer ABC shows as 01-ABC. Without them only the number is
                ' shown.
                txtCustomerNo.Text = IIf(UserRightsDB.Division, .ARDivisionNo & "-" & .CustomerNo, .CustomerNo)
                ' The name is not held on the header, so it is read from the customer store each
                ' time the header is shown.
                txtCustomerName.Text = _CustomerDB.GetCustomer(.ARDivisionNo, .CustomerNo).CustomerName
            End If
            ' The customer is chosen only while the order has none.
            txtCustomerNo.ReadOnly = (.CustomerNo <> "")
            btnCustLookup.Enabled = (.CustomerNo = "")
            txtShipTo.Text = .ShipToCode
            txtShipVia.Text = .ShipVia
            txtConfirmTo.Text = .ConfirmTo
            txtPONumber.Text = .PONumber
        End With
        _loading = False
    End Sub

    ''' <summary>
    ''' Reads the lines from the temp table, recomputes the totals from them and keeps the temp
    ''' header current, so the order can be resumed as it is now.
    ''' </summary>
    Private Sub ShowLines()
        ' Reread on every call, so lines saved or deleted by the order lines screen appear here.
        _lines = _OrderLinesDB.GetLineDetails(_header.SalesOrderNo, "000", 0, True)
        ' Lines are added through New only: the read-only list offers no new row, so that a click
        ' on an empty list does not start an edit of a row that does not exist.
        _lines.DefaultView.AllowNew = False
        ' Rebinding to the fresh table also resets the grid's current row.
        dgLines.DataSource = _lines
        ' The order is fixed: first the total, then the amount subject to discount, then the
        ' discount built from them. False derives the amount from the current rate, as
        ' txtDiscRate_LostFocus does.
        _OrderListDB.CalcTotal(_header, 2)
        _OrderListDB.CalcTotalAmtSubjectToDiscount(_header, 2)
        _OrderListDB.CalculateDiscount(_header, 2, False)
        _OrderListDB.SaveToTempTable(_header)
        ShowTotals()
    End Sub

    Private Sub ShowTotals()
        ' Keeps the discount TextChanged handlers from applying their masks while the totals are
        ' written.
        _loading = True
        With _header
            txtTotal.Text = FormatNumber(.Total, 2)
            txtAmtSubject.Text = FormatNumber(.TotalAmtSubjectToDiscount, 2)
            ' No grouping separator and a leading zero, so a rate of 1234.5 with 2 decimals shows
            ' as 1234.50 and 0.5 shows as 0.50. The LostFocus handlers parse this text back with
            ' CDec.
            txtDiscRate.Text = FormatNumber(.DiscountRate, gintDiscRateDecimal, TriState.True, TriState.False, TriState.False)
            txtDiscAmt.Text = FormatNumber(.DiscountAmt, gintDiscAmtDecimal, TriState.True, TriState.False, TriState.False)
            txtTotalAfterDisc.Text = FormatNumber(.TotalAmtAfterDisc, 2)
            ' The net total is the total after discount; nothing further is added to it here.
            txtNetTotal.Text = txtTotalAfterDisc.Text
        End With
        _loading = False
    End Sub

    Private Sub SetCustomer(ByVal Division As String, ByVal CustomerNo As String)
        ' Replaces ship-to, ship-via and confirm-to with the customer's defaults, discarding
        ' anything typed into them before the customer was chosen.
        Dim cust As AR_Customer.AR_CustomerDataSetRow = _CustomerDB.GetCustomer(Division, CustomerNo)
        With _header
            .ARDivisionNo = cust.ARDivisionNo
            .CustomerNo = cust.CustomerNo
            .ShipToCode = cust.PrimaryShipToCode
            .ShipVia = cust.ShipMethod
            .ConfirmTo = cust.ContactCode
        End With
        ' Saved at once, so a resumed order already has the customer.
        _OrderListDB.SaveToTempTable(_header)
        ' CustomerNo is now set, so ShowHeader locks the customer field and disables the lookup.
        ShowHeader()
    End Sub

    ''' <summary>
    ''' Guards New and Accept; neither may run on an order with no customer.
    ''' </summary>
    Private Function CustomerChosen() As Boolean
        If _header.CustomerNo = "" Then
            MsgBox("Please choose a customer.", MsgBoxStyle.Information, "Information")
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Removes the order from the temp tables; the main tables are not touched.
    ''' </summary>
    Private Sub DropTempOrder()
        _OrderLinesDB.deleteRows(_header.SalesOrderNo, True)
        ' Lines are removed before the header, mirroring the order in which Accept writes them.
        _OrderListDB.delete(_header, True)
    End Sub

    Private Function LeaveOrder() As Boolean
        ' Yes drops only the staged copy. For an order that was already saved, its rows in the
        ' main tables remain, so only the unsaved edits are lost.
        If MsgBox("Leave this order without saving?", MsgBoxStyle.YesNo, "Information") = MsgBoxResult.Yes Then
            DropTempOrder()
            Return True
        End If
        Return False
    End Function

    Private Sub btnNewLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewLine.Click
        Try
            If Not CustomerChosen() Then Exit Sub
            ' The row is added to a throwaway dataset so its RowState is Added, which the order
            ' lines screen reads to let the user choose the line type.
            Dim line As SO_SalesOrderDetail.SO_SalesOrderDetailRow = New SO_SalesOrderDetail().Tables(0).Rows.Add()
            line.SalesOrderNo = _header.SalesOrderNo
            ' The sequence comes from the temp table, which holds this order's staged lines.
            line.LineSeqNo = _OrderLinesDB.NextSequence(_header.SalesOrderNo, True)
            GUI.showOrderLines(line, _header)
            ' Rereads the temp table, so the new line and the updated totals appear.
            ShowLines()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub dgLines_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgLines.MouseUp
        Try
            ' An empty list may still report row 0 as current.
            If dgLines.CurrentRowIndex < 0 Or dgLines.CurrentRowIndex >= _lines.Rows.Count Then Exit Sub
            ' The bound row itself is passed, so edits on the lines screen change this table's row
            ' in place.
            GUI.showOrderLines(_lines.Rows(dgLines.CurrentRowIndex), _header)
            ShowLines()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Saves the header, then replaces the order's lines in the main table with the staged ones.
    ''' Both are written with Modified set, so the next sync uploads them.
    ''' </summary>
    Private Sub btnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccept.Click
        Try
            If Not CustomerChosen() Then Exit Sub
            ' IsValid leaves its message in general.ErrMsg, which is shown as is.
            If Not _OrderListDB.IsValid(_header) Then
                MsgBox(BLLDB.BLLDB.general.ErrMsg, MsgBoxStyle.Information, "Invalid fields")
                Exit Sub
            End If
            ' Lines are replaced only after the header save succeeds. On failure nothing is copied
            ' and the temp rows stay, so Accept can be tried again.
            If _OrderListDB.save(_header) Then
                ' Deleting the main-table lines first means lines removed during this session also
                ' disappear from the main table once BatchInsert writes the staged set.
                _OrderLinesDB.deleteRows(_header.SalesOrderNo, False)
                _OrderLinesDB.BatchInsert(_header.SalesOrderNo)
                ' The staged copy is dropped only after the main tables hold the order.
                DropTempOrder()
                GUI.showOrderList()
                GUI.closeOrderEntry()
            Else
                MsgBox("save failed")
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Try
            If MsgBox("Would you like to delete this order?", MsgBoxStyle.OkCancel, "Information") = MsgBoxResult.Ok Then
                ' Removes the order from the main tables, then DropTempOrder removes the staged
                ' copy; in each case lines go before the header.
                _OrderLinesDB.deleteRows(_header.SalesOrderNo, False)
                _OrderListDB.delete(_header, False)
                DropTempOrder()
                GUI.showOrderList()
                GUI.closeOrderEntry()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' No keeps the form open with its edits.
        If LeaveOrder() Then
            GUI.showOrderList()
            GUI.closeOrderEntry()
        End If
    End Sub

    Private Sub btnCustLookup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCustLookup.Click
        Try
            If frmCstLookup Is Nothing Then
                frmCstLookup = New LibraryMaster.Lookup
            End If
            With frmCstLookup
                .DbTableName = COMPANY & SEP & TBL_CUSTOMER
                ' The first column is set to the same name used for sorting below.
                .DbColumnName1 = "AAAAAAAAA"
                ' With division rights, the division is shown as its own column and offered as a
                ' sort choice.
                If UserRightsDB.Division = True Then
                    .DbColumnName2 = "ARDivisionNo"
                    .DbColumnName3 = "CustomerNo"
                    .DbColumnName4 = "CustomerName"
                    .GrdSortByColumns = "Division:ARDivisionNo;Customer:CustomerNo;Name:CustomerName"
                Else
                    .DbColumnName2 = "CustomerNo"
                    .DbColumnName3 = "CustomerName"
                    .GrdSortByColumns = "Customer:CustomerNo;Name:CustomerName"
                End If
                ' Column 0 serves as both the hidden column and the ID column, so users see only
                ' the division, number and name columns.
                .GrdHiddenColumn = "0"
                .GrdIDColumn = "0"
                .DbSortByColumnName = "AAAAAAAAA"
                .DbSortOrder = "a"
                ' The pick is written into txtCustomerNo, which fires the TextChanged handler
                ' below.
                .TextBoxControl = txtCustomerNo
                .SearchText = ""
                .LoadLookup()
                .Show()
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub txtCustomerNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCustomerNo.TextChanged
        Try
            ' Reacts only while the order has no customer. Once SetCustomer runs, the field is
            ' read-only and these branches stop firing.
            If _loading = False And maskOn = False And _header.CustomerNo = "" Then
                If Not frmCstLookup Is Nothing AndAlso frmCstLookup.SelectedRecID <> "" Then
                    ' The lookup's ID is the combined key: two division characters, then the number.
                    Dim temp As String = frmCstLookup.SelectedRecID
                    ' Cleared before SetCustomer, so later typing is not taken as another pick.
                    ' For example, an ID of 01ABC gives division 01 and number ABC.
                    frmCstLookup.SelectedRecID = ""
                    SetCustomer(Mid(temp, 1, 2), Mid(temp, 3))
                Else
                    ' Typed text goes through maskCustomerNo instead of a lookup.
                    maskCustomerNo(txtCustomerNo)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub txtCustomerNo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCustomerNo.LostFocus
        Try
            ' Typed entries are confirmed on leaving the field. Blank text is skipped, so tabbing
            ' through an empty field is silent.
            If _loading = False And _header.CustomerNo = "" And Trim(txtCustomerNo.Text) <> "" Then
                Dim cust() As String = extractCustomer(txtCustomerNo.Text, UserRightsDB.Division)
                ' If extractCustomer leaves either part empty, nothing happens and no message is
                ' shown.
                If cust(0) <> "" And cust(1) <> "" Then
                    If _CustomerDB.ExistingCustomer(cust(0), cust(1)) Then
                        SetCustomer(cust(0), cust(1))
                    Else
                        MsgBox("The customer " & txtCustomerNo.Text & " was not found.", MsgBoxStyle.Information, "Information")
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub txtShipTo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtShipTo.TextChanged
        ' These handlers write the trimmed text into _header only. It reaches the temp table at
        ' the next SaveToTempTable call: ShowLines, SetCustomer or a discount LostFocus.
        If Not _loading Then _header.ShipToCode = Trim(txtShipTo.Text)
    End Sub

    Private Sub txtShipVia_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtShipVia.TextChanged
        If Not _loading Then _header.ShipVia = Trim(txtShipVia.Text)
    End Sub

    Private Sub txtConfirmTo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtConfirmTo.TextChanged
        If Not _loading Then _header.ConfirmTo = Trim(txtConfirmTo.Text)
    End Sub

    Private Sub txtPONumber_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPONumber.TextChanged
        If Not _loading Then _header.PONumber = Trim(txtPONumber.Text)
    End Sub

    Private Sub txtDiscRate_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDiscRate.TextChanged
        If Not _loading Then
            ' Each discount field applies its own digit and decimal limits before gVerify_Change
            ' checks the text.
            SetMask(gintDiscRate, gintDiscRateDecimal)
            gVerify_Change(txtDiscRate)
        End If
    End Sub

    Private Sub txtDiscAmt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDiscAmt.TextChanged
        If Not _loading Then
            SetMask(gintDiscAmt, gintDiscAmtDecimal)
            gVerify_Change(txtDiscAmt)
        End If
    End Sub

    ''' <summary>
    ''' A rate works out the amount; an amount works out the rate.
    ''' </summary>
    Private Sub txtDiscRate_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDiscRate.LostFocus
        Try
            SetMask(gintDiscRate, gintDiscRateDecimal)
            p_TB_LostFocus(txtDiscRate)
            ' CDec throws on blank or non-numeric text. The Catch shows the message, and the
            ' header keeps its previous rate.
            _header.DiscountRate = CDec(txtDiscRate.Text)
            _OrderListDB.CalculateDiscount(_header, 2, False)
            ' Saved at once, so the recalculated discount survives a resume.
            _OrderListDB.SaveToTempTable(_header)
            ' ShowTotals raises _loading, so rewriting the fields does not re-enter the
            ' TextChanged handlers.
            ShowTotals()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub txtDiscAmt_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDiscAmt.LostFocus
        Try
            SetMask(gintDiscAmt, gintDiscAmtDecimal)
            p_TB_LostFocus(txtDiscAmt)
            _header.DiscountAmt = CDec(txtDiscAmt.Text)
            ' True makes CalculateDiscount work out the rate from the typed amount.
            _OrderListDB.CalculateDiscount(_header, 2, True)
            _OrderListDB.SaveToTempTable(_header)
            ShowTotals()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub mnuCustomer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCustomer.Click
        ' Every menu that leaves the order goes through LeaveOrder, so navigating away discards
        ' unsaved edits after confirmation.
        If LeaveOrder() Then
            GUI.showCustomer()
            GUI.closeOrderEntry()
        End If
    End Sub

    Private Sub mnuInventory_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuInventory.Click
        If LeaveOrder() Then
            GUI.showInventory()
            GUI.closeOrderEntry()
        End If
    End Sub

    Private Sub mnuOrderList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuOrderList.Click
        If LeaveOrder() Then
            GUI.showOrderList()
            GUI.closeOrderEntry()
        End If
    End Sub

    Private Sub mnuSync_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSync.Click
        ' Opens the sync form without leaving the order. The staged rows stay in the temp tables.
        Main.frmSync.LoadSync()
        Main.frmSync.Show()
    End Sub

    Private Sub mnuChangeCompany_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuChangeCompany.Click
        Try
            ' The company info helper is built on each click.
            Dim DB As New BLLDB.BLLDB.SP_CompanyInfoDB(dbConnection, COMPANY)
            GUI.showChangeCompany(DB.GetSPCompanyInfo(), True)
        Catch ex As Exception
            ' A fixed message is shown instead of the exception text.
            MsgBox("Error in showing change company screen.", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub mnuAboutSP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAboutSP.Click
        Main.frmAbout.LoadAbout()
        Main.frmAbout.Show()
    End Sub
End Class

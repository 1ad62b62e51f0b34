Imports LibraryMaster.Database

''' <summary>
''' An order staged in the temp tables, as the customer, order list and order line screens do,
''' then posted to the order tables.
''' </summary>
Public Class OrderTests
    Inherits DeviceDatabase

    ''' <summary>
    ''' Both helpers share the base class's dbConnection, so the temp tables that orders creates and
    ''' the lines that lines stages are in the same database each test reads back.
    ''' </summary>
    Private ReadOnly orders As New OrderListDB(dbConnection, "")
    Private ReadOnly lines As New OrderLinesDB(dbConnection, "")

    ''' <summary>
    ''' Builds an unsaved detail row for the header's order and numbers it from the staged lines. A
    ''' line must therefore be saved with SaveToTempTbl before the next NewLine call: the first line
    ''' gets 000 and, once it is staged, the second gets 001.
    ''' </summary>
    Private Function NewLine(ByVal header As SO_SalesOrderHeader.SO_SalesOrderHeaderRow, ByVal type As String) As SO_SalesOrderDetail.SO_SalesOrderDetailRow
        Dim line As SO_SalesOrderDetail.SO_SalesOrderDetailRow = New SO_SalesOrderDetail().Tables(0).Rows.Add()
        line.SalesOrderNo = header.SalesOrderNo
        line.LineSeqNo = lines.NextSequence(header.SalesOrderNo, True)
        line.ItemType = type
        Return line
    End Function

    ''' <summary>
    ''' Stages a fresh order for customer 01-ABC. Both temp tables are created first because
    ''' SaveToTempTable writes into the header one; the header then gets the next order number and
    ''' the fields the order screens fill in.
    ''' </summary>
    Private Function StageOrder() As SO_SalesOrderHeader.SO_SalesOrderHeaderRow
        Dim customer As AR_Customer.AR_CustomerDataSetRow = New CustomerDB(dbConnection, "").GetCustomer("01", "ABC")
        ' No staged order may be left over, since createTempSOHeaderTable throws when its table
        ' already exists.
        Assert.False(general.TableExists("tmpSO_SalesOrderHeader_HTMS", dbConnection))
        Assert.True(orders.createTempSOHeaderTable())
        Assert.True(lines.createTempSODetailTable())
        Dim header As SO_SalesOrderHeader.SO_SalesOrderHeaderRow = orders.NewSalesOrder(customer, True)
        With header
            ' The number follows the stored orders: with 0000041 on file it is 0000042, and after
            ' that order is posted it is 0000043. With no orders at all it is 0000000.
            .SalesOrderNo = orders.nextSalesOrderNo()
            .OrderDate = "20240115"
            .OrderType = "S"
            .ShipExpireDate = "20240115"
            .ShipVia = customer.ShipMethod
            .ConfirmTo = customer.ContactCode
            .ARDivisionNo = customer.ARDivisionNo
            .CustomerNo = customer.CustomerNo
        End With
        Assert.True(orders.SaveToTempTable(header))
        Return header
    End Function

    <Fact>
    Public Sub StagesAnOrderAndPostsIt()
        Dim header As SO_SalesOrderHeader.SO_SalesOrderHeaderRow = StageOrder()
        Assert.Equal("0000042", header.SalesOrderNo)

        Dim widget As SO_SalesOrderDetail.SO_SalesOrderDetailRow = NewLine(header, "1")
        Assert.True(lines.loadInventoryItem("01", "ABC", "WIDGET", widget, True))
        Assert.Equal("001", widget.WarehouseCode)
        Assert.Equal(20D, widget.ExtensionAmt)
        Assert.True(lines.IsValid(widget))
        Assert.True(lines.SaveToTempTbl(widget))

        Dim freight As SO_SalesOrderDetail.SO_SalesOrderDetailRow = NewLine(header, "3")
        Assert.Equal("001", freight.LineSeqNo)
        Assert.True(lines.loadCharge("/FREIGHT", freight))
        Assert.True(lines.IsValid(freight))
        Assert.True(lines.SaveToTempTbl(freight))

        ' The totals are computed in this order because each step reads what the one before wrote.
        ' The total is 20 + 12.50 = 32.50, only the widget's 20 is subject to discount, and 10% of
        ' 20 = 2, which leaves 30.50.
        orders.CalcTotal(header, 2)
        orders.CalcTotalAmtSubjectToDiscount(header, 2)
        header.DiscountRate = 10
        orders.CalculateDiscount(header, 2)
        Assert.Equal(32.5D, header.Total)
        Assert.Equal(20D, header.TotalAmtSubjectToDiscount)
        Assert.Equal(2D, header.DiscountAmt)
        Assert.Equal(30.5D, header.TotalAmtAfterDisc)
        Assert.Equal(1, orders.GetSOHeaders(True).Count)

        ' Posting takes two calls: save writes the header to the order tables, and BatchInsert
        ' copies that order's staged lines there.
        Assert.True(orders.save(header))
        Assert.True(lines.BatchInsert(header.SalesOrderNo))
        Assert.Equal(2, lines.Count(header.SalesOrderNo))
        Assert.Equal("Steel widget", lines.GetLineDetail(header.SalesOrderNo, "000").ItemCodeDesc)
        Assert.Equal(32.5D, orders.GetHeader(header.SalesOrderNo).Total)
        Assert.Equal("0000043", orders.nextSalesOrderNo())
    End Sub

    ''' <summary>
    ''' IsValid applies the rules of the line's own type; after a failure ErrMsg returns the
    ''' messages, each ending in vbLf.
    ''' </summary>
    <Fact>
    Public Sub LinesOfEachTypeAreCheckedByTheirOwnRules()
        Dim header As SO_SalesOrderHeader.SO_SalesOrderHeaderRow = StageOrder()
        Dim comment As SO_SalesOrderDetail.SO_SalesOrderDetailRow = NewLine(header, "4")
        Assert.True(lines.loadComment("/THANKS", comment))
        Assert.True(lines.IsValid(comment))
        comment.CommentText = ""
        Assert.False(lines.IsValid(comment))
        Assert.Equal("CommentText: CommentText cannot be empty." & vbLf, general.ErrMsg())

        Dim labor As SO_SalesOrderDetail.SO_SalesOrderDetailRow = NewLine(header, "5")
        Assert.True(lines.loadMiscItem("/LABOR", labor))
        Assert.Equal(90D, labor.ExtensionAmt)
        labor.QuantityOrdered = 0
        Assert.False(lines.IsValid(labor))
        Assert.Equal("Quantity: can not be 0" & vbLf, general.ErrMsg())

        ' A loader refuses a line of another type.
        Assert.False(lines.loadInventoryItem("01", "ABC", "/FREIGHT", labor, True))
        Assert.False(lines.loadCharge("WIDGET", NewLine(header, "1")))
    End Sub

    ''' <summary>
    ''' Without the last argument CalculateDiscount derives the amount from the rate; with True it
    ''' derives the rate from the amount. Here 30 / 200 = 15% and 250 - 30 = 220. With nothing
    ''' subject to discount, the amount becomes 0 and the 250 passes unchanged.
    ''' </summary>
    <Fact>
    Public Sub DiscountFollowsTheRateOrTheAmount()
        ' This row is never staged or saved; the test sets its totals by hand.
        Dim header As SO_SalesOrderHeader.SO_SalesOrderHeaderRow = New SO_SalesOrderHeader().Tables(0).Rows.Add()
        header.Total = 250
        header.TotalAmtSubjectToDiscount = 200
        header.DiscountAmt = 30
        orders.CalculateDiscount(header, 2, True)
        Assert.Equal(15D, header.DiscountRate)
        Assert.Equal(220D, header.TotalAmtAfterDisc)
        header.TotalAmtSubjectToDiscount = 0
        orders.CalculateDiscount(header, 2)
        Assert.Equal(0D, header.DiscountAmt)
        Assert.Equal(250D, header.TotalAmtAfterDisc)
        ' A return: the amount works back to the rate the same way on a negative amount.
        header.Total = -250
        header.TotalAmtSubjectToDiscount = -200
        header.DiscountAmt = -30
        ' On the return, -30 / -200 still gives 15%, and -250 - (-30) = -220.
        orders.CalculateDiscount(header, 2, True)
        Assert.Equal(15D, header.DiscountRate)
        Assert.Equal(-220D, header.TotalAmtAfterDisc)
    End Sub

    <Fact>
    Public Sub FractionalAmountsAreSavedUnderACommaDecimalLocale()
        ' The thread's culture is kept and restored in Finally, so a failing assertion does not
        ' leave later tests running under de-DE, where the decimal separator is a comma.
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Dim header As SO_SalesOrderHeader.SO_SalesOrderHeaderRow = StageOrder()
            Dim freight As SO_SalesOrderDetail.SO_SalesOrderDetailRow = NewLine(header, "3")
            Assert.True(lines.loadCharge("/FREIGHT", freight))
            Assert.True(lines.SaveToTempTbl(freight))
            orders.CalcTotal(header, 2)
            Assert.True(orders.save(header))
            Assert.Equal(12.5D, orders.GetHeader(header.SalesOrderNo).Total)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    <Fact>
    Public Sub TheTempHeaderTableTakesAConfirmToAsLongAsIsValidAllows()
        Assert.True(orders.createTempSOHeaderTable())
        ' The ConfirmTo column of the temp header table must be 30 characters long, the length
        ' IsValid accepts, so a valid ConfirmTo fits when the header is staged.
        Dim cmd As New SqlCeCommand("SELECT CHARACTER_MAXIMUM_LENGTH FROM INFORMATION_SCHEMA.COLUMNS " &
                                    "WHERE TABLE_NAME = 'tmpSO_SalesOrderHeader_HTMS' AND COLUMN_NAME = 'ConfirmTo'", Con)
        Assert.Equal(30, CInt(cmd.ExecuteScalar()))
    End Sub

    <Fact>
    Public Sub APageOfOrdersStartsRightAfterTheGivenOrderNumber()
        ' Order 0000042 is added after 0000041, so a page of one must pick the order right after
        ' 0000040 and not a later one.
        Exec("INSERT INTO SO_SalesOrderHeader_HTMS(AAAAAAA, SalesOrderNo, ARDivisionNo, CustomerNo) VALUES ('0000042', '0000042', '02', 'ACME')")
        Assert.Equal("0000041", orders.GetPartialHeaders("0000040", 1)(0).SalesOrderNo)
        ' The history table is created here and its rows are inserted out of order, so the page
        ' after 0000001 must be 0000002 even though 0000003 went in first.
        Exec("CREATE TABLE SO_SalesOrderHistoryHeader_HTMS(AAAAAAA nvarchar(7) PRIMARY KEY, SalesOrderNo nvarchar(7))")
        Exec("INSERT INTO SO_SalesOrderHistoryHeader_HTMS VALUES ('0000003', '0000003'), ('0000002', '0000002')")
        Assert.Equal("0000002", New OrderHistoryDB(dbConnection, "").GetPartialOrders("0000001", 1)(0)("SalesOrderNo"))
    End Sub

    <Fact>
    Public Sub OrderNumbersStartAtZeroAndATempTableIsCreatedOnce()
        Exec("DELETE FROM SO_SalesOrderHeader_HTMS")
        Assert.Equal("0000000", orders.nextSalesOrderNo())
        Assert.True(orders.createTempSOHeaderTable())
        ' A second create fails and drops the table, so the next one starts afresh.
        Assert.ThrowsAny(Of Exception)(Function() orders.createTempSOHeaderTable())
        Assert.False(general.TableExists("tmpSO_SalesOrderHeader_HTMS", dbConnection))
        ' dropTable returns True when it dropped the table and False when there was none to drop.
        Assert.True(general.dropTable(dbConnection, "SO_SalesOrderDetail_HTMS"))
        Assert.False(general.dropTable(dbConnection, "SO_SalesOrderDetail_HTMS"))
    End Sub

End Class

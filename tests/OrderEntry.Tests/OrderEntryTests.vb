Imports LibraryMaster.Database
Imports RemoteSalesperson

''' <summary>
''' Order entry as the program joins its screens: GUIProcessor opens them and the tests press their
''' buttons and fill their boxes, on the device database of BLLDB.Tests (run under Xvfb).
''' </summary>
Public Class OrderEntryTests
    Inherits DeviceDatabase
    Implements IDisposable

    ' Module Main is Friend in the program; its GUI and ClosedByGUI are set as Sub Main and the GUI do.
    Private Shared ReadOnly MainModule As Type = GetType(GUIProcessor).Assembly.GetType("RemoteSalesperson.Main")

    ''' <summary>
    ''' Seeds what the screens read: division 01 in AR_Divisions_HTMS and a company info row for
    ''' company ABC with module S/P. createSPTable must run before that row can be saved. xUnit
    ''' builds a new instance for each test, so this runs before every one.
    ''' </summary>
    Public Sub New()
        Exec("CREATE TABLE AR_Divisions_HTMS(AA nvarchar(2) PRIMARY KEY, ARDivisionDesc nvarchar(30), ARDivisionNo nvarchar(2), Modified bit)")
        Exec("INSERT INTO AR_Divisions_HTMS VALUES ('01', 'Wholesale', '01', 0)")
        Dim companyDB As New SP_CompanyInfoDB(Con, "")
        companyDB.createSPTable()
        Dim company As SP_CompanyInfo.SP_CompanyInfoRow = companyDB.NewSPCompanyInfo()
        company.CompanyCode = "ABC"
        company.ModuleCode = "S/P"
        companyDB.Save(company)
    End Sub

    ''' <summary>
    ''' Puts a new GUIProcessor into Main's GUI field by reflection, because the module is Friend.
    ''' The field is Shared, which is why the target is Nothing.
    ''' </summary>
    Private Function StartProgram() As GUIProcessor
        Dim gui As New GUIProcessor
        MainModule.GetField("GUI").SetValue(Nothing, gui)
        Return gui
    End Function

    ''' <summary>Opens the stored order 0000041 from the order list.</summary>
    Private Shared Sub ReopenOrder(ByVal gui As GUIProcessor)
        ' The row is set first because the raised mouse-up opens whichever row is current.
        gui.showOrderList()
        Dim list As DataGrid = Find(Of DataGrid)(gui.OrderList, "dgOrderList")
        list.CurrentRowIndex = 0
        Raise(list, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
    End Sub

    ''' <summary>
    ''' Presses New on order entry; once the modal order lines screen is up, fills it and presses
    ''' its Accept.
    ''' </summary>
    Private Shared Sub AddLine(ByVal gui As GUIProcessor, ByVal fill As Action(Of frmOrderLines))
        ' Accept is pressed inside the callback because the screen is modal: the New click that
        ' opened it returns only after Accept has closed it.
        WhileShown(Function() gui.Orderlines,
                   Sub(lines)
                       fill(CType(lines, frmOrderLines))
                       Find(Of Button)(lines, "btnAccept").PerformClick()
                   End Sub,
                   Sub() Find(Of Button)(gui.OrderEntry, "btnNewLine").PerformClick())
    End Sub

    <Fact>
    Public Sub ANewOrderWithTwoLinesIsSavedWithItsTotals()
        Dim gui As GUIProcessor = StartProgram()
        gui.showOrderList()
        Find(Of Button)(gui.OrderList, "btnNewOrder").PerformClick()
        Dim customer As TextBox = Find(Of TextBox)(gui.OrderEntry, "txtCustomerNo")
        ' The text is typed one character at a time, as from the keyboard, so the box's text
        ' handling runs on each change. It puts the dash after the two division digits, turning
        ' 01BAY into 01-BAY.
        For Each typed As Char In "01BAY"
            customer.Text &= typed
        Next
        Assert.Equal("01-BAY", customer.Text)
        Leave(customer)
        ' A click into the still empty lines list opens nothing and reports nothing.
        Dim list As DataGrid = Find(Of DataGrid)(gui.OrderEntry, "dgLines")
        ' Any message box raised by the clicks would land in boxes.Texts, which must stay empty.
        Using boxes As New MessageBoxes()
            Raise(list, "OnEnter", EventArgs.Empty)
            Raise(list, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
            Assert.Empty(boxes.Texts)
        End Using

        ' The GADGET line extends to 60 for a quantity of 3, that is 20 each, and it is the only
        ' line subject to discount.
        AddLine(gui, Sub(lines)
                         Dim item As TextBox = Find(Of TextBox)(lines, "txtItemNo")
                         item.Text = "GADGET"
                         Leave(item)
                         Dim qty As TextBox = Find(Of TextBox)(lines, "txtQty")
                         qty.Text = "3"
                         Leave(qty)
                     End Sub)
        ' A Misc Charge line takes its amount from the extension box and is stored under item code
        ' /M.
        AddLine(gui, Sub(lines)
                         Find(Of ComboBox)(lines, "cboType").SelectedItem = "Misc Charge"
                         Find(Of TextBox)(lines, "txtDesc1").Text = "Delivery"
                         Find(Of TextBox)(lines, "txtExtension").Text = "12.50"
                     End Sub)
        Dim rate As TextBox = Find(Of TextBox)(gui.OrderEntry, "txtDiscRate")
        ' The total is 60 + 12.50 = 72.50, the discount is 10% of the 60 subject to it, which is
        ' 6, and the net is 72.50 - 6 = 66.50, shown before Accept.
        rate.Text = "10"
        Leave(rate)
        Assert.Equal("66.50", Find(Of TextBox)(gui.OrderEntry, "txtNetTotal").Text)
        ' Accept saves the order and closes order entry, which leaves gui.OrderEntry at Nothing.
        Find(Of Button)(gui.OrderEntry, "btnAccept").PerformClick()

        Assert.Null(gui.OrderEntry)
        ' The new order is 0000042 because the stored orders end at 0000041.
        Dim header As SO_SalesOrderHeader.SO_SalesOrderHeaderRow = New OrderListDB(Con, "").GetHeader("0000042")
        Assert.Equal("BAY", header.CustomerNo)
        Assert.Equal(72.5D, header.Total)
        Assert.Equal(60D, header.TotalAmtSubjectToDiscount)
        Assert.Equal(6D, header.DiscountAmt)
        Assert.Equal(66.5D, header.TotalAmtAfterDisc)
        Dim lineDB As New OrderLinesDB(Con, "")
        Assert.Equal(60D, lineDB.GetLineDetail("0000042", "000").ExtensionAmt)
        Assert.Equal("/M", lineDB.GetLineDetail("0000042", "001").ItemCode)
        Assert.Equal(2, lineDB.Count("0000042"))
        ' Marked for upload, and gone from the temp tables.
        Assert.Equal(3, Scalar("SELECT count(*) FROM SO_SalesOrderHeader_HTMS WHERE Modified = 1") + Scalar("SELECT count(*) FROM SO_SalesOrderDetail_HTMS WHERE Modified = 1"))
        ' Count with True reads the temp detail table, and GetSOHeaders(True) reads the temp
        ' header table.
        Assert.Equal(0, lineDB.Count("0000042", True))
        Assert.Equal(0, New OrderListDB(Con, "").GetSOHeaders(True).Count)
    End Sub

    <Fact>
    Public Sub AReopenedOrderShowsItsLines()
        ' Two lines for stored order 0000041, with values in the detail table's column order: a
        ' WIDGET line that makes up the 99 net total, and a /C comment line.
        Exec("INSERT INTO SO_SalesOrderDetail_HTMS VALUES ('0000041000', '0000041', '000', '1', 'WIDGET', 'Steel widget', 'EACH', 'Y', '', 9, 11, 99, 1, 0, 'N', '001', '', 0)")
        Exec("INSERT INTO SO_SalesOrderDetail_HTMS VALUES ('0000041001', '0000041', '001', '4', '/C', '', '', 'N', '', 0, 0, 0, 0, 0, 'N', '', 'Call first', 0)")
        Dim gui As GUIProcessor = StartProgram()
        ReopenOrder(gui)

        Assert.Equal("0000041", Find(Of TextBox)(gui.OrderEntry, "txtOrderNo").Text)
        Dim shown As DataTable = Find(Of DataGrid)(gui.OrderEntry, "dgLines").DataSource
        ' The lines are shown in sequence order, 000 then 001.
        Assert.Equal({"WIDGET", "/C"}, shown.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("ItemCode"))))
        Assert.Equal("Call first", shown.Rows(1)("CommentText"))
        Assert.Equal("99.00", Find(Of TextBox)(gui.OrderEntry, "txtNetTotal").Text)
        ' Opening an order stages its lines in the temp detail table, where Count with True finds
        ' both.
        Assert.Equal(2, New OrderLinesDB(Con, "").Count("0000041", True))

        ' Accepted unchanged, the order goes back with all its lines marked for upload.
        Find(Of Button)(gui.OrderEntry, "btnAccept").PerformClick()
        Assert.Equal(2, Scalar("SELECT count(*) FROM SO_SalesOrderDetail_HTMS WHERE SalesOrderNo = '0000041' AND Modified = 1"))
    End Sub

    <Fact>
    Public Sub TheWarehouseLookupListsTheItemsWarehousesAndFillsTheLine()
        ' WIDGET gets two warehouses so the lookup has a choice; picking the second must put 002
        ' on the line.
        Exec("INSERT INTO IM_ItemWarehouse_HTMS(AAAAAAAAAAAAAAAAAA, ItemNumber, WhseCode) VALUES ('WIDGET001', 'WIDGET', '001')")
        Exec("INSERT INTO IM_ItemWarehouse_HTMS(AAAAAAAAAAAAAAAAAA, ItemNumber, WhseCode) VALUES ('WIDGET002', 'WIDGET', '002')")
        Dim gui As GUIProcessor = StartProgram()
        gui.showOrderList()
        Find(Of Button)(gui.OrderList, "btnNewOrder").PerformClick()
        TypeInto(Find(Of TextBox)(gui.OrderEntry, "txtCustomerNo"), "01BAY")
        Leave(Find(Of TextBox)(gui.OrderEntry, "txtCustomerNo"))
        Dim listed As String() = Nothing
        Dim warehouse As String = Nothing
        AddLine(gui, Sub(lines)
                         Dim item As TextBox = Find(Of TextBox)(lines, "txtItemNo")
                         item.Text = "WIDGET"
                         Leave(item)
                         ' The lookup button is a picture box.
                         Raise(Find(Of PictureBox)(lines, "btnWhseLookup"), "OnClick", EventArgs.Empty)
                         ' The lookup is found among the open forms by being visible. If it never
                         ' opens, listed stays Nothing and the assertion after the screen closes
                         ' fails.
                         Dim lookup As LibraryMaster.Lookup = Application.OpenForms.OfType(Of LibraryMaster.Lookup)().FirstOrDefault(Function(f) f.Visible)
                         If lookup IsNot Nothing Then
                             Dim list As ListView = Find(Of ListView)(lookup, "lvwList")
                             listed = list.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToArray()
                             list.Items(1).Selected = True
                             Find(Of Button)(lookup, "btnSelect").PerformClick()
                         End If
                         warehouse = Find(Of TextBox)(lines, "txtWhse").Text
                     End Sub)

        Assert.Equal({"001", "002"}, listed)
        Assert.Equal("002", warehouse)
    End Sub

    ' The Pricing screen lists each break's price per sales unit; the breaks count stock units.
    <Fact>
    Public Sub ThePriceScreenPricesEachBreakInStockUnits()
        Exec("UPDATE CI_Item_HTMS SET SalesUMConvFctr = 4 WHERE ItemCode = 'WIDGET'")
        Dim gui As GUIProcessor = StartProgram()
        Dim prices As String() = Nothing
        WhileShown(Function() gui.Price,
                        Sub(screen)
                            ' Column 3 of each row holds the price per sales unit. ClosePrice ends
                            ' the screen from inside, so the showPrice call can return.
                            prices = Find(Of ListView)(screen, "lsvPrice").Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(3).Text).ToArray()
                            gui.ClosePrice()
                        End Sub,
                        Sub() gui.showPrice(New CIITEMDB(Con, "").GetItem("WIDGET"), New CustomerDB(Con, "").GetCustomer("01", "ABC")))

        ' Breaks 10, 50 and 999999 at 8, 7 and 6.5 a unit, for 4 units a sales unit.
        Assert.Equal({"32.00", "28.00", "26.00"}, prices)
    End Sub

    <Fact>
    Public Sub AnUnfinishedOrderIsResumedAtStartup()
        ' Stages stored order 0000041 and a freight line of 15 as an order left half entered. The
        ' temp tables must exist before either save.
        Dim orders As New OrderListDB(Con, "")
        Dim lines As New OrderLinesDB(Con, "")
        orders.createTempSOHeaderTable()
        lines.createTempSODetailTable()
        orders.SaveToTempTable(orders.GetHeader("0000041"))
        Dim charge As SO_SalesOrderDetail.SO_SalesOrderDetailRow = New SO_SalesOrderDetail().Tables(0).Rows.Add()
        charge.SalesOrderNo = "0000041"
        charge.LineSeqNo = "000"
        charge.ItemType = "3"
        charge.ItemCode = "/FREIGHT"
        charge.ExtensionAmt = 15
        lines.SaveToTempTbl(charge)

        Dim gui As GUIProcessor = StartProgram()
        ' At start the program finds the staged order and opens order entry on it instead of the
        ' customer screen, so gui.Customer stays Nothing.
        gui.Show()

        Assert.Null(gui.Customer)
        Assert.True(gui.OrderEntry.Visible)
        Assert.Equal("0000041", Find(Of TextBox)(gui.OrderEntry, "txtOrderNo").Text)
        Assert.Equal("02-ZEN", Find(Of TextBox)(gui.OrderEntry, "txtCustomerNo").Text)
        ' The totals come from the staged line, not from the stored 99.
        Assert.Equal("15.00", Find(Of TextBox)(gui.OrderEntry, "txtNetTotal").Text)
    End Sub

    ' A charge code or a comment code typed into a new line keeps the type chosen for it.
    <Theory>
    <InlineData("Misc Change Code", "/FREIGHT", "txtDesc1", "Freight")>
    <InlineData("Misc COmment Code", "/THANKS", "txtComment", "Thank you for your order")>
    Public Sub ACodeTypedIntoANewLineKeepsItsType(ByVal type As String, ByVal code As String, ByVal field As String, ByVal filled As String)
        ' Every user row is set to allow misc charges before the program starts.
        Exec("UPDATE SPBUserMaintenance_HTMS SET AllowMiscChargesYN = 'Y'")
        Dim gui As GUIProcessor = StartProgram()
        ReopenOrder(gui)
        Dim shown As String() = Nothing
        WhileShown(Function() gui.Orderlines,
                   Sub(lines)
                       ' The type is chosen first and the code entered second. The code must fill
                       ' the named box without changing the chosen type, and the InlineData type
                       ' texts are used as the combo lists them.
                       Find(Of ComboBox)(lines, "cboType").SelectedItem = type
                       Enter(Find(Of TextBox)(lines, "txtItemNo"), code)
                       shown = {Find(Of ComboBox)(lines, "cboType").Text, Find(Of TextBox)(lines, field).Text}
                       ' Closing the screen without Accept ends the modal call.
                       lines.Close()
                   End Sub,
                   Sub() Find(Of Button)(gui.OrderEntry, "btnNewLine").PerformClick())
        Assert.Equal({type, filled}, shown)
    End Sub

    ''' <summary>
    ''' Runs a count query on the base connection and returns the result as an Integer.
    ''' </summary>
    Private Function Scalar(ByVal sql As String) As Integer
        Return CInt(New SqlCeCommand(sql, Con).ExecuteScalar())
    End Function

    ''' <summary>
    ''' Closes every screen as the program's own closes do (ClosedByGUI), so that CloseApp does not
    ''' run, then drops the database.
    ''' </summary>
    Public Shadows Sub Dispose() Implements IDisposable.Dispose
        MainModule.GetField("ClosedByGUI").SetValue(Nothing, True)
        ' ToList copies OpenForms first because each Close removes its form from the collection
        ' being walked.
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            f.Close()
        Next
        ' ClosedByGUI is reset so the next test's program starts with it False.
        MainModule.GetField("ClosedByGUI").SetValue(Nothing, False)
        MyBase.Dispose()
    End Sub

End Class

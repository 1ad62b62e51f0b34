Imports System.IO

' The tests share LibraryMaster.Database.dbConnection and general.errs, as the program does.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test gets a new database file with the company's tables and a few rows, opened as
''' LibraryMaster.Database.dbConnection, the connection Remote Salesperson hands to the data layer.
''' Text columns default to '' and numbers to 0, so a row given a few columns reads like a synced one.
''' </summary>
Public MustInherit Class DeviceDatabase
    Implements IDisposable

    ''' <summary>
    ''' Opened by the constructor and shared with the data layer through
    ''' LibraryMaster.Database.dbConnection; derived tests build their DB objects on dbConnection
    ''' and run raw SQL on this connection through Exec.
    ''' </summary>
    Protected ReadOnly Con As SqlCeConnection
    ''' <summary>
    ''' Full path of this test's database file, removed again by Dispose.
    ''' </summary>
    Private ReadOnly _file As String

    ''' <summary>
    ''' xUnit creates a new instance for each test and disposes it afterwards, so every test starts
    ''' from this schema and these rows.
    ''' </summary>
    Protected Sub New()
        ' The GUID in N format is 32 hex digits without hyphens, giving each test its own file
        ' name in the temp folder.
        _file = Path.Combine(Path.GetTempPath(), "blldb-" & Guid.NewGuid().ToString("N") & ".sdf")
        Dim connect As String = "Data Source=" & _file
        ' CreateDatabase only creates the empty file; the connection below opens it separately.
        Call New SqlCeEngine(connect).CreateDatabase()
        Con = New SqlCeConnection(connect)
        Con.Open()
        ' Every data-layer object in the tests reads this global, which is why parallel test runs
        ' are turned off for the assembly.
        LibraryMaster.Database.dbConnection = Con

        ' Table takes the key column, the space-separated text columns and, optionally, the
        ' space-separated numeric columns; CreditLimit and CustomerDiscountRate are numeric, so
        ' unseeded they read 0.
        Table("AR_Customer_HTMS", "AAAAAAAAA", "ARDivisionNo CustomerNo CustomerName AddressLine1 AddressLine2 AddressLine3 City State ZipCode " &
              "ContactCode TelephoneNo TelephoneExt FaxNo EmailAddress NewCustomerFlag CreditHold CustomerType PriceLevel " &
              "PrimaryShipToCode SalespersonDivisionNo SalespersonNo ShipMethod URLAddress", "CreditLimit CustomerDiscountRate")
        ' Rows takes a comma-separated column list and one pipe-separated string per row; an empty
        ' field such as ABC's PriceLevel is stored as '', and unlisted columns take their
        ' defaults.
        Rows("AR_Customer_HTMS", "AAAAAAAAA,ARDivisionNo,CustomerNo,CustomerName,City,State,ContactCode,PriceLevel,ShipMethod",
             "01ABC|01|ABC|ABC Hardware|Springfield|IL|JSMITH||UPS GROUND",
             "01BAY|01|BAY|Bayside Supply|Tampa|FL||B|",
             "02ACME|02|ACME|Acme Retail|Denver|CO||C|",
             "02ZEN|02|ZEN|Zen Garden Center|Portland|OR||D|")
        Table("AR_CustomerContact_HTMS", "AAAAAAAAAAAAAAAAAAA", "ARDivisionNo CustomerNo ContactCode ContactTitle ContactName AddressLine1 " &
              "AddressLine2 AddressLine3 City State ZipCode ContactNotes TelephoneNo1 TelephoneNo2 TelephoneExt1 TelephoneExt2 FaxNo " &
              "EmailAddress newContactFlag")
        ' The key is 19 characters: 01, then ABC padded to 7, then JSMITH padded to 10.
        Rows("AR_CustomerContact_HTMS", "AAAAAAAAAAAAAAAAAAA,ARDivisionNo,CustomerNo,ContactCode,ContactName",
             "01ABC    JSMITH    |01|ABC|JSMITH|John Smith")
        Table("AR_CustomerMemo_HTMS", "AAAAAAAAAAAAAAAAAAAAAAAAA", "ARDivisionNo CustomerNo MemoCode SeqNo MemoDate ExpirationDate " &
              "AutoDisplaySetting MemoText Attachment OriginalModuleCode OriginalMemoType MemoDesc")
        ' ABC gets one memo with AutoDisplaySetting Y and one with N; CustomerTests relies on both
        ' for its pop-up and delete checks.
        Rows("AR_CustomerMemo_HTMS", "AAAAAAAAAAAAAAAAAAAAAAAAA,ARDivisionNo,CustomerNo,MemoCode,SeqNo,AutoDisplaySetting,MemoDesc",
             "01ABC    CREDIT    000000|01|ABC|CREDIT|000000|Y|Call before shipping",
             "01ABC    VISIT     000000|01|ABC|VISIT|000000|N|Visit notes")
        Table("CI_Item_HTMS", "AAAAAAAAAAAAAAA", "ItemCode ItemType ItemCodeDesc StandardUnitOfMeasure SalesUnitOfMeasure TradeDiscount " &
              "DefaultWarehouseCode CommentText PriceCode PriceByCustomerNo PriceByItem PriceByCustPriceLevel",
              "StandardUnitPrice StandardUnitCost SalesUMConvFctr")
        Rows("CI_Item_HTMS", "AAAAAAAAAAAAAAA,ItemCode,ItemType,ItemCodeDesc,StandardUnitPrice,StandardUnitCost,SalesUnitOfMeasure,SalesUMConvFctr," &
             "TradeDiscount,DefaultWarehouseCode,CommentText,PriceCode,PriceByCustomerNo,PriceByItem,PriceByCustPriceLevel",
             "BOLT|BOLT|1|Hex bolt 1/4 in|0.25|0.1|BOX|100|Y|000||HW|N|N|N",
             "GADGET|GADGET|1|Garden gadget|20|12|EACH|1|Y|000||||N|N",
             "WIDGET|WIDGET|1|Steel widget|10|6|EACH|1|Y|001||P1|Y|Y|Y",
             "/FREIGHT|/FREIGHT|3|Freight|12.5|0||1|N||||||",
             "/THANKS|/THANKS|4|Thank you note|0|0||1|N||Thank you for your order||||",
             "/LABOR|/LABOR|5|Labor per hour|45|0|HR|1|N||||||")
        Table("IM_Item_HTMS", "AAAAAAAAAAAAAAA", "ItemCode SaleStartingDate SaleEndingDate SaleDiscountType NameOfSale",
              "LastUnitCost SalePriceDiscountPercent")
        Rows("IM_Item_HTMS", "AAAAAAAAAAAAAAA,ItemCode,LastUnitCost,SaleDiscountType,SalePriceDiscountPercent,NameOfSale,SaleStartingDate,SaleEndingDate",
             "BOLT|BOLT|0.1||0|||",
             "GADGET|GADGET|12|D|20|SPRING|20240301|20240331",
             "WIDGET|WIDGET|6||0|||")
        Table("IM_Price_HTMS", "AAAAAAAAAAAAAAAAAAAAAAAAAAAAA", "PriceCodeRecord PriceCode ItemCode CustomerPriceLevel ARDivisionNo CustomerNo " &
              "PricingMethod", "BreakQuantity1 BreakQuantity2 BreakQuantity3 BreakQuantity4 BreakQuantity5 DiscountMarkupPriceRate1 " &
              "DiscountMarkupPriceRate2 DiscountMarkupPriceRate3 DiscountMarkupPriceRate4 DiscountMarkupPriceRate5")
        ' There are four price rows: one for WIDGET and customer 01 ABC, one for WIDGET and price
        ' level B, and two for price code P1, one of them with CustomerPriceLevel C.
        Rows("IM_Price_HTMS", "AAAAAAAAAAAAAAAAAAAAAAAAAAAAA,PriceCodeRecord,PriceCode,ItemCode,CustomerPriceLevel,ARDivisionNo,CustomerNo,PricingMethod," &
             "BreakQuantity1,BreakQuantity2,BreakQuantity3,DiscountMarkupPriceRate1,DiscountMarkupPriceRate2,DiscountMarkupPriceRate3",
             "2WIDGET01ABC|2||WIDGET||01|ABC|O|10|50|999999|8|7|6.5",
             "1WIDGETB|1||WIDGET|B|||D|10|0|0|10|0|0",
             "0P1C|0|P1||C|||P|5|999999|0|1.5|2|0",
             "0P1|0|P1|||||M|999999|0|0|50|0|0")
        Table("IM_ItemWarehouse_HTMS", "AAAAAAAAAAAAAAAAAA", "ItemNumber WhseCode",
              "QtyOnHand QtyOnSalesOrder QtyOnBackOrder QtyOnPurchaseOrder QtyOnWO QtyRequiredForWO")
        ' Option tables hold a single row keyed by A, a one-character key because Table sizes the
        ' key by the length of its name.
        Table("IM0Options_HTMS", "A", "MultipleWarehouses IncludePOOrWOInQtyAvailable",
              "NumberOfDecimalPlacesInPrice NumberOfDecimalPlacesInQty NumberOfDecimalPlacesInUM")
        Rows("IM0Options_HTMS", "A,MultipleWarehouses,IncludePOOrWOInQtyAvailable,NumberOfDecimalPlacesInPrice,NumberOfDecimalPlacesInQty",
             "1|Y|P|2|0")
        Table("SO_Options_HTMS", "A", "UseDefaultItemWhse DefaultWarehouseCode AllowDiscountRate")
        Rows("SO_Options_HTMS", "A,UseDefaultItemWhse,DefaultWarehouseCode,AllowDiscountRate", "1|Y|000|Y")
        Table("SPBUserMaintenance_HTMS", "A", "AddQuotesAllowYN AddOrdersAllowYN ShowItemDescInSO EditCustomersAllowYN " &
              "AddNewCustomersAllowYN OverridePriceYN AllowMiscChargesYN ARDivision Salesperson MaintainMemoFrom", "DefaultQty")
        Rows("SPBUserMaintenance_HTMS", "A,AddOrdersAllowYN,ARDivision,MaintainMemoFrom,DefaultQty", "1|Y|01|2|2")
        Table("SPCUserPreferences_HTMS", "A", "OrderCustomTextLine1 OrderCustomTextLine2 QuoteCustomTextLine1 QuoteCustomTextLine2 " &
              "DefaultSyncOption", "DefaultPrintCopies")
        Rows("SPCUserPreferences_HTMS", "A,DefaultPrintCopies", "1|1")
        Table("AR_Options_HTMS", "A", "Divisions CreditLimitChecking")
        Rows("AR_Options_HTMS", "A,Divisions,CreditLimitChecking", "1|Y|N")
        ' The order tables take the column order of the data layer's temp tables, which BatchInsert copies
        ' with SELECT *.
        Exec("CREATE TABLE SO_SalesOrderHeader_HTMS(AAAAAAA nvarchar(7) PRIMARY KEY, SalesOrderNo nvarchar(7), OrderDate nvarchar(8), " &
             "OrderType nvarchar(1), ARDivisionNo nvarchar(2), CustomerNo nvarchar(7), ConfirmTo nvarchar(30), ShipToCode nvarchar(4), " &
             "ShipVia nvarchar(15), ShipExpireDate nvarchar(8), Total float, DiscountRate float, DiscountAmt float, " &
             "TotalAmtSubjectToDiscount float, TotalAmtAfterDisc float, InEditState nvarchar(1), PONumber nvarchar(15), Modified bit)")
        Exec("CREATE TABLE SO_SalesOrderDetail_HTMS(AAAAAAAAAA nvarchar(10) PRIMARY KEY, SalesOrderNo nvarchar(7), LineSeqNo nvarchar(3), " &
             "ItemType nvarchar(1), ItemCode nvarchar(15), ItemCodeDesc nvarchar(30), UnitOfMeasure nvarchar(4), Discount nvarchar(1), " &
             "PriceLevel nvarchar(1), QuantityOrdered float, UnitPrice float, ExtensionAmt float, UMConvFactor float, " &
             "LineDiscountPercent float, Deleted nvarchar(1), WarehouseCode nvarchar(3), CommentText nvarchar(100), Modified bit)")
        ' VALUES without a column list depends on the column order declared above; this single
        ' order belongs to 02 ZEN, which CustomerTests deletes to check that orders go too.
        Exec("INSERT INTO SO_SalesOrderHeader_HTMS VALUES ('0000041', '0000041', '20240110', 'S', '02', 'ZEN', '', '', '', " &
             "'20240110', 99, 0, 0, 0, 99, 'N', 'PO-7', 0)")
    End Sub

    ''' <summary>
    ''' Runs one statement that returns no result on the test connection; tests use it to change
    ''' data without going through the data layer.
    ''' </summary>
    Protected Sub Exec(ByVal sql As String)
        Dim cmd As New SqlCeCommand(sql, Con)
        cmd.ExecuteNonQuery()
        cmd.Dispose()
    End Sub

    ''' <summary>
    ''' The primary key column is as wide as its name, so 'A' gives nvarchar(1). Text columns get
    ''' nvarchar(100) defaulting to '', and numeric columns get float defaulting to 0. Every table
    ''' ends with a Modified bit defaulting to 0, so seeded rows read as unmodified.
    ''' </summary>
    Private Sub Table(ByVal name As String, ByVal key As String, ByVal texts As String, Optional ByVal numbers As String = "")
        Dim cols As String = key & " nvarchar(" & key.Length & ") PRIMARY KEY"
        ' texts is split without dropping empty entries, so it must be non-empty and
        ' single-spaced, or an empty column name enters the statement.
        For Each c As String In texts.Split(" "c)
            cols &= ", " & c & " nvarchar(100) DEFAULT '' NOT NULL"
        Next
        ' Empty entries are dropped here, so the default '' for numbers adds no columns.
        For Each c As String In numbers.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            cols &= ", " & c & " float DEFAULT 0 NOT NULL"
        Next
        Exec("CREATE TABLE " & name & "(" & cols & ", Modified bit DEFAULT 0 NOT NULL)")
    End Sub

    Private Sub Rows(ByVal table As String, ByVal columns As String, ByVal ParamArray values() As String)
        ' n comes from the column list, not the row, so each row needs at least n fields; extra
        ' fields are ignored and too few throw IndexOutOfRangeException.
        Dim n As Integer = columns.Split(","c).Length
        For Each row As String In values
            ' Placeholders run @p0 to @p(n-1), for example @p0 to @p8 for the nine customer
            ' columns.
            Dim cmd As New SqlCeCommand("INSERT INTO " & table & "(" & columns & ") VALUES (" &
                                        String.Join(", ", Enumerable.Range(0, n).Select(Function(i) "@p" & i)) & ")", Con)
            ' Splitting on '|' keeps empty fields, so '||' yields an empty string in that
            ' position.
            Dim fields() As String = row.Split("|"c)
            For i As Integer = 0 To n - 1
                cmd.Parameters.AddWithValue("@p" & i, fields(i))
            Next
            cmd.ExecuteNonQuery()
            cmd.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' The connection is closed before deleting, so the file is no longer held open when
    ''' File.Delete runs.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Con.Close()
        File.Delete(_file)
    End Sub

End Class

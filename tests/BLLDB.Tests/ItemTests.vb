Imports LibraryMaster.Database

''' <summary>
''' Inventory items and line prices as the inventory, price and order line screens use them.
''' </summary>
Public Class ItemTests
    Inherits DeviceDatabase

    <Fact>
    Public Sub BrowsesAndValidatesItems()
        Dim db As New CIITEMDB(dbConnection, "")
        Assert.Equal("BOLT", db.FirstItem().ItemCode)
        Assert.Equal("GADGET", db.NextItem("BOLT").ItemCode)
        Assert.Equal("BOLT", db.PreviousItem("GADGET").ItemCode)
        Assert.Equal("WIDGET", db.LastItem().ItemCode)
        ' At either end the current item comes back again.
        Assert.Equal("WIDGET", db.NextItem("WIDGET").ItemCode)
        Assert.True(db.validateItem("WIDGET", "1"))
        Assert.False(db.validateItem("WIDGET", "3"))
        Assert.True(db.validateItem("/FREIGHT", "3"))
        Assert.False(db.validateItem("NOSUCH"))
    End Sub

    ' Each row is one pricing source: item and customer, item by price level, price code by
    ' level, price code without level, the standard price. The quantities pick different breaks.
    <Theory>
    <InlineData("WIDGET", "01", "ABC", "", 5, 8, general.eDiscountType.eItemAndCustomer)>
    <InlineData("WIDGET", "01", "ABC", "", 20, 7, general.eDiscountType.eItemAndCustomer)>
    <InlineData("WIDGET", "01", "BAY", "B", 20, 9, general.eDiscountType.eItemCustomerPriceLevel)>
    <InlineData("WIDGET", "02", "ACME", "C", 3, 8.5, general.eDiscountType.eItemPriceCodePriceLevel)>
    <InlineData("WIDGET", "02", "ZEN", "D", 1, 9, general.eDiscountType.eItemPriceCode)>
    <InlineData("GADGET", "02", "ZEN", "D", 1, 20, general.eDiscountType.unknown)>
    Public Sub PricesALineFromEachSource(ByVal item As String, ByVal div As String, ByVal cust As String, ByVal level As String,
                                         ByVal qty As Double, ByVal price As Double, ByVal source As general.eDiscountType)
        Dim found As general.eDiscountType
        Dim result As Decimal = New ItemPriceDB(dbConnection, "").CalculateItemPrice(item, div, cust, level, 1, CDec(qty), "20240115", "", found)
        Assert.Equal(CDec(price), result)
        Assert.Equal(source, found)
    End Sub

    <Fact>
    Public Sub PricesByUnitOfMeasureSaleAndItemType()
        Dim db As New ItemPriceDB(dbConnection, "")
        Dim found As general.eDiscountType
        ' Breaks count stocking units: 1 case of 12 is past the first break of 10.
        Assert.Equal(84D, db.CalculateItemPrice("WIDGET", "01", "ABC", "", 12, 1, "20240115", "", found))
        ' The sale takes 20% off while it runs, both end dates included.
        Assert.Equal(16D, db.CalculateItemPrice("GADGET", "01", "ABC", "", 1, 1, "20240331", "", found))
        Assert.Equal(20D, db.CalculateItemPrice("GADGET", "01", "ABC", "", 1, 1, "20240401", "", found))
        ' Charges and miscellaneous items take their standard price; comments have none.
        Assert.Equal(12.5D, db.CalculateItemPrice("/FREIGHT", "01", "ABC", "", 1, 3, "20240115", "", found))
        Assert.Equal(45D, db.CalculateItemPrice("/LABOR", "01", "ABC", "", 1, 3, "20240115", "", found))
        Assert.Equal(0D, db.CalculateItemPrice("/THANKS", "01", "ABC", "", 1, 1, "20240115", "", found))
        Assert.ThrowsAny(Of Exception)(Function() db.CalculateItemPrice("NOSUCH", "01", "ABC", "", 1, 1, "20240115", "", found))
    End Sub

    <Fact>
    Public Sub ACompanySetLaterNamesTheTablesAsAtConstruction()
        Dim db As New ItemPriceDB(dbConnection, "XYZ")
        db.Company = ""
        Dim found As general.eDiscountType
        Assert.Equal(8D, db.CalculateItemPrice("WIDGET", "01", "ABC", "", 1, 5, "20240115", "", found))
    End Sub

End Class

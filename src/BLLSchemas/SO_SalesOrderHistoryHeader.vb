'''<summary>
''' Typed DataSet over the order history table (SO_SalesOrderHistoryHeader). Tables(0) is its one table, with the
''' columns the data layer and the screens use, named as in the database so that Fill maps them
''' by name; Fill adds any other column of the table untyped. No caller reads its rows by type; the
''' columns are declared so that grid styles and Expression columns find them when no row comes back.
'''</summary>
<Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.Diagnostics.DebuggerStepThrough()>  _
Public Class SO_SalesOrderHistoryHeader
    Inherits DataSet
    
    Public Sub New()
        MyBase.New
        MyBase.DataSetName = "SO_SalesOrderHistoryHeader"
        MyBase.Locale = New System.Globalization.CultureInfo("en-US")
        MyBase.CaseSensitive = false
        MyBase.Tables.Add(New SO_SalesOrderHistoryHeaderDataTable())
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Class SO_SalesOrderHistoryHeaderDataTable
        Inherits DataTable
        
        Friend Sub New()
            MyBase.New("SO_SalesOrderHistoryHeader")
            MyBase.Columns.Add("SalesOrderNo", GetType(String))
            MyBase.Columns.Add("CustomerPONo", GetType(String))
            MyBase.Columns.Add("OrderStatus", GetType(String))
            MyBase.Columns.Add("TaxableAmt", GetType(Decimal))
            MyBase.Columns.Add("NonTaxableAmt", GetType(Decimal))
            MyBase.Columns.Add("SalesTaxAmt", GetType(Decimal))
            MyBase.Columns.Add("FreightAmt", GetType(Decimal))
            MyBase.Columns.Add("DiscountAmt", GetType(Decimal))
        End Sub
    End Class
End Class

'''<summary>
''' Typed DataSet over the item warehouse table (IM_ItemWarehouse). Tables(0) is its one table, with the
''' columns the data layer and the screens use, named as in the database so that Fill maps them
''' by name; Fill adds any other column of the table untyped. No caller reads its rows by type; the
''' columns are declared so that grid styles and Expression columns find them when no row comes back.
'''</summary>
<Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.Diagnostics.DebuggerStepThrough()>  _
Public Class IM_ItemWarehouse
    Inherits DataSet
    
    Public Sub New()
        MyBase.New
        MyBase.DataSetName = "IM_ItemWarehouse"
        MyBase.Locale = New System.Globalization.CultureInfo("en-US")
        MyBase.CaseSensitive = false
        MyBase.Tables.Add(New IM2ItemWarehouseDataDataTable())
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Class IM2ItemWarehouseDataDataTable
        Inherits DataTable
        
        Friend Sub New()
            MyBase.New("IM2ItemWarehouseData")
            MyBase.Columns.Add("WhseCode", GetType(String))
            MyBase.Columns.Add("QtyOnHand", GetType(Decimal))
            MyBase.Columns.Add("QtyOnSalesOrder", GetType(Decimal))
            MyBase.Columns.Add("QtyOnBackOrder", GetType(Decimal))
            MyBase.Columns.Add("QtyOnPurchaseOrder", GetType(Decimal))
            MyBase.Columns.Add("QtyOnWO", GetType(Decimal))
            MyBase.Columns.Add("QtyRequiredForWO", GetType(Decimal))
        End Sub
    End Class
End Class

'''<summary>
''' Typed DataSet over the item table (CI_Item). Tables(0) is its one table, with the
''' columns the data layer and the screens use, named as in the database so that Fill maps them
''' by name; Fill adds any other column of the table untyped. Every column has a default ("", 0
''' or False), so a row from Rows.Add() can be read before each field is set.
'''</summary>
<Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.Diagnostics.DebuggerStepThrough()>  _
Public Class CI_Item
    Inherits DataSet
    
    ''' <summary>
    ''' Builds the whole schema in the constructor, so Tables(0) and its typed columns exist before
    ''' any Fill. The name, culture and case rule are set before the table is added, and the table,
    ''' having none of its own, follows the set's.
    ''' </summary>
    Public Sub New()
        MyBase.New
        ' This name is the root element that GetXml and WriteXml emit.
        MyBase.DataSetName = "CI_Item"
        ' Fixing en-US keeps Select, Sort and RowFilter comparisons the same on every machine
        ' instead of following the local culture.
        MyBase.Locale = New System.Globalization.CultureInfo("en-US")
        ' With case ignored, a filter ItemCode = 'abc' also matches a row holding "ABC".
        MyBase.CaseSensitive = false
        MyBase.Tables.Add(New CI_ItemDataSetDataTable())
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Class CI_ItemDataSetDataTable
        Inherits DataTable
        
        ''' <summary>
        ''' Friend, so only this assembly builds the table; other code reaches it as Tables(0) of a
        ''' new CI_Item.
        ''' </summary>
        Friend Sub New()
            ' A Fill that names a table must name "CI_ItemDataSet" to load into this typed table;
            ' any other name gets a separate, untyped one. No primary key is set, so duplicate
            ' item codes are accepted and Rows.Find cannot be used.
            MyBase.New("CI_ItemDataSet")
            ' Columns.Add returns the new column, so its default is set in the same statement. A
            ' default fills only rows made by NewRow or Rows.Add, while a NULL loaded by Fill
            ' stays DBNull.
            MyBase.Columns.Add("ItemCode", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("ItemType", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("ItemCodeDesc", GetType(String)).DefaultValue = ""
            ' A Decimal column converts what is stored into it; text that does not parse as a
            ' number is refused with an error.
            MyBase.Columns.Add("StandardUnitPrice", GetType(Decimal)).DefaultValue = 0D
            MyBase.Columns.Add("StandardUnitCost", GetType(Decimal)).DefaultValue = 0D
            MyBase.Columns.Add("StandardUnitOfMeasure", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("SalesUnitOfMeasure", GetType(String)).DefaultValue = ""
            ' A row that never had this set reads 0, so anything multiplied by it reads 0 too.
            MyBase.Columns.Add("SalesUMConvFctr", GetType(Decimal)).DefaultValue = 0D
            MyBase.Columns.Add("TradeDiscount", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("DefaultWarehouseCode", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("CommentText", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("PriceCode", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("PriceByCustomerNo", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("PriceByItem", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("PriceByCustPriceLevel", GetType(String)).DefaultValue = ""
        End Sub
        
        ''' <summary>
        ''' Each row the table creates, by NewRow, Rows.Add or Fill, is built here, which is what
        ''' lets callers CType(Rows(i), CI_ItemDataSetRow); a plain DataRow would fail that cast.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New CI_ItemDataSetRow(builder)
        End Function
        
        ''' <summary>
        ''' Names the same class as NewRowFromBuilder; the table uses it to type the row arrays it
        ''' hands back, such as from Select.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(CI_ItemDataSetRow)
        End Function
    End Class
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Class CI_ItemDataSetRow
        Inherits DataRow
        
        ''' <summary>
        ''' Friend, so rows come only from the table, never straight from callers.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub
        
        Public Property ItemCode() As String
            Get
                ' Throws InvalidCastException when the field holds DBNull, as after Fill reads a
                ' NULL; the "" default does not cover that case.
                Return CType(Me("ItemCode"),String)
            End Get
            Set
                ' Writes through the DataRow indexer, which raises the column change events and
                ' turns an Unchanged row into Modified.
                Me("ItemCode") = value
            End Set
        End Property
        
        Public Property ItemType() As String
            Get
                Return CType(Me("ItemType"),String)
            End Get
            Set
                Me("ItemType") = value
            End Set
        End Property
        
        Public Property ItemCodeDesc() As String
            Get
                Return CType(Me("ItemCodeDesc"),String)
            End Get
            Set
                Me("ItemCodeDesc") = value
            End Set
        End Property
        
        Public Property StandardUnitPrice() As Decimal
            Get
                ' Unboxes the stored Decimal; DBNull here also throws InvalidCastException.
                Return CType(Me("StandardUnitPrice"),Decimal)
            End Get
            Set
                Me("StandardUnitPrice") = value
            End Set
        End Property
        
        Public Property StandardUnitCost() As Decimal
            Get
                Return CType(Me("StandardUnitCost"),Decimal)
            End Get
            Set
                Me("StandardUnitCost") = value
            End Set
        End Property
        
        Public Property StandardUnitOfMeasure() As String
            Get
                Return CType(Me("StandardUnitOfMeasure"),String)
            End Get
            Set
                Me("StandardUnitOfMeasure") = value
            End Set
        End Property
        
        Public Property SalesUnitOfMeasure() As String
            Get
                Return CType(Me("SalesUnitOfMeasure"),String)
            End Get
            Set
                Me("SalesUnitOfMeasure") = value
            End Set
        End Property
        
        Public Property SalesUMConvFctr() As Decimal
            Get
                Return CType(Me("SalesUMConvFctr"),Decimal)
            End Get
            Set
                Me("SalesUMConvFctr") = value
            End Set
        End Property
        
        Public Property TradeDiscount() As String
            Get
                Return CType(Me("TradeDiscount"),String)
            End Get
            Set
                Me("TradeDiscount") = value
            End Set
        End Property
        
        Public Property DefaultWarehouseCode() As String
            Get
                Return CType(Me("DefaultWarehouseCode"),String)
            End Get
            Set
                Me("DefaultWarehouseCode") = value
            End Set
        End Property
        
        Public Property CommentText() As String
            Get
                Return CType(Me("CommentText"),String)
            End Get
            Set
                Me("CommentText") = value
            End Set
        End Property
        
        Public Property PriceCode() As String
            Get
                Return CType(Me("PriceCode"),String)
            End Get
            Set
                Me("PriceCode") = value
            End Set
        End Property
        
        Public Property PriceByCustomerNo() As String
            Get
                Return CType(Me("PriceByCustomerNo"),String)
            End Get
            Set
                Me("PriceByCustomerNo") = value
            End Set
        End Property
        
        Public Property PriceByItem() As String
            Get
                Return CType(Me("PriceByItem"),String)
            End Get
            Set
                Me("PriceByItem") = value
            End Set
        End Property
        
        Public Property PriceByCustPriceLevel() As String
            Get
                Return CType(Me("PriceByCustPriceLevel"),String)
            End Get
            Set
                Me("PriceByCustPriceLevel") = value
            End Set
        End Property
    End Class
End Class

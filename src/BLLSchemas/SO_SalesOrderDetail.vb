'''<summary>
''' Typed DataSet over the sales order line table (SO_SalesOrderDetail) and its temp copy. Tables(0) is its one table, with the
''' columns the data layer and the screens use, named as in the database so that Fill maps them
''' by name; Fill adds any other column of the table untyped. Every column has a default ("", 0
''' or False), so a row from Rows.Add() can be read before each field is set.
'''</summary>
<Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.Diagnostics.DebuggerStepThrough()>  _
Public Class SO_SalesOrderDetail
    Inherits DataSet
    
    ''' <summary>
    ''' Constructs the one table after setting the set's name, en-US locale and case rule, so the
    ''' table added last follows them.
    ''' </summary>
    Public Sub New()
        MyBase.New
        ' The set and its table share the name "SO_SalesOrderDetail". GetXml and WriteXml use the
        ' set's name as the root element and the table's name for each row.
        MyBase.DataSetName = "SO_SalesOrderDetail"
        ' en-US makes sorting and filtering compare strings the same way on every machine.
        MyBase.Locale = New System.Globalization.CultureInfo("en-US")
        ' With case ignored, SalesOrderNo = 'so1' in a RowFilter also matches "SO1".
        MyBase.CaseSensitive = false
        MyBase.Tables.Add(New SO_SalesOrderDetailDataTable())
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Class SO_SalesOrderDetailDataTable
        Inherits DataTable
        
        ''' <summary>
        ''' Friend, so only this assembly makes the table; callers use Tables(0).
        ''' </summary>
        Friend Sub New()
            ' A Fill that names a table must use "SO_SalesOrderDetail" to load typed rows here. No
            ' primary key is declared, so two rows with the same SalesOrderNo and LineSeqNo are
            ' both kept and Rows.Find is unavailable.
            MyBase.New("SO_SalesOrderDetail")
            MyBase.Columns.Add("SalesOrderNo", GetType(String)).DefaultValue = ""
            ' LineSeqNo is text, so sorting on it orders "10" before "2".
            MyBase.Columns.Add("LineSeqNo", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("ItemType", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("ItemCode", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("ItemCodeDesc", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("UnitOfMeasure", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("Discount", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("PriceLevel", GetType(String)).DefaultValue = ""
            ' QuantityOrdered, UnitPrice and ExtensionAmt are separate stored values with no
            ' Expression linking them, so changing one leaves the others as they were.
            MyBase.Columns.Add("QuantityOrdered", GetType(Decimal)).DefaultValue = 0D
            MyBase.Columns.Add("UnitPrice", GetType(Decimal)).DefaultValue = 0D
            MyBase.Columns.Add("ExtensionAmt", GetType(Decimal)).DefaultValue = 0D
            ' A row never given a factor reads 0 here.
            MyBase.Columns.Add("UMConvFactor", GetType(Decimal)).DefaultValue = 0D
            MyBase.Columns.Add("LineDiscountPercent", GetType(Decimal)).DefaultValue = 0D
            MyBase.Columns.Add("WarehouseCode", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("CommentText", GetType(String)).DefaultValue = ""
            ' Modified is an ordinary Boolean field, independent of the row's RowState; new rows
            ' read False until code sets it.
            MyBase.Columns.Add("Modified", GetType(Boolean)).DefaultValue = False
        End Sub
        
        ''' <summary>
        ''' Every row the table creates, whether by NewRow, Rows.Add or Fill, comes from here, so
        ''' casting any of them to SO_SalesOrderDetailRow works.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New SO_SalesOrderDetailRow(builder)
        End Function
        
        ''' <summary>
        ''' Kept in step with NewRowFromBuilder; arrays of rows the table returns, such as from
        ''' Select, are typed by it.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(SO_SalesOrderDetailRow)
        End Function
    End Class
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Class SO_SalesOrderDetailRow
        Inherits DataRow
        
        ''' <summary>
        ''' Rows are made only by the table.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub
        
        Public Property SalesOrderNo() As String
            Get
                ' CType of a DBNull field, which Fill leaves for a NULL, throws
                ' InvalidCastException; the "" default applies only to rows added in code.
                Return CType(Me("SalesOrderNo"),String)
            End Get
            Set
                ' Goes through the DataRow indexer, so ColumnChanging and ColumnChanged fire and
                ' an Unchanged row becomes Modified in RowState.
                Me("SalesOrderNo") = value
            End Set
        End Property
        
        Public Property LineSeqNo() As String
            Get
                Return CType(Me("LineSeqNo"),String)
            End Get
            Set
                Me("LineSeqNo") = value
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
        
        Public Property ItemCode() As String
            Get
                Return CType(Me("ItemCode"),String)
            End Get
            Set
                Me("ItemCode") = value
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
        
        Public Property UnitOfMeasure() As String
            Get
                Return CType(Me("UnitOfMeasure"),String)
            End Get
            Set
                Me("UnitOfMeasure") = value
            End Set
        End Property
        
        Public Property Discount() As String
            Get
                Return CType(Me("Discount"),String)
            End Get
            Set
                Me("Discount") = value
            End Set
        End Property
        
        Public Property PriceLevel() As String
            Get
                Return CType(Me("PriceLevel"),String)
            End Get
            Set
                Me("PriceLevel") = value
            End Set
        End Property
        
        Public Property QuantityOrdered() As Decimal
            Get
                ' Unboxes the stored Decimal; DBNull throws InvalidCastException rather than
                ' returning 0.
                Return CType(Me("QuantityOrdered"),Decimal)
            End Get
            Set
                Me("QuantityOrdered") = value
            End Set
        End Property
        
        Public Property UnitPrice() As Decimal
            Get
                Return CType(Me("UnitPrice"),Decimal)
            End Get
            Set
                Me("UnitPrice") = value
            End Set
        End Property
        
        Public Property ExtensionAmt() As Decimal
            Get
                Return CType(Me("ExtensionAmt"),Decimal)
            End Get
            Set
                Me("ExtensionAmt") = value
            End Set
        End Property
        
        Public Property UMConvFactor() As Decimal
            Get
                Return CType(Me("UMConvFactor"),Decimal)
            End Get
            Set
                Me("UMConvFactor") = value
            End Set
        End Property
        
        Public Property LineDiscountPercent() As Decimal
            Get
                Return CType(Me("LineDiscountPercent"),Decimal)
            End Get
            Set
                Me("LineDiscountPercent") = value
            End Set
        End Property
        
        Public Property WarehouseCode() As String
            Get
                Return CType(Me("WarehouseCode"),String)
            End Get
            Set
                Me("WarehouseCode") = value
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
        
        Public Property Modified() As Boolean
            Get
                ' CType of DBNull throws here too, so a NULL from the database does not read as
                ' False.
                Return CType(Me("Modified"),Boolean)
            End Get
            Set
                Me("Modified") = value
            End Set
        End Property
    End Class
End Class

'''<summary>
''' Typed DataSet over the price table (IM_Price). Tables(0) is its one table, with the
''' columns the data layer and the screens use, named as in the database so that Fill maps them
''' by name; Fill adds any other column of the table untyped. Every column has a default ("", 0
''' or False), so a row from Rows.Add() can be read before each field is set.
'''</summary>
<Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.Diagnostics.DebuggerStepThrough()>  _
Public Class IM_Price
    Inherits DataSet
    
    ''' <summary>
    ''' Sets the name, en-US locale and case-insensitive comparison on the set, then adds the one
    ''' table, which takes on the set's locale and case rule as it has none of its own.
    ''' </summary>
    Public Sub New()
        MyBase.New
        ' Serialized by GetXml and WriteXml as the root element name.
        MyBase.DataSetName = "IM_Price"
        MyBase.Locale = New System.Globalization.CultureInfo("en-US")
        ' Case is ignored in Select and RowFilter, so PriceCode = 'a' finds a row holding "A".
        MyBase.CaseSensitive = false
        ' Added here so Tables(0) exists as soon as the set is constructed.
        MyBase.Tables.Add(New IMBPriceCodeDatasetDataTable())
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Class IMBPriceCodeDatasetDataTable
        Inherits DataTable
        
        ''' <summary>
        ''' Only this assembly can construct the table, so callers get it through the set's
        ''' Tables(0).
        ''' </summary>
        Friend Sub New()
            ' The table name differs from the set's name; a Fill that passes a table name must
            ' pass "IMBPriceCodeDataset" for rows to become IMBPriceCodeDatasetRow.
            MyBase.New("IMBPriceCodeDataset")
            ' No key or unique constraint ties ItemCode, PriceCode, ARDivisionNo and CustomerNo
            ' together, so two rows with the same four values are both kept, and Rows.Find cannot
            ' be used.
            MyBase.Columns.Add("ItemCode", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("PriceCode", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("ARDivisionNo", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("CustomerNo", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("PricingMethod", GetType(String)).DefaultValue = ""
            ' The five break quantities and five rates are separate columns, not an array. Each
            ' tier is read by its own property, and an unset tier reads 0 for both.
            MyBase.Columns.Add("BreakQuantity1", GetType(Decimal)).DefaultValue = 0D
            MyBase.Columns.Add("BreakQuantity2", GetType(Decimal)).DefaultValue = 0D
            MyBase.Columns.Add("BreakQuantity3", GetType(Decimal)).DefaultValue = 0D
            MyBase.Columns.Add("BreakQuantity4", GetType(Decimal)).DefaultValue = 0D
            MyBase.Columns.Add("BreakQuantity5", GetType(Decimal)).DefaultValue = 0D
            MyBase.Columns.Add("DiscountMarkupPriceRate1", GetType(Decimal)).DefaultValue = 0D
            MyBase.Columns.Add("DiscountMarkupPriceRate2", GetType(Decimal)).DefaultValue = 0D
            MyBase.Columns.Add("DiscountMarkupPriceRate3", GetType(Decimal)).DefaultValue = 0D
            MyBase.Columns.Add("DiscountMarkupPriceRate4", GetType(Decimal)).DefaultValue = 0D
            MyBase.Columns.Add("DiscountMarkupPriceRate5", GetType(Decimal)).DefaultValue = 0D
        End Sub
        
        ''' <summary>
        ''' Makes NewRow, Rows.Add and Fill produce IMBPriceCodeDatasetRow objects, which is what a
        ''' CType from DataRow to this class relies on.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New IMBPriceCodeDatasetRow(builder)
        End Function
        
        ''' <summary>
        ''' Must agree with NewRowFromBuilder; the table types the row arrays it returns, for
        ''' example from Select, by this.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(IMBPriceCodeDatasetRow)
        End Function
    End Class
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Class IMBPriceCodeDatasetRow
        Inherits DataRow
        
        ''' <summary>
        ''' Rows are built only by the table, through its DataRowBuilder.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub
        
        Public Property ItemCode() As String
            Get
                ' A DBNull field, which Fill leaves where the database had NULL, makes this CType
                ' throw InvalidCastException.
                Return CType(Me("ItemCode"),String)
            End Get
            Set
                ' Assigning through the indexer raises ColumnChanging and ColumnChanged and marks
                ' an Unchanged row as Modified.
                Me("ItemCode") = value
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
        
        Public Property ARDivisionNo() As String
            Get
                Return CType(Me("ARDivisionNo"),String)
            End Get
            Set
                Me("ARDivisionNo") = value
            End Set
        End Property
        
        Public Property CustomerNo() As String
            Get
                Return CType(Me("CustomerNo"),String)
            End Get
            Set
                Me("CustomerNo") = value
            End Set
        End Property
        
        Public Property PricingMethod() As String
            Get
                Return CType(Me("PricingMethod"),String)
            End Get
            Set
                Me("PricingMethod") = value
            End Set
        End Property
        
        Public Property BreakQuantity1() As Decimal
            Get
                ' Returns the stored Decimal; a DBNull field throws InvalidCastException rather
                ' than reading 0.
                Return CType(Me("BreakQuantity1"),Decimal)
            End Get
            Set
                ' A value that cannot be turned into a Decimal is refused with an error, and the
                ' field keeps its old value.
                Me("BreakQuantity1") = value
            End Set
        End Property
        
        Public Property BreakQuantity2() As Decimal
            Get
                Return CType(Me("BreakQuantity2"),Decimal)
            End Get
            Set
                Me("BreakQuantity2") = value
            End Set
        End Property
        
        Public Property BreakQuantity3() As Decimal
            Get
                Return CType(Me("BreakQuantity3"),Decimal)
            End Get
            Set
                Me("BreakQuantity3") = value
            End Set
        End Property
        
        Public Property BreakQuantity4() As Decimal
            Get
                Return CType(Me("BreakQuantity4"),Decimal)
            End Get
            Set
                Me("BreakQuantity4") = value
            End Set
        End Property
        
        Public Property BreakQuantity5() As Decimal
            Get
                Return CType(Me("BreakQuantity5"),Decimal)
            End Get
            Set
                Me("BreakQuantity5") = value
            End Set
        End Property
        
        Public Property DiscountMarkupPriceRate1() As Decimal
            Get
                Return CType(Me("DiscountMarkupPriceRate1"),Decimal)
            End Get
            Set
                Me("DiscountMarkupPriceRate1") = value
            End Set
        End Property
        
        Public Property DiscountMarkupPriceRate2() As Decimal
            Get
                Return CType(Me("DiscountMarkupPriceRate2"),Decimal)
            End Get
            Set
                Me("DiscountMarkupPriceRate2") = value
            End Set
        End Property
        
        Public Property DiscountMarkupPriceRate3() As Decimal
            Get
                Return CType(Me("DiscountMarkupPriceRate3"),Decimal)
            End Get
            Set
                Me("DiscountMarkupPriceRate3") = value
            End Set
        End Property
        
        Public Property DiscountMarkupPriceRate4() As Decimal
            Get
                Return CType(Me("DiscountMarkupPriceRate4"),Decimal)
            End Get
            Set
                Me("DiscountMarkupPriceRate4") = value
            End Set
        End Property
        
        Public Property DiscountMarkupPriceRate5() As Decimal
            Get
                Return CType(Me("DiscountMarkupPriceRate5"),Decimal)
            End Get
            Set
                Me("DiscountMarkupPriceRate5") = value
            End Set
        End Property
    End Class
End Class

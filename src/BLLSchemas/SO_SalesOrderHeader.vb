'''<summary>
''' Typed DataSet over the sales order header table (SO_SalesOrderHeader) and its temp copy. Tables(0) is its one table, with the
''' columns the data layer and the screens use, named as in the database so that Fill maps them
''' by name; Fill adds any other column of the table untyped. Every column has a default ("", 0
''' or False), so a row from Rows.Add() can be read before each field is set.
'''</summary>
<Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.Diagnostics.DebuggerStepThrough()>  _
Public Class SO_SalesOrderHeader
    Inherits DataSet
    
    ''' <summary>
    ''' Adds the one table only after the name, en-US locale and case rule are set on the set, which
    ''' the table then shares as it sets none itself.
    ''' </summary>
    Public Sub New()
        MyBase.New
        ' GetXml and WriteXml use this as the root element, and the table name for each row
        ' element.
        MyBase.DataSetName = "SO_SalesOrderHeader"
        ' Sorting and filtering compare strings by en-US rules on every machine.
        MyBase.Locale = New System.Globalization.CultureInfo("en-US")
        ' A RowFilter CustomerNo = 'abc' also matches "ABC" because case is ignored.
        MyBase.CaseSensitive = false
        MyBase.Tables.Add(New SO_SalesOrderHeaderDataTable())
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Class SO_SalesOrderHeaderDataTable
        Inherits DataTable
        
        ''' <summary>
        ''' Friend, so only this assembly builds the table; callers get it as Tables(0).
        ''' </summary>
        Friend Sub New()
            ' A Fill that names its table must use "SO_SalesOrderHeader" to load typed rows. No
            ' primary key is set, so duplicate SalesOrderNo rows are kept and Rows.Find cannot be
            ' used.
            MyBase.New("SO_SalesOrderHeader")
            MyBase.Columns.Add("SalesOrderNo", GetType(String)).DefaultValue = ""
            ' OrderDate and ShipExpireDate are text, so they sort and compare as strings, not
            ' dates: a value starting "10" orders before one starting "9".
            MyBase.Columns.Add("OrderDate", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("OrderType", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("ARDivisionNo", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("CustomerNo", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("ConfirmTo", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("ShipToCode", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("ShipVia", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("ShipExpireDate", GetType(String)).DefaultValue = ""
            ' Total, the discount fields and TotalAmtAfterDisc are stored values with no
            ' Expression between them, so changing DiscountRate leaves DiscountAmt and
            ' TotalAmtAfterDisc as they were.
            MyBase.Columns.Add("Total", GetType(Decimal)).DefaultValue = 0D
            MyBase.Columns.Add("DiscountRate", GetType(Decimal)).DefaultValue = 0D
            MyBase.Columns.Add("DiscountAmt", GetType(Decimal)).DefaultValue = 0D
            MyBase.Columns.Add("TotalAmtSubjectToDiscount", GetType(Decimal)).DefaultValue = 0D
            MyBase.Columns.Add("TotalAmtAfterDisc", GetType(Decimal)).DefaultValue = 0D
            MyBase.Columns.Add("InEditState", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("PONumber", GetType(String)).DefaultValue = ""
        End Sub
        
        ''' <summary>
        ''' Counts this table's rows alone and reads Rows on each call, so it follows adds and
        ''' removes. Deleted rows not yet accepted still count.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        ''' <summary>
        ''' A default property, so tbl(0) returns the first row already typed; the cast works
        ''' because NewRowFromBuilder makes every row a SO_SalesOrderHeaderRow.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As SO_SalesOrderHeaderRow
            Get
                ' Rows(index) throws IndexOutOfRangeException for an index below 0 or not below
                ' Count, so on an empty table tbl(0) throws.
                Return CType(Me.Rows(index),SO_SalesOrderHeaderRow)
            End Get
        End Property
        
        ''' <summary>
        ''' NewRow, Rows.Add and Fill all create rows through this, giving SO_SalesOrderHeaderRow
        ''' objects.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New SO_SalesOrderHeaderRow(builder)
        End Function
        
        ''' <summary>
        ''' Matches NewRowFromBuilder; arrays the table returns, such as from Select, are typed by
        ''' it.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(SO_SalesOrderHeaderRow)
        End Function
    End Class
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Class SO_SalesOrderHeaderRow
        Inherits DataRow
        
        ''' <summary>
        ''' Only the table makes rows.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub
        
        Public Property SalesOrderNo() As String
            Get
                ' A DBNull field, left by Fill for a NULL, makes CType throw InvalidCastException;
                ' the "" default covers only rows added in code.
                Return CType(Me("SalesOrderNo"),String)
            End Get
            Set
                ' Writes through the DataRow indexer, so column change events fire and an
                ' Unchanged row becomes Modified.
                Me("SalesOrderNo") = value
            End Set
        End Property
        
        Public Property OrderDate() As String
            Get
                Return CType(Me("OrderDate"),String)
            End Get
            Set
                Me("OrderDate") = value
            End Set
        End Property
        
        Public Property OrderType() As String
            Get
                Return CType(Me("OrderType"),String)
            End Get
            Set
                Me("OrderType") = value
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
        
        Public Property ConfirmTo() As String
            Get
                Return CType(Me("ConfirmTo"),String)
            End Get
            Set
                Me("ConfirmTo") = value
            End Set
        End Property
        
        Public Property ShipToCode() As String
            Get
                Return CType(Me("ShipToCode"),String)
            End Get
            Set
                Me("ShipToCode") = value
            End Set
        End Property
        
        Public Property ShipVia() As String
            Get
                Return CType(Me("ShipVia"),String)
            End Get
            Set
                Me("ShipVia") = value
            End Set
        End Property
        
        Public Property ShipExpireDate() As String
            Get
                Return CType(Me("ShipExpireDate"),String)
            End Get
            Set
                Me("ShipExpireDate") = value
            End Set
        End Property
        
        Public Property Total() As Decimal
            Get
                ' Unboxes the stored Decimal; DBNull throws InvalidCastException instead of
                ' reading 0.
                Return CType(Me("Total"),Decimal)
            End Get
            Set
                Me("Total") = value
            End Set
        End Property
        
        Public Property DiscountRate() As Decimal
            Get
                Return CType(Me("DiscountRate"),Decimal)
            End Get
            Set
                Me("DiscountRate") = value
            End Set
        End Property
        
        Public Property DiscountAmt() As Decimal
            Get
                Return CType(Me("DiscountAmt"),Decimal)
            End Get
            Set
                Me("DiscountAmt") = value
            End Set
        End Property
        
        Public Property TotalAmtSubjectToDiscount() As Decimal
            Get
                Return CType(Me("TotalAmtSubjectToDiscount"),Decimal)
            End Get
            Set
                Me("TotalAmtSubjectToDiscount") = value
            End Set
        End Property
        
        Public Property TotalAmtAfterDisc() As Decimal
            Get
                Return CType(Me("TotalAmtAfterDisc"),Decimal)
            End Get
            Set
                Me("TotalAmtAfterDisc") = value
            End Set
        End Property
        
        Public Property InEditState() As String
            Get
                Return CType(Me("InEditState"),String)
            End Get
            Set
                Me("InEditState") = value
            End Set
        End Property
        
        Public Property PONumber() As String
            Get
                Return CType(Me("PONumber"),String)
            End Get
            Set
                Me("PONumber") = value
            End Set
        End Property
    End Class
End Class

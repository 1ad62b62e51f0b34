'''<summary>
''' Typed DataSet over the inventory options table (IM0Options). Tables(0) is its one table, with the
''' columns the data layer and the screens use, named as in the database so that Fill maps them
''' by name; Fill adds any other column of the table untyped. Every column has a default ("", 0
''' or False), so a row from Rows.Add() can be read before each field is set.
'''</summary>
<Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.Diagnostics.DebuggerStepThrough()>  _
Public Class IM0Options
    Inherits DataSet
    
    Public Sub New()
        MyBase.New
        MyBase.DataSetName = "IM0Options"
        MyBase.Locale = New System.Globalization.CultureInfo("en-US")
        MyBase.CaseSensitive = false
        MyBase.Tables.Add(New IM0OptionsDataSetDataTable())
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Class IM0OptionsDataSetDataTable
        Inherits DataTable
        
        Friend Sub New()
            MyBase.New("IM0OptionsDataSet")
            MyBase.Columns.Add("NumberOfDecimalPlacesInPrice", GetType(Integer)).DefaultValue = 0
            MyBase.Columns.Add("NumberOfDecimalPlacesInQty", GetType(Integer)).DefaultValue = 0
            MyBase.Columns.Add("NumberOfDecimalPlacesInUM", GetType(Integer)).DefaultValue = 0
            MyBase.Columns.Add("MultipleWarehouses", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("IncludePOOrWOInQtyAvailable", GetType(String)).DefaultValue = ""
        End Sub
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New IM0OptionsDataSetRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(IM0OptionsDataSetRow)
        End Function
    End Class
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Class IM0OptionsDataSetRow
        Inherits DataRow
        
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub
        
        Public Property NumberOfDecimalPlacesInPrice() As Integer
            Get
                Return CType(Me("NumberOfDecimalPlacesInPrice"),Integer)
            End Get
            Set
                Me("NumberOfDecimalPlacesInPrice") = value
            End Set
        End Property
        
        Public Property NumberOfDecimalPlacesInQty() As Integer
            Get
                Return CType(Me("NumberOfDecimalPlacesInQty"),Integer)
            End Get
            Set
                Me("NumberOfDecimalPlacesInQty") = value
            End Set
        End Property
        
        Public Property NumberOfDecimalPlacesInUM() As Integer
            Get
                Return CType(Me("NumberOfDecimalPlacesInUM"),Integer)
            End Get
            Set
                Me("NumberOfDecimalPlacesInUM") = value
            End Set
        End Property
        
        Public Property MultipleWarehouses() As String
            Get
                Return CType(Me("MultipleWarehouses"),String)
            End Get
            Set
                Me("MultipleWarehouses") = value
            End Set
        End Property
        
        Public Property IncludePOOrWOInQtyAvailable() As String
            Get
                Return CType(Me("IncludePOOrWOInQtyAvailable"),String)
            End Get
            Set
                Me("IncludePOOrWOInQtyAvailable") = value
            End Set
        End Property
    End Class
End Class

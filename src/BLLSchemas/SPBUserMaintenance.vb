'''<summary>
''' Typed DataSet over the salesperson rights table (SPBUserMaintenance). Tables(0) is its one table, with the
''' columns the data layer and the screens use, named as in the database so that Fill maps them
''' by name; Fill adds any other column of the table untyped. Every column has a default ("", 0
''' or False), so a row from Rows.Add() can be read before each field is set.
'''</summary>
<Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.Diagnostics.DebuggerStepThrough()>  _
Public Class SPBUserMaintenance
    Inherits DataSet
    
    ''' <summary>
    ''' Builds the DataSet with its single table already added, so Tables(0) exists before any Fill.
    ''' The en-US locale and CaseSensitive = False carry over to the table, so Select, filters and
    ''' sorts compare its text columns without regard to case.
    ''' </summary>
    Public Sub New()
        MyBase.New
        MyBase.DataSetName = "SPBUserMaintenance"
        MyBase.Locale = New System.Globalization.CultureInfo("en-US")
        MyBase.CaseSensitive = false
        MyBase.Tables.Add(New SPBUserMaintenanceDatasetDataTable())
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Class SPBUserMaintenanceDatasetDataTable
        Inherits DataTable
        
        Friend Sub New()
            ' The table is named "SPBUserMaintenanceDataset", not after the DataSet, so code that
            ' looks the table up by name must use this name; Tables(0) finds it either way.
            MyBase.New("SPBUserMaintenanceDataset")
            ' A default applies only to rows created in code; a row that Fill loads takes the
            ' database value, which can be DBNull.
            MyBase.Columns.Add("AddQuotesAllowYN", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("AddOrdersAllowYN", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("ShowItemDescInSO", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("EditCustomersAllowYN", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("AddNewCustomersAllowYN", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("OverridePriceYN", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("AllowMiscChargesYN", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("ARDivision", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("Salesperson", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("MaintainMemoFrom", GetType(String)).DefaultValue = ""
            ' DefaultQty is the one numeric column; its default is a Decimal zero so that it
            ' matches the column type.
            MyBase.Columns.Add("DefaultQty", GetType(Decimal)).DefaultValue = 0D
        End Sub
        
        ''' <summary>
        ''' Every row the table creates, whether through NewRow, Rows.Add or Fill, is built here, so
        ''' any row of this table can be cast to SPBUserMaintenanceDatasetRow.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New SPBUserMaintenanceDatasetRow(builder)
        End Function
        
        ''' <summary>
        ''' Names the row class to DataTable; it must agree with the class NewRowFromBuilder
        ''' returns.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(SPBUserMaintenanceDatasetRow)
        End Function
    End Class
    
    ''' <summary>
    ''' Typed access to one row: each property reads or writes the column of the same name through
    ''' the DataRow indexer, so property and column names must stay in step.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Class SPBUserMaintenanceDatasetRow
        Inherits DataRow
        
        ''' <summary>
        ''' Friend, so only code in this assembly can construct a row; the table does so in
        ''' NewRowFromBuilder.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub
        
        ''' <summary>
        ''' CType throws InvalidCastException when the field holds DBNull, as a NULL loaded by Fill
        ''' does, because the column default covers only rows made in code. The same holds for every
        ''' getter below.
        ''' </summary>
        Public Property AddQuotesAllowYN() As String
            Get
                Return CType(Me("AddQuotesAllowYN"),String)
            End Get
            Set
                Me("AddQuotesAllowYN") = value
            End Set
        End Property
        
        Public Property AddOrdersAllowYN() As String
            Get
                Return CType(Me("AddOrdersAllowYN"),String)
            End Get
            Set
                Me("AddOrdersAllowYN") = value
            End Set
        End Property
        
        Public Property ShowItemDescInSO() As String
            Get
                Return CType(Me("ShowItemDescInSO"),String)
            End Get
            Set
                Me("ShowItemDescInSO") = value
            End Set
        End Property
        
        Public Property EditCustomersAllowYN() As String
            Get
                Return CType(Me("EditCustomersAllowYN"),String)
            End Get
            Set
                Me("EditCustomersAllowYN") = value
            End Set
        End Property
        
        Public Property AddNewCustomersAllowYN() As String
            Get
                Return CType(Me("AddNewCustomersAllowYN"),String)
            End Get
            Set
                Me("AddNewCustomersAllowYN") = value
            End Set
        End Property
        
        Public Property OverridePriceYN() As String
            Get
                Return CType(Me("OverridePriceYN"),String)
            End Get
            Set
                Me("OverridePriceYN") = value
            End Set
        End Property
        
        Public Property AllowMiscChargesYN() As String
            Get
                Return CType(Me("AllowMiscChargesYN"),String)
            End Get
            Set
                Me("AllowMiscChargesYN") = value
            End Set
        End Property
        
        Public Property ARDivision() As String
            Get
                Return CType(Me("ARDivision"),String)
            End Get
            Set
                Me("ARDivision") = value
            End Set
        End Property
        
        Public Property Salesperson() As String
            Get
                Return CType(Me("Salesperson"),String)
            End Get
            Set
                Me("Salesperson") = value
            End Set
        End Property
        
        Public Property MaintainMemoFrom() As String
            Get
                Return CType(Me("MaintainMemoFrom"),String)
            End Get
            Set
                Me("MaintainMemoFrom") = value
            End Set
        End Property
        
        Public Property DefaultQty() As Decimal
            Get
                Return CType(Me("DefaultQty"),Decimal)
            End Get
            Set
                Me("DefaultQty") = value
            End Set
        End Property
    End Class
End Class

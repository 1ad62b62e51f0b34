'''<summary>
''' Typed DataSet over the receivables options table (AR_Options). Tables(0) is its one table, with the
''' columns the data layer and the screens use, named as in the database so that Fill maps them
''' by name; Fill adds any other column of the table untyped. Every column has a default ("", 0
''' or False), so a row from Rows.Add() can be read before each field is set.
'''</summary>
<Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.Diagnostics.DebuggerStepThrough()>  _
Public Class AR_Options
    Inherits DataSet
    
    Public Sub New()
        MyBase.New
        MyBase.DataSetName = "AR_Options"
        MyBase.Locale = New System.Globalization.CultureInfo("en-US")
        MyBase.CaseSensitive = false
        MyBase.Tables.Add(New AR_OptionsDataSetDataTable())
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Class AR_OptionsDataSetDataTable
        Inherits DataTable
        
        Friend Sub New()
            MyBase.New("AR_OptionsDataSet")
            MyBase.Columns.Add("Divisions", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("CreditLimitChecking", GetType(String)).DefaultValue = ""
        End Sub
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New AR_OptionsDataSetRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(AR_OptionsDataSetRow)
        End Function
    End Class
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Class AR_OptionsDataSetRow
        Inherits DataRow
        
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub
        
        Public Property Divisions() As String
            Get
                Return CType(Me("Divisions"),String)
            End Get
            Set
                Me("Divisions") = value
            End Set
        End Property
        
        Public Property CreditLimitChecking() As String
            Get
                Return CType(Me("CreditLimitChecking"),String)
            End Get
            Set
                Me("CreditLimitChecking") = value
            End Set
        End Property
    End Class
End Class

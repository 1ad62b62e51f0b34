'''<summary>
''' Typed DataSet over the device's own company table (SP_CompanyInfo). Tables(0) is its one table, with the
''' columns the data layer and the screens use, named as in the database so that Fill maps them
''' by name; Fill adds any other column of the table untyped. Every column has a default ("", 0
''' or False), so a row from Rows.Add() can be read before each field is set.
'''</summary>
<Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.Diagnostics.DebuggerStepThrough()>  _
Public Class SP_CompanyInfo
    Inherits DataSet
    
    Public Sub New()
        MyBase.New
        MyBase.DataSetName = "SP_CompanyInfo"
        MyBase.Locale = New System.Globalization.CultureInfo("en-US")
        MyBase.CaseSensitive = false
        MyBase.Tables.Add(New SP_CompanyInfoDataTable())
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Class SP_CompanyInfoDataTable
        Inherits DataTable
        
        Friend Sub New()
            MyBase.New("SP_CompanyInfo")
            MyBase.Columns.Add("CompanyCode", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("ModuleCode", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("NextCompany", GetType(String)).DefaultValue = ""
        End Sub
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New SP_CompanyInfoRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(SP_CompanyInfoRow)
        End Function
    End Class
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Class SP_CompanyInfoRow
        Inherits DataRow
        
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub
        
        Public Property CompanyCode() As String
            Get
                Return CType(Me("CompanyCode"),String)
            End Get
            Set
                Me("CompanyCode") = value
            End Set
        End Property
        
        Public Property ModuleCode() As String
            Get
                Return CType(Me("ModuleCode"),String)
            End Get
            Set
                Me("ModuleCode") = value
            End Set
        End Property
        
        Public Property NextCompany() As String
            Get
                Return CType(Me("NextCompany"),String)
            End Get
            Set
                Me("NextCompany") = value
            End Set
        End Property
    End Class
End Class

'''<summary>
''' Typed DataSet over the customer table (AR_Customer). Tables(0) is its one table, with the
''' columns the data layer and the screens use, named as in the database so that Fill maps them
''' by name; Fill adds any other column of the table untyped. Every column has a default ("", 0
''' or False), so a row from Rows.Add() can be read before each field is set.
'''</summary>
<Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.Diagnostics.DebuggerStepThrough()>  _
Public Class AR_Customer
    Inherits DataSet
    
    ''' <summary>
    ''' With Locale en-US and CaseSensitive False, text compares, sorts and filters the same on any
    ''' device culture, and Select("CustomerNo = 'abc'") matches a stored "ABC".
    ''' </summary>
    Public Sub New()
        MyBase.New
        MyBase.DataSetName = "AR_Customer"
        MyBase.Locale = New System.Globalization.CultureInfo("en-US")
        MyBase.CaseSensitive = false
        ' The one table added, named by its own constructor. A DataSet built with New holds it
        ' empty until a Fill or Rows.Add.
        MyBase.Tables.Add(New AR_CustomerDataSetDataTable())
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Class AR_CustomerDataSetDataTable
        Inherits DataTable
        
        ''' <summary>
        ''' Fill maps into this table only when given the name passed here, "AR_CustomerDataSet". A
        ''' different name makes Fill add a new untyped table beside it, and Tables(0) stays empty.
        ''' </summary>
        Friend Sub New()
            MyBase.New("AR_CustomerDataSet")
            ' With no primary key set, the table accepts two rows with the same ARDivisionNo and
            ' CustomerNo, and Rows.Find throws on it. Any lookup has to go through Select or a
            ' loop over Rows.
            MyBase.Columns.Add("AAAAAAAAA", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("ARDivisionNo", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("CustomerNo", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("CustomerName", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("AddressLine1", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("AddressLine2", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("AddressLine3", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("City", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("State", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("ZipCode", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("ContactCode", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("TelephoneNo", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("TelephoneExt", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("FaxNo", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("EMailAddress", GetType(String)).DefaultValue = ""
            ' String defaults apply only to rows made here. A NULL filled from the database stays
            ' DBNull, and the String getter then throws InvalidCastException.
            MyBase.Columns.Add("NewCustomerFlag", GetType(String)).DefaultValue = ""
            ' The D suffix gives a Decimal default that matches the column type, so a new row
            ' reads CreditLimit and CustomerDiscountRate as 0.
            MyBase.Columns.Add("CreditLimit", GetType(Decimal)).DefaultValue = 0D
            MyBase.Columns.Add("CustomerDiscountRate", GetType(Decimal)).DefaultValue = 0D
            MyBase.Columns.Add("CreditHold", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("CustomerType", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("PriceLevel", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("PrimaryShipToCode", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("SalespersonDivisionNo", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("SalespersonNo", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("ShipMethod", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("URLAddress", GetType(String)).DefaultValue = ""
            ' As with the text columns, Modified is False only on a new row. A filled row holds
            ' whatever the database holds.
            MyBase.Columns.Add("Modified", GetType(Boolean)).DefaultValue = False
        End Sub
        
        ''' <summary>
        ''' Makes every row created through NewRow, Rows.Add or Fill an AR_CustomerDataSetRow, so a
        ''' row taken from Tables(0).Rows can be cast to it to use the properties below. A plain
        ''' DataRow would fail that cast.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New AR_CustomerDataSetRow(builder)
        End Function
        
        ''' <summary>
        ''' Gives the same row class as NewRowFromBuilder, so the row arrays the table builds are
        ''' typed to match.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(AR_CustomerDataSetRow)
        End Function
    End Class
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Class AR_CustomerDataSetRow
        Inherits DataRow
        
        ''' <summary>
        ''' Rows can only be made by this table, through the DataRowBuilder it passes, not with New
        ''' from outside the assembly.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub
        
        ''' <summary>
        ''' Each property indexes the row by a string that must match the Columns.Add name above. A
        ''' mismatch still compiles and fails only at run time with ArgumentException.
        ''' </summary>
        Public Property AAAAAAAAA() As String
            Get
                Return CType(Me("AAAAAAAAA"),String)
            End Get
            Set
                ' Rows start Unchanged after Fill. Setting any field of such a row moves its
                ' RowState to Modified.
                Me("AAAAAAAAA") = value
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
        
        Public Property CustomerName() As String
            Get
                Return CType(Me("CustomerName"),String)
            End Get
            Set
                Me("CustomerName") = value
            End Set
        End Property
        
        Public Property AddressLine1() As String
            Get
                Return CType(Me("AddressLine1"),String)
            End Get
            Set
                Me("AddressLine1") = value
            End Set
        End Property
        
        Public Property AddressLine2() As String
            Get
                Return CType(Me("AddressLine2"),String)
            End Get
            Set
                Me("AddressLine2") = value
            End Set
        End Property
        
        Public Property AddressLine3() As String
            Get
                Return CType(Me("AddressLine3"),String)
            End Get
            Set
                Me("AddressLine3") = value
            End Set
        End Property
        
        Public Property City() As String
            Get
                Return CType(Me("City"),String)
            End Get
            Set
                Me("City") = value
            End Set
        End Property
        
        Public Property State() As String
            Get
                Return CType(Me("State"),String)
            End Get
            Set
                Me("State") = value
            End Set
        End Property
        
        Public Property ZipCode() As String
            Get
                Return CType(Me("ZipCode"),String)
            End Get
            Set
                Me("ZipCode") = value
            End Set
        End Property
        
        Public Property ContactCode() As String
            Get
                Return CType(Me("ContactCode"),String)
            End Get
            Set
                Me("ContactCode") = value
            End Set
        End Property
        
        Public Property TelephoneNo() As String
            Get
                Return CType(Me("TelephoneNo"),String)
            End Get
            Set
                Me("TelephoneNo") = value
            End Set
        End Property
        
        Public Property TelephoneExt() As String
            Get
                Return CType(Me("TelephoneExt"),String)
            End Get
            Set
                Me("TelephoneExt") = value
            End Set
        End Property
        
        Public Property FaxNo() As String
            Get
                Return CType(Me("FaxNo"),String)
            End Get
            Set
                Me("FaxNo") = value
            End Set
        End Property
        
        ''' <summary>
        ''' Column names are looked up case-insensitively when no exact match exists, so this column
        ''' also answers to "EmailAddress", the spelling AR_Contact uses.
        ''' </summary>
        Public Property EMailAddress() As String
            Get
                Return CType(Me("EMailAddress"),String)
            End Get
            Set
                Me("EMailAddress") = value
            End Set
        End Property
        
        Public Property NewCustomerFlag() As String
            Get
                Return CType(Me("NewCustomerFlag"),String)
            End Get
            Set
                Me("NewCustomerFlag") = value
            End Set
        End Property
        
        Public Property CreditLimit() As Decimal
            Get
                Return CType(Me("CreditLimit"),Decimal)
            End Get
            Set
                Me("CreditLimit") = value
            End Set
        End Property
        
        ''' <summary>
        ''' The rate is kept exactly as stored. Nothing here limits its range, so a value above 100
        ''' or below 0 is accepted.
        ''' </summary>
        Public Property CustomerDiscountRate() As Decimal
            Get
                Return CType(Me("CustomerDiscountRate"),Decimal)
            End Get
            Set
                Me("CustomerDiscountRate") = value
            End Set
        End Property
        
        ''' <summary>
        ''' CreditHold is text, so it takes whatever string the table stores. Nothing here turns it
        ''' into a yes/no value.
        ''' </summary>
        Public Property CreditHold() As String
            Get
                Return CType(Me("CreditHold"),String)
            End Get
            Set
                Me("CreditHold") = value
            End Set
        End Property
        
        Public Property CustomerType() As String
            Get
                Return CType(Me("CustomerType"),String)
            End Get
            Set
                Me("CustomerType") = value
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
        
        Public Property PrimaryShipToCode() As String
            Get
                Return CType(Me("PrimaryShipToCode"),String)
            End Get
            Set
                Me("PrimaryShipToCode") = value
            End Set
        End Property
        
        Public Property SalespersonDivisionNo() As String
            Get
                Return CType(Me("SalespersonDivisionNo"),String)
            End Get
            Set
                Me("SalespersonDivisionNo") = value
            End Set
        End Property
        
        Public Property SalespersonNo() As String
            Get
                Return CType(Me("SalespersonNo"),String)
            End Get
            Set
                Me("SalespersonNo") = value
            End Set
        End Property
        
        Public Property ShipMethod() As String
            Get
                Return CType(Me("ShipMethod"),String)
            End Get
            Set
                Me("ShipMethod") = value
            End Set
        End Property
        
        Public Property URLAddress() As String
            Get
                Return CType(Me("URLAddress"),String)
            End Get
            Set
                Me("URLAddress") = value
            End Set
        End Property
        
        ''' <summary>
        ''' This is a column of the row, apart from its RowState. Setting it also marks the row
        ''' Modified, and AcceptChanges resets the RowState but leaves this column's value as set.
        ''' </summary>
        Public Property Modified() As Boolean
            Get
                Return CType(Me("Modified"),Boolean)
            End Get
            Set
                Me("Modified") = value
            End Set
        End Property
    End Class
End Class

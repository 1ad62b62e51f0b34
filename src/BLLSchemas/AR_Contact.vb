'''<summary>
''' Typed DataSet over the customer contact table (AR_CustomerContact). Tables(0) is its one table, with the
''' columns the data layer and the screens use, named as in the database so that Fill maps them
''' by name; Fill adds any other column of the table untyped. Every column has a default ("", 0
''' or False), so a row from Rows.Add() can be read before each field is set.
'''</summary>
<Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.Diagnostics.DebuggerStepThrough()>  _
Public Class AR_Contact
    Inherits DataSet
    
    ''' <summary>
    ''' The en-US Locale fixes how the tables compare, sort and filter text, whatever culture the
    ''' device runs under, and CaseSensitive = False makes Select, sorting and any unique key treat
    ''' "Smith" and "SMITH" as equal.
    ''' </summary>
    Public Sub New()
        MyBase.New
        MyBase.DataSetName = "AR_Contact"
        MyBase.Locale = New System.Globalization.CultureInfo("en-US")
        MyBase.CaseSensitive = false
        MyBase.Tables.Add(New AR_CustomerContactDataSetDataTable())
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Class AR_CustomerContactDataSetDataTable
        Inherits DataTable
        
        ''' <summary>
        ''' Friend, so outside this assembly the table is reached only through the DataSet. Fill
        ''' must be given the name passed to MyBase.New here, as ds.Tables(0).TableName gives it.
        ''' Fill with any other name builds a second, untyped table and leaves this one empty.
        ''' </summary>
        Friend Sub New()
            MyBase.New("AR_CustomerContactDataSet")
            ' Column order matters only to positional writes such as Rows.Add(values) or
            ' ItemArray, where each value goes to the column at the same index. No column is a
            ' primary key, so duplicate contact rows are accepted and Rows.Find throws
            ' MissingPrimaryKeyException.
            MyBase.Columns.Add("AAAAAAAAAAAAAAAAAAA", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("ARDivisionNo", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("CustomerNo", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("ContactCode", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("ContactTitle", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("ContactName", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("AddressLine1", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("AddressLine2", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("AddressLine3", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("City", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("State", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("ZipCode", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("ContactNotes", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("TelephoneNo1", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("TelephoneNo2", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("TelephoneExt1", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("TelephoneExt2", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("FaxNo", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("EmailAddress", GetType(String)).DefaultValue = ""
            ' A default holds only for rows created here. A row filled from the database keeps a
            ' NULL as DBNull, and the matching String getter below then throws
            ' InvalidCastException instead of giving "".
            MyBase.Columns.Add("newContactFlag", GetType(String)).DefaultValue = ""
            ' Modified starts False on a new row, while a filled row carries the stored bit.
            MyBase.Columns.Add("Modified", GetType(Boolean)).DefaultValue = False
        End Sub
        
        ''' <summary>
        ''' Makes every row the table creates, through NewRow, Rows.Add or Fill, an
        ''' AR_CustomerContactDataSetRow, so callers can cast any row of Tables(0) to it. Without
        ''' this the cast fails on plain DataRow objects.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New AR_CustomerContactDataSetRow(builder)
        End Function
        
        ''' <summary>
        ''' Must name the same class as NewRowFromBuilder, since the table uses this type for the
        ''' row arrays it builds.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(AR_CustomerContactDataSetRow)
        End Function
    End Class
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Class AR_CustomerContactDataSetRow
        Inherits DataRow
        
        ''' <summary>
        ''' Friend and built from a DataRowBuilder, so a row exists only as part of this table,
        ''' never by New from outside.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub
        
        ''' <summary>
        ''' Each property reads and writes by the column's name, so renaming a column means changing
        ''' the Columns.Add string and both strings here together. A name with no column throws
        ''' ArgumentException at run time, not at compile time.
        ''' </summary>
        Public Property AAAAAAAAAAAAAAAAAAA() As String
            Get
                Return CType(Me("AAAAAAAAAAAAAAAAAAA"),String)
            End Get
            Set
                ' Writing any field of an Unchanged row sets its RowState to Modified, which is
                ' separate from the Modified column below.
                Me("AAAAAAAAAAAAAAAAAAA") = value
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
        
        Public Property ContactCode() As String
            Get
                Return CType(Me("ContactCode"),String)
            End Get
            Set
                Me("ContactCode") = value
            End Set
        End Property
        
        Public Property ContactTitle() As String
            Get
                Return CType(Me("ContactTitle"),String)
            End Get
            Set
                Me("ContactTitle") = value
            End Set
        End Property
        
        Public Property ContactName() As String
            Get
                Return CType(Me("ContactName"),String)
            End Get
            Set
                Me("ContactName") = value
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
        
        Public Property ContactNotes() As String
            Get
                Return CType(Me("ContactNotes"),String)
            End Get
            Set
                Me("ContactNotes") = value
            End Set
        End Property
        
        Public Property TelephoneNo1() As String
            Get
                Return CType(Me("TelephoneNo1"),String)
            End Get
            Set
                Me("TelephoneNo1") = value
            End Set
        End Property
        
        Public Property TelephoneNo2() As String
            Get
                Return CType(Me("TelephoneNo2"),String)
            End Get
            Set
                Me("TelephoneNo2") = value
            End Set
        End Property
        
        Public Property TelephoneExt1() As String
            Get
                Return CType(Me("TelephoneExt1"),String)
            End Get
            Set
                Me("TelephoneExt1") = value
            End Set
        End Property
        
        Public Property TelephoneExt2() As String
            Get
                Return CType(Me("TelephoneExt2"),String)
            End Get
            Set
                Me("TelephoneExt2") = value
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
        
        Public Property EmailAddress() As String
            Get
                ' Column lookup by name falls back to a case-insensitive match, so "emailaddress"
                ' also finds this column. CaseSensitive applies to the data, not to names.
                Return CType(Me("EmailAddress"),String)
            End Get
            Set
                Me("EmailAddress") = value
            End Set
        End Property
        
        Public Property newContactFlag() As String
            Get
                Return CType(Me("newContactFlag"),String)
            End Get
            Set
                Me("newContactFlag") = value
            End Set
        End Property
        
        Public Property Modified() As Boolean
            Get
                Return CType(Me("Modified"),Boolean)
            End Get
            Set
                ' Setting this column changes the row's RowState too, as any field write does. The
                ' two are tracked apart, and AcceptChanges resets only the RowState.
                Me("Modified") = value
            End Set
        End Property
    End Class
End Class

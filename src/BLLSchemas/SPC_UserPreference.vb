'''<summary>
''' Typed DataSet over the salesperson preferences table (SPCUserPreferences). Tables(0) is its one table, with the
''' columns the data layer and the screens use, named as in the database so that Fill maps them
''' by name; Fill adds any other column of the table untyped. Every column has a default ("", 0
''' or False), so a row from Rows.Add() can be read before each field is set.
'''</summary>
<Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.Diagnostics.DebuggerStepThrough()>  _
Public Class SPC_UserPreference
    Inherits DataSet
    
    ''' <summary>
    ''' Builds the DataSet with its single table already in Tables(0); the en-US locale and
    ''' CaseSensitive = False carry over to the table, so filters and sorts on its text columns
    ''' ignore case.
    ''' </summary>
    Public Sub New()
        MyBase.New
        MyBase.DataSetName = "SPC_UserPreference"
        MyBase.Locale = New System.Globalization.CultureInfo("en-US")
        MyBase.CaseSensitive = false
        MyBase.Tables.Add(New SPC_UserPreferenceDataTable())
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Class SPC_UserPreferenceDataTable
        Inherits DataTable
        
        Friend Sub New()
            MyBase.New("SPC_UserPreference")
            ' DefaultPrintCopies is typed Decimal, not Integer, and defaults to a Decimal zero to
            ' match; the other five columns are strings defaulting to empty.
            MyBase.Columns.Add("DefaultPrintCopies", GetType(Decimal)).DefaultValue = 0D
            MyBase.Columns.Add("OrderCustomTextLine1", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("OrderCustomTextLine2", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("QuoteCustomTextLine1", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("QuoteCustomTextLine2", GetType(String)).DefaultValue = ""
            MyBase.Columns.Add("DefaultSyncOption", GetType(String)).DefaultValue = ""
        End Sub
        
        ''' <summary>
        ''' Makes every row of the table, whether from NewRow, Rows.Add or Fill, an
        ''' SPC_UserPreferenceRow, so any of its rows can be cast to that class.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New SPC_UserPreferenceRow(builder)
        End Function
        
        ''' <summary>
        ''' Names the row class to DataTable and must agree with NewRowFromBuilder.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(SPC_UserPreferenceRow)
        End Function
    End Class
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Class SPC_UserPreferenceRow
        Inherits DataRow
        
        ''' <summary>
        ''' Friend, so only this assembly constructs rows; the table does so in NewRowFromBuilder.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub
        
        ''' <summary>
        ''' Each property reads or writes the same-named column through the DataRow indexer. CType
        ''' throws InvalidCastException when the field is DBNull, which Fill can load from a NULL,
        ''' because the column default covers only rows made in code.
        ''' </summary>
        Public Property DefaultPrintCopies() As Decimal
            Get
                Return CType(Me("DefaultPrintCopies"),Decimal)
            End Get
            Set
                Me("DefaultPrintCopies") = value
            End Set
        End Property
        
        Public Property OrderCustomTextLine1() As String
            Get
                Return CType(Me("OrderCustomTextLine1"),String)
            End Get
            Set
                Me("OrderCustomTextLine1") = value
            End Set
        End Property
        
        Public Property OrderCustomTextLine2() As String
            Get
                Return CType(Me("OrderCustomTextLine2"),String)
            End Get
            Set
                Me("OrderCustomTextLine2") = value
            End Set
        End Property
        
        Public Property QuoteCustomTextLine1() As String
            Get
                Return CType(Me("QuoteCustomTextLine1"),String)
            End Get
            Set
                Me("QuoteCustomTextLine1") = value
            End Set
        End Property
        
        Public Property QuoteCustomTextLine2() As String
            Get
                Return CType(Me("QuoteCustomTextLine2"),String)
            End Get
            Set
                Me("QuoteCustomTextLine2") = value
            End Set
        End Property
        
        Public Property DefaultSyncOption() As String
            Get
                Return CType(Me("DefaultSyncOption"),String)
            End Get
            Set
                Me("DefaultSyncOption") = value
            End Set
        End Property
    End Class
End Class

' Defines a strongly typed ADO.NET DataSet that holds one table of company records, with a typed
' table, a typed row and a typed event-args class nested inside it. The DataSet constructor builds
' the table and adds it to Tables. The table's InitClass creates ten columns and caches each in a
' field, and the row's properties read and write values through those cached columns. Clone on the
' DataSet or the table calls InitVars, which re-reads the cached fields by name so they point at
' the clone's own objects. Base row events are re-raised as typed events that carry a
' SY_CompanyRow.
Option Strict Off
Option Explicit On

''' <summary>
''' DebuggerStepThrough makes the debugger step over this class's members, and
''' DesignerCategory("code") makes the designer open the file as code.
''' </summary>
<System.Diagnostics.DebuggerStepThrough(), _
 System.ComponentModel.DesignerCategory("code")> _
Public Class SY_Company
    Inherits System.Data.DataSet

    ''' <summary>
    ''' Cached reference to the single table, set in InitClass and re-read by InitVars; it becomes
    ''' Nothing if the table is removed from Tables.
    ''' </summary>
    Private tableSY_Company As SY_CompanyDataTable

    ''' <summary>
    ''' InitClass runs before the handlers are attached, so adding the table does not reach
    ''' SchemaChanged, which in any case reacts only to removals; one handler instance serves both
    ''' the Tables and Relations collections.
    ''' </summary>
    Public Sub New()
        InitClass()
        Dim schemaChangedHandler As New System.ComponentModel.CollectionChangeEventHandler(AddressOf Me.SchemaChanged)
        AddHandler Tables.CollectionChanged, schemaChangedHandler
        AddHandler Relations.CollectionChanged, schemaChangedHandler
    End Sub

    Public ReadOnly Property SY_Company() As SY_CompanyDataTable
        Get
            Return Me.tableSY_Company
        End Get
    End Property

    ''' <summary>
    ''' The base Clone copies the schema into a new SY_Company, and InitVars then points the cached
    ''' table field at the clone's own table rather than the original's.
    ''' </summary>
    Public Overrides Function Clone() As System.Data.DataSet
        Dim cln As SY_Company = CType(MyBase.Clone, SY_Company)
        cln.InitVars()
        Return cln
    End Function

    ''' <summary>
    ''' Returning False keeps designer serialization from persisting the Tables collection; the same
    ''' holds for Relations below.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Re-reads the table by name after cloning or a schema removal; the indexer yields Nothing
    ''' when no table has that name, and the guard then skips rebinding its columns.
    ''' </summary>
    Friend Sub InitVars()
        Me.tableSY_Company = CType(Me.Tables("SY_Company"), SY_CompanyDataTable)
        If Not Me.tableSY_Company Is Nothing Then
            Me.tableSY_Company.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' The en-US locale and CaseSensitive False govern string comparison in Select, sorting and
    ''' constraint checks for the whole set, and EnforceConstraints True makes the non-null column
    ''' rules below apply.
    ''' </summary>
    Private Sub InitClass()
        Me.DataSetName = "SY_Company"
        Me.Prefix = ""
        Me.Namespace = ""
        Me.Locale = New System.Globalization.CultureInfo("en-US")
        Me.CaseSensitive = False
        Me.EnforceConstraints = True
        tableSY_Company = New SY_CompanyDataTable()
        Me.Tables.Add(tableSY_Company)
    End Sub

    ''' <summary>
    ''' Keeps designer serialization from persisting the SY_Company property, as with Tables and
    ''' Relations.
    ''' </summary>
    Private Function ShouldSerializeSY_Company() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Only Remove actions re-read the cached fields; Add and Refresh actions are ignored.
    ''' </summary>
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        If e.Action = System.ComponentModel.CollectionChangeAction.Remove Then
            InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Handler signature shared by the four typed row events on SY_CompanyDataTable.
    ''' </summary>
    Public Delegate Sub SY_CompanyRowChangeEventHandler(ByVal sender As Object, ByVal e As SY_CompanyRowChangeEvent)

    ''' <summary>
    ''' Implementing IEnumerable lets For Each run over the table directly, yielding its rows.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Class SY_CompanyDataTable
        Inherits System.Data.DataTable
        Implements System.Collections.IEnumerable

        Private columnCompanyCode As System.Data.DataColumn

        Private columnCompanyName As System.Data.DataColumn

        Private columnAddress1 As System.Data.DataColumn

        Private columnAddress2 As System.Data.DataColumn

        Private columnAddress3 As System.Data.DataColumn

        Private columnAddress4 As System.Data.DataColumn

        Private columnPhone As System.Data.DataColumn

        Private columnAAA As System.Data.DataColumn

        Private columnModified As System.Data.DataColumn

        Private columnNewComp As System.Data.DataColumn

        Friend Sub New()
            MyBase.New("SY_Company")
            InitClass()
        End Sub

        ''' <summary>
        ''' Copies settings from an untyped table, taking CaseSensitive, Locale and Namespace only
        ''' where they differ from the owning DataSet's values, so they otherwise stay inherited;
        ''' table.DataSet is dereferenced, so the source table must belong to a DataSet. No columns
        ''' are created here.
        ''' </summary>
        Friend Sub New(ByVal table As System.Data.DataTable)
            MyBase.New(table.TableName)
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If table.Locale.ToString <> table.DataSet.Locale.ToString Then
                Me.Locale = table.Locale
            End If
            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
            Me.DisplayExpression = table.DisplayExpression
        End Sub

        ''' <summary>
        ''' Same as Rows.Count; 0 for an empty table.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' These column accessors are Friend so that SY_CompanyRow can index its values by column
        ''' object instead of by name.
        ''' </summary>
        Friend ReadOnly Property CompanyCodeColumn() As System.Data.DataColumn
            Get
                Return Me.columnCompanyCode
            End Get
        End Property

        Friend ReadOnly Property CompanyNameColumn() As System.Data.DataColumn
            Get
                Return Me.columnCompanyName
            End Get
        End Property

        Friend ReadOnly Property Address1Column() As System.Data.DataColumn
            Get
                Return Me.columnAddress1
            End Get
        End Property

        Friend ReadOnly Property Address2Column() As System.Data.DataColumn
            Get
                Return Me.columnAddress2
            End Get
        End Property

        Friend ReadOnly Property Address3Column() As System.Data.DataColumn
            Get
                Return Me.columnAddress3
            End Get
        End Property

        Friend ReadOnly Property Address4Column() As System.Data.DataColumn
            Get
                Return Me.columnAddress4
            End Get
        End Property

        Friend ReadOnly Property PhoneColumn() As System.Data.DataColumn
            Get
                Return Me.columnPhone
            End Get
        End Property

        Friend ReadOnly Property AAAColumn() As System.Data.DataColumn
            Get
                Return Me.columnAAA
            End Get
        End Property

        Friend ReadOnly Property ModifiedColumn() As System.Data.DataColumn
            Get
                Return Me.columnModified
            End Get
        End Property

        Friend ReadOnly Property NewCompColumn() As System.Data.DataColumn
            Get
                Return Me.columnNewComp
            End Get
        End Property

        ''' <summary>
        ''' An index outside 0 to Count - 1 throws from Rows. The cast succeeds because
        ''' NewRowFromBuilder makes every row of this table a SY_CompanyRow.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As SY_CompanyRow
            Get
                Return CType(Me.Rows(index), SY_CompanyRow)
            End Get
        End Property

        Public Event SY_CompanyRowChanged As SY_CompanyRowChangeEventHandler

        Public Event SY_CompanyRowChanging As SY_CompanyRowChangeEventHandler

        Public Event SY_CompanyRowDeleted As SY_CompanyRowChangeEventHandler

        Public Event SY_CompanyRowDeleting As SY_CompanyRowChangeEventHandler

        ''' <summary>
        ''' DataRowCollection.Add rejects a row that already belongs to a table or was created by a
        ''' different table.
        ''' </summary>
        Public Overloads Sub AddSY_CompanyRow(ByVal row As SY_CompanyRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' The ItemArray positions must follow the column order set in InitClass, for example index
        ''' 8 is the Boolean Modified and index 9 is NewComp; the row is validated against the
        ''' non-null rules when Rows.Add attaches it.
        ''' </summary>
        Public Overloads Function AddSY_CompanyRow(ByVal CompanyCode As String, ByVal CompanyName As String, ByVal Address1 As String, ByVal Address2 As String, ByVal Address3 As String, ByVal Address4 As String, ByVal Phone As String, ByVal AAA As String, ByVal Modified As Boolean, ByVal NewComp As String) As SY_CompanyRow
            Dim rowSY_CompanyRow As SY_CompanyRow = CType(Me.NewRow, SY_CompanyRow)
            rowSY_CompanyRow.ItemArray = New Object() {CompanyCode, CompanyName, Address1, Address2, Address3, Address4, Phone, AAA, Modified, NewComp}
            Me.Rows.Add(rowSY_CompanyRow)
            Return rowSY_CompanyRow
        End Function

        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function

        ''' <summary>
        ''' As with the DataSet's Clone, InitVars re-points the cached column fields at the cloned
        ''' table's columns.
        ''' </summary>
        Public Overrides Function Clone() As System.Data.DataTable
            Dim cln As SY_CompanyDataTable = CType(MyBase.Clone, SY_CompanyDataTable)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Columns(name) returns Nothing for a missing name, so after a column is renamed or
        ''' removed the matching field is Nothing and the row accessors that use it fail.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnCompanyCode = Columns("CompanyCode")
            Me.columnCompanyName = Columns("CompanyName")
            Me.columnAddress1 = Columns("Address1")
            Me.columnAddress2 = Columns("Address2")
            Me.columnAddress3 = Columns("Address3")
            Me.columnAddress4 = Columns("Address4")
            Me.columnPhone = Columns("Phone")
            Me.columnAAA = Columns("AAA")
            Me.columnModified = Columns("Modified")
            Me.columnNewComp = Columns("NewComp")
        End Sub

        ''' <summary>
        ''' Column order here fixes ItemArray positions: CompanyCode is 0, CompanyName 1, Address1
        ''' to Address4 are 2 to 5, Phone 6, AAA 7, Modified 8 and NewComp 9.
        ''' </summary>
        Private Sub InitClass()
            Me.columnCompanyCode = New System.Data.DataColumn("CompanyCode", GetType(System.String), Nothing, System.Data.MappingType.Element)
            Columns.Add(Me.columnCompanyCode)
            Me.columnCompanyName = New System.Data.DataColumn("CompanyName", GetType(System.String), Nothing, System.Data.MappingType.Element)
            Columns.Add(Me.columnCompanyName)
            Me.columnAddress1 = New System.Data.DataColumn("Address1", GetType(System.String), Nothing, System.Data.MappingType.Element)
            Columns.Add(Me.columnAddress1)
            Me.columnAddress2 = New System.Data.DataColumn("Address2", GetType(System.String), Nothing, System.Data.MappingType.Element)
            Columns.Add(Me.columnAddress2)
            Me.columnAddress3 = New System.Data.DataColumn("Address3", GetType(System.String), Nothing, System.Data.MappingType.Element)
            Columns.Add(Me.columnAddress3)
            Me.columnAddress4 = New System.Data.DataColumn("Address4", GetType(System.String), Nothing, System.Data.MappingType.Element)
            Columns.Add(Me.columnAddress4)
            Me.columnPhone = New System.Data.DataColumn("Phone", GetType(System.String), Nothing, System.Data.MappingType.Element)
            Columns.Add(Me.columnPhone)
            Me.columnAAA = New System.Data.DataColumn("AAA", GetType(System.String), Nothing, System.Data.MappingType.Element)
            Columns.Add(Me.columnAAA)
            Me.columnModified = New System.Data.DataColumn("Modified", GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            Columns.Add(Me.columnModified)
            Me.columnNewComp = New System.Data.DataColumn("NewComp", GetType(System.String), Nothing, System.Data.MappingType.Element)
            Columns.Add(Me.columnNewComp)
            ' Every column has AllowDBNull False, so a row still holding DBNull in any column,
            ' including an unused address line, is rejected when added; callers must supply a
            ' value such as an empty string.
            Me.columnCompanyCode.AllowDBNull = False
            Me.columnCompanyCode.Caption = "CompanyCode"
            Me.columnCompanyName.AllowDBNull = False
            Me.columnCompanyName.Caption = "CompanyName"
            Me.columnAddress1.AllowDBNull = False
            Me.columnAddress1.Caption = "Address1"
            Me.columnAddress2.AllowDBNull = False
            Me.columnAddress2.Caption = "Address2"
            Me.columnAddress3.AllowDBNull = False
            Me.columnAddress3.Caption = "Address3"
            Me.columnAddress4.AllowDBNull = False
            Me.columnAddress4.Caption = "Address4"
            Me.columnPhone.AllowDBNull = False
            Me.columnPhone.Caption = "Phone"
            Me.columnAAA.AllowDBNull = False
            Me.columnAAA.Caption = "AAA"
            Me.columnModified.AllowDBNull = False
            Me.columnModified.Caption = "Modified"
            Me.columnNewComp.AllowDBNull = False
            Me.columnNewComp.Caption = "NewComp"
        End Sub

        ''' <summary>
        ''' Returns a detached row; it joins the table only through AddSY_CompanyRow, and until its
        ''' values are set its columns hold DBNull.
        ''' </summary>
        Public Function NewSY_CompanyRow() As SY_CompanyRow
            Return CType(Me.NewRow, SY_CompanyRow)
        End Function

        ''' <summary>
        ''' NewRow calls this hook, so every row this table creates is a SY_CompanyRow; that is what
        ''' makes the casts in Item and the event overrides valid.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
            Return New SY_CompanyRow(builder)
        End Function

        ''' <summary>
        ''' Reports the typed row class to the DataTable base as its row type.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(SY_CompanyRow)
        End Function

        ''' <summary>
        ''' The base handler runs first so the untyped RowChanged event fires before the typed one.
        ''' SY_CompanyRowChangedEvent is the backing field Visual Basic creates for the event, and
        ''' checking it avoids building event args when nobody listens.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If Not Me.SY_CompanyRowChangedEvent Is Nothing Then
                RaiseEvent SY_CompanyRowChanged(Me, New SY_CompanyRowChangeEvent(CType(e.Row, SY_CompanyRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Same pattern for the changing notification, which fires before the change is applied.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If Not Me.SY_CompanyRowChangingEvent Is Nothing Then
                RaiseEvent SY_CompanyRowChanging(Me, New SY_CompanyRowChangeEvent(CType(e.Row, SY_CompanyRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Same pattern for deletions after the row is marked deleted.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If Not Me.SY_CompanyRowDeletedEvent Is Nothing Then
                RaiseEvent SY_CompanyRowDeleted(Me, New SY_CompanyRowChangeEvent(CType(e.Row, SY_CompanyRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Same pattern for the notification raised before a row is deleted.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If Not Me.SY_CompanyRowDeletingEvent Is Nothing Then
                RaiseEvent SY_CompanyRowDeleting(Me, New SY_CompanyRowChangeEvent(CType(e.Row, SY_CompanyRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out of the collection at once, unlike Delete, so no Deleted
        ''' row remains to be sent back to a data source.
        ''' </summary>
        Public Sub RemoveSY_CompanyRow(ByVal row As SY_CompanyRow)
            Me.Rows.Remove(row)
        End Sub
    End Class

    ''' <summary>
    ''' Typed row whose properties cast stored values to their column types. DBNull is not
    ''' converted, so reading a column that was never set, as on a fresh NewSY_CompanyRow, throws
    ''' InvalidCastException.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Class SY_CompanyRow
        Inherits System.Data.DataRow

        ''' <summary>
        ''' Cached owning table, used to reach the column objects without a name lookup on every
        ''' access.
        ''' </summary>
        Private tableSY_Company As SY_CompanyDataTable

        ''' <summary>
        ''' Rows are created only through the table's NewRowFromBuilder, so Me.Table is always a
        ''' SY_CompanyDataTable here.
        ''' </summary>
        Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableSY_Company = CType(Me.Table, SY_CompanyDataTable)
        End Sub

        Public Property CompanyCode() As String
            Get
                Return CType(Me(Me.tableSY_Company.CompanyCodeColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.tableSY_Company.CompanyCodeColumn) = Value
            End Set
        End Property

        Public Property CompanyName() As String
            Get
                Return CType(Me(Me.tableSY_Company.CompanyNameColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.tableSY_Company.CompanyNameColumn) = Value
            End Set
        End Property

        Public Property Address1() As String
            Get
                Return CType(Me(Me.tableSY_Company.Address1Column), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.tableSY_Company.Address1Column) = Value
            End Set
        End Property

        Public Property Address2() As String
            Get
                Return CType(Me(Me.tableSY_Company.Address2Column), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.tableSY_Company.Address2Column) = Value
            End Set
        End Property

        Public Property Address3() As String
            Get
                Return CType(Me(Me.tableSY_Company.Address3Column), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.tableSY_Company.Address3Column) = Value
            End Set
        End Property

        Public Property Address4() As String
            Get
                Return CType(Me(Me.tableSY_Company.Address4Column), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.tableSY_Company.Address4Column) = Value
            End Set
        End Property

        Public Property Phone() As String
            Get
                Return CType(Me(Me.tableSY_Company.PhoneColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.tableSY_Company.PhoneColumn) = Value
            End Set
        End Property

        Public Property AAA() As String
            Get
                Return CType(Me(Me.tableSY_Company.AAAColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.tableSY_Company.AAAColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' The only non-string column; as with the others, a DBNull value throws on the cast
        ''' instead of returning False.
        ''' </summary>
        Public Property Modified() As Boolean
            Get
                Return CType(Me(Me.tableSY_Company.ModifiedColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tableSY_Company.ModifiedColumn) = Value
            End Set
        End Property

        Public Property NewComp() As String
            Get
                Return CType(Me(Me.tableSY_Company.NewCompColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.tableSY_Company.NewCompColumn) = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Event arguments for the four typed row events, pairing the affected row with the
    ''' DataRowAction the base event reported.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Class SY_CompanyRowChangeEvent
        Inherits System.EventArgs

        Private eventRow As SY_CompanyRow

        Private eventAction As System.Data.DataRowAction

        ''' <summary>
        ''' Stores the row and action as given; both are exposed read-only afterwards.
        ''' </summary>
        Public Sub New(ByVal row As SY_CompanyRow, ByVal action As System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        ''' <summary>
        ''' The same row object the table passed in, so handlers can read or change its values
        ''' directly.
        ''' </summary>
        Public ReadOnly Property Row() As SY_CompanyRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
End Class

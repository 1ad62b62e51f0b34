'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.Diagnostics.DebuggerStepThrough()>  _
Public Class AR_CustomerMemo
    Inherits DataSet
    
    ''' <summary>
    ''' Holds the one typed table. InitClass sets it, and InitVars sets it again after a Clone or a
    ''' table removal. It is Nothing whenever Tables holds no table named "AR_CustomerMemoDataSet".
    ''' </summary>
    Private tableAR_CustomerMemoDataSet As AR_CustomerMemoDataSetDataTable
    
    ''' <summary>
    ''' InitClass runs before the handler is attached, so adding the table inside InitClass never
    ''' reaches SchemaChanged. One handler serves both the Tables and the Relations collections.
    ''' </summary>
    Public Sub New()
        MyBase.New
        Me.InitClass
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub
    
    ''' <summary>
    ''' Returns the cached field rather than looking the table up. Once the table is removed from
    ''' Tables, SchemaChanged has already reset this field, so the property returns Nothing.
    ''' </summary>
    Public ReadOnly Property AR_CustomerMemoDataSet() As AR_CustomerMemoDataSetDataTable
        Get
            Return Me.tableAR_CustomerMemoDataSet
        End Get
    End Property
    
    ''' <summary>
    ''' The base Clone copies structure but no rows, and its result is cast to this type. InitVars
    ''' then points the field at the table found by name in the clone, not at this instance's table.
    ''' </summary>
    Public Overrides Function Clone() As DataSet
        Dim cln As AR_CustomerMemo = CType(MyBase.Clone,AR_CustomerMemo)
        cln.InitVars
        Return cln
    End Function
    
    ''' <summary>
    ''' Returning False tells the DataSet serialization machinery not to persist the Tables
    ''' collection as a property value; the constructor builds the table itself.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return false
    End Function
    
    ''' <summary>
    ''' Same as ShouldSerializeTables, applied to the Relations collection, which this class never
    ''' fills.
    ''' </summary>
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function
    
    ''' <summary>
    ''' Looks the table up by name. If a table of that name exists but is a plain DataTable, the
    ''' CType throws InvalidCastException. If no table has that name, the field becomes Nothing and
    ''' the column setup is skipped.
    ''' </summary>
    Friend Sub InitVars()
        Me.tableAR_CustomerMemoDataSet = CType(MyBase.Tables("AR_CustomerMemoDataSet"),AR_CustomerMemoDataSetDataTable)
        If (Not (Me.tableAR_CustomerMemoDataSet) Is Nothing) Then
            Me.tableAR_CustomerMemoDataSet.InitVars
        End If
    End Sub
    
    ''' <summary>
    ''' Builds the schema once per instance. The settings below apply to every string comparison,
    ''' filter and constraint check on the contained table.
    ''' </summary>
    Private Sub InitClass()
        MyBase.DataSetName = "AR_CustomerMemo"
        MyBase.Prefix = ""
        MyBase.Namespace = ""
        ' A fixed culture makes sorting and comparison independent of the machine's regional
        ' settings.
        MyBase.Locale = New System.Globalization.CultureInfo("en-US")
        ' With case-insensitive comparison, "abc" and "ABC" match in Select, Find and filter
        ' expressions.
        MyBase.CaseSensitive = false
        ' Each column below disallows DBNull, so with constraints on, a row missing any value is
        ' rejected when added.
        MyBase.EnforceConstraints = true
        Me.tableAR_CustomerMemoDataSet = New AR_CustomerMemoDataSetDataTable()
        MyBase.Tables.Add(Me.tableAR_CustomerMemoDataSet)
    End Sub
    
    ''' <summary>
    ''' Uses the ShouldSerialize naming pattern for the AR_CustomerMemoDataSet property and always
    ''' answers False.
    ''' </summary>
    Private Function ShouldSerializeAR_CustomerMemoDataSet() As Boolean
        Return false
    End Function
    
    ''' <summary>
    ''' Reacts only to Remove; Add and Refresh are ignored. Example: after
    ''' Tables.Remove("AR_CustomerMemoDataSet"), InitVars finds no table, so the field and the
    ''' property become Nothing.
    ''' </summary>
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Class AR_CustomerMemoDataSetDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable
        
        ''' <summary>
        ''' Each column field is set by InitClass for a new table or by InitVars for a clone. The
        ''' Friend accessors below return them so row properties can index by DataColumn object
        ''' instead of by name.
        ''' </summary>
        Private columnARDivisionNo As DataColumn
        
        Private columnCustomerNo As DataColumn
        
        Private columnMemoCode As DataColumn
        
        Private columnSeqNo As DataColumn
        
        Private columnMemoDate As DataColumn
        
        Private columnExpirationDate As DataColumn
        
        Private columnAutoDisplaySetting As DataColumn
        
        Private columnMemoText As DataColumn
        
        Private columnAttachment As DataColumn
        
        Private columnOriginalModuleCode As DataColumn
        
        Private columnOriginalMemoType As DataColumn
        
        Private columnMemoDesc As DataColumn
        
        Private columnAAAAAAAAAAAAAAAAAAAAAAAAA As DataColumn
        
        Private columnModified As DataColumn
        
        ''' <summary>
        ''' The table name passed here must match the name the outer class's InitVars looks up, or
        ''' the typed property goes to Nothing after a schema change.
        ''' </summary>
        Friend Sub New()
            MyBase.New("AR_CustomerMemoDataSet")
            Me.InitClass
        End Sub
        
        ''' <summary>
        ''' Copies settings only where the source table differs from its DataSet, so settings it
        ''' merely inherits are not pinned. table.DataSet must not be Nothing, or reading its
        ''' properties throws NullReferenceException. This path adds no columns and leaves the
        ''' column fields Nothing.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                MyBase.CaseSensitive = table.CaseSensitive
            End If
            ' Cultures are compared by name, e.g. "en-US" against "en-US" is equal, so no Locale
            ' is copied.
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                MyBase.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                MyBase.Namespace = table.Namespace
            End If
            ' These three settings are copied regardless of the DataSet's values.
            MyBase.Prefix = table.Prefix
            MyBase.MinimumCapacity = table.MinimumCapacity
            MyBase.DisplayExpression = table.DisplayExpression
        End Sub
        
        ''' <summary>
        ''' Rows.Count still includes rows that were deleted but not yet accepted, so this counts
        ''' them too.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        ''' <summary>
        ''' These Friend accessors are what the row class's properties use to read and write cells.
        ''' </summary>
        Friend ReadOnly Property ARDivisionNoColumn() As DataColumn
            Get
                Return Me.columnARDivisionNo
            End Get
        End Property
        
        Friend ReadOnly Property CustomerNoColumn() As DataColumn
            Get
                Return Me.columnCustomerNo
            End Get
        End Property
        
        Friend ReadOnly Property MemoCodeColumn() As DataColumn
            Get
                Return Me.columnMemoCode
            End Get
        End Property
        
        Friend ReadOnly Property SeqNoColumn() As DataColumn
            Get
                Return Me.columnSeqNo
            End Get
        End Property
        
        Friend ReadOnly Property MemoDateColumn() As DataColumn
            Get
                Return Me.columnMemoDate
            End Get
        End Property
        
        Friend ReadOnly Property ExpirationDateColumn() As DataColumn
            Get
                Return Me.columnExpirationDate
            End Get
        End Property
        
        Friend ReadOnly Property AutoDisplaySettingColumn() As DataColumn
            Get
                Return Me.columnAutoDisplaySetting
            End Get
        End Property
        
        Friend ReadOnly Property MemoTextColumn() As DataColumn
            Get
                Return Me.columnMemoText
            End Get
        End Property
        
        Friend ReadOnly Property AttachmentColumn() As DataColumn
            Get
                Return Me.columnAttachment
            End Get
        End Property
        
        Friend ReadOnly Property OriginalModuleCodeColumn() As DataColumn
            Get
                Return Me.columnOriginalModuleCode
            End Get
        End Property
        
        Friend ReadOnly Property OriginalMemoTypeColumn() As DataColumn
            Get
                Return Me.columnOriginalMemoType
            End Get
        End Property
        
        Friend ReadOnly Property MemoDescColumn() As DataColumn
            Get
                Return Me.columnMemoDesc
            End Get
        End Property
        
        Friend ReadOnly Property AAAAAAAAAAAAAAAAAAAAAAAAAColumn() As DataColumn
            Get
                Return Me.columnAAAAAAAAAAAAAAAAAAAAAAAAA
            End Get
        End Property
        
        Friend ReadOnly Property ModifiedColumn() As DataColumn
            Get
                Return Me.columnModified
            End Get
        End Property
        
        ''' <summary>
        ''' The cast always succeeds because NewRowFromBuilder makes every row of this type. An
        ''' index outside 0 to Count-1 throws from Rows.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As AR_CustomerMemoDataSetRow
            Get
                Return CType(Me.Rows(index),AR_CustomerMemoDataSetRow)
            End Get
        End Property
        
        ''' <summary>
        ''' Each of the four events is raised after the matching base DataTable event. It is raised
        ''' only when a subscriber exists, and it carries the typed row and the DataRowAction.
        ''' </summary>
        Public Event AR_CustomerMemoDataSetRowChanged As AR_CustomerMemoDataSetRowChangeEventHandler
        
        Public Event AR_CustomerMemoDataSetRowChanging As AR_CustomerMemoDataSetRowChangeEventHandler
        
        Public Event AR_CustomerMemoDataSetRowDeleted As AR_CustomerMemoDataSetRowChangeEventHandler
        
        Public Event AR_CustomerMemoDataSetRowDeleting As AR_CustomerMemoDataSetRowChangeEventHandler
        
        ''' <summary>
        ''' Rows.Add throws if the row already belongs to a table or if any non-nullable column
        ''' still holds DBNull.
        ''' </summary>
        Public Overloads Sub AddAR_CustomerMemoDataSetRow(ByVal row As AR_CustomerMemoDataSetRow)
            Me.Rows.Add(row)
        End Sub
        
        ''' <summary>
        ''' Assigns the arguments by position through ItemArray, so their order must match the
        ''' column order built in InitClass. Reordering either one silently fills the wrong columns.
        ''' </summary>
        Public Overloads Function AddAR_CustomerMemoDataSetRow(ByVal ARDivisionNo As String, ByVal CustomerNo As String, ByVal MemoCode As String, ByVal SeqNo As String, ByVal MemoDate As String, ByVal ExpirationDate As String, ByVal AutoDisplaySetting As String, ByVal MemoText As String, ByVal Attachment As String, ByVal OriginalModuleCode As String, ByVal OriginalMemoType As String, ByVal MemoDesc As String, ByVal AAAAAAAAAAAAAAAAAAAAAAAAA As String, ByVal Modified As Boolean) As AR_CustomerMemoDataSetRow
            Dim rowAR_CustomerMemoDataSetRow As AR_CustomerMemoDataSetRow = CType(Me.NewRow,AR_CustomerMemoDataSetRow)
            ' Example: arguments ("D1","C1",...,True) put "D1" at index 0, ARDivisionNo, and True
            ' at index 13, Modified.
            rowAR_CustomerMemoDataSetRow.ItemArray = New Object() {ARDivisionNo, CustomerNo, MemoCode, SeqNo, MemoDate, ExpirationDate, AutoDisplaySetting, MemoText, Attachment, OriginalModuleCode, OriginalMemoType, MemoDesc, AAAAAAAAAAAAAAAAAAAAAAAAA, Modified}
            Me.Rows.Add(rowAR_CustomerMemoDataSetRow)
            Return rowAR_CustomerMemoDataSetRow
        End Function
        
        ''' <summary>
        ''' Yields the rows as DataRow objects, including ones in Deleted state; callers cast each
        ''' to AR_CustomerMemoDataSetRow.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        ''' <summary>
        ''' After the base structural copy, InitVars points the clone's column fields at the clone's
        ''' own columns. Without it, its accessors would return this table's columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As AR_CustomerMemoDataSetDataTable = CType(MyBase.Clone,AR_CustomerMemoDataSetDataTable)
            cln.InitVars
            Return cln
        End Function
        
        ''' <summary>
        ''' Looks each column up by name; a name not found in Columns leaves that field Nothing, and
        ''' row properties using it then fail.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnARDivisionNo = MyBase.Columns("ARDivisionNo")
            Me.columnCustomerNo = MyBase.Columns("CustomerNo")
            Me.columnMemoCode = MyBase.Columns("MemoCode")
            Me.columnSeqNo = MyBase.Columns("SeqNo")
            Me.columnMemoDate = MyBase.Columns("MemoDate")
            Me.columnExpirationDate = MyBase.Columns("ExpirationDate")
            Me.columnAutoDisplaySetting = MyBase.Columns("AutoDisplaySetting")
            Me.columnMemoText = MyBase.Columns("MemoText")
            Me.columnAttachment = MyBase.Columns("Attachment")
            Me.columnOriginalModuleCode = MyBase.Columns("OriginalModuleCode")
            Me.columnOriginalMemoType = MyBase.Columns("OriginalMemoType")
            Me.columnMemoDesc = MyBase.Columns("MemoDesc")
            Me.columnAAAAAAAAAAAAAAAAAAAAAAAAA = MyBase.Columns("AAAAAAAAAAAAAAAAAAAAAAAAA")
            Me.columnModified = MyBase.Columns("Modified")
        End Sub
        
        ''' <summary>
        ''' The Columns.Add order fixes the ItemArray positions 0 to 13. Every column except
        ''' Modified is a String, so date-named columns sort as text: "10" sorts before "9".
        ''' </summary>
        Private Sub InitClass()
            Me.columnARDivisionNo = New DataColumn("ARDivisionNo", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnARDivisionNo)
            Me.columnCustomerNo = New DataColumn("CustomerNo", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCustomerNo)
            Me.columnMemoCode = New DataColumn("MemoCode", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMemoCode)
            Me.columnSeqNo = New DataColumn("SeqNo", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSeqNo)
            Me.columnMemoDate = New DataColumn("MemoDate", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMemoDate)
            Me.columnExpirationDate = New DataColumn("ExpirationDate", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnExpirationDate)
            Me.columnAutoDisplaySetting = New DataColumn("AutoDisplaySetting", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAutoDisplaySetting)
            Me.columnMemoText = New DataColumn("MemoText", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMemoText)
            Me.columnAttachment = New DataColumn("Attachment", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAttachment)
            Me.columnOriginalModuleCode = New DataColumn("OriginalModuleCode", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOriginalModuleCode)
            Me.columnOriginalMemoType = New DataColumn("OriginalMemoType", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOriginalMemoType)
            Me.columnMemoDesc = New DataColumn("MemoDesc", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMemoDesc)
            Me.columnAAAAAAAAAAAAAAAAAAAAAAAAA = New DataColumn("AAAAAAAAAAAAAAAAAAAAAAAAA", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAAAAAAAAAAAAAAAAAAAAAAAAA)
            ' Modified is the only Boolean column. Its getter's CType throws on DBNull like the
            ' others.
            Me.columnModified = New DataColumn("Modified", GetType(Boolean), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnModified)
            ' None of these columns gets a DefaultValue, so a new row starts with DBNull in every
            ' cell. Each property must be set before Rows.Add, or the add throws
            ' NoNullAllowedException.
            Me.columnARDivisionNo.AllowDBNull = false
            Me.columnARDivisionNo.Caption = "ARDivisionNo"
            Me.columnCustomerNo.AllowDBNull = false
            Me.columnCustomerNo.Caption = "CustomerNo"
            Me.columnMemoCode.AllowDBNull = false
            Me.columnMemoCode.Caption = "MemoCode"
            Me.columnSeqNo.AllowDBNull = false
            Me.columnSeqNo.Caption = "SeqNo"
            Me.columnMemoDate.AllowDBNull = false
            Me.columnMemoDate.Caption = "MemoDate"
            Me.columnExpirationDate.AllowDBNull = false
            Me.columnExpirationDate.Caption = "ExpirationDate"
            Me.columnAutoDisplaySetting.AllowDBNull = false
            Me.columnAutoDisplaySetting.Caption = "AutoDisplaySetting"
            Me.columnMemoText.AllowDBNull = false
            Me.columnMemoText.Caption = "MemoText"
            Me.columnAttachment.AllowDBNull = false
            Me.columnAttachment.Caption = "Attachment"
            Me.columnOriginalModuleCode.AllowDBNull = false
            Me.columnOriginalModuleCode.Caption = "OriginalModuleCode"
            Me.columnOriginalMemoType.AllowDBNull = false
            Me.columnOriginalMemoType.Caption = "OriginalMemoType"
            Me.columnMemoDesc.AllowDBNull = false
            Me.columnMemoDesc.Caption = "MemoDesc"
            Me.columnAAAAAAAAAAAAAAAAAAAAAAAAA.AllowDBNull = false
            Me.columnAAAAAAAAAAAAAAAAAAAAAAAAA.Caption = "AAAAAAAAAAAAAAAAAAAAAAAAA"
            Me.columnModified.AllowDBNull = false
            Me.columnModified.Caption = "Modified"
        End Sub
        
        ''' <summary>
        ''' Returns a detached row; it joins Rows only through AddAR_CustomerMemoDataSetRow or
        ''' Rows.Add.
        ''' </summary>
        Public Function NewAR_CustomerMemoDataSetRow() As AR_CustomerMemoDataSetRow
            Return CType(Me.NewRow,AR_CustomerMemoDataSetRow)
        End Function
        
        ''' <summary>
        ''' NewRow calls this hook, which is why every row of this table is an
        ''' AR_CustomerMemoDataSetRow.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New AR_CustomerMemoDataSetRow(builder)
        End Function
        
        ''' <summary>
        ''' The base class uses this type when it builds row arrays, so results such as those from
        ''' Select can be cast to the typed row.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(AR_CustomerMemoDataSetRow)
        End Function
        
        ''' <summary>
        ''' Runs the base handler first so plain RowChanged subscribers hear first. Testing the
        ''' event's backing field skips building the typed args when no one listens.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.AR_CustomerMemoDataSetRowChangedEvent) Is Nothing) Then
                RaiseEvent AR_CustomerMemoDataSetRowChanged(Me, New AR_CustomerMemoDataSetRowChangeEvent(CType(e.Row,AR_CustomerMemoDataSetRow), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Runs before the change is committed, so an exception from a subscriber here stops the
        ''' change.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.AR_CustomerMemoDataSetRowChangingEvent) Is Nothing) Then
                RaiseEvent AR_CustomerMemoDataSetRowChanging(Me, New AR_CustomerMemoDataSetRowChangeEvent(CType(e.Row,AR_CustomerMemoDataSetRow), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' The row is still in the table in Deleted state. Reading its current values in a handler
        ''' throws DeletedRowInaccessibleException.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.AR_CustomerMemoDataSetRowDeletedEvent) Is Nothing) Then
                RaiseEvent AR_CustomerMemoDataSetRowDeleted(Me, New AR_CustomerMemoDataSetRowChangeEvent(CType(e.Row,AR_CustomerMemoDataSetRow), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Raised before the delete takes effect; a subscriber that throws here cancels it.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.AR_CustomerMemoDataSetRowDeletingEvent) Is Nothing) Then
                RaiseEvent AR_CustomerMemoDataSetRowDeleting(Me, New AR_CustomerMemoDataSetRowChangeEvent(CType(e.Row,AR_CustomerMemoDataSetRow), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Rows.Remove deletes the row and accepts the change at once. No Deleted row is left for
        ''' later change tracking, and the deleting and deleted events still fire.
        ''' </summary>
        Public Sub RemoveAR_CustomerMemoDataSetRow(ByVal row As AR_CustomerMemoDataSetRow)
            Me.Rows.Remove(row)
        End Sub
    End Class
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Class AR_CustomerMemoDataSetRow
        Inherits DataRow
        
        ''' <summary>
        ''' The owning table is cast once in the constructor so each property can reach its column
        ''' without casting Me.Table.
        ''' </summary>
        Private tableAR_CustomerMemoDataSet As AR_CustomerMemoDataSetDataTable
        
        ''' <summary>
        ''' Called only through NewRowFromBuilder, which is why Me.Table is always an
        ''' AR_CustomerMemoDataSetDataTable here.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.tableAR_CustomerMemoDataSet = CType(Me.Table,AR_CustomerMemoDataSetDataTable)
        End Sub
        
        ''' <summary>
        ''' Each String getter casts the stored object; a cell still holding DBNull throws
        ''' InvalidCastException instead of returning Nothing.
        ''' </summary>
        Public Property ARDivisionNo() As String
            Get
                Return CType(Me(Me.tableAR_CustomerMemoDataSet.ARDivisionNoColumn),String)
            End Get
            Set
                Me(Me.tableAR_CustomerMemoDataSet.ARDivisionNoColumn) = value
            End Set
        End Property
        
        Public Property CustomerNo() As String
            Get
                Return CType(Me(Me.tableAR_CustomerMemoDataSet.CustomerNoColumn),String)
            End Get
            Set
                Me(Me.tableAR_CustomerMemoDataSet.CustomerNoColumn) = value
            End Set
        End Property
        
        Public Property MemoCode() As String
            Get
                Return CType(Me(Me.tableAR_CustomerMemoDataSet.MemoCodeColumn),String)
            End Get
            Set
                Me(Me.tableAR_CustomerMemoDataSet.MemoCodeColumn) = value
            End Set
        End Property
        
        Public Property SeqNo() As String
            Get
                Return CType(Me(Me.tableAR_CustomerMemoDataSet.SeqNoColumn),String)
            End Get
            Set
                Me(Me.tableAR_CustomerMemoDataSet.SeqNoColumn) = value
            End Set
        End Property
        
        Public Property MemoDate() As String
            Get
                Return CType(Me(Me.tableAR_CustomerMemoDataSet.MemoDateColumn),String)
            End Get
            Set
                Me(Me.tableAR_CustomerMemoDataSet.MemoDateColumn) = value
            End Set
        End Property
        
        Public Property ExpirationDate() As String
            Get
                Return CType(Me(Me.tableAR_CustomerMemoDataSet.ExpirationDateColumn),String)
            End Get
            Set
                Me(Me.tableAR_CustomerMemoDataSet.ExpirationDateColumn) = value
            End Set
        End Property
        
        Public Property AutoDisplaySetting() As String
            Get
                Return CType(Me(Me.tableAR_CustomerMemoDataSet.AutoDisplaySettingColumn),String)
            End Get
            Set
                Me(Me.tableAR_CustomerMemoDataSet.AutoDisplaySettingColumn) = value
            End Set
        End Property
        
        Public Property MemoText() As String
            Get
                Return CType(Me(Me.tableAR_CustomerMemoDataSet.MemoTextColumn),String)
            End Get
            Set
                Me(Me.tableAR_CustomerMemoDataSet.MemoTextColumn) = value
            End Set
        End Property
        
        Public Property Attachment() As String
            Get
                Return CType(Me(Me.tableAR_CustomerMemoDataSet.AttachmentColumn),String)
            End Get
            Set
                Me(Me.tableAR_CustomerMemoDataSet.AttachmentColumn) = value
            End Set
        End Property
        
        Public Property OriginalModuleCode() As String
            Get
                Return CType(Me(Me.tableAR_CustomerMemoDataSet.OriginalModuleCodeColumn),String)
            End Get
            Set
                Me(Me.tableAR_CustomerMemoDataSet.OriginalModuleCodeColumn) = value
            End Set
        End Property
        
        Public Property OriginalMemoType() As String
            Get
                Return CType(Me(Me.tableAR_CustomerMemoDataSet.OriginalMemoTypeColumn),String)
            End Get
            Set
                Me(Me.tableAR_CustomerMemoDataSet.OriginalMemoTypeColumn) = value
            End Set
        End Property
        
        Public Property MemoDesc() As String
            Get
                Return CType(Me(Me.tableAR_CustomerMemoDataSet.MemoDescColumn),String)
            End Get
            Set
                Me(Me.tableAR_CustomerMemoDataSet.MemoDescColumn) = value
            End Set
        End Property
        
        Public Property AAAAAAAAAAAAAAAAAAAAAAAAA() As String
            Get
                Return CType(Me(Me.tableAR_CustomerMemoDataSet.AAAAAAAAAAAAAAAAAAAAAAAAAColumn),String)
            End Get
            Set
                Me(Me.tableAR_CustomerMemoDataSet.AAAAAAAAAAAAAAAAAAAAAAAAAColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The Boolean cast also throws on DBNull, which a new row holds until Modified is set.
        ''' </summary>
        Public Property Modified() As Boolean
            Get
                Return CType(Me(Me.tableAR_CustomerMemoDataSet.ModifiedColumn),Boolean)
            End Get
            Set
                Me(Me.tableAR_CustomerMemoDataSet.ModifiedColumn) = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Pairs a typed row with the DataRowAction that caused the event; both are fixed when the
    ''' object is built.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Class AR_CustomerMemoDataSetRowChangeEvent
        Inherits EventArgs
        
        Private eventRow As AR_CustomerMemoDataSetRow
        
        Private eventAction As DataRowAction
        
        Public Sub New(ByVal row As AR_CustomerMemoDataSetRow, ByVal action As DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        Public ReadOnly Property Row() As AR_CustomerMemoDataSetRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' The single signature shared by the table's four typed row events.
    ''' </summary>
    Public Delegate Sub AR_CustomerMemoDataSetRowChangeEventHandler(ByVal sender As Object, ByVal e As AR_CustomerMemoDataSetRowChangeEvent)
End Class

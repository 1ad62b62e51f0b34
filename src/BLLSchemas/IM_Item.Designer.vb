<System.Diagnostics.DebuggerStepThrough(), _
 System.ComponentModel.DesignerCategory("code")> _
Public Class IM_Item
  Inherits System.Data.DataSet

  Private tableIM_Item As IM_ItemDataTable

  Public Sub New()
    MyBase.New()
    InitClass()
    Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf SchemaChanged
    AddHandler Tables.CollectionChanged, schemaChangedHandler
    AddHandler Relations.CollectionChanged, schemaChangedHandler
  End Sub

  Public ReadOnly Property IM_Item() As IM_ItemDataTable
    Get
      Return tableIM_Item
    End Get
  End Property

  Public Overrides Function Clone() As System.Data.DataSet
    Dim cln As IM_Item = CType(MyBase.Clone, IM_Item)
    cln.InitVars()
    Return cln
  End Function

  Protected Overrides Function ShouldSerializeTables() As Boolean
    Return False
  End Function

  Protected Overrides Function ShouldSerializeRelations() As Boolean
    Return False
  End Function

  Friend Sub InitVars()
    tableIM_Item = CType(Tables("IM_Item"), IM_ItemDataTable)
    If Not tableIM_Item Is Nothing Then
      tableIM_Item.InitVars()
    End If
  End Sub

  Private Sub InitClass()
    DataSetName = "IM_Item"
    Me.Prefix = ""
    Me.Namespace = ""
    Locale = New System.Globalization.CultureInfo("en-US")
    CaseSensitive = False
    EnforceConstraints = True
    tableIM_Item = New IM_ItemDataTable()
    Tables.Add(tableIM_Item)
  End Sub

  Private Function ShouldSerializeIM_Item() As Boolean
    Return False
  End Function

  Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
    If e.Action = System.ComponentModel.CollectionChangeAction.Remove Then
      InitVars()
    End If
  End Sub

  Public Delegate Sub IM_ItemRowChangeEventHandler(ByVal sender As Object, ByVal e As IM_ItemRowChangeEvent)

  <System.Diagnostics.DebuggerStepThrough()> _
  Public Class IM_ItemDataTable
    Inherits System.Data.DataTable
    Implements System.Collections.IEnumerable

    Private columnItemCode As System.Data.DataColumn

    Private columnLastUnitCost As System.Data.DataColumn

    Private columnSalePriceDiscountPercent As System.Data.DataColumn

    Private columnSaleStartingDate As System.Data.DataColumn

    Private columnSaleEndingDate As System.Data.DataColumn

    Private columnSaleDiscountType As System.Data.DataColumn

    Private columnNameOfSale As System.Data.DataColumn

    Private columnModified As System.Data.DataColumn

    Private columnAAAAAAAAAAAAAAA As System.Data.DataColumn

    Friend Sub New()
      MyBase.New("IM_Item")
      InitClass()
    End Sub

    Friend Sub New(ByVal table As System.Data.DataTable)
      MyBase.New(table.TableName)
      If table.CaseSensitive <> table.DataSet.CaseSensitive Then
        CaseSensitive = table.CaseSensitive
      End If
      If table.Locale.ToString <> table.DataSet.Locale.ToString Then
        Locale = table.Locale
      End If
      If table.Namespace <> table.DataSet.Namespace Then
        Me.Namespace = table.Namespace
      End If
      Prefix = table.Prefix
      MinimumCapacity = table.MinimumCapacity
      DisplayExpression = table.DisplayExpression
    End Sub

    Public ReadOnly Property Count() As Integer
      Get
        Return Rows.Count
      End Get
    End Property

    Friend ReadOnly Property ItemCodeColumn() As System.Data.DataColumn
      Get
        Return columnItemCode
      End Get
    End Property

    Friend ReadOnly Property LastUnitCostColumn() As System.Data.DataColumn
      Get
        Return columnLastUnitCost
      End Get
    End Property

    Friend ReadOnly Property SalePriceDiscountPercentColumn() As System.Data.DataColumn
      Get
        Return columnSalePriceDiscountPercent
      End Get
    End Property

    Friend ReadOnly Property SaleStartingDateColumn() As System.Data.DataColumn
      Get
        Return columnSaleStartingDate
      End Get
    End Property

    Friend ReadOnly Property SaleEndingDateColumn() As System.Data.DataColumn
      Get
        Return columnSaleEndingDate
      End Get
    End Property

    Friend ReadOnly Property SaleDiscountTypeColumn() As System.Data.DataColumn
      Get
        Return columnSaleDiscountType
      End Get
    End Property

    Friend ReadOnly Property NameOfSaleColumn() As System.Data.DataColumn
      Get
        Return columnNameOfSale
      End Get
    End Property

    Friend ReadOnly Property ModifiedColumn() As System.Data.DataColumn
      Get
        Return columnModified
      End Get
    End Property

    Friend ReadOnly Property AAAAAAAAAAAAAAAColumn() As System.Data.DataColumn
      Get
        Return columnAAAAAAAAAAAAAAA
      End Get
    End Property

    Public Default ReadOnly Property Item(ByVal index As Integer) As IM_ItemRow
      Get
        Return CType(Rows(index), IM_ItemRow)
      End Get
    End Property

    Public Event IM_ItemRowChanged As IM_ItemRowChangeEventHandler

    Public Event IM_ItemRowChanging As IM_ItemRowChangeEventHandler

    Public Event IM_ItemRowDeleted As IM_ItemRowChangeEventHandler

    Public Event IM_ItemRowDeleting As IM_ItemRowChangeEventHandler

    Public Overloads Sub AddIM_ItemRow(ByVal row As IM_ItemRow)
      Rows.Add(row)
    End Sub

    Public Overloads Function AddIM_ItemRow(ByVal ItemCode As String, ByVal LastUnitCost As Decimal, ByVal SalePriceDiscountPercent As Decimal, ByVal SaleStartingDate As String, ByVal SaleEndingDate As String, ByVal SaleDiscountType As String, ByVal NameOfSale As String, ByVal Modified As Boolean, ByVal AAAAAAAAAAAAAAA As String) As IM_ItemRow
      Dim rowIM_ItemRow As IM_ItemRow = CType(NewRow, IM_ItemRow)
      rowIM_ItemRow.ItemArray = New Object() {ItemCode, LastUnitCost, SalePriceDiscountPercent, SaleStartingDate, SaleEndingDate, SaleDiscountType, NameOfSale, Modified, AAAAAAAAAAAAAAA}
      Rows.Add(rowIM_ItemRow)
      Return rowIM_ItemRow
    End Function

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
      Return Rows.GetEnumerator
    End Function

    Public Overrides Function Clone() As System.Data.DataTable
      Dim cln As IM_ItemDataTable = CType(MyBase.Clone, IM_ItemDataTable)
      cln.InitVars()
      Return cln
    End Function

    Friend Sub InitVars()
      columnItemCode = Columns("ItemCode")
      columnLastUnitCost = Columns("LastUnitCost")
      columnSalePriceDiscountPercent = Columns("SalePriceDiscountPercent")
      columnSaleStartingDate = Columns("SaleStartingDate")
      columnSaleEndingDate = Columns("SaleEndingDate")
      columnSaleDiscountType = Columns("SaleDiscountType")
      columnNameOfSale = Columns("NameOfSale")
      columnModified = Columns("Modified")
      columnAAAAAAAAAAAAAAA = Columns("AAAAAAAAAAAAAAA")
    End Sub

    Private Sub InitClass()
      columnItemCode = New System.Data.DataColumn("ItemCode", GetType(System.String), Nothing, System.Data.MappingType.Element)
      Columns.Add(columnItemCode)
      columnLastUnitCost = New System.Data.DataColumn("LastUnitCost", GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
      Columns.Add(columnLastUnitCost)
      columnSalePriceDiscountPercent = New System.Data.DataColumn("SalePriceDiscountPercent", GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
      Columns.Add(columnSalePriceDiscountPercent)
      columnSaleStartingDate = New System.Data.DataColumn("SaleStartingDate", GetType(System.String), Nothing, System.Data.MappingType.Element)
      Columns.Add(columnSaleStartingDate)
      columnSaleEndingDate = New System.Data.DataColumn("SaleEndingDate", GetType(System.String), Nothing, System.Data.MappingType.Element)
      Columns.Add(columnSaleEndingDate)
      columnSaleDiscountType = New System.Data.DataColumn("SaleDiscountType", GetType(System.String), Nothing, System.Data.MappingType.Element)
      Columns.Add(columnSaleDiscountType)
      columnNameOfSale = New System.Data.DataColumn("NameOfSale", GetType(System.String), Nothing, System.Data.MappingType.Element)
      Columns.Add(columnNameOfSale)
      columnModified = New System.Data.DataColumn("Modified", GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
      Columns.Add(columnModified)
      columnAAAAAAAAAAAAAAA = New System.Data.DataColumn("AAAAAAAAAAAAAAA", GetType(System.String), Nothing, System.Data.MappingType.Element)
      Columns.Add(columnAAAAAAAAAAAAAAA)
      columnItemCode.AllowDBNull = False
      columnItemCode.Caption = "ItemCode"
      columnLastUnitCost.AllowDBNull = False
      columnLastUnitCost.Caption = "LastUnitCost"
      columnSalePriceDiscountPercent.AllowDBNull = False
      columnSalePriceDiscountPercent.Caption = "SalePriceDiscountPercent"
      columnSaleStartingDate.AllowDBNull = False
      columnSaleStartingDate.Caption = "SaleStartingDate"
      columnSaleEndingDate.AllowDBNull = False
      columnSaleEndingDate.Caption = "SaleEndingDate"
      columnSaleDiscountType.AllowDBNull = False
      columnSaleDiscountType.Caption = "SaleDiscountType"
      columnNameOfSale.AllowDBNull = False
      columnNameOfSale.Caption = "NameOfSale"
      columnModified.AllowDBNull = False
      columnModified.Caption = "Modified"
      columnAAAAAAAAAAAAAAA.AllowDBNull = False
      columnAAAAAAAAAAAAAAA.Caption = "AAAAAAAAAAAAAAA"
    End Sub

    Public Function NewIM_ItemRow() As IM_ItemRow
      Return CType(NewRow, IM_ItemRow)
    End Function

    Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
      Return New IM_ItemRow(builder)
    End Function

    Protected Overrides Function GetRowType() As System.Type
      Return GetType(IM_ItemRow)
    End Function

    Protected Overrides Sub OnRowChanged(ByVal e As System.Data.DataRowChangeEventArgs)
      MyBase.OnRowChanged(e)
      If Not IM_ItemRowChangedEvent Is Nothing Then
        RaiseEvent IM_ItemRowChanged(Me, New IM_ItemRowChangeEvent(CType(e.Row, IM_ItemRow), e.Action))
      End If
    End Sub

    Protected Overrides Sub OnRowChanging(ByVal e As System.Data.DataRowChangeEventArgs)
      MyBase.OnRowChanging(e)
      If Not IM_ItemRowChangingEvent Is Nothing Then
        RaiseEvent IM_ItemRowChanging(Me, New IM_ItemRowChangeEvent(CType(e.Row, IM_ItemRow), e.Action))
      End If
    End Sub

    Protected Overrides Sub OnRowDeleted(ByVal e As System.Data.DataRowChangeEventArgs)
      MyBase.OnRowDeleted(e)
      If Not IM_ItemRowDeletedEvent Is Nothing Then
        RaiseEvent IM_ItemRowDeleted(Me, New IM_ItemRowChangeEvent(CType(e.Row, IM_ItemRow), e.Action))
      End If
    End Sub

    Protected Overrides Sub OnRowDeleting(ByVal e As System.Data.DataRowChangeEventArgs)
      MyBase.OnRowDeleting(e)
      If Not IM_ItemRowDeletingEvent Is Nothing Then
        RaiseEvent IM_ItemRowDeleting(Me, New IM_ItemRowChangeEvent(CType(e.Row, IM_ItemRow), e.Action))
      End If
    End Sub

    Public Sub RemoveIM_ItemRow(ByVal row As IM_ItemRow)
      Rows.Remove(row)
    End Sub

  End Class

  <System.Diagnostics.DebuggerStepThrough()> _
  Public Class IM_ItemRow
    Inherits System.Data.DataRow

    Private tableIM_Item As IM_ItemDataTable

    Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
      MyBase.New(rb)
      tableIM_Item = CType(Me.Table, IM_ItemDataTable)
    End Sub

    Public Property ItemCode() As String
      Get
        Return CType(Me(tableIM_Item.ItemCodeColumn), String)
      End Get
      Set(ByVal Value As String)
        Me(tableIM_Item.ItemCodeColumn) = Value
      End Set
    End Property

    Public Property LastUnitCost() As Decimal
      Get
        Return CType(Me(tableIM_Item.LastUnitCostColumn), Decimal)
      End Get
      Set(ByVal Value As Decimal)
        Me(tableIM_Item.LastUnitCostColumn) = Value
      End Set
    End Property

    Public Property SalePriceDiscountPercent() As Decimal
      Get
        Return CType(Me(tableIM_Item.SalePriceDiscountPercentColumn), Decimal)
      End Get
      Set(ByVal Value As Decimal)
        Me(tableIM_Item.SalePriceDiscountPercentColumn) = Value
      End Set
    End Property

    Public Property SaleStartingDate() As String
      Get
        Return CType(Me(tableIM_Item.SaleStartingDateColumn), String)
      End Get
      Set(ByVal Value As String)
        Me(tableIM_Item.SaleStartingDateColumn) = Value
      End Set
    End Property

    Public Property SaleEndingDate() As String
      Get
        Return CType(Me(tableIM_Item.SaleEndingDateColumn), String)
      End Get
      Set(ByVal Value As String)
        Me(tableIM_Item.SaleEndingDateColumn) = Value
      End Set
    End Property

    Public Property SaleDiscountType() As String
      Get
        Return CType(Me(tableIM_Item.SaleDiscountTypeColumn), String)
      End Get
      Set(ByVal Value As String)
        Me(tableIM_Item.SaleDiscountTypeColumn) = Value
      End Set
    End Property

    Public Property NameOfSale() As String
      Get
        Return CType(Me(tableIM_Item.NameOfSaleColumn), String)
      End Get
      Set(ByVal Value As String)
        Me(tableIM_Item.NameOfSaleColumn) = Value
      End Set
    End Property

    Public Property Modified() As Boolean
      Get
        Return CType(Me(tableIM_Item.ModifiedColumn), Boolean)
      End Get
      Set(ByVal Value As Boolean)
        Me(tableIM_Item.ModifiedColumn) = Value
      End Set
    End Property

    Public Property AAAAAAAAAAAAAAA() As String
      Get
        Return CType(Me(tableIM_Item.AAAAAAAAAAAAAAAColumn), String)
      End Get
      Set(ByVal Value As String)
        Me(tableIM_Item.AAAAAAAAAAAAAAAColumn) = Value
      End Set
    End Property

  End Class

  <System.Diagnostics.DebuggerStepThrough()> _
  Public Class IM_ItemRowChangeEvent
    Inherits EventArgs

    Private eventRow As IM_ItemRow

    Private eventAction As System.Data.DataRowAction

    Public Sub New(ByVal row As IM_ItemRow, ByVal action As System.Data.DataRowAction)
      MyBase.New()
      eventRow = row
      eventAction = action
    End Sub

    Public ReadOnly Property Row() As IM_ItemRow
      Get
        Return eventRow
      End Get
    End Property

    Public ReadOnly Property Action() As System.Data.DataRowAction
      Get
        Return eventAction
      End Get
    End Property
  End Class
End Class

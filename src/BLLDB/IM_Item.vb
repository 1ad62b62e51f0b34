' Reads per-company settings and item rows from a SQL Server Compact database, where each table
' name is the company code, a separator and a fixed base name. IM0OptionsDB loads its options row
' once in the constructor, and its accessors answer from that cached row. IMItemDB runs a
' parameterized query on each GetItem call. Both classes share the connection passed in and the
' separator values from the general module.
Imports System.Data.SqlServerCe
Imports BLL.Schemas


Imports LibraryMaster

Public Class IM0OptionsDB
    Private _con As SqlCeConnection
    Private Const TBL_IMOPTIONS As String = "IM0Options_HTMS"
    Private _COMPANY As String
    Private SEP As String = ""

    Public Property Company() As String
        Get
            Return _COMPANY
        End Get
        Set(ByVal Value As String)
            _COMPANY = Value
        End Set
    End Property

    Private IM_Options As BLL.Schemas.IM0Options.IM0OptionsDataSetRow
    ''' <summary>
    ''' The company and separator must be set before GetIMOPtions runs, because the table name is
    ''' built from them. Company "ABC" reads ABC_IM0Options_HTMS, and an empty company reads
    ''' IM0Options_HTMS. Only the constructor reads the table, so the cached row stays tied to the
    ''' company passed here.
    ''' </summary>
    Public Sub New(ByRef myCon As SqlCeConnection, ByVal COMPANY As String)
        _con = myCon
        _COMPANY = COMPANY
        If _COMPANY = "" Then
            SEP = SEP_EMPTY
        Else
            SEP = SEP_UNDERSCORE
        End If
        IM_Options = GetIMOPtions()
    End Sub

    Private Function GetIMOPtions() As BLL.Schemas.IM0Options.IM0OptionsDataSetRow
        Dim im0Opt As New BLL.Schemas.IM0Options
        Dim dadp As New SqlCeDataAdapter
        Try
            Dim cmd As New SqlCeCommand
            With cmd
                .Connection = _con
                .CommandTimeout = 60
                .CommandType = CommandType.Text
                .CommandText = "Select *  from " & _COMPANY & SEP & TBL_IMOPTIONS
            End With
            dadp.SelectCommand = cmd
            ' With constraint checks off, the typed dataset takes the fetched rows without
            ' enforcing its schema rules during Fill.
            im0Opt.EnforceConstraints = False
            dadp.Fill(im0Opt, im0Opt.Tables(0).TableName)

        Catch ex As Exception
            Throw New ApplicationException("Error in getting IM0Options")
        Finally
            dadp = Nothing
        End Try
        ' The first row is taken outside the Try, so an empty options table raises the index error
        ' directly rather than the ApplicationException.
        Return im0Opt.Tables(0).Rows(0)
    End Function

    Public Function PriceDecimal() As Integer
        Return (Me.IM_Options.NumberOfDecimalPlacesInPrice)
    End Function

    Public Function QtyDecimal() As Integer
        Return (Me.IM_Options.NumberOfDecimalPlacesInQty)
    End Function

    Public Function MultipleWarehouses() As Boolean
        ' This is True only for exactly "Y"; any other value, including a lower-case "y", gives
        ' False.
        Return IIf(Me.IM_Options.MultipleWarehouses = "Y", True, False)
    End Function

    Public Function IncludePOOrWOInQtyAvailable() As String
        Return Me.IM_Options.IncludePOOrWOInQtyAvailable
    End Function

    Public Function UMConversionDecimal() As Integer
        Return Me.IM_Options.NumberOfDecimalPlacesInUM
    End Function

End Class

Public Class IMItemDB
    Private _con As SqlCeConnection
    Private Const TBL_IMITEM As String = "IM_Item_HTMS"
    Private _COMPANY As String
    Private SEP As String = ""
    Public Property Company() As String
        Get
            Return _COMPANY
        End Get
        Set(ByVal Value As String)
            _COMPANY = Value
            ' This setter keeps SEP in step with the company, so later GetItem calls use the new
            ' table name.
            SEP = If(Value = "", SEP_EMPTY, SEP_UNDERSCORE)
        End Set
    End Property

    Public Sub New(ByRef myCon As SqlCeConnection, ByVal COMPANY As String)
        _con = myCon
        _COMPANY = COMPANY
        If _COMPANY = "" Then
            SEP = SEP_EMPTY
        Else
            SEP = SEP_UNDERSCORE
        End If
    End Sub

    ''' <summary>
    ''' itemNum is untyped and converted with CStr for the parameter. Rows(0) sits inside the Try,
    ''' so a failed query and a missing item both end in the same exception naming the item.
    ''' </summary>
    Public Function GetItem(ByVal itemNum) As BLL.Schemas.IM_Item.IM_ItemRow
        Dim IM_Item As New BLL.Schemas.IM_Item
        Dim dadp As New SqlCeDataAdapter
        Try
            Dim cmd As New SqlCeCommand
            With cmd
                .Connection = _con
                .CommandTimeout = 60
                .CommandType = CommandType.Text
                .CommandText = " select *   from " & _COMPANY & SEP & "IM_Item_HTMS where ItemCode=@itemCode "
                .Parameters.AddWithValue("@itemCode", CStr(itemNum))
            End With
            dadp.SelectCommand = cmd
            IM_Item.EnforceConstraints = False
            dadp.Fill(IM_Item, IM_Item.Tables(0).TableName)
            Return IM_Item.Tables(0).Rows(0)
        Catch ex As Exception
            Throw New Exception("Getting Item " & itemNum & " in table IM_Item.")
        Finally
            dadp = Nothing
        End Try
    End Function
End Class

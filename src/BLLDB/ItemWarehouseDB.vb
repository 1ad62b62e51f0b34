' Loads the warehouse rows for one item from a table in a SQL Server Compact database whose name
' is prefixed by the company. The constructor and Company setter keep the company and separator in
' step. GetWarehouse builds its table name from both, so a Company change affects the next query.
' Results come back as the typed dataset's first table.
Imports System.Data.SqlServerCe
Imports BLL.Schemas
Imports LibraryMaster.general
Imports LibraryMaster.GenericFunctions

Public Class ItemWareHouseDB
#Region "Business Logic"
    Private _con As SqlCeConnection
    Const TBL_ITEMWAREHOUSE = "IM_ItemWarehouse_HTMS"
    Private _COMPANY As String
    Private SEP As String = ""

    ''' <summary>
    ''' As in ItemPriceDB, the separator is chosen here and again whenever Company is set.
    ''' </summary>
    Public Sub New(ByRef myCon As SqlCeConnection, ByVal COMPANY As String)
        _con = myCon
        _COMPANY = COMPANY
        If _COMPANY = "" Then
            SEP = SEP_EMPTY
        Else
            SEP = SEP_UNDERSCORE
        End If
    End Sub

    Property Company() As String
        Get
            Return _COMPANY
        End Get
        Set(ByVal Value As String)
            _COMPANY = Value
            SEP = If(Value = "", SEP_EMPTY, SEP_UNDERSCORE)
        End Set
    End Property
#End Region

    Public Function GetWarehouse(ByVal ItemNum As String) As IM_ItemWarehouse.IM2ItemWarehouseDataDataTable

        Dim ds As New IM_ItemWarehouse
        Dim da As New SqlCeDataAdapter
        Dim cmd As SqlCeCommand
        Try
            cmd = New SqlCeCommand
            With cmd
                .Connection = _con
                .CommandTimeout = 60
                .CommandType = CommandType.Text
                ' Only the item number is a parameter; the table name is joined from company,
                ' separator and table text, so it changes with Company.
                .CommandText = "Select *  from " & _COMPANY & SEP & "IM_ItemWarehouse_HTMS WHERE ItemNumber = @ItemNumber "
                ' A Nothing item number is sent as an empty string, so the parameter never carries
                ' null.
                .Parameters.AddWithValue("@ItemNumber", If(ItemNum, ""))
            End With
            da.SelectCommand = cmd
            ' With constraints off, rows that break the dataset schema's rules still fill instead
            ' of failing.
            ds.EnforceConstraints = False
            da.Fill(ds, ds.Tables(0).TableName)

        Catch ex As Exception
            Throw New Exception("Error in loading item " & ItemNum & ".")
        Finally
            da = Nothing
        End Try

        ' An item with no warehouse rows yields an empty table, not Nothing.
        Return ds.Tables(0)

    End Function

End Class

Imports BLL.Schemas
Imports BLL.Schemas.SO_SalesOrderHistoryHeader
Imports LibraryMaster

Public Class OrderHistoryDB

    Private _con As SqlServerCe.SqlCeConnection
    Private Const TBL_SOHISTORY As String = "SO_SalesOrderHistoryHeader_HTMS"
    Private _COMPANY As String  'holds the current company name
    ''' <summary>
    ''' Same rule as in MemoDB: SEP_EMPTY when the company is empty, otherwise SEP_UNDERSCORE, and
    ''' the Company setter resets it.
    ''' </summary>
    Private SEP As String = ""

    Public Sub New(ByRef myCon As SqlServerCe.SqlCeConnection, ByVal COMPANY As String)
        _con = myCon
        _COMPANY = COMPANY

        If _COMPANY = "" Then
            SEP = SEP_EMPTY
        Else
            SEP = SEP_UNDERSCORE
        End If
    End Sub

    Public Property Company() As String
        Get
            Return _COMPANY
        End Get
        Set(ByVal Value As String)
            _COMPANY = Value
            SEP = If(Value = "", SEP_EMPTY, SEP_UNDERSCORE)
        End Set
    End Property


    ' <summary>for loading up to MAX orders after the given order number</summary>
    Public Function GetPartialOrders(ByVal OrderNum As String, ByVal MAX As Integer) As DataRowCollection

        Dim _ds As New SO_SalesOrderHistoryHeader
        Dim _da As New SqlServerCe.SqlCeDataAdapter

        Try
            Dim _cmd As New SqlServerCe.SqlCeCommand
            With _cmd
                .Connection = _con
                .CommandTimeout = 60
                .CommandType = CommandType.Text
                ' SalesOrderNo is compared as text, so "after" means later in string order, not
                ' numeric order.
                .CommandText = "Select * from " & _COMPANY & SEP & "SO_SalesOrderHistoryHeader_HTMS where SalesOrderNo>'" & GenericFunctions.ConvertSingleQuote(OrderNum) & "' ORDER BY SalesOrderNo"
            End With
            _da.SelectCommand = _cmd

            _ds.EnforceConstraints = False
            ' Fill from record 0 with at most MAX records caps the rows loaded, and a MAX of 0
            ' loads all matches. Passing a page's last SalesOrderNo as OrderNum fetches the next
            ' page. For example, "1000" with MAX 50 gives up to 50 orders sorting after "1000".
            _da.Fill(_ds, 0, MAX, _ds.Tables(0).TableName)

        Catch ex As Exception
            Throw New Exception("Error in getting orders")
        Finally
            _da = Nothing
        End Try

        ' When nothing matches, this is an empty collection.
        Return _ds.Tables(0).Rows

    End Function


    ' <summary>for loading the order history of a customer</summary>
    Public Function GetOrders(ByVal Division As String, ByVal CustomerNo As String) As SO_SalesOrderHistoryHeaderDataTable

        Dim _ds As New SO_SalesOrderHistoryHeader
        Dim _da As New SqlServerCe.SqlCeDataAdapter

        Try
            Dim _cmd As New SqlServerCe.SqlCeCommand
            With _cmd
                .Connection = _con
                .CommandTimeout = 60
                .CommandType = CommandType.Text
                ' There is no ORDER BY, so the order of the returned rows is not set.
                .CommandText = "Select * from " & _COMPANY & SEP & "SO_SalesOrderHistoryHeader_HTMS where ARDivisionNo='" & _
                    GenericFunctions.ConvertSingleQuote(Division) & "' and CustomerNo='" & GenericFunctions.ConvertSingleQuote(CustomerNo) & "'"
            End With
            _da.SelectCommand = _cmd

            _ds.EnforceConstraints = False
            _da.Fill(_ds, _ds.Tables(0).TableName)

        Catch ex As Exception
            Throw New Exception("Error in getting orders")
        Finally
            _da = Nothing
        End Try

        Return _ds.Tables(0)

    End Function

End Class

Imports System.Data.SqlServerCe

''' <summary>
''' Loads the company's single sales-order options row once, in the constructor, as IM0OptionsDB
''' does for the inventory options. Later changes to the table are not seen by this object.
''' </summary>
Public Class SO_OptionsDB
    Private _con As SqlCeConnection
    Private Const TBL_SOOPTIONS As String = "SO_Options_HTMS"
    Private _COMPANY As String
    Private SEP As String = ""

    Private SO_Options As DataRow

    Public Sub New(ByRef myCon As SqlCeConnection, ByVal COMPANY As String)
        _con = myCon
        _COMPANY = COMPANY
        If _COMPANY = "" Then
            SEP = SEP_EMPTY
        Else
            SEP = SEP_UNDERSCORE
        End If
        SO_Options = GetSOOptions()
    End Sub

    Private Function GetSOOptions() As DataRow
        Dim ds As New DataSet
        Dim dadp As New SqlCeDataAdapter
        Try
            Dim cmd As New SqlCeCommand
            With cmd
                .Connection = _con
                .CommandTimeout = 60
                .CommandType = CommandType.Text
                .CommandText = "Select *  from " & _COMPANY & SEP & TBL_SOOPTIONS
            End With
            dadp.SelectCommand = cmd
            dadp.Fill(ds, TBL_SOOPTIONS)
            ' Only the first row is used. An empty table fails here too, so the caller gets the
            ' same ApplicationException as for a missing table.
            Return ds.Tables(0).Rows(0)
        Catch ex As Exception
            Throw New ApplicationException("Error in getting SO options")
        Finally
            dadp = Nothing
        End Try
    End Function

    ''' <summary>
    ''' True when each line takes the item's own default warehouse, False when every line takes
    ''' DefaultWarehouse. Only an exact upper-case "Y" counts as true, as for the other options.
    ''' </summary>
    Public Function UseDefaultItemWhse() As Boolean
        Return IIf(SO_Options("UseDefaultItemWhse") = "Y", True, False)
    End Function

    Public Function DefaultWarehouse() As String
        Return SO_Options("DefaultWarehouseCode")
    End Function

    Public Function AllowDiscountRate() As Boolean
        Return IIf(SO_Options("AllowDiscountRate") = "Y", True, False)
    End Function

End Class

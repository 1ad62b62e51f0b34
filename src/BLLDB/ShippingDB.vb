Imports System.Data.SqlServerCe

''' <summary>
''' Ship-via and ship-to access for one company.
''' </summary>
Public Class ShippingDB
    Private _con As SqlCeConnection
    Private _COMPANY As String
    Private SEP As String = ""

    Public Sub New(ByRef myCon As SqlCeConnection, ByVal COMPANY As String)
        _con = myCon
        _COMPANY = COMPANY
        If _COMPANY = "" Then
            SEP = SEP_EMPTY
        Else
            SEP = SEP_UNDERSCORE
        End If
    End Sub

End Class

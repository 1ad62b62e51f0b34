' Checks whether a division number exists in a company's division table in a SQL Server Compact
' database, over a connection the caller supplies and keeps open. The table name is built at call
' time from the company prefix, the separator and the base name, so changing Company between calls
' points later queries at another company's table.
Imports System.Data.SqlServerCe
Imports BLL


Public Class ARDivisionDB

#Region "Variables and Properties"
    Private _con As SqlCeConnection
    Private Const TBL_DIVISION As String = "AR_Divisions_HTMS"
    Private _COMPANY As String

    Private SEP As String = ""

    Public Property Company() As String
        Get
            Return _COMPANY
        End Get
        Set(ByVal Value As String)
            _COMPANY = Value
            SEP = If(Value = "", general.SEP_EMPTY, general.SEP_UNDERSCORE)
        End Set
    End Property

#End Region

#Region "Constructs"
    ''' <summary>
    ''' SEP is chosen here from the company passed in, and again whenever Company is set.
    ''' </summary>
    Public Sub New(ByRef myCon As SqlCeConnection, ByVal COMPANY As String)
        _con = myCon
        _COMPANY = COMPANY

        If _COMPANY = "" Then
            SEP = general.SEP_EMPTY
        Else
            SEP = general.SEP_UNDERSCORE
        End If

    End Sub

#End Region

#Region "Functions"

    Public Function validateDivision(ByVal DivisionNo As String) As Boolean
        Dim strQuery As String
        Dim myCmd As SqlCeCommand
        Dim myReader As SqlCeDataReader
        Dim bReturn As Boolean = False

        Try
            ' The division number goes in as a parameter, and Nothing is sent as an empty string
            ' so the query still runs.
            strQuery = " select Count(ARDivisionNo)   from " & _COMPANY & SEP & "AR_Divisions_HTMS where ARDivisionNo=@DivisionNo "
            myCmd = New SqlCeCommand(strQuery, _con)
            myCmd.Parameters.AddWithValue("@DivisionNo", If(DivisionNo, ""))
            'check for dup
            myReader = myCmd.ExecuteReader()
            myReader.Read()

            ' Any count of one or more is accepted, so a division stored on several rows still
            ' validates.
            bReturn = IIf(myReader(0) >= 1, True, False)
            myReader.Close()

        Catch ex As Exception
            ' Any failure reports the division as invalid instead of raising, so callers cannot
            ' tell an error from a missing division.
            Return False

        Finally
            myReader = Nothing
            myCmd = Nothing
        End Try

        Return bReturn

    End Function

#End Region

End Class

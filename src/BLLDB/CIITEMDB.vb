' Reads a company's item table in a SQL Server Compact database over a caller-supplied connection.
' It checks that an item code occurs exactly once, loads a single item row, and browses items of
' type '1' in ItemCode order as first, next, previous and last. Every query builds its table name
' from the company prefix, the separator and the base name, and embeds item codes after passing
' them through GenericFunctions.ConvertSingleQuote. NextItem and PreviousItem take the code now
' shown and return the row beside it, so browsing starts from FirstItem or LastItem and passes
' each returned code back in.
Imports System.Data.SqlServerCe
Imports BLL
Imports BLL.Schemas
Imports LibraryMaster
Imports System.Data.Common


Public Class CIITEMDB

#Region "Variables and Properties"
    Private _con As SqlCeConnection
    Private Const TBL_CIITEM As String = "CI_Item_HTMS"
    Private _COMPANY As String

    ''' <summary>
    ''' Sits between the company and the base table name in every query. It starts empty and is set
    ''' by the constructor or by Company.
    ''' </summary>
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

    ''' <summary>
    ''' Returns True only when exactly one row matches both code and type, so zero rows or a
    ''' duplicate both give False. The type is passed as a parameter, with Nothing sent as an empty
    ''' string.
    ''' </summary>
    Public Function validateItem(ByVal itemNum As String, ByVal itemType As String) As Boolean
        Dim strQuery As String
        Dim myCmd As SqlCeCommand
        Dim myReader As SqlCeDataReader
        Dim bReturn As Boolean = False

        Try
            strQuery = " select Count(*)   from " & _COMPANY & SEP & "CI_Item_HTMS where ItemCode='" & GenericFunctions.ConvertSingleQuote(itemNum) & "' AND ItemType = @ItemType"
            myCmd = New SqlCeCommand(strQuery, _con)
            myCmd.Parameters.AddWithValue("@ItemType", If(itemType, ""))
            'check for dup
            myReader = myCmd.ExecuteReader()
            myReader.Read()

            bReturn = IIf(myReader(0) = 1, True, False)
            myReader.Close()

        Catch ex As Exception
            ' A database failure is replaced by a generic message naming the item, so the original
            ' exception detail does not reach the caller.
            Throw New Exception(" Item " & itemNum & " not found or duplicated")

        Finally
            myReader = Nothing
            myCmd = Nothing
        End Try

        Return bReturn


    End Function

    ''' <summary>
    ''' Uses the same exactly-one test on the code alone, so a code stored under two item types
    ''' passes the overload above for each type but fails here.
    ''' </summary>
    Public Function validateItem(ByVal itemNum As String) As Boolean
        Dim strQuery As String
        Dim myCmd As SqlCeCommand
        Dim myReader As SqlCeDataReader
        Dim bReturn As Boolean = False

        Try
            strQuery = " select Count(*)   from " & _COMPANY & SEP & "CI_Item_HTMS where ItemCode='" & GenericFunctions.ConvertSingleQuote(itemNum) & "' "
            myCmd = New SqlCeCommand(strQuery, _con)
            'check for dup
            myReader = myCmd.ExecuteReader()
            myReader.Read()

            bReturn = IIf(myReader(0) = 1, True, False)
            myReader.Close()

        Catch ex As Exception
            Throw New Exception(" Item " & itemNum & " not found or duplicated")

        Finally
            myReader = Nothing
            myCmd = Nothing
        End Try

        Return bReturn


    End Function

    ''' <summary>
    ''' Unlike the browse methods, this one does not filter on ItemType.
    ''' </summary>
    Public Function GetItem(ByVal itemNum) As CI_Item.CI_ItemDataSetRow

        Dim aRows As CI_Item
        Dim oAdapter As New SqlCeDataAdapter
        Dim oCmd As SqlCeCommand

        aRows = New CI_Item

        Try
            'query
            oCmd = New SqlCeCommand
            With oCmd
                .Connection = _con
                .CommandTimeout = 60
                .CommandType = CommandType.Text
                .CommandText = " select *   from " & _COMPANY & SEP & "CI_Item_HTMS where ItemCode='" & GenericFunctions.ConvertSingleQuote(itemNum) & "' "
            End With
            oAdapter.SelectCommand = oCmd
            ' Constraints are switched off so that Fill does not throw when loaded rows break the
            ' typed dataset's key or null rules.
            aRows.EnforceConstraints = False
            oAdapter.Fill(aRows, aRows.Tables(0).TableName)

        Catch ex As Exception
            Throw New Exception("Error in getting item " & itemNum)

        Finally
            oAdapter = Nothing

        End Try

        ' A code with no row gives Nothing, which callers take as an invalid item.
        If aRows.Tables(0).Rows.Count = 0 Then Return Nothing
        ' If several rows share the code, only the first row read is returned.
        Return aRows.Tables(0).Rows(0)


    End Function

    Public Function FirstItem() As CI_Item.CI_ItemDataSetRow

        Dim aRows As CI_Item
        Dim oAdapter As New SqlCeDataAdapter
        Dim oCmd As SqlCeCommand

        aRows = New CI_Item

        Try
            'query
            oCmd = New SqlCeCommand
            With oCmd
                .Connection = _con
                .CommandTimeout = 60
                .CommandType = CommandType.Text
                .CommandText = " select *  from " & _COMPANY & SEP & "CI_Item_HTMS where ItemType='1' ORDER BY ItemCode ASC "
            End With
            oAdapter.SelectCommand = oCmd
            aRows.EnforceConstraints = False
            ' A Fill from record 0 with a maximum of 1 keeps only the lowest type '1' ItemCode. An
            ' empty result throws below, whereas GetItem returns Nothing.
            oAdapter.Fill(aRows, 0, 1, aRows.Tables(0).TableName)

        Catch ex As Exception
            Throw New Exception("Error in loading first Item.")

        Finally
            oAdapter = Nothing

        End Try

        If aRows.Tables(0).Rows.Count = 1 Then
            Return aRows.Tables(0).Rows(0)
        End If

        Throw New Exception("No first Item")


    End Function

    Public Function NextItem(ByVal theItem As String) As CI_Item.CI_ItemDataSetRow

        Dim aRows As CI_Item
        Dim oAdapter As New SqlCeDataAdapter
        Dim oCmd As SqlCeCommand

        aRows = New CI_Item

        Try
            'query
            oCmd = New SqlCeCommand
            With oCmd
                .Connection = _con
                .CommandTimeout = 60
                .CommandType = CommandType.Text
                ' The >= filter includes the current item itself, so two rows are fetched. For
                ' codes A, B, C and theItem B, the rows are B and C, and C is returned.
                .CommandText = " select *   from " & _COMPANY & SEP & "CI_Item_HTMS where ItemType='1' AND ItemCode >='" & GenericFunctions.ConvertSingleQuote(theItem) & "' ORDER BY ItemCode ASC"
            End With
            oAdapter.SelectCommand = oCmd
            aRows.EnforceConstraints = False
            oAdapter.Fill(aRows, 0, 2, aRows.Tables(0).TableName)

        Catch ex As Exception
            Throw New Exception("Error in loading next Item.")

        Finally
            oAdapter = Nothing

        End Try

        ' One row means only one code is at or above theItem. At the end of the list that row is
        ' theItem itself, so browsing stays on the last item.
        If aRows.Tables(0).Rows.Count = 1 Then
            Return aRows.Tables(0).Rows(0)
        End If

        ' When theItem exists, the two rows are theItem and its successor. If theItem is absent,
        ' the first row is already a higher code, and returning the second skips over that code.
        If aRows.Tables(0).Rows.Count = 2 Then
            Return aRows.Tables(0).Rows(1)
        End If

        ' This is reached only when no type '1' code is at or above theItem.
        Throw New Exception("No Next record")


    End Function

    Public Function PreviousItem(ByVal theItem As String) As CI_Item.CI_ItemDataSetRow

        Dim aRows As CI_Item
        Dim oAdapter As New SqlCeDataAdapter
        Dim oCmd As SqlCeCommand

        aRows = New CI_Item

        Try
            'query
            oCmd = New SqlCeCommand
            With oCmd
                .Connection = _con
                .CommandTimeout = 60
                .CommandType = CommandType.Text
                ' This mirrors NextItem with <= and descending order. For codes A, B, C and
                ' theItem B, the rows are B and A, and A is returned. At A, only A comes back and
                ' is returned.
                .CommandText = " select *  from " & _COMPANY & SEP & "CI_Item_HTMS where ItemType='1' AND ItemCode <='" & GenericFunctions.ConvertSingleQuote(theItem) & "' ORDER BY ItemCode DESC"
            End With
            oAdapter.SelectCommand = oCmd
            aRows.EnforceConstraints = False
            oAdapter.Fill(aRows, 0, 2, aRows.Tables(0).TableName)

        Catch ex As Exception
            Throw New Exception("Error in loading previous item.")

        Finally
            oAdapter = Nothing

        End Try

        If aRows.Tables(0).Rows.Count = 1 Then
            Return aRows.Tables(0).Rows(0)
        End If

        If aRows.Tables(0).Rows.Count = 2 Then
            Return aRows.Tables(0).Rows(1)
        End If

        ' This is reached only when no type '1' code is at or below theItem.
        Throw New Exception("No previous record.")


    End Function

    Public Function LastItem() As CI_Item.CI_ItemDataSetRow

        Dim aRows As CI_Item
        Dim oAdapter As New SqlCeDataAdapter
        Dim oCmd As SqlCeCommand

        aRows = New CI_Item

        Try
            'query
            oCmd = New SqlCeCommand
            With oCmd
                .Connection = _con
                .CommandTimeout = 60
                .CommandType = CommandType.Text
                .CommandText = " select *  from " & _COMPANY & SEP & "CI_Item_HTMS WHERE ItemType='1' ORDER BY ItemCode DESC"
            End With
            oAdapter.SelectCommand = oCmd
            aRows.EnforceConstraints = False
            ' Descending order with a one-row Fill yields the highest type '1' ItemCode. An empty
            ' table throws instead of returning Nothing.
            oAdapter.Fill(aRows, 0, 1, aRows.Tables(0).TableName)

        Catch ex As Exception
            Throw New Exception("Error in loading last Item.")

        Finally
            oAdapter = Nothing

        End Try

        If aRows.Tables(0).Rows.Count = 1 Then
            Return aRows.Tables(0).Rows(0)
        End If

        Throw New Exception("No last record")


    End Function


#End Region


End Class

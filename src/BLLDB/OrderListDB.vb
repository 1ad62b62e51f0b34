' Reads and writes sales order header rows in a per-company SQL Server Compact table and in a
' temporary working copy of it, and works out header totals and discounts. Every table name is
' built as Company, then the separator SEP, then a base name. SEP is chosen from whether Company
' is empty, both in the constructor and in the Company setter. Queries return rows in the typed
' SO_SalesOrderHeader dataset, and save and SaveToTempTable turn a row back into INSERT or UPDATE
' text through InsertSQL and UpdateSQL. Totals come from the temporary detail table, so CalcTotal
' and CalcTotalAmtSubjectToDiscount must run before CalculateDiscount, which reads both results.
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.strings
Imports System.Data
Imports System.Data.Common
Imports System.Data.SqlServerCe
Imports LibraryMaster.GenericFunctions
Imports BLL.Schemas

Public Class OrderListDB

    ''' <summary>
    ''' The caller's connection, stored as is. No method here opens or closes it, so it must already
    ''' be open before the methods that run a data reader: ExistingOrder, Count, the two Calc
    ''' methods and nextSalesOrderNo.
    ''' </summary>
    Private _con As SqlCeConnection
    Private Const TBL_SOHEADER As String = "SO_SalesOrderHeader_HTMS"
    ''' <summary>
    ''' Public so other code can name the temporary header table. It gets the same Company and SEP
    ''' prefix as the main table.
    ''' </summary>
    Public Const TBL_TEMPSOHEADER As String = "tmpSO_SalesOrderHeader_HTMS"
    Private _COMPANY As String
    ''' <summary>
    ''' Placed between Company and each base table name. Once the constructor has run, it holds
    ''' SEP_EMPTY or SEP_UNDERSCORE rather than this initial value.
    ''' </summary>
    Private SEP As String = ""

    ''' <summary>
    ''' Changing Company here works SEP out again, as the constructor does.
    ''' </summary>
    Public Property Company() As String
        Get
            Return _COMPANY
        End Get
        Set(ByVal myValue As String)
            _COMPANY = myValue
            SEP = If(myValue = "", SEP_EMPTY, SEP_UNDERSCORE)
        End Set
    End Property

    Public Sub New( _
        ByRef myCon As SqlCeConnection, ByVal COMPANY As String)
        ' myCon is ByRef, but only the reference is kept, so reassigning the caller's variable
        ' later does not change the connection this instance uses.
        _con = myCon
        _COMPANY = COMPANY
        If _COMPANY = "" Then
            SEP = SEP_EMPTY
        Else
            SEP = SEP_UNDERSCORE
        End If

    End Sub

    ''' <summary>
    ''' Checks three field lengths on the header and returns True only when none fail. Each failing
    ''' field adds one Err to errs, keyed by the field name. errs is cleared first, so it holds only
    ''' this call's failures. Example: a SalesOrderNo of "12345" (length 5) and a 16-character
    ''' PONumber give two entries and False.
    ''' </summary>
    Public Function IsValid(ByVal theHeader As SO_SalesOrderHeader.SO_SalesOrderHeaderRow) As Boolean

        Dim err As Err

        errs.Clear()

        With theHeader

            ' Requires exactly 7 characters, which matches the nvarchar(7) column and the width
            ' that nextSalesOrderNo pads to.
            If .SalesOrderNo.Length <> 7 Then
                err = New Err
                err.ErrField = "SalesOrderNo"
                err.ErrMsg = "Length not equal to 7"
                errs.Add(err, "SalesOrderNo")
            End If

            ' These limits match the nvarchar(30) ConfirmTo and nvarchar(15) PONumber columns in
            ' the temp table definition.
            If .ConfirmTo.Length > 30 Then
                err = New Err
                err.ErrField = "ConfirmTo"
                err.ErrMsg = "Length greater than 30"
                errs.Add(err, "ConfirmTo")
            End If

            If .PONumber.Length() > 15 Then
                err = New Err
                err.ErrField = "PONumber"
                err.ErrMsg = "Length greater than 15"
                errs.Add(err, "PONumber")
            End If

        End With

        If errs.Count > 0 Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Returns True only when exactly one header row has this order number; no match and several
    ''' matches both give False. OrderNum is untyped, so it reaches ConvertSingleQuote as an Object.
    ''' </summary>
    Private Function ExistingOrder(ByVal OrderNum) As Boolean
        Dim sql As String
        Dim dRow As SqlCeDataReader
        Dim cmd As SqlCeCommand

        sql = "SELECT count(*) " _
             & " FROM " & Company & SEP & TBL_SOHEADER _
             & " where SalesOrderNo = '" & ConvertSingleQuote(OrderNum) & "'"

        cmd = New SqlCeCommand(sql, _con)

        dRow = cmd.ExecuteReader
        dRow.Read()
        ' count(*) always returns one row, so a single Read and ordinal 0 are enough.
        Dim count As Integer = dRow(0)
        dRow.Close()

        If count = 1 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Creates this company's temporary header table. Its AAAAAAA column is the primary key, and
    ''' InsertSQL fills it with the SalesOrderNo, so the table holds at most one row per order
    ''' number. On any error it tries to drop the table and then throws. If that drop also fails,
    ''' the drop's exception is what escapes.
    ''' </summary>
    Public Function createTempSOHeaderTable() As Boolean
        Dim sql As String
        Dim bSuccess As Boolean = False

        Try

            sql = "CREATE TABLE " & _COMPANY & SEP & TBL_TEMPSOHEADER _
                  & "(AAAAAAA  nvarchar(7) Primary Key, " _
                  & "SalesOrderNo nvarchar(7) NOT NULL, " _
                  & " OrderDate nvarchar(8) NOT NULL , " _
                  & "OrderType nvarchar(1) DEFAULT 'S' NOT NULL , " _
                  & "ARDivisionNo nvarchar(2) NOT NULL ," _
                  & "CustomerNo nvarchar(7)  NOT NULL , " _
                  & "ConfirmTo nvarchar(30)  default '' NOT NULL , " _
                  & "ShipToCode nvarchar(4) DEFAULT '' NOT NULL , " _
                  & "ShipVia nvarchar(15) DEFAULT '' NOT NULL , " _
                  & "ShipExpireDate nvarchar(8) NOT NULL ," _
                  & "Total money DEFAULT 0 NOT NULL , " _
                  & "DiscountRate money DEFAULT 0 NOT NULL , " _
                  & "DiscountAmt money DEFAULT 0 NOT NULL , " _
                  & "TotalAmtSubjectToDiscount money DEFAULT 0 NOT NULL ," _
                  & "TotalAmtAfterDisc money DEFAULT 0 NOT NULL ," _
                  & "InEditState nvarchar(1) DEFAULT 'Y' NOT NULL ," _
                  & "PONumber nvarchar(15) DEFAULT '' NOT NULL, " _
                  & " Modified bit Default 1 NOT NULL)"


            ' A numeric result from ExecuteNonQuery is coerced to Boolean here, so zero reads as
            ' False.
            bSuccess = SqlHelper.ExecuteNonQuery(_con, CommandType.Text, sql)

            Return bSuccess

        Catch ex As Exception
            ' Drop the temp table
            sql = "drop table " & _COMPANY & SEP & TBL_TEMPSOHEADER
            SqlHelper.ExecuteNonQuery(_con, CommandType.Text, sql)
            Throw New Exception("Unable to create temp SOHeader table for company " & _COMPANY)
        End Try

    End Function

    ''' <summary>
    ''' Loads every header row from the main table, or from the temporary table when tempTable is
    ''' True, sorted by division and then by customer. Any error is rethrown as a general loading
    ''' error without the original exception.
    ''' </summary>
    Public Function GetSOHeaders( _
        Optional ByVal tempTable As Boolean = False) As SO_SalesOrderHeader.SO_SalesOrderHeaderDataTable


        Dim sql As String
        Dim dTable As New SO_SalesOrderHeader
        Dim adapter As New SqlCeDataAdapter
        Dim cmd As SqlCeCommand

        Try
            cmd = New SqlCeCommand
            With cmd
                .Connection = _con
                .CommandTimeout = 60
                .CommandType = CommandType.Text
                .CommandText = "Select *  from " & Company & SEP & _
                               IIf(Not tempTable, TBL_SOHEADER, TBL_TEMPSOHEADER) & _
                               " ORDER BY ARDivisionNo, CustomerNo"
            End With

            adapter.SelectCommand = cmd
            ' Constraints are turned off so that rows breaking the typed dataset's rules, such as
            ' a null in a non-null column, can still be loaded.
            dTable.EnforceConstraints = False
            ' Fill names the dataset's first table, so the rows go into the typed table that is
            ' returned below.
            adapter.Fill(dTable, dTable.Tables(0).TableName)

        Catch ex As Exception
            Throw New Exception("Error in loading the whole order list")
        Finally
            adapter = Nothing
        End Try

        Return dTable.Tables(0)

    End Function

    ''' <summary>
    ''' Returns the number of header rows in the main or temporary table. count(*) gives one row
    ''' even for an empty table, and the DBNull check turns a null into 0.
    ''' </summary>
    Public Function Count( _
       Optional ByVal tempTable As Boolean = False) As Integer

        Dim dcount As Integer

        Try
            Dim sql As String = "SELECT count(*) " _
                                & " FROM " & Company & SEP & _
                                IIf(Not tempTable, TBL_SOHEADER, TBL_TEMPSOHEADER)

            Dim cmd As New SqlCeCommand(sql, _con)

            Dim dRow As SqlCeDataReader = cmd.ExecuteReader()
            dRow.Read()
            dcount = IIf(dRow(0).Equals(DBNull.Value), 0, dRow(0))
            dRow.Close()

        Catch ex As Exception
            Throw New Exception("Error in getting the count of the order list")
        End Try

        Return dcount

    End Function

    ''' <summary>
    ''' Returns the single header for orderNum. When no row matches, Rows(0) fails and the caller
    ''' gets the general "Error in loading order header" exception, so a missing order arrives as an
    ''' exception rather than Nothing.
    ''' </summary>
    Public Function GetHeader(ByVal orderNum As String, _
        Optional ByVal TempTable As Boolean = False) As SO_SalesOrderHeader.SO_SalesOrderHeaderRow

        Dim sql As String
        Dim dTable As New SO_SalesOrderHeader
        Dim adapter As New SqlCeDataAdapter
        Dim cmd As SqlCeCommand
        Dim headerRow As SO_SalesOrderHeader.SO_SalesOrderHeaderRow

        Try
            cmd = New SqlCeCommand
            With cmd
                .Connection = _con
                .CommandTimeout = 60
                .CommandType = CommandType.Text
                .CommandText = "Select  *  from " & Company & SEP & _
                                IIf(Not TempTable, TBL_SOHEADER, TBL_TEMPSOHEADER) & _
                                "  where  SalesOrderNo = '" & ConvertSingleQuote(orderNum) & "' "
            End With

            adapter.SelectCommand = cmd
            dTable.EnforceConstraints = False
            adapter.Fill(dTable, dTable.Tables(0).TableName)
            ' If several rows share the number, the first row the query returns is used.
            headerRow = dTable.Tables(0).Rows(0)

        Catch ex As Exception
            Throw New Exception("Error in loading order header")
        Finally
            adapter = Nothing
        End Try

        Return headerRow

    End Function

    ''' <summary>
    ''' Returns all of one customer's headers from the main table only. The literal table name is
    ''' the same as TBL_SOHEADER, and there is no temp-table option.
    ''' </summary>
    Public Function GetHeadersByCust(ByVal Division As String, _
        ByVal CustNo As String) As SO_SalesOrderHeader.SO_SalesOrderHeaderDataTable

        Dim sql As String
        Dim dTable As New SO_SalesOrderHeader
        Dim adapter As New SqlCeDataAdapter
        Dim cmd As SqlCeCommand

        Try
            cmd = New SqlCeCommand
            With cmd
                .Connection = _con
                .CommandTimeout = 60
                .CommandType = CommandType.Text
                .CommandText = "Select  *  from " & Company & SEP & "SO_SalesOrderHeader_HTMS" & _
                               " where ARDivisionNo= '" & _
                               ConvertSingleQuote(Division) & "' and CustomerNo= '" & _
                               ConvertSingleQuote(CustNo) & "'"

            End With

            adapter.SelectCommand = cmd
            dTable.EnforceConstraints = False
            adapter.Fill(dTable, dTable.Tables(0).TableName)

        Catch ex As Exception
            Throw New Exception("Error in getting the customer's all orders.")
        Finally
            adapter = Nothing
        End Try
        Return dTable.Tables(0)

    End Function

    ''' <summary>
    ''' Returns up to MAX headers whose SalesOrderNo sorts after OrderNum, in order-number order,
    ''' for paging forward through the list. The comparison is on text, which follows numeric order
    ''' because order numbers are zero-padded to 7 digits. Example: OrderNum "0000040" with MAX 20
    ''' returns at most 20 orders starting from "0000041"; passing that page's last number fetches
    ''' the next page.
    ''' </summary>
    Public Function GetPartialHeaders(ByVal OrderNum As String, ByVal MAX As Integer) As SO_SalesOrderHeader.SO_SalesOrderHeaderDataTable

        Dim sql As String
        Dim dTable As New SO_SalesOrderHeader
        Dim adapter As New SqlCeDataAdapter
        Dim cmd As SqlCeCommand

        Try
            cmd = New SqlCeCommand
            With cmd
                .Connection = _con
                .CommandTimeout = 60
                .CommandType = CommandType.Text
                .CommandText = "Select  *  from " & Company & SEP & "SO_SalesOrderHeader_HTMS" & _
                               "  where  SalesOrderNo > '" & _
                                ConvertSingleQuote(OrderNum) & "' " & _
                                " ORDER BY SalesOrderNo"
            End With

            adapter.SelectCommand = cmd
            dTable.EnforceConstraints = False
            ' Fill skips 0 source records and keeps at most MAX of them.
            adapter.Fill(dTable, 0, MAX, dTable.Tables(0).TableName)

        Catch ex As Exception
            Throw New Exception("Error in loading partial order header")
        Finally
            adapter = Nothing
        End Try

        Return dTable.Tables(0)
    End Function

    ''' <summary>
    ''' Makes a blank header row for a customer. It first loads that customer's existing headers
    ''' from the main or temp table into a fresh dataset, then appends an empty row and returns it.
    ''' The new row is in the Added state, so save inserts it. It shares its table with the loaded
    ''' orders, and its fields are left for the caller to fill.
    ''' </summary>
    Public Function NewSalesOrder(ByVal Customer As AR_Customer.AR_CustomerDataSetRow, _
        Optional ByVal tmp As Boolean = False) As SO_SalesOrderHeader.SO_SalesOrderHeaderRow


        Dim sql As String
        Dim dTable As New SO_SalesOrderHeader
        Dim adapter As New SqlCeDataAdapter
        Dim cmd As SqlCeCommand
        Dim headerRow As SO_SalesOrderHeader.SO_SalesOrderHeaderRow = Nothing
        Try
            cmd = New SqlCeCommand
            With cmd
                .Connection = _con
                .CommandTimeout = 60
                .CommandType = CommandType.Text
                If tmp = False Then
                    .CommandText = "Select  *  from " & Company & _
                               SEP & "SO_SalesOrderHeader_HTMS" & _
                               "  where  ARDivisionNo ='" & ConvertSingleQuote(Customer.ARDivisionNo) & _
                               "'  and CustomerNo='" & _
                               ConvertSingleQuote(Customer.CustomerNo) & "'"
                Else
                    .CommandText = "Select  *  from " & Company & _
                              SEP & "tmpSO_SalesOrderHeader_HTMS" & _
                              "  where  ARDivisionNo ='" & ConvertSingleQuote(Customer.ARDivisionNo) & _
                              "'  and CustomerNo='" & _
                              ConvertSingleQuote(Customer.CustomerNo) & "'"

                End If
            End With

            adapter.SelectCommand = cmd
            dTable.EnforceConstraints = False
            adapter.Fill(dTable, dTable.Tables(0).TableName)
            ' Rows.Add with no values appends a row whose columns take their defaults.
            headerRow = dTable.Tables(0).Rows.Add()

        Catch ex As Exception
            Throw New Exception("Error in creating a new sales order")
        Finally
            adapter = Nothing
        End Try

        Return headerRow


    End Function

    ''' <summary>
    ''' Removes all of a customer's orders. It first reads the headers through GetHeadersByCust, so
    ''' the order numbers are known, and deletes each order's lines through OrderLinesDB.deleteRows.
    ''' It then deletes the header rows with one statement. Any exception makes it return False.
    ''' </summary>
    Public Function deleteAllOrderByCust(ByVal Division As String, _
        ByVal CustNo As String) As Boolean

        Dim sql As String = ""
        Dim deleted As Boolean = False
        Dim i As Integer = 0

        Try

            Dim OLDB As New OrderLinesDB(_con, _COMPANY)

            Dim OLROWS As SO_SalesOrderHeader.SO_SalesOrderHeaderDataTable = GetHeadersByCust(Division, CustNo)

            For i = 0 To OLROWS.Count - 1
                OLDB.deleteRows(OLROWS(i).SalesOrderNo, False)
            Next

            sql = "delete from " & _COMPANY & SEP & "SO_SalesOrderHeader_HTMS" & _
                   " where ARDivisionNo= '" & _
                            ConvertSingleQuote(Division) & "' and CustomerNo= '" & _
                            ConvertSingleQuote(CustNo) & "'"

            ' When the customer had no headers, a zero result reads as False.
            deleted = SqlHelper.ExecuteNonQuery(_con, CommandType.Text, sql)
            Return deleted
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Deletes the header with theHeader's SalesOrderNo from the main or temp table. Only the order
    ''' number is read from the row, and any error gives False.
    ''' </summary>
    Public Function delete(ByVal theHeader As SO_SalesOrderHeader.SO_SalesOrderHeaderRow, _
                           Optional ByVal tempDB As Boolean = False) As Boolean
        Dim bDeleted As Boolean = False
        Dim sql As String = ""

        Try

            sql = "Delete from " & _COMPANY & SEP & _
                  IIf(Not tempDB, TBL_SOHEADER, TBL_TEMPSOHEADER) & _
                   " where SalesOrderNo='" & ConvertSingleQuote(theHeader.SalesOrderNo) & "'"

            bDeleted = SqlHelper.ExecuteNonQuery(_con, CommandType.Text, sql)
            Return bDeleted

        Catch ex As Exception
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Writes one header into the temp table as a replace: it deletes the temp row with the same
    ''' order number, then inserts this row. Without the delete, saving the same order again would
    ''' collide on the AAAAAAA primary key, which holds the order number.
    ''' </summary>
    Public Function SaveToTempTable(ByVal theHeader As SO_SalesOrderHeader.SO_SalesOrderHeaderRow) _
               As Boolean

        Dim sql As String = ""
        ' Declared Boolean despite its name, so the insert's result is read as True or False.
        Dim nRowsAffected As Boolean = 0
        Dim bTmpTable As Boolean = True


        Try

            ' The delete's result is ignored, because finding no row is normal the first time an
            ' order is saved here.
            delete(theHeader, bTmpTable) ' call after new record is posted 
            sql = InsertSQL(theHeader, bTmpTable)

            nRowsAffected = SqlHelper.ExecuteNonQuery(_con, CommandType.Text, sql)

            Return nRowsAffected

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Builds the INSERT text for one header. SalesOrderNo is written twice, into AAAAAAA and into
    ''' SalesOrderNo. InEditState is always 'Y' and Modified is always 1, whatever the row holds.
    ''' Text fields pass through ConvertSingleQuote, and numbers pass through Str, which uses a
    ''' period as the decimal point and puts a leading space before non-negative values; for
    ''' example, Str(12.5) gives " 12.5".
    ''' </summary>
    Private Function InsertSQL( _
      ByVal theHeader As SO_SalesOrderHeader.SO_SalesOrderHeaderRow, _
      Optional ByVal tempTable As Boolean = False) As String


        Dim sql As String = ""
        Dim HeaderRec As SO_SalesOrderHeader.SO_SalesOrderHeaderRow
        HeaderRec = theHeader

        sql = "INSERT INTO " & _COMPANY & SEP & _
                IIf(tempTable, TBL_TEMPSOHEADER, TBL_SOHEADER) & _
                "(AAAAAAA, SalesOrderNo, OrderDate, OrderType, ARDivisionNo, CustomerNo," & _
                "ConfirmTo, ShipToCode, ShipVia, ShipExpireDate, Total," & _
                "DiscountRate, DiscountAmt, TotalAmtSubjectToDiscount," & _
                "TotalAmtAfterDisc, InEditState, PONumber, Modified)" & _
                "values( '" & ConvertSingleQuote(HeaderRec.SalesOrderNo) & "','" & _
                ConvertSingleQuote(HeaderRec.SalesOrderNo) & "','" & _
                ConvertSingleQuote(HeaderRec.OrderDate) & "', '" & _
                ConvertSingleQuote(HeaderRec.OrderType) & "', '" & _
                ConvertSingleQuote(HeaderRec.ARDivisionNo) & "', '" & _
                ConvertSingleQuote(HeaderRec.CustomerNo) & "', '" & _
                ConvertSingleQuote(HeaderRec.ConfirmTo) & "', '" & _
                ConvertSingleQuote(HeaderRec.ShipToCode) & "', '" & _
                ConvertSingleQuote(HeaderRec.ShipVia) & "', '" & _
                ConvertSingleQuote(HeaderRec.ShipExpireDate) & "', " & _
                Str(HeaderRec.Total) & ", " & _
                Str(HeaderRec.DiscountRate) & ", " & _
                Str(HeaderRec.DiscountAmt) & ", " & _
                Str(HeaderRec.TotalAmtSubjectToDiscount) & "," & _
                Str(HeaderRec.TotalAmtAfterDisc) & ", '" & _
                "Y" & "' , '" & _
                ConvertSingleQuote(HeaderRec.PONumber) & "', " & _
                1 & ")"


        HeaderRec = Nothing

        Return sql

    End Function


    ''' <summary>
    ''' Builds an UPDATE keyed on SalesOrderNo that rewrites every other column except AAAAAAA.
    ''' Unlike InsertSQL, it keeps the row's own InEditState; both set Modified to 1.
    ''' </summary>
    Private Function UpdateSQL( _
      ByVal theHeader As SO_SalesOrderHeader.SO_SalesOrderHeaderRow, _
      Optional ByVal tempTable As Boolean = False) As String


        Dim sql As String = ""
        Dim HeaderRec As SO_SalesOrderHeader.SO_SalesOrderHeaderRow
        HeaderRec = theHeader


        sql = "Update " & _COMPANY & SEP & _
             IIf(Not tempTable, TBL_SOHEADER, TBL_TEMPSOHEADER) & _
             " set OrderDate = '" & ConvertSingleQuote(HeaderRec.OrderDate) & "', " & _
             " OrderType = '" & ConvertSingleQuote(HeaderRec.OrderType) & "'," & _
             " ARDivisionNo = '" & ConvertSingleQuote(HeaderRec.ARDivisionNo) & "', " & _
             " CustomerNo = '" & ConvertSingleQuote(HeaderRec.CustomerNo) & "', " & _
             " ConfirmTo='" & ConvertSingleQuote(HeaderRec.ConfirmTo) & "'," & _
             " ShipToCode='" & ConvertSingleQuote(HeaderRec.ShipToCode) & "'," & _
             " ShipVia='" & ConvertSingleQuote(HeaderRec.ShipVia) & "', " & _
             " ShipExpireDate= '" & ConvertSingleQuote(HeaderRec.ShipExpireDate) & "'," & _
             " Total=" & Str(HeaderRec.Total) & "," & _
             " DiscountRate=" & Str(HeaderRec.DiscountRate) & "," & _
             " DiscountAmt=" & Str(HeaderRec.DiscountAmt) & "," & _
             " TotalAmtSubjectToDiscount=" & Str(HeaderRec.TotalAmtSubjectToDiscount) & "," & _
             " TotalAmtAfterDisc=" & Str(HeaderRec.TotalAmtAfterDisc) & "," & _
             " InEditState = '" & ConvertSingleQuote(HeaderRec.InEditState) & "'," & _
             " PONumber='" & ConvertSingleQuote(HeaderRec.PONumber) & "', " & _
             " Modified=1" & _
             " Where SalesOrderNo='" & ConvertSingleQuote(HeaderRec.SalesOrderNo) & "'"

        HeaderRec = Nothing

        Return sql

    End Function


    ''' <summary>
    ''' Writes a header to the main table according to its RowState. Added rows are inserted.
    ''' Modified rows are updated when ExistingOrder finds exactly one match and inserted otherwise.
    ''' Unchanged, Deleted and Detached rows are not written and return False, as does any
    ''' exception. AcceptChanges is not called, so the row keeps its state after saving.
    ''' </summary>
    Public Function save(ByVal theHeader As SO_SalesOrderHeader.SO_SalesOrderHeaderRow) _
           As Boolean

        Dim saved As Boolean = False
        Dim sql As String = ""

        Try

            If theHeader.RowState = DataRowState.Added Then

                sql = InsertSQL(theHeader, False)
                saved = SqlHelper.ExecuteNonQuery(_con, CommandType.Text, sql)

            ElseIf theHeader.RowState = DataRowState.Modified Then

                ' If record is added on the default screen during date period change, then the state is modified and the record is new.
                '  update does not work in this case

                If ExistingOrder(theHeader.SalesOrderNo) Then
                    sql = UpdateSQL(theHeader, False)
                Else
                    sql = InsertSQL(theHeader, False)
                End If

                saved = SqlHelper.ExecuteNonQuery(_con, CommandType.Text, sql)

            End If

            Return saved

        Catch ex As Exception
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Sets HeaderRec.Total to the sum of ExtensionAmt over this order's lines in the temporary
    ''' detail table, rounded to Decimals places. An order with no lines sums to NULL and becomes 0,
    ''' and any error also sets 0. Example: lines of 40.5 and 82.9 with Decimals 2 give "123.40",
    ''' which is stored as 123.4.
    ''' </summary>
    Public Sub CalcTotal(ByVal HeaderRec As SO_SalesOrderHeader.SO_SalesOrderHeaderRow, ByVal Decimals As Integer)

        Dim sql As String
        Dim nAmt As Decimal
        Dim dRow As SqlCeDataReader = Nothing

        Try

            sql = "SELECT sum(ExtensionAmt) " _
                 & " FROM  " & Company & SEP & "tmpSO_SalesOrderDetail_HTMS" & _
                 " where SalesOrderNo = '" & ConvertSingleQuote(HeaderRec.SalesOrderNo) & "'"
            Dim cmd As New SqlCeCommand(sql, _con)

            dRow = cmd.ExecuteReader()
            dRow.Read()
            nAmt = IIf(dRow(0).Equals(DBNull.Value), 0, dRow(0))
            dRow.Close()
            ' FormatNumber is asked for no grouping separators, so the text converts back into the
            ' numeric Total without thousands separators getting in the way.
            HeaderRec.Total = FormatNumber(nAmt, Decimals, TriState.True, TriState.False, TriState.False)

        Catch ex As Exception
            HeaderRec.Total = 0
        Finally
            dRow = Nothing
        End Try

    End Sub


    ''' <summary>
    ''' Works like CalcTotal but sums only lines whose Discount column is 'Y', which gives the base
    ''' the discount rate applies to. No such lines, or any error, give 0.
    ''' </summary>
    Public Sub CalcTotalAmtSubjectToDiscount( _
        ByVal HeaderRec As SO_SalesOrderHeader.SO_SalesOrderHeaderRow, ByVal decimals As Integer)

        Dim sql As String
        Dim nAmt As Decimal
        Dim dRow As SqlCeDataReader = Nothing

        Try

            sql = "SELECT sum(ExtensionAmt) " _
                 & " FROM  " & Company & SEP & "tmpSO_SalesOrderDetail_HTMS" & _
                 " where SalesOrderNo = '" & ConvertSingleQuote(HeaderRec.SalesOrderNo) & "'" & _
                 " and Discount = '" & "Y" & "'"

            Dim cmd As New SqlCeCommand(sql, _con)

            dRow = cmd.ExecuteReader()
            dRow.Read()
            nAmt = IIf(dRow(0).Equals(DBNull.Value), 0, dRow(0))
            dRow.Close()

            HeaderRec.TotalAmtSubjectToDiscount = FormatNumber(nAmt, decimals, TriState.True, TriState.False, TriState.False)

        Catch ex As Exception
            HeaderRec.TotalAmtSubjectToDiscount = 0
        Finally
            dRow = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Works out the discount from Total and TotalAmtSubjectToDiscount. By default it derives the
    ''' amount from DiscountRate; with useAmt it derives the rate from an entered DiscountAmt.
    ''' TotalAmtAfterDisc is Total minus the discount, rounded to Decimals places. Any error is
    ''' rethrown as a general exception.
    ''' </summary>
    Public Sub CalculateDiscount( _
        ByVal HeaderRec As SO_SalesOrderHeader.SO_SalesOrderHeaderRow, _
        ByVal Decimals As Integer, _
        Optional ByVal useAmt As Boolean = False)

        Dim nDiscAmt As Decimal
        Dim nDiscRate As Decimal
        Dim nDiscAmtSubject As Decimal
        Dim TotalAmt As Decimal
        Dim TotalAmtAfterDisc As Decimal


        Try
            nDiscAmtSubject = HeaderRec.TotalAmtSubjectToDiscount
            TotalAmt = HeaderRec.Total

            ' With nothing subject to discount, the amount is cleared and DiscountRate is left
            ' unchanged. Returning here also prevents the division by zero below.
            If nDiscAmtSubject = 0 Then
                HeaderRec.DiscountAmt = 0
                HeaderRec.TotalAmtAfterDisc = TotalAmt
                Return
            End If

            If Not useAmt Then
                nDiscRate = HeaderRec.DiscountRate
                ' Example: a subject amount of 200, rate 5, Total 250 and Decimals 2 give
                ' DiscountAmt 10.00 and TotalAmtAfterDisc 240.00. The rounded amount is what gets
                ' subtracted.
                nDiscAmt = nDiscAmtSubject * (nDiscRate / 100)
                HeaderRec.DiscountAmt = FormatNumber(nDiscAmt, Decimals, TriState.True, TriState.False, TriState.False)
                TotalAmtAfterDisc = TotalAmt - HeaderRec.DiscountAmt
            Else
                If nDiscAmtSubject > 0 Then
                    nDiscAmt = HeaderRec.DiscountAmt
                    ' Example: DiscountAmt 15 on a subject amount of 200 gives a rate of 7.5, and
                    ' with Total 250 it leaves 235 after discount.
                    nDiscRate = (nDiscAmt / nDiscAmtSubject) * 100
                    HeaderRec.DiscountRate = FormatNumber(nDiscRate, Decimals, TriState.True, TriState.False, TriState.False)
                    TotalAmtAfterDisc = TotalAmt - nDiscAmt
                Else
                    ' A negative subject amount goes through the same formula, so a positive
                    ' DiscountAmt produces a negative rate; for example, 15 on -200 gives -7.5.
                    nDiscAmt = HeaderRec.DiscountAmt
                    nDiscRate = (nDiscAmt / nDiscAmtSubject) * 100
                    HeaderRec.DiscountRate = FormatNumber(nDiscRate, Decimals, TriState.True, TriState.False, TriState.False)
                    TotalAmtAfterDisc = TotalAmt - nDiscAmt
                End If
            End If


            HeaderRec.TotalAmtAfterDisc = FormatNumber(TotalAmtAfterDisc, Decimals, TriState.True, TriState.False, TriState.False)

        Catch ex As Exception
            Throw New Exception("Error in calculating discount")
        End Try


    End Sub

    ''' <summary>
    ''' Returns the next order number: one more than the largest SalesOrderNo in the main table,
    ''' given to Pad with width 7, left placement and "0". When the table is empty it pads "0"
    ''' instead. The count is checked first because max over an empty table returns NULL, which CInt
    ''' cannot convert. Example: a largest number of "0000123" gives 124, which becomes "0000124".
    ''' </summary>
    Public Function nextSalesOrderNo() As String

        Dim dRow As SqlCeDataReader = Nothing
        Dim orderNo As String = ""
        Dim sql As String = ""
        Dim cmd As SqlCeCommand = Nothing
        Dim newValue As String = ""

        Try

            sql = "SELECT  count(salesOrderNo) " _
                  & " FROM  " & Company & SEP & TBL_SOHEADER

            cmd = New SqlCeCommand(sql, _con)

            dRow = cmd.ExecuteReader()
            dRow.Read()
            Dim orderCount As Integer = dRow(0)
            dRow.Close()

            If orderCount > 0 Then

                ' max compares text, which follows numeric order as long as every number has the
                ' same width. A non-numeric maximum makes CInt fail, and the general exception is
                ' thrown.
                sql = "SELECT max(salesOrderNo) " _
                      & " FROM  " & Company & SEP & TBL_SOHEADER

                cmd = New SqlCeCommand(sql, _con)

                dRow = cmd.ExecuteReader()
                dRow.Read()

                ' The Integer result is stored in a String variable by implicit conversion before
                ' it is padded.
                newValue = CInt(dRow(0)) + 1
                dRow.Close()
                orderNo = Pad(newValue, 7, PadLocation.ePadLeft, "0")

            Else
                Return Pad("0", 7, PadLocation.ePadLeft, "0")
            End If

            dRow = Nothing

            Return orderNo

        Catch ex As Exception
            Throw New Exception("Next salesOrderNo not available.")
        End Try

    End Function


End Class

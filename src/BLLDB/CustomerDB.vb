' Reads, navigates, checks and writes customer records in a SQL Server Compact table whose name is
' prefixed by a company code, working with rows of the typed AR_Customer dataset. Every query
' builds the table name from _COMPANY, SEP and the table name, so one instance serves one company
' at a time. Navigation runs in (ARDivisionNo, CustomerNo) order: the public Previous and Next
' methods try the current division first and fall back to a neighbouring division. newCustomer
' hands out a row in the Added state, and Save later turns that state into an INSERT, while a
' Modified row becomes an UPDATE. Delete removes memo, contact and order data through their own DB
' classes before removing the customer row.
Imports LibraryMaster.standardSubs
Imports LibraryMaster.GenericFunctions
Imports LibraryMaster.messages
Imports BLL.Schemas
Imports System.Data.SqlServerCe


Public Class CustomerDB

    ''' <summary>
    ''' Shared with the MemoDB, ContactDB and OrderListDB objects that Delete creates, so all of
    ''' them work on the same connection.
    ''' </summary>
    Private _con As SqlCeConnection
    ''' <summary>
    ''' Used by newCustomer and by the INSERT in Save; the other queries spell the same table name
    ''' inline, so a rename has to change both.
    ''' </summary>
    Private Const TBL_CUSTOMER As String = "AR_Customer_HTMS"
    ''' <summary>
    ''' The constructor writes this field directly, and the Company setter writes it too; queries
    ''' read it, except ExistingCustomer, which goes through the property.
    ''' </summary>
    Private _COMPANY As String

    ''' <summary>
    ''' Assigning a company through this property also recomputes SEP, so one instance can switch
    ''' companies and later queries use the new prefix.
    ''' </summary>
    Property Company() As String
        Get
            Company = _COMPANY
        End Get
        Set(ByVal Value As String)
            _COMPANY = Value
            SEP = If(Value = "", SEP_EMPTY, SEP_UNDERSCORE)
        End Set
    End Property

    ''' <summary>
    ''' Set in the constructor, and again whenever Company is assigned.
    ''' </summary>
    Private SEP As String = ""

    ''' <summary>
    ''' Table names are built as company, then SEP, then table. An empty company gives the bare
    ''' table name, otherwise SEP_UNDERSCORE sits between them. The connection is kept, never opened or
    ''' closed here. ExecuteReader needs it open; Fill opens and closes it itself when it is closed.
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

#Region "navigate through record"

    ''' <summary>
    ''' Returns the customer just below the given key within the same division, or, when nothing
    ''' lies below it, the current row itself so that PreviousCustomer can spot that case. For
    ''' example, with customers A, B and C in division 01 and B as current, the query yields B then
    ''' A, and A is returned.
    ''' </summary>
    Private Function PrevCustomerInSameDivision(ByVal Division As String, ByVal CustomerNO As String) As AR_Customer.AR_CustomerDataSetRow
        Dim ds As New AR_Customer
        Dim daCustomer As New SqlCeDataAdapter
        Dim cmd As New SqlCeCommand
        With cmd
            .Connection = _con
            .CommandTimeout = 60
            .CommandType = CommandType.Text
            ' The <= takes in the current customer itself, which is why up to two rows are needed
            ' to step past it.
            .CommandText = " select *  from " & _COMPANY & SEP & "AR_Customer_HTMS where ARDivisionNo =" & _
            "'" & ConvertSingleQuote(Division) & "'" & " and CustomerNo <=" & "'" & ConvertSingleQuote(CustomerNO) & "'" & _
            " ORDER BY ARDivisionNo DESC, CustomerNo DESC "
        End With
        daCustomer.SelectCommand = cmd
        ds.EnforceConstraints = False
        ' This Fill overload starts at record 0 and keeps at most 2 rows, so only the current row
        ' and its predecessor are loaded.
        daCustomer.Fill(ds, 0, 2, ds.Tables(0).TableName)
        daCustomer = Nothing
        ' A single row means nothing sorts below the given customer in this division, and that row
        ' is handed back unchanged. No rows at all goes to the Else branch and throws.
        If ds.Tables(0).Rows.Count = 1 Then
            Return ds.Tables(0).Rows(0)
        ElseIf ds.Tables(0).Rows.Count = 2 Then
            Return ds.Tables(0).Rows(1)
        Else
            Throw New Exception("No Previous customer")
        End If
    End Function

    ''' <summary>
    ''' Returns the highest customer of the nearest division sorting below the given one. The
    ''' comparison is the database's string comparison, so a division "10" sorts before "9".
    ''' </summary>
    Private Function PrevCustomerInDifDivision(ByVal Division As String) As AR_Customer.AR_CustomerDataSetRow
        Dim ds As New AR_Customer
        Dim daCustomer As New SqlCeDataAdapter
        Dim cmd As New SqlCeCommand
        With cmd
            .Connection = _con
            .CommandTimeout = 60
            .CommandType = CommandType.Text
            .CommandText = " select *  from " & _COMPANY & SEP & "AR_Customer_HTMS where ARDivisionNo <" & _
            "'" & ConvertSingleQuote(Division) & "'" & _
            " ORDER BY ARDivisionNo DESC, CustomerNo DESC "
        End With
        daCustomer.SelectCommand = cmd
        ds.EnforceConstraints = False
        daCustomer.Fill(ds, 0, 1, ds.Tables(0).TableName)
        daCustomer = Nothing
        If ds.Tables(0).Rows.Count = 1 Then
            Return ds.Tables(0).Rows(0)
        Else
            ' The text here never reaches callers, because PreviousCustomer replaces any exception
            ' with its own message.
            Throw New Exception("No Next record")
        End If

    End Function

    ''' <summary>
    ''' Combines the two helpers. If the same-division result has the same key as the input, no
    ''' lower customer exists in that division, so the search moves to the previous division.
    ''' Example: with A as the first customer of division 02, the helper returns A itself, and the
    ''' last customer of division 01 comes back instead.
    ''' </summary>
    Public Function PreviousCustomer(ByVal Division As String, ByVal CustomerNO As String) _
    As AR_Customer.AR_CustomerDataSetRow
        Dim PrevCustomer As AR_Customer.AR_CustomerDataSetRow = Nothing

        Try
            PrevCustomer = PrevCustomerInSameDivision(Division, CustomerNO)
            ' Both parts are compared with a non-short-circuit And, and each is an exact string
            ' match against the caller's values.
            If PrevCustomer.ARDivisionNo = Division And _
            PrevCustomer.CustomerNo = CustomerNO Then
                PrevCustomer = PrevCustomerInDifDivision(Division)
                Return PrevCustomer
            End If
            Return PrevCustomer

        Catch ex As Exception
            ' Every failure becomes this one message: an empty division, no lower division, or a
            ' database error alike.
            Throw New Exception("No Previous record")
        End Try
    End Function

    ''' <summary>
    ''' Mirror of PrevCustomerInDifDivision: the first customer of the nearest division sorting
    ''' above the given one, in ascending order.
    ''' </summary>
    Private Function nextCustomerInDifDivision(ByVal Division As String) _
    As AR_Customer.AR_CustomerDataSetRow
        Dim ds As New AR_Customer
        Dim daCustomer As New SqlCeDataAdapter
        Dim cmd As New SqlCeCommand
        With cmd
            .Connection = _con
            .CommandTimeout = 60
            .CommandType = CommandType.Text
            .CommandText = " select *   from " & _COMPANY & SEP & _
            "AR_Customer_HTMS where ARDivisionNo >" & _
            "'" & ConvertSingleQuote(Division) & "'" & _
            " ORDER BY ARDivisionNo ASC, CustomerNo ASC "
        End With
        daCustomer.SelectCommand = cmd
        ds.EnforceConstraints = False
        daCustomer.Fill(ds, 0, 1, ds.Tables(0).TableName)
        daCustomer = Nothing
        If ds.Tables(0).Rows.Count = 1 Then
            Return ds.Tables(0).Rows(0)
        Else
            Throw New Exception("No Next record")
        End If
    End Function

    ''' <summary>
    ''' Mirror of PrevCustomerInSameDivision. The &gt;= takes in the current customer, so with two
    ''' rows the second is the next customer, and with one row the current or only higher row comes
    ''' back for NextCustomer to check.
    ''' </summary>
    Private Function nextCustomerInSameDivision(ByVal Division As String, ByVal CustomerNO As String) _
    As AR_Customer.AR_CustomerDataSetRow
        Dim ds As New AR_Customer
        Dim daCustomer As New SqlCeDataAdapter
        Dim cmd As New SqlCeCommand
        With cmd
            .Connection = _con
            .CommandTimeout = 60
            .CommandType = CommandType.Text
            .CommandText = " select *   from " & _COMPANY & SEP & _
            "AR_Customer_HTMS where ARDivisionNo =" & _
            "'" & ConvertSingleQuote(Division) & "'" & " and CustomerNo >=" & "'" & ConvertSingleQuote(CustomerNO) & "'" & _
            " ORDER BY ARDivisionNo ASC, CustomerNo ASC "
        End With
        daCustomer.SelectCommand = cmd
        ds.EnforceConstraints = False
        daCustomer.Fill(ds, 0, 2, ds.Tables(0).TableName)
        daCustomer = Nothing
        If ds.Tables(0).Rows.Count = 1 Then
            Return ds.Tables(0).Rows(0)
        ElseIf ds.Tables(0).Rows.Count = 2 Then
            Return ds.Tables(0).Rows(1)
        Else
            Throw New Exception("No Next record")
        End If

    End Function

    ''' <summary>
    ''' If the same-division result equals the input key, the input is last in its division and the
    ''' first customer of the next division is returned. Any failure is reported as "No Next
    ''' record".
    ''' </summary>
    Public Function NextCustomer(ByVal Division As String, ByVal CustomerNO As String) _
       As AR_Customer.AR_CustomerDataSetRow
        Dim nextCust As AR_Customer.AR_CustomerDataSetRow = Nothing

        Try
            nextCust = nextCustomerInSameDivision(Division, CustomerNO)
            If nextCust.ARDivisionNo = Division And _
            nextCust.CustomerNo = CustomerNO Then
                nextCust = nextCustomerInDifDivision(Division)
                Return nextCust
            End If
            Return nextCust

        Catch ex As Exception
            Throw New Exception("No Next record")
        End Try
    End Function

    ''' <summary>
    ''' Loads only the row with the highest division and customer number. Fill errors are rewrapped
    ''' with a fixed message, and an empty table throws "No last record".
    ''' </summary>
    Public Function LastCustomer() As AR_Customer.AR_CustomerDataSetRow
        Dim ds As New AR_Customer
        Dim daCustomer As New SqlCeDataAdapter
        Try
            Dim cmd As New SqlCeCommand
            Try
                With cmd
                    .Connection = _con
                    .CommandTimeout = 60
                    .CommandType = CommandType.Text
                    .CommandText = " select *  from " & _COMPANY & SEP & "AR_Customer_HTMS ORDER BY ARDivisionNo DESC, CustomerNo DESC "
                End With
                daCustomer.SelectCommand = cmd
                ds.EnforceConstraints = False
                daCustomer.Fill(ds, 0, 1, ds.Tables(0).TableName)
            Catch ex As Exception
                Throw New Exception("Error in loading last customer.")
            End Try
        Finally
            ' Runs whether or not Fill failed; it only drops the adapter reference.
            daCustomer = Nothing
        End Try
        If ds.Tables(0).Rows.Count = 1 Then
            Return ds.Tables(0).Rows(0)
        Else
            Throw New Exception("No last record")
        End If
    End Function

    ''' <summary>
    ''' Loads only the row with the lowest division and customer number, with the same error
    ''' handling as LastCustomer.
    ''' </summary>
    Public Function FirstCustomer() As AR_Customer.AR_CustomerDataSetRow
        Dim ds As New AR_Customer
        Dim daCustomer As New SqlCeDataAdapter
        Try
            Dim cmd As New SqlCeCommand
            Try
                With cmd
                    .Connection = _con
                    .CommandTimeout = 60
                    .CommandType = CommandType.Text
                    .CommandText = " select *  from " & _COMPANY & SEP & "AR_Customer_HTMS ORDER BY ARDivisionNo ASC, CustomerNo ASC "
                End With
                daCustomer.SelectCommand = cmd
                ds.EnforceConstraints = False
                daCustomer.Fill(ds, 0, 1, ds.Tables(0).TableName)
            Catch ex As Exception
                Throw New Exception("Error in loading first customer.")
            End Try
        Finally
            daCustomer = Nothing
        End Try
        If ds.Tables(0).Rows.Count = 1 Then
            Return ds.Tables(0).Rows(0)
        Else
            Throw New Exception("No first record")
        End If
    End Function

#End Region

    ''' <summary>
    ''' Loads the whole customer table into a fresh dataset and appends one blank row to it. Any
    ''' failure in the load or the add is reported as a single generic message.
    ''' </summary>
    Public Function newCustomer() As AR_Customer.AR_CustomerDataSetRow
        Dim ds As New AR_Customer
        Dim daCustomer As New SqlCeDataAdapter
        Dim r As AR_Customer.AR_CustomerDataSetRow
        Dim cmd As New SqlCeCommand
        With cmd
            .Connection = _con
            .CommandTimeout = 60
            .CommandType = CommandType.Text
            .CommandText = " select *  from " & _COMPANY & SEP & TBL_CUSTOMER
        End With
        daCustomer.SelectCommand = cmd
        Try
            ds.EnforceConstraints = False
            daCustomer.Fill(ds, ds.Tables(0).TableName)
            ' Calling Add with no values creates a row with the column defaults and leaves it in
            ' the Added state; Save uses that state to choose INSERT.
            r = ds.Tables(0).Rows.Add()
        Catch ex As Exception
            Throw New Exception("Error in creating a new customer")
        End Try
        Return r
    End Function

    ''' <summary>
    ''' Counts the rows matching the key. This method is not wrapped in a Try, so query errors reach
    ''' the caller unchanged.
    ''' </summary>
    Public Function ExistingCustomer(ByVal Division As String, ByVal CustomerNo As String) As Boolean
        Dim sqlString As String = "SELECT count(*) " & _
        " FROM " & Company & SEP & "AR_Customer_HTMS where ARDivisionNo='" & ConvertSingleQuote(Division) & "' and CustomerNo = '" & ConvertSingleQuote(CustomerNo) & "'"
        Dim cmd As New SqlCeCommand(sqlString, _con)
        Dim dr As SqlCeDataReader = cmd.ExecuteReader
        dr.Read()
        Dim count As Integer = dr.Item(0)
        dr.Close()
        ' Only a count of exactly one gives True, so both zero and duplicate keys return False.
        If count = 1 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns the customer's ContactCode, or "" when anything goes wrong, because the Catch block
    ''' is empty.
    ''' </summary>
    Public Function GetContact(ByVal Division As String, ByVal CustomerNo As String) As String
        Dim cmd As SqlCeCommand
        Dim Contact As String = ""
        Dim dr As SqlCeDataReader
        Try

            Dim strSQL As String = " select ContactCode " & _
            " from " & _COMPANY & SEP & "AR_Customer_HTMS where ARDivisionNo='" & ConvertSingleQuote(Division) & "' and CustomerNo='" & ConvertSingleQuote(CustomerNo) & "'"

            cmd = New SqlCeCommand(strSQL, _con)
            dr = cmd.ExecuteReader()
            dr.Read()
            ' When no row matches, Read returns False and this Item call throws; Contact then
            ' keeps its initial "".
            Contact = dr.Item(0)
            dr.Close()
        Catch ex As Exception
        Finally
            ' This covers the path where Item threw before the Close inside the Try could run.
            If dr IsNot Nothing Then dr.Close()
            dr = Nothing
            cmd = Nothing
        End Try
        Return Contact
    End Function

    ''' <summary>
    ''' Loads all columns of one customer by key. Fill errors are rewrapped with the division and
    ''' number in the message.
    ''' </summary>
    Public Function GetCustomer(ByVal Division As String, ByVal CustomerNo As String) As AR_Customer.AR_CustomerDataSetRow
        Dim ds As New AR_Customer
        Dim daCustomer As New SqlCeDataAdapter
        Try
            Dim cmd As New SqlCeCommand
            Try
                With cmd
                    .Connection = _con
                    .CommandTimeout = 60
                    .CommandType = CommandType.Text
                    .CommandText = " select *  from " & _COMPANY & SEP & _
                    "AR_Customer_HTMS where ARDivisionNo='" & ConvertSingleQuote(Division) & "' and CustomerNo = '" & ConvertSingleQuote(CustomerNo) & "'"
                End With
                daCustomer.SelectCommand = cmd
                ds.EnforceConstraints = False
                daCustomer.Fill(ds, ds.Tables(0).TableName)
            Catch ex As Exception
                Throw New Exception("Error in getting Customer " & Division & "-" & CustomerNo)
            End Try
        Finally
            daCustomer = Nothing
        End Try
        ' This line is outside the Try, so when no row matches, the indexing error from Rows(0)
        ' reaches the caller as it is rather than the wrapped message.
        Return ds.Tables(0).Rows(0)
    End Function

    Public Function IsValid(ByVal Customer As AR_Customer.AR_CustomerDataSetRow) As Boolean
        ' errs is cleared first, so after the call it holds only this row's problems, keyed by
        ' field name. Each field adds at most once (State and Zip use ElseIf), which keeps Add
        ' from meeting a duplicate key.
        errs.Clear()
        Dim errEntry As Err

        With Customer
            If .ARDivisionNo.Length <> 2 Then
                errEntry = New Err
                errEntry.ErrField = "ARDivisionNo"
                errEntry.ErrMsg = "Length not equal to 2"
                errs.Add(errEntry, "ARDivisionNo")
            End If

            If .CustomerNo.Length > 7 Then
                errEntry = New Err
                errEntry.ErrField = "CustomerNo"
                errEntry.ErrMsg = "Length greater than 7"
                errs.Add(errEntry, "CustomerNo")
            End If

            If .CustomerName.Length > 30 Then
                errEntry = New Err
                errEntry.ErrField = "CustomerName"
                errEntry.ErrMsg = "Length greater than 30"
                errs.Add(errEntry, "CustomerName")
            End If

            If .AddressLine1.Length > 30 Then
                errEntry = New Err
                errEntry.ErrField = "AddressLine1"
                errEntry.ErrMsg = "Length greater than 30"
                errs.Add(errEntry, "AddressLine1")
            End If

            If .AddressLine2.Length > 30 Then
                errEntry = New Err
                errEntry.ErrField = "AddressLine2"
                errEntry.ErrMsg = "Length greater than 30"
                errs.Add(errEntry, "AddressLine2")
            End If

            If .AddressLine3.Length > 30 Then
                errEntry = New Err
                errEntry.ErrField = "AddressLine3"
                errEntry.ErrMsg = "Length greater than 30"
                errs.Add(errEntry, "AddressLine3")
            End If

            If .City.Length > 20 Then
                errEntry = New Err
                errEntry.ErrField = "City"
                errEntry.ErrMsg = "Length greater than 20"
                errs.Add(errEntry, "City")
            End If

            ' An empty State passes. A length of 2 must be two letters, so "NY" passes and "N1"
            ' fails. Any other length fails.
            If .State.Length <> 0 And .State.Length <> 2 Then
                errEntry = New Err
                errEntry.ErrField = "State"
                errEntry.ErrMsg = "Length not equal to 2"
                errs.Add(errEntry, "State")
            ElseIf .State.Length = 2 Then
                If Not (Char.IsLetter(.State, 0)) Or Not (Char.IsLetter(.State, 1)) Then
                    errEntry = New Err
                    errEntry.ErrField = "State"
                    errEntry.ErrMsg = "Has to be 2 letters"
                    errs.Add(errEntry, "State")
                End If
            End If

            ' An empty zip passes. Lengths 1 to 4 fail as too short, 5 to 10 pass, and 11 or more
            ' fail as too long; for example "1234" fails and "12345-6789" passes.
            If .ZipCode.Length <> 0 And .ZipCode.Length < 5 Then
                errEntry = New Err
                ' Both the field name and the key here are "Zip", not the column name ZipCode, so
                ' callers looking up errs must use "Zip".
                errEntry.ErrField = "Zip"
                errEntry.ErrMsg = "Length less than to 5"
                errs.Add(errEntry, "Zip")
            ElseIf .ZipCode.Length > 10 Then
                errEntry = New Err
                errEntry.ErrField = "Zip"
                errEntry.ErrMsg = "Length greater than 10"
                errs.Add(errEntry, "Zip")
            End If

            If .ContactCode.Length > 10 Then
                errEntry = New Err
                errEntry.ErrField = "ContactCode"
                errEntry.ErrMsg = "Length greater than 10"
                errs.Add(errEntry, "ContactCode")
            End If

            If .TelephoneNo.Length > 17 Then
                errEntry = New Err
                errEntry.ErrField = "TelephoneNo"
                errEntry.ErrMsg = "Length greater than 17"
                errs.Add(errEntry, "TelephoneNo")
            End If

            If .TelephoneExt.Length > 5 Then
                errEntry = New Err
                errEntry.ErrField = "TelephoneExt"
                errEntry.ErrMsg = "Length greater than 5"
                errs.Add(errEntry, "TelephoneExt")
            End If

            If .FaxNo.Length > 17 Then
                errEntry = New Err
                errEntry.ErrField = "FaxNo"
                errEntry.ErrMsg = "Length greater than 17"
                errs.Add(errEntry, "FaxNo")
            End If

            ' Only a non-empty address is checked, and the message text comes from
            ' ValidateEmailAddress.
            If .EMailAddress.Length > 0 Then
                Dim errMsg As String = ""
                If Not ValidateEmailAddress(.EMailAddress, errMsg) Then
                    errEntry = New Err
                    errEntry.ErrField = "EmailAddress"
                    errEntry.ErrMsg = errMsg
                    errs.Add(errEntry, "EmailAddress")
                End If
            End If
        End With
        If errs.Count > 0 Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Deletes the customer's memos, contacts and orders first, then the customer row, all on the
    ''' shared connection and under the same company prefix.
    ''' </summary>
    Public Function Delete(ByVal Customer As AR_Customer.AR_CustomerDataSetRow) As Boolean
        Dim sqlstring As String = Nothing
        Dim has_rows_deleted As Boolean = False

        Try
            'delete related contact, memo, order list data 06/11/06
            'delete memo
            Dim objMemo As New BLLDB.MemoDB(_con, _COMPANY)
            objMemo.DeleteByCust(Customer.ARDivisionNo, Customer.CustomerNo)
            'delete contact
            Dim objContact As New BLLDB.ContactDB(_con, _COMPANY)
            objContact.Delete(Customer.ARDivisionNo, Customer.CustomerNo)
            'delete orders
            Dim objOrderList As New BLLDB.OrderListDB(_con, _COMPANY)
            objOrderList.deleteAllOrderByCust(Customer.ARDivisionNo, Customer.CustomerNo)

            sqlstring = "delete from " & _COMPANY & SEP & _
            "AR_Customer_HTMS" & _
            " where ARDivisionNo= '" & ConvertSingleQuote(Customer.ARDivisionNo) & "'" & _
            " and CustomerNo= '" & ConvertSingleQuote(Customer.CustomerNo) & "'"

            ' True only when at least one customer row was removed; a key that no longer exists
            ' gives False even if the earlier steps ran.
            has_rows_deleted = (SqlHelper.ExecuteNonQuery(_con, CommandType.Text, sqlstring) <> 0)

            Delete = has_rows_deleted
        Catch ex As Exception
            ' Any exception, from a dependent step or from the final delete, gives False.
            ' Deletions that completed before the failure are not reversed here.
            Delete = False
        End Try
    End Function

    Public Function Save(ByVal Customer As AR_Customer.AR_CustomerDataSetRow) As Boolean
        Dim retVal As Boolean = False
        Dim strSql As String

        Try
            ' The UPDATE rewrites the editable columns and sets Modified to 1. The key columns
            ' appear only in the WHERE clause, so a changed division or customer number is not
            ' saved by this path.
            If Customer.RowState = DataRowState.Modified Then
                strSql = " Update " & _COMPANY & SEP & "AR_Customer_HTMS" & _
                " set CustomerName='" & ConvertSingleQuote(Customer.CustomerName) & "'" & _
                ", AddressLine1 = '" & ConvertSingleQuote(Customer.AddressLine1) & "'" & _
                ", AddressLine2 = '" & ConvertSingleQuote(Customer.AddressLine2) & "'" & _
                ", AddressLine3 = '" & ConvertSingleQuote(Customer.AddressLine3) & "'" & _
                ", City = '" & ConvertSingleQuote(Customer.City) & "'" & _
                ", State= '" & ConvertSingleQuote(Customer.State) & "'" & _
                ", ZipCode = '" & ConvertSingleQuote(Customer.ZipCode) & "'" & _
                ", ContactCode= '" & ConvertSingleQuote(Customer.ContactCode) & "'" & _
                ", TelephoneNo= '" & ConvertSingleQuote(Customer.TelephoneNo) & "'" & _
                ", TelephoneExt= '" & ConvertSingleQuote(Customer.TelephoneExt) & "'" & _
                ", FaxNo='" & ConvertSingleQuote(Customer.FaxNo) & "'" & _
                ", EmailAddress='" & ConvertSingleQuote(Customer.EMailAddress) & "'" & _
                ",  Modified = " & 1 & _
                " where ARDivisionNo= '" & ConvertSingleQuote(Customer.ARDivisionNo) & "'" & _
                " and CustomerNo= '" & ConvertSingleQuote(Customer.CustomerNo) & "'"

                retVal = (SqlHelper.ExecuteNonQuery(_con, CommandType.Text, strSql) <> 0)
            ElseIf Customer.RowState = DataRowState.Added Then
                With Customer
                    strSql = " Insert into " & _COMPANY & _
                SEP & TBL_CUSTOMER & _
                "(ARDivisionNo,CustomerNo, " & _
                "AAAAAAAAA, CustomerName, " & _
                "AddressLine1,AddressLine2, AddressLine3,City, State, " & _
                "ZipCode, ContactCode,TelephoneNo, TelephoneExt, FaxNo, " & _
                "EmailAddress, NewCustomerFlag, " & _
                "CreditLimit, CustomerDiscountRate, CreditHold, " & _
                "CustomerType, PriceLevel, PrimaryShipToCode, SalespersonDivisionNo, " & _
                "SalespersonNo, ShipMethod, URLAddress, Modified )" & _
                " Values('" & ConvertSingleQuote(.ARDivisionNo) & "','" & ConvertSingleQuote(.CustomerNo) & "','" & _
                ConvertSingleQuote(.AAAAAAAAA) & "','" & _
                ConvertSingleQuote(.CustomerName) & "', '" & _
                ConvertSingleQuote(.AddressLine1) & "','" & _
                ConvertSingleQuote(.AddressLine2) & "','" & _
                ConvertSingleQuote(.AddressLine3) & "','" & _
                ConvertSingleQuote(.City) & "','" & _
                ConvertSingleQuote(.State) & "','" & _
                ConvertSingleQuote(.ZipCode) & "','" & _
                ConvertSingleQuote(.ContactCode) & "','" & _
                ConvertSingleQuote(.TelephoneNo) & "','" & _
                ConvertSingleQuote(.TelephoneExt) & "','" & _
                ConvertSingleQuote(.FaxNo) & "','" & _
                ConvertSingleQuote(.EMailAddress) & "', '" & _
                ConvertSingleQuote(.NewCustomerFlag) & "', " & _
                .CreditLimit & "," & _
                .CustomerDiscountRate & ",'" & _
                ConvertSingleQuote(.CreditHold) & "', '" & _
                ConvertSingleQuote(.CustomerType) & "', '" & _
                ConvertSingleQuote(.PriceLevel) & "', '" & _
                ConvertSingleQuote(.PrimaryShipToCode) & "', '" & _
                ConvertSingleQuote(.SalespersonDivisionNo) & "','" & _
                ConvertSingleQuote(.SalespersonNo) & "','" & _
                ConvertSingleQuote(.ShipMethod) & "','" & _
                ConvertSingleQuote(.URLAddress) & "'," & _
                IIf(.Modified, 1, 0) & _
                ")"
                End With
                retVal = (SqlHelper.ExecuteNonQuery(_con, CommandType.Text, strSql) <> 0)
            End If
            If retVal = True Then
                ' After AcceptChanges the row is Unchanged, so calling Save again without edits
                ' sends nothing and returns False. The same happens for any row that is neither
                ' Modified nor Added.
                Customer.AcceptChanges()
            End If
            Save = retVal
        Catch ex As Exception
            ' SQL failures and errors from reading row fields both end here, and the row keeps its
            ' pending state.
            Save = False
        End Try
    End Function

    'Oct 30,2008
    Public Function GetPriceLevel(ByVal div As String, ByVal CustomerNo As String) As String
        ' Returns the customer's PriceLevel. Unlike GetContact, a missing row or an unreadable
        ' value raises "Price level not available" instead of returning "".
        Dim cmd As SqlCeCommand
        Dim dr As SqlCeDataReader
        Dim PriceLevel As String = ""
        Try

            Dim strSQL As String = " select PriceLevel  from " & _COMPANY & SEP & "AR_Customer_HTMS where ARDivisionNo='" & ConvertSingleQuote(div) & "' and CustomerNo='" & ConvertSingleQuote(CustomerNo) & "'"

            cmd = New SqlCeCommand(strSQL, _con)
            dr = cmd.ExecuteReader()
            dr.Read()
            PriceLevel = dr.Item(0)
            dr.Close()
        Catch ex As Exception
            Throw New Exception("Price level not available")
        Finally
            If dr IsNot Nothing Then dr.Close()
            dr = Nothing
            cmd = Nothing
        End Try
        Return PriceLevel
    End Function


    'Feb 23',09 blank out contact if contact code id not existed
    Public Function ClearContact(ByVal div As String, ByVal CustomerNo As String, ByVal PrimaryContact As String)
        ' Blanks ContactCode only when it currently equals PrimaryContact, so a customer whose
        ' contact was already changed is left alone.
        Dim sqlstring As String = Nothing
        Dim has_rows_updated As Boolean = False

        Try

            sqlstring = "update  " & _COMPANY & SEP & _
            "AR_Customer_HTMS" & _
            " set ContactCode='' where ARDivisionNo= '" & ConvertSingleQuote(div) & "'" & _
            " and CustomerNo= '" & ConvertSingleQuote(CustomerNo) & "' and ContactCode='" & _
             ConvertSingleQuote(PrimaryContact) & "'"

            has_rows_updated = (SqlHelper.ExecuteNonQuery(_con, CommandType.Text, sqlstring) <> 0)
            ' No return type is declared, so this Boolean is returned as an Object. It is True
            ' only when a row was actually updated.
            ClearContact = has_rows_updated
        Catch ex As Exception
            ClearContact = False
        End Try
    End Function

End Class

' Reads, validates, saves and deletes customer contacts in a SQL Server Compact table whose name
' is built from the company name, a separator and AR_CustomerContact_HTMS. The connection and
' company are fixed when the object is constructed, and the Company setter recomputes the
' separator so that later statements target the matching table. GetContact and newContact return
' typed AR_Contact rows. IsValid fills errs with one entry per failing field. Save turns the row
' state into an insert or an update and then saves the parent customer through CustomerDB, and
' deleting a single contact also calls CustomerDB.ClearContact for the same keys.
Imports System.Data.SqlServerCe
Imports BLL
Imports BLL.Schemas
Imports LibraryMaster
Imports LibraryMaster.GenericFunctions
Public Class ContactDB

    ''' <summary>
    ''' The connection is stored as passed in and used by every query in this class and by the
    ''' CustomerDB that Save creates. This class never opens or closes it.
    ''' </summary>
    Dim _con As SqlCeConnection
    ''' <summary>
    ''' Loads the contact matching division, customer and contact code into a new AR_Contact dataset
    ''' and returns its only row. A load failure and a missing row both surface as exceptions, never
    ''' as Nothing.
    ''' </summary>
    Public Function GetContact(ByVal Division As String, ByVal CustomerNo As String, ByVal contactCode As String) As AR_Contact.AR_CustomerContactDataSetRow
        Dim dca As New AR_Contact
        Dim da As New SqlCeDataAdapter
        Dim dc As SqlCeCommand
        Try
            dc = New SqlCeCommand
            With dc
                .Connection = _con
                .CommandTimeout = 60
                .CommandType = CommandType.Text
                .CommandText = " Select *   from " & _COMPANY & SEP & "AR_CustomerContact_HTMS where ARDivisionNo='" & ConvertSingleQuote(Division) & "' and  CustomerNo='" & ConvertSingleQuote(CustomerNo) & "'  and ContactCode = '" & ConvertSingleQuote(contactCode) & "'"
            End With
            da.SelectCommand = dc
            ' Constraints are turned off before Fill so that the typed dataset's schema rules are
            ' not enforced while rows load.
            dca.EnforceConstraints = False
            da.Fill(dca, dca.Tables(0).TableName)
        Catch ex As Exception
            ' Any load error is replaced by this generic message, so the original exception's
            ' detail does not reach the caller.
            Throw New Exception("Error in loading contact information")
        Finally
            da = Nothing
        End Try
        ' Exactly one row counts as found. Zero rows or duplicate rows both fall through to the
        ' "Contact not found" exception, which is thrown outside the Try and so is not rewrapped.
        If dca.Tables(0).Rows.Count = 1 Then Return dca.Tables(0).Rows(0)
        Throw New Exception("Contact not found")
    End Function
    Public Property Company() As String
        Get
            Return _COMPANY
        End Get
        Set(ByVal Value As String)
            _COMPANY = Value
            ' The separator is recomputed on every set, as in the constructor, so a company change
            ' takes effect in the very next statement.
            SEP = If(Value = "", SEP_EMPTY, SEP_UNDERSCORE)
        End Set
    End Property
    Private _COMPANY As String
    ''' <summary>
    ''' Only the insert in Save and newContact use this constant. The other statements spell the
    ''' table name out, so renaming the table means changing both forms.
    ''' </summary>
    Private Const TBL_CONTACT As String = "AR_CustomerContact_HTMS"
    ''' <summary>
    ''' SEP is set here from the company name given at construction, and again whenever Company is
    ''' set.
    ''' </summary>
    Public Sub New(ByRef myCon As SqlCeConnection, ByVal companyName As String)
        ' The connection is taken ByRef but only its reference is stored. An empty company name
        ' selects SEP_EMPTY, and any other name selects SEP_UNDERSCORE.
        _con = myCon
        _COMPANY = companyName
        If _COMPANY = "" Then
            SEP = SEP_EMPTY
        Else
            SEP = SEP_UNDERSCORE
        End If
    End Sub
    ''' <summary>
    ''' Field initializers run before the constructor body, so this empty value is always
    ''' overwritten by the constructor.
    ''' </summary>
    Private SEP As String = ""
    ''' <summary>
    ''' Returns True only when the contact statement ran and the helper's result converted to True.
    ''' The customer save that follows cannot change that result.
    ''' </summary>
    Public Function Save(ByVal contact As BLL.Schemas.AR_Contact.AR_CustomerContactDataSetRow, ByVal customer As BLL.Schemas.AR_Customer.AR_CustomerDataSetRow) As Boolean
        Dim sql As String = ""
        Dim rtn As Boolean = False
        Try
            With contact
                ' The row state picks the statement. Added inserts and Modified updates. Any other
                ' state leaves sql as an empty string, and Save returns False without running it.
                If contact.RowState = DataRowState.Added Then
                    ' The key columns ARDivisionNo and CustomerNo come from the customer row, not
                    ' the contact row, so a new contact is always filed under the customer passed
                    ' in. Modified is written as 1 or 0 from the row's flag.
                    sql = "Insert into " & _COMPANY & SEP & TBL_CONTACT & "(AAAAAAAAAAAAAAAAAAA," & "ARDivisionNo, CustomerNo, ContactCode, ContactTitle, ContactName," & "AddressLine1, AddressLine2,AddressLine3,City, State,ZipCode," & "ContactNotes," & "TelephoneNo1,TelephoneNo2,TelephoneExt1,TelephoneExt2, FaxNo," & "EmailAddress, Modified, newContactFlag)" & "values('" & _
                    ConvertSingleQuote(contact.AAAAAAAAAAAAAAAAAAA) & "','" & ConvertSingleQuote(customer.ARDivisionNo) & "','" & ConvertSingleQuote(customer.CustomerNo) & "','" & ConvertSingleQuote(contact.ContactCode) & "','" & _
                    ConvertSingleQuote(contact.ContactTitle) & "','" & ConvertSingleQuote(contact.ContactName) & "', '" & _
                    ConvertSingleQuote(contact.AddressLine1) & "', '" & _
                    ConvertSingleQuote(contact.AddressLine2) & "', '" & _
                    ConvertSingleQuote(contact.AddressLine3) & "', '" & _
                    ConvertSingleQuote(contact.City) & "', '" & _
                    ConvertSingleQuote(contact.State) & "', '" & _
                    ConvertSingleQuote(contact.ZipCode) & "', '" & _
                    ConvertSingleQuote(contact.ContactNotes) & "', '" & _
                    ConvertSingleQuote(.TelephoneNo1) & "','" & _
                    ConvertSingleQuote(.TelephoneNo2) & "','" & _
                    ConvertSingleQuote(.TelephoneExt1) & "', '" & _
                    ConvertSingleQuote(.TelephoneExt2) & "', '" & _
                    ConvertSingleQuote(.FaxNo) & "','" & _
                    ConvertSingleQuote(.EmailAddress) & "'," & _
                    IIf(.Modified, 1, 0) & ",'" & _
                    ConvertSingleQuote(.newContactFlag) & "'" & " )"
                ElseIf contact.RowState = DataRowState.Modified Then
                    ' The update matches on the contact row's own three keys and changes only
                    ' title, name, phone, extension, fax and email. Address, city, state, zip and
                    ' notes are left as stored, and Modified is always set to 1.
                    sql = " Update " & _COMPANY & SEP & "AR_CustomerContact_HTMS set ContactTitle = '" & ConvertSingleQuote(contact.ContactTitle) & "', ContactName = '" & ConvertSingleQuote(contact.ContactName) & "', TelephoneNo1 = '" & ConvertSingleQuote(.TelephoneNo1) & "', TelephoneNo2 = '" & ConvertSingleQuote(.TelephoneNo2) & "', TelephoneExt1= '" & ConvertSingleQuote(.TelephoneExt1) & "', TelephoneExt2 = '" & ConvertSingleQuote(.TelephoneExt2) & "', FaxNo= '" & ConvertSingleQuote(.FaxNo) & "', EmailAddress= '" & ConvertSingleQuote(.EmailAddress) & "', Modified = " & 1 & " where ARDivisionNo= '" & ConvertSingleQuote(.ARDivisionNo) & "' and CustomerNo= '" & ConvertSingleQuote(.CustomerNo) & "' and ContactCode = '" & ConvertSingleQuote(.ContactCode) & "'"

                End If
            End With
            If sql <> "" Then rtn = SqlHelper.ExecuteNonQuery(_con, CommandType.Text, sql)
            If rtn Then
                ' AcceptChanges marks the contact as Unchanged, so calling Save again on the same
                ' row builds no statement and returns False.
                contact.AcceptChanges()
                Try
                    ' The customer's state is captured before the save so that it can be restored
                    ' afterwards.
                    Dim rsCus As DataRowState = customer.RowState
                    Dim db As New CustomerDB(_con, Me.Company)
                    customer.Modified = True
                    ' Once the customer save succeeds, the captured state is reapplied. ADO.NET
                    ' allows SetAdded and SetModified only on Unchanged rows, and any exception
                    ' from that step is swallowed by the empty Catch below.
                    If db.Save(customer) Then
                        Select Case rsCus
                            Case DataRowState.Added
                                customer.SetAdded()
                            Case DataRowState.Modified
                                customer.SetModified()
                        End Select
                    End If
                Catch ex As Exception

                End Try
            End If
        Catch ex As Exception
            ' Errors in building or running the contact statement are rethrown with this fixed
            ' message. Errors from the customer save never reach here.
            Throw New Exception("Error in saving contact information.")
        End Try
        Return rtn
    End Function

    Public Function IsValid(ByVal Contact As AR_Contact.AR_CustomerContactDataSetRow) As Boolean
        ' errs is cleared on every call, so it holds only the problems found in this contact. Each
        ' failing field adds one entry, keyed by the field name.
        errs.Clear()
        Dim errItem As Err
        With Contact
            ' An empty division fails here, because a length of 0 is not equal to 2.
            If .ARDivisionNo.Length <> 2 Then
                errItem = New Err
                errItem.ErrField = "ARDivisionNo"
                errItem.ErrMsg = "Length not equal to 2"
                errs.Add(errItem, "ARDivisionNo")
            End If
            If .CustomerNo.Length > 7 Then
                errItem = New Err
                errItem.ErrField = "CustomerNo"
                errItem.ErrMsg = "Length greater than 7"
                errs.Add(errItem, "CustomerNo")
            End If

            If .ContactCode.Length > 10 Then
                errItem = New Err
                errItem.ErrField = "ContactCode"
                errItem.ErrMsg = "Length greater than 10"
                errs.Add(errItem, "ContactCode")
            End If

            If .ContactTitle.Length > 15 Then
                errItem = New Err
                errItem.ErrField = "ContactTitle"
                errItem.ErrMsg = "Length greater than 15"
                errs.Add(errItem, "ContactTitle")
            End If
            If .ContactName.Length > 30 Then
                errItem = New Err
                errItem.ErrField = "ContactName"
                errItem.ErrMsg = "Length greater than 30"
                errs.Add(errItem, "ContactName")
            End If

            If .AddressLine1.Length > 30 Then
                errItem = New Err
                errItem.ErrField = "AddressLine1"
                errItem.ErrMsg = "Length greater than 30"
                errs.Add(errItem, "AddressLine1")
            End If
            If .AddressLine2.Length > 30 Then
                errItem = New Err
                errItem.ErrField = "AddressLine2"
                errItem.ErrMsg = "Length greater than 30"
                errs.Add(errItem, "AddressLine2")
            End If
            If .AddressLine3.Length > 30 Then
                errItem = New Err
                errItem.ErrField = "AddressLine3"
                errItem.ErrMsg = "Length greater than 30"
                errs.Add(errItem, "AddressLine3")
            End If
            If .City.Length > 20 Then
                errItem = New Err
                errItem.ErrField = "City"
                errItem.ErrMsg = "Length greater than 20"
                errs.Add(errItem, "City")
            End If
            ' State may be empty. Otherwise it must be exactly two letters: "NYC" fails the length
            ' check, and "N1" has length 2 and fails the letter test. The letter test runs only
            ' when the length is 2, so both indexes exist.
            If (.State.Length <> 0) And .State.Length <> 2 Then
                errItem = New Err
                errItem.ErrField = "State"
                errItem.ErrMsg = "Length not equal to 2"
                errs.Add(errItem, "State")
            ElseIf .State.Length = 2 Then
                If Char.IsLetter(.State, 0) = False Or Char.IsLetter(.State, 1) = False Then
                    errItem = New Err
                    errItem.ErrField = "State"
                    errItem.ErrMsg = "Has to be 2 letters"
                    errs.Add(errItem, "State")
                End If
            End If

            ' Zip may be empty or between 5 and 10 characters long. For example, "1234" reports
            ' "less than", "12345-6789" (10 characters) passes, and the ElseIf means at most one
            ' Zip entry is added.
            If .ZipCode.Length <> 0 And .ZipCode.Length < 5 Then
                errItem = New Err
                errItem.ErrField = "Zip"
                errItem.ErrMsg = "Length less than to 5"
                errs.Add(errItem, "Zip")
            ElseIf .ZipCode.Length > 10 Then
                errItem = New Err
                errItem.ErrField = "Zip"
                errItem.ErrMsg = "Length greater than 10"
                errs.Add(errItem, "Zip")
            End If
            If .TelephoneNo1.Length > 17 Then
                errItem = New Err
                errItem.ErrField = "TelephoneNo1"
                errItem.ErrMsg = "Length not equal to 17"
                errs.Add(errItem, "TelephoneNo1")
            End If
            If .TelephoneExt1.Length > 5 Then
                errItem = New Err
                errItem.ErrField = "TelephoneExt1"
                errItem.ErrMsg = "Length greater than 5"
                errs.Add(errItem, "TelephoneExt1")
            End If

            If .TelephoneNo2.Length > 17 Then
                errItem = New Err
                errItem.ErrField = "TelephoneNo2"
                errItem.ErrMsg = "Length not equal to 17"
                errs.Add(errItem, "TelephoneNo2")
            End If
            If .TelephoneExt2.Length > 5 Then
                errItem = New Err
                errItem.ErrField = "TelephoneExt2"
                errItem.ErrMsg = "Length greater than 5"
                errs.Add(errItem, "TelephoneExt2")
            End If
            If .FaxNo.Length > 17 Then
                errItem = New Err
                errItem.ErrField = "FaxNo"
                errItem.ErrMsg = "Length greater than 17"
                errs.Add(errItem, "FaxNo")
            End If
            ' An empty address skips the check. Otherwise the message added to errs is whatever
            ' ValidateEmailAddress put into errMsg.
            If .EmailAddress.Length > 0 Then
                Dim errMsg As String = ""
                If ValidateEmailAddress(.EmailAddress, errMsg) = False Then
                    errItem = New Err
                    errItem.ErrField = "EmailAddress"
                    errItem.ErrMsg = errMsg
                    errs.Add(errItem, "EmailAddress")
                End If
            End If
        End With
        If errs.Count > 0 Then Return False
        Return True

    End Function
    ''' <summary>
    ''' Counts rows that match all three keys and returns True only when the count is exactly 1, so
    ''' duplicate rows also give False. Errors from the query are not caught here.
    ''' </summary>
    Public Function ExistingContact(ByVal Division As String, ByVal CustomerNo As String, ByVal ContactCode As String) As Boolean
        Dim sql As String

        sql = "SELECT count(*)  FROM " & Company & SEP & "AR_CustomerContact_HTMS where ARDivisionNo='" & ConvertSingleQuote(Division) & "' and CustomerNo = '" & ConvertSingleQuote(CustomerNo) & "' and ContactCode='" & ConvertSingleQuote(ContactCode) & "'"
        Dim cm As New SqlCeCommand(sql, _con)
        Dim dr As SqlCeDataReader = cm.ExecuteReader
        dr.Read()
        Dim count As Integer = dr(0)
        dr.Close()
        If count = 1 Then Return True Else Return False

    End Function

    ''' <summary>
    ''' Fills the dataset with every row of the contact table first, so the new row belongs to the
    ''' typed table and its schema.
    ''' </summary>
    Public Function newContact() As AR_Contact.AR_CustomerContactDataSetRow
        Dim dca As New AR_Contact
        Dim da As New SqlCeDataAdapter
        Dim dr As AR_Contact.AR_CustomerContactDataSetRow
        Dim dc As New SqlCeCommand
        With dc
            .Connection = _con
            .CommandTimeout = 60
            .CommandType = CommandType.Text
            .CommandText = " select *  from " & _COMPANY & SEP & TBL_CONTACT

        End With
        da.SelectCommand = dc

        Try
            dca.EnforceConstraints = False
            da.Fill(dca, dca.Tables(0).TableName)
            ' Rows.Add with no values appends a row in the Added state. Save therefore takes the
            ' insert branch for it.
            dr = dca.Tables(0).Rows.Add()
        Catch ex As Exception
            Throw New Exception("Error in creating a new contact")
        End Try
        Return dr
    End Function

    ''' <summary>
    ''' Deletes every contact of the given division and customer. Any exception is swallowed and
    ''' returned as False.
    ''' </summary>
    Public Function Delete(ByVal Division As String, ByVal CustomerNo As String) As Boolean
        Dim sql As String = Nothing
        Dim rtn As Boolean = False

        Try
            sql = "delete from " & _COMPANY & SEP & "AR_CustomerContact_HTMS where ARDivisionNo= '" & ConvertSingleQuote(Division) & "' and CustomerNo= '" & ConvertSingleQuote(CustomerNo) & "'"
            rtn = SqlHelper.ExecuteNonQuery(_con, CommandType.Text, sql)

            Return rtn
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Function Delete(ByVal Contact As AR_Contact.AR_CustomerContactDataSetRow) As Boolean
        Dim sql As String = Nothing
        Dim rtn As Boolean = False

        Try
            sql = "delete from " & _COMPANY & SEP & "AR_CustomerContact_HTMS where ARDivisionNo= '" & ConvertSingleQuote(Contact.ARDivisionNo) & "' and CustomerNo= '" & ConvertSingleQuote(Contact.CustomerNo) & "' and ContactCode= '" & ConvertSingleQuote(Contact.ContactCode) & "'"
            rtn = SqlHelper.ExecuteNonQuery(_con, CommandType.Text, sql)
            ' ClearContact runs even when the delete reported False. It is given
            ' Database.dbConnection rather than this object's connection.
            Dim db As New CustomerDB(Database.dbConnection, Me.Company)
            db.ClearContact(Contact.ARDivisionNo, Contact.CustomerNo, Contact.ContactCode)

            Return rtn
        Catch ex As Exception
            ' Errors from either the delete or ClearContact are rethrown with the contact code in
            ' the message, and the original exception detail is dropped.
            Throw New Exception("Error in deleting the contact " & Contact.ContactCode)

        End Try
    End Function

End Class

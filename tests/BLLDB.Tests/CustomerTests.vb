Imports LibraryMaster.Database

''' <summary>
''' Customers, contacts and memos as the customer screens use them.
''' </summary>
Public Class CustomerTests
    Inherits DeviceDatabase

    <Fact>
    Public Sub LooksUpACustomer()
        Dim db As New CustomerDB(dbConnection, "")
        ' 01 ABC is one of the four customers DeviceDatabase seeds; NONE is not.
        Assert.True(db.ExistingCustomer("01", "ABC"))
        Dim customer As AR_Customer.AR_CustomerDataSetRow = db.GetCustomer("01", "ABC")
        Assert.Equal("ABC Hardware", customer.CustomerName)
        Assert.Equal("JSMITH", customer.ContactCode)
        ' CreditLimit was never given in the seed row, so it reads the numeric column default of
        ' 0.
        Assert.Equal(0D, customer.CreditLimit)
        Assert.False(db.ExistingCustomer("01", "NONE"))
    End Sub

    <Fact>
    Public Sub BrowsesAcrossDivisions()
        Dim db As New CustomerDB(dbConnection, "")
        ' The expected sequence is the seeded rows in AAAAAAAAA order: 01ABC, 01BAY, 02ACME,
        ' 02ZEN. Stepping past the last customer of division 01 lands on the first of division 02,
        ' and stepping back returns to 01.
        Assert.Equal("01ABC", db.FirstCustomer().AAAAAAAAA)
        Assert.Equal("01BAY", db.NextCustomer("01", "ABC").AAAAAAAAA)
        Assert.Equal("02ACME", db.NextCustomer("01", "BAY").AAAAAAAAA)
        Assert.Equal("01BAY", db.PreviousCustomer("02", "ACME").AAAAAAAAA)
        Assert.Equal("02ZEN", db.LastCustomer().AAAAAAAAA)
    End Sub

    <Fact>
    Public Sub BrowsingStopsAtBothEnds()
        Dim db As New CustomerDB(dbConnection, "")
        ' 02 ZEN is the last and 01 ABC the first seeded customer, so each step off the end
        ' throws; the three messages differ in wording and case.
        Assert.Equal("No Next record", Assert.ThrowsAny(Of Exception)(Function() db.NextCustomer("02", "ZEN")).Message)
        Assert.Equal("No Previous record", Assert.ThrowsAny(Of Exception)(Function() db.PreviousCustomer("01", "ABC")).Message)
        ' Emptying the table through the base class's Exec is what makes FirstCustomer throw.
        Exec("DELETE FROM AR_Customer_HTMS")
        Assert.Equal("No first record", Assert.ThrowsAny(Of Exception)(Function() db.FirstCustomer()).Message)
    End Sub

    <Fact>
    Public Sub ValidatesAndSavesACustomer()
        Dim db As New CustomerDB(dbConnection, "")
        Dim customer As AR_Customer.AR_CustomerDataSetRow = db.newCustomer()
        With customer
            .ARDivisionNo = "01"
            .CustomerNo = "NEWCO"
            .AAAAAAAAA = "01NEWCO"
            .CustomerName = "New Company"
            .NewCustomerFlag = "Y"
            ' The city is 23 characters, over the 20 limit, and the address has no '@', so both
            ' messages appear, City first, each ending in vbLf.
            .City = "Much Too Long City Name"
            .EMailAddress = "buyer.newco.com"
            .Modified = True
        End With
        Assert.False(db.IsValid(customer))
        Assert.Equal("City: Length greater than 20" & vbLf & "EmailAddress: '@' must exist and only 1 '@'" & vbLf, general.ErrMsg())

        customer.City = "Dayton"
        customer.EMailAddress = "buyer@newco.com"
        Assert.True(db.IsValid(customer))
        Assert.True(db.Save(customer))
        Dim saved As AR_Customer.AR_CustomerDataSetRow = db.GetCustomer("01", "NEWCO")
        Assert.Equal("buyer@newco.com", saved.EMailAddress)
        ' Modified keeps the True set before saving, which marks the new customer for upload.
        Assert.True(saved.Modified)
    End Sub

    <Fact>
    Public Sub SavingAnEditMarksTheCustomerForUploadOnce()
        Dim db As New CustomerDB(dbConnection, "")
        Dim customer As AR_Customer.AR_CustomerDataSetRow = db.GetCustomer("02", "ACME")
        ' Seeded rows take the Modified default of 0 from DeviceDatabase, so ACME starts unmarked.
        Assert.False(customer.Modified)
        customer.CustomerName = "Acme Retail West"
        Assert.True(db.Save(customer))
        ' Saving the same row again with nothing changed returns False.
        Assert.False(db.Save(customer))
        Assert.True(db.GetCustomer("02", "ACME").Modified)
    End Sub

    <Theory>
    <InlineData("IL", "", "", "")>
    <InlineData("I", "", "", "State: Length not equal to 2")>
    <InlineData("I1", "", "", "State: Has to be 2 letters")>
    <InlineData("", "1234", "", "Zip: Length less than to 5")>
    <InlineData("", "12345-67890", "", "Zip: Length greater than 10")>
    <InlineData("", "", "a@.com", "EmailAddress: a character must exist between '@' and '.'")>
    <InlineData("", "", "bob.white@abchardware.com", "")>
    <InlineData("", "", "bob.white@abchardware", "EmailAddress: a character must exist between '@' and '.'")>
    <InlineData("", "", "a@bc..com", "EmailAddress: no consecutive '.'")>
    Public Sub ChecksStateZipAndEmail(ByVal state As String, ByVal zip As String, ByVal email As String, ByVal message As String)
        ' Each case starts from the seeded 01 ABC row and overwrites state, zip and email; an
        ' empty field is not flagged, as the first case and the valid-email case show.
        Dim customer As AR_Customer.AR_CustomerDataSetRow = New CustomerDB(dbConnection, "").GetCustomer("01", "ABC")
        customer.State = state
        customer.ZipCode = zip
        customer.EMailAddress = email
        ' An empty expected message means the row must pass; otherwise it must fail with exactly
        ' that message plus vbLf in ErrMsg.
        Assert.Equal(message = "", New CustomerDB(dbConnection, "").IsValid(customer))
        Assert.Equal(If(message = "", "", message & vbLf), general.ErrMsg())
    End Sub

    <Fact>
    Public Sub DeletesACustomerWithItsContactsMemosAndOrders()
        Dim db As New CustomerDB(dbConnection, "")
        ' The seed gives 01 ABC the contact JSMITH and the memos CREDIT and VISIT, and gives 02
        ' ZEN the only order header, 0000041. The checks below therefore show that each delete
        ' also removes the customer's dependent rows.
        Assert.True(db.Delete(db.GetCustomer("01", "ABC")))
        Assert.False(db.ExistingCustomer("01", "ABC"))
        Assert.False(New ContactDB(dbConnection, "").ExistingContact("01", "ABC", "JSMITH"))
        Assert.False(New MemoDB(dbConnection, "").ExistingMemo("01", "ABC", "CREDIT"))
        Assert.True(db.Delete(db.GetCustomer("02", "ZEN")))
        Assert.Equal(0, New OrderListDB(dbConnection, "").Count())
    End Sub

    <Fact>
    Public Sub SavesAndDeletesAContact()
        Dim customers As New CustomerDB(dbConnection, "")
        Dim customer As AR_Customer.AR_CustomerDataSetRow = customers.GetCustomer("01", "BAY")
        Dim db As New ContactDB(dbConnection, "")
        Dim contact As AR_Contact.AR_CustomerContactDataSetRow = db.newContact()
        With contact
            .ARDivisionNo = "01"
            .CustomerNo = "BAY"
            .ContactCode = "MLEE"
            ' The key pads CustomerNo to 7 and ContactCode to 10 characters, 19 in all, which is
            ' the width Table gives this key column.
            .AAAAAAAAAAAAAAAAAAA = "01BAY    MLEE      "
            .ContactName = "Mary Lee"
            .EmailAddress = "mlee@bayside.com"
            .newContactFlag = "Y"
            .Modified = True
        End With
        ' PURCHASING1 has 11 characters, one over the ContactCode limit of 10.
        contact.ContactCode = "PURCHASING1"
        Assert.False(db.IsValid(contact))
        Assert.Equal("ContactCode: Length greater than 10" & vbLf, general.ErrMsg())
        contact.ContactCode = "MLEE"
        Assert.True(db.IsValid(contact))
        Assert.True(db.Save(contact, customer))
        Assert.Equal("Mary Lee", db.GetContact("01", "BAY", "MLEE").ContactName)
        ' Saving a contact marks its customer for upload too.
        Assert.True(customers.GetCustomer("01", "BAY").Modified)

        Assert.True(db.Delete(db.GetContact("01", "BAY", "MLEE")))
        Assert.False(db.ExistingContact("01", "BAY", "MLEE"))
    End Sub

    <Fact>
    Public Sub DeletingThePrimaryContactClearsItOnTheCustomer()
        Dim db As New ContactDB(dbConnection, "")
        Assert.True(db.Delete(db.GetContact("01", "ABC", "JSMITH")))
        ' JSMITH is ABC's seeded ContactCode, so deleting that contact blanks the field on the
        ' customer row.
        Assert.Equal("", New CustomerDB(dbConnection, "").GetCustomer("01", "ABC").ContactCode)
        ' GetContact throws, rather than returning Nothing, once the contact is gone.
        Assert.Equal("Contact not found", Assert.ThrowsAny(Of Exception)(Function() db.GetContact("01", "ABC", "JSMITH")).Message)
    End Sub

    <Fact>
    Public Sub SavesAMemoAndFindsTheMemosThatPopUp()
        Dim customer As AR_Customer.AR_CustomerDataSetRow = New CustomerDB(dbConnection, "").GetCustomer("01", "BAY")
        Dim db As New MemoDB(dbConnection, "")
        ' BAY has no seeded memos, so nothing pops up yet.
        Assert.Equal(0, db.GetAutoSettingYesMemos("01", "BAY").Count)
        Dim memo As AR_CustomerMemo.AR_CustomerMemoDataSetRow = db.newMemo()
        With memo
            .ARDivisionNo = "01"
            .CustomerNo = "BAY"
            .MemoCode = "HOURS"
            ' With no HOURS memo for 01 BAY, NextSequence yields 000000; after one is saved it
            ' yields 000001, six digits zero-padded.
            .SeqNo = db.NextSequence("01", "BAY", "HOURS")
            ' The key is 9 characters of division and padded customer, 10 of padded memo code and
            ' the 6-digit sequence, 25 in all.
            .AAAAAAAAAAAAAAAAAAAAAAAAA = "01BAY    HOURS     " & .SeqNo
            .MemoDate = "20240115"
            .ExpirationDate = ""
            .AutoDisplaySetting = "Y"
            .MemoDesc = "Receiving hours"
            .MemoText = "Deliveries 7-11 am only"
            .Attachment = ""
            .OriginalModuleCode = "S/P"
            .OriginalMemoType = ""
            .Modified = True
        End With
        Assert.Equal("000000", memo.SeqNo)
        Assert.True(db.IsValid(memo))
        Assert.True(db.Save(memo, customer))
        Assert.Equal("000001", db.NextSequence("01", "BAY", "HOURS"))
        ' Only memos with AutoDisplaySetting Y come back; ABC has CREDIT set to Y and VISIT set to
        ' N, hence its count of 1 below.
        Dim popUps As AR_CustomerMemo.AR_CustomerMemoDataSetDataTable = db.GetAutoSettingYesMemos("01", "BAY")
        Assert.Equal(1, popUps.Count)
        Assert.Equal("Deliveries 7-11 am only", popUps(0).MemoText)
        Assert.Equal(1, db.GetAutoSettingYesMemos("01", "ABC").Count)
    End Sub

End Class

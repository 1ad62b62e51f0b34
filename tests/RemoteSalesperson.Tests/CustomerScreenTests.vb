''' <summary>
''' The customer, contact and memo screens, opened by GUIProcessor on the device database of
''' BLLDB.Tests (company ABC chosen, divisions on), with the rights to edit and add customers.
''' </summary>
Public Class CustomerScreenTests
    Inherits DeviceDatabase

    ''' <summary>
    ''' The constructor adds a division and an order history table, gives the user rights to edit
    ''' and add customers, fixes every memo's date, and saves a company row. The screens read all of
    ''' this when they start.
    ''' </summary>
    Public Sub New()
        Exec("CREATE TABLE AR_Divisions_HTMS(AA nvarchar(2) PRIMARY KEY, ARDivisionDesc nvarchar(30), ARDivisionNo nvarchar(2), Modified bit)")
        Exec("INSERT INTO AR_Divisions_HTMS VALUES ('01', 'Wholesale', '01', 0)")
        Exec("CREATE TABLE SO_SalesOrderHistoryHeader_HTMS(AAAAAAA nvarchar(7) PRIMARY KEY, SalesOrderNo nvarchar(7), ARDivisionNo nvarchar(2), " &
             "CustomerNo nvarchar(7), CustomerPONo nvarchar(15), OrderStatus nvarchar(1), TaxableAmt float, NonTaxableAmt float, " &
             "SalesTaxAmt float, FreightAmt float, DiscountAmt float, Modified bit)")
        ' This is the single history row for customer ABC. Its amounts give 100 + 20 + 8 + 5 - 10
        ' = 123, the Amount asserted in ACustomerTypedInFillsTheScreen.
        Exec("INSERT INTO SO_SalesOrderHistoryHeader_HTMS VALUES ('0000031', '0000031', '01', 'ABC', 'PO-100', 'C', 100, 20, 8, 5, 10, 0)")
        Exec("UPDATE SPBUserMaintenance_HTMS SET EditCustomersAllowYN = 'Y', AddNewCustomersAllowYN = 'Y'")
        ' The fixed date 20240105 is what ANewMemoStartsFromTodayAndHasAnEditMenu calls 1/5/2024.
        ' It lets a memo dated today be told apart from an existing one.
        Exec("UPDATE AR_CustomerMemo_HTMS SET MemoDate = '20240105'")
        ' createSPTable is called before NewSPCompanyInfo and Save, so the company row has a table
        ' to go into.
        Dim companyDB As New SP_CompanyInfoDB(Con, "")
        companyDB.createSPTable()
        Dim company As SP_CompanyInfo.SP_CompanyInfoRow = companyDB.NewSPCompanyInfo()
        company.CompanyCode = "ABC"
        company.ModuleCode = "S/P"
        companyDB.Save(company)
    End Sub

    ''' <summary>Types the number into the customer screen and leaves the box.</summary>
    Private Shared Function TypeCustomer(ByVal gui As GUIProcessor, ByVal typed As String) As TextBox
        ' The box is cleared first so the typed characters replace the previous customer number
        ' instead of being appended to it.
        Dim number As TextBox = Find(Of TextBox)(gui.Customer, "txtCustomerNo")
        number.Text = ""
        TypeInto(number, typed)
        ' Leaving the box is what makes the screen look the customer up. Typing alone would load
        ' nothing.
        Leave(number)
        Return number
    End Function

    ''' <summary>Loads 01-ABC, closing the memo that pops up with it.</summary>
    Private Shared Sub LoadAbc(ByVal gui As GUIProcessor)
        ' Customer 01-ABC brings up a pop-up memo. WhileShown gets that memo through gui.Memo and
        ' clicks its Okay button, while the third argument does the typing that opens it.
        WhileShown(Function() gui.Memo, Sub(memo) Find(Of Button)(memo, "btnOkay").PerformClick(), Sub() TypeCustomer(gui, "01abc"))
    End Sub

    ''' <summary>
    ''' The contact screen is opened by the customer screen's Contacts button. The work runs while
    ''' the contact screen is shown.
    ''' </summary>
    Private Shared Sub OpenContacts(ByVal gui As GUIProcessor, ByVal work As Action(Of Form))
        WhileShown(Function() gui.Contact, work, Sub() Find(Of Button)(gui.Customer, "btnContacts").PerformClick())
    End Sub

    <Fact>
    Public Sub ACustomerTypedInFillsTheScreen()
        OnUiThread(Sub()
                       Dim gui As GUIProcessor = StartProgram()
                       Dim popup As String = Nothing
                       Dim number As TextBox = Nothing
                       ' The mask puts in the division's dash; the memo set to pop up does.
                       WhileShown(Function() gui.Memo,
                                  Sub(memo)
                                      popup = Find(Of TextBox)(memo, "txtMemoCode").Text
                                      Find(Of Button)(memo, "btnOkay").PerformClick()
                                  End Sub,
                                  Sub() number = TypeCustomer(gui, "01abc"))

                       ' The typed text 01abc is shown as 01-ABC: the division's dash is added and
                       ' the letters are upper-cased.
                       Assert.Equal("01-ABC", number.Text)
                       Assert.Equal("CREDIT", popup)
                       Assert.Equal("ABC Hardware", Find(Of TextBox)(gui.Customer, "txtCustomerName").Text)
                       Assert.Equal("Springfield", Find(Of TextBox)(gui.Customer, "txtCity").Text)
                       Assert.Equal("JSMITH", Find(Of TextBox)(gui.Customer, "txtPrimaryContact").Text)
                       ' The order grid's DataSource is used as a DataTable. Single fails unless
                       ' exactly the one history row from the constructor is shown.
                       Dim history As DataTable = Find(Of DataGrid)(gui.Customer, "dgOrder").DataSource
                       Assert.Equal(123D, history.Rows.Cast(Of DataRow).Single()("Amount"))
                       Assert.True(Find(Of Button)(gui.Customer, "btnEdit").Enabled)
                   End Sub)
    End Sub

    <Fact>
    Public Sub ACustomerAddedOnTheScreenIsSavedAndMarkedForUpload()
        OnUiThread(Sub()
                       Dim gui As GUIProcessor = StartProgram()
                       ' MessageBoxes answers the next two message boxes with OK and records their
                       ' texts in order.
                       Using boxes As New MessageBoxes("OK", "OK")
                           TypeCustomer(gui, "01new")
                           Find(Of TextBox)(gui.Customer, "txtCustomerName").Text = "New Store"
                           Find(Of TextBox)(gui.Customer, "txtCity").Text = "Peoria"
                           ' I1 contains a digit, so the first Accept fails validation with the
                           ' second message recorded below. Nothing is saved until the State field
                           ' is corrected.
                           Find(Of TextBox)(gui.Customer, "txtState").Text = "I1"
                           Find(Of Button)(gui.Customer, "btnAccept").PerformClick()
                           ' Corrected after the code's message, the same new customer is accepted.
                           Find(Of TextBox)(gui.Customer, "txtState").Text = "IL"
                           Find(Of Button)(gui.Customer, "btnAccept").PerformClick()

                           Assert.Equal({"The customer 01-NEW was not found. Would you like to add this New Customer?",
                                         "State: Has to be 2 letters" & vbLf}, boxes.Texts)
                       End Using
                       ' Once the new customer is accepted, the Edit button is visible.
                       Assert.True(Find(Of Button)(gui.Customer, "btnEdit").Visible)
                   End Sub)
        ' The customer is read back through Con after the UI thread has finished, so the check is
        ' against the database and not the screen.
        Dim saved As AR_Customer.AR_CustomerDataSetRow = New CustomerDB(Con, "").GetCustomer("01", "NEW")
        ' The key field joins division and customer number without the dash: 01 and NEW give
        ' 01NEW.
        Assert.Equal("01NEW", saved.AAAAAAAAA)
        Assert.Equal("New Store", saved.CustomerName)
        Assert.Equal("IL", saved.State)
        ' NewCustomerFlag Y together with Modified True are the values this test treats as marking
        ' the row for upload.
        Assert.Equal("Y", saved.NewCustomerFlag)
        Assert.True(saved.Modified)
    End Sub

    <Fact>
    Public Sub AContactAndAMemoAreSaved()
        OnUiThread(Sub()
                       Dim gui As GUIProcessor = StartProgram()
                       TypeCustomer(gui, "01bay")
                       Using boxes As New MessageBoxes("OK", "OK")
                           OpenContacts(gui, Sub(contacts)
                                                 ' The code is typed as buyer but read back below as
                                                 ' BUYER, so the stored contact code is upper case.
                                                 Enter(Find(Of TextBox)(contacts, "txtContactCode"), "buyer")
                                                 Find(Of TextBox)(contacts, "txtContactName").Text = "Pat Buyer"
                                                 Find(Of Button)(contacts, "btnAccept").PerformClick()
                                                 Find(Of Button)(contacts, "btnOK").PerformClick()
                                             End Sub)
                           ' Clicking OK closes the contact screen, and gui.Contact is then
                           ' Nothing.
                           Assert.Null(gui.Contact)

                           ' The View memos item is searched for in every submenu. Single fails if
                           ' there is no such item or more than one.
                           gui.Customer.Menu.MenuItems.Cast(Of MenuItem)().SelectMany(Function(m) m.MenuItems.Cast(Of MenuItem)()) _
                               .Single(Function(m) m.Text = "View memos").PerformClick()
                           Enter(Find(Of TextBox)(gui.Memo, "txtMemoCode"), "note")
                           Find(Of TextBox)(gui.Memo, "txtSubject").Text = "Visit"
                           Find(Of TextBox)(gui.Memo, "txtMemo").Text = "Bring samples."
                           Find(Of Button)(gui.Memo, "btnAccept").PerformClick()

                           Assert.Equal(2, boxes.Texts.Count)
                       End Using
                   End Sub)
        Dim contact As AR_Contact.AR_CustomerContactDataSetRow = New ContactDB(Con, "").GetContact("01", "BAY", "BUYER")
        Assert.Equal("Pat Buyer", contact.ContactName)
        Assert.Equal("Y", contact.newContactFlag)
        Assert.True(contact.Modified)
        Dim memo As AR_CustomerMemo.AR_CustomerMemoDataSetRow = New MemoDB(Con, "").GetMemo("01", "BAY", "NOTE")
        Assert.Equal("Visit", memo.MemoDesc)
        Assert.Equal("Bring samples.", memo.MemoText)
        ' The new memo is dated with today's date in yyyyMMdd form.
        Assert.Equal(Today.ToString("yyyyMMdd"), memo.MemoDate)
        Assert.True(memo.Modified)
    End Sub

    <Fact>
    Public Sub ContactsClosedByTheTitleBarOpenAgainOnTheNextCustomer()
        OnUiThread(Sub()
                       Dim gui As GUIProcessor = StartProgram()
                       LoadAbc(gui)
                       ' The contact screen is closed with Close, as the title bar would close it,
                       ' rather than with its OK button.
                       OpenContacts(gui, Sub(contacts) contacts.Close())

                       TypeCustomer(gui, "01bay")
                       Dim name As String = Nothing
                       ' Cancel answers the not-found question, so no contact is added and the
                       ' name box stays empty.
                       Using boxes As New MessageBoxes("Cancel")
                           ' 01-BAY has no contact JSMITH; 01-ABC has.
                           OpenContacts(gui, Sub(contacts)
                                                 Enter(Find(Of TextBox)(contacts, "txtContactCode"), "JSMITH")
                                                 name = Find(Of TextBox)(contacts, "txtContactName").Text
                                                 Find(Of Button)(contacts, "btnOK").PerformClick()
                                             End Sub)
                           ' The question is asked, so the code was looked up under 01-BAY and not
                           ' under the customer whose contact screen was open before.
                           Assert.Equal({"The contact JSMITH was not found. Would you like to add this new contact?"}, boxes.Texts)
                       End Using
                       Assert.Equal("", name)
                   End Sub)
    End Sub

    <Fact>
    Public Sub AfterADeleteTheContactScreenOffersNoEdit()
        OnUiThread(Sub()
                       Dim gui As GUIProcessor = StartProgram()
                       LoadAbc(gui)
                       Using boxes As New MessageBoxes("OK", "OK")
                           OpenContacts(gui, Sub(contacts)
                                                 Enter(Find(Of TextBox)(contacts, "txtContactCode"), "buyer")
                                                 Find(Of TextBox)(contacts, "txtContactName").Text = "Pat Buyer"
                                                 Find(Of Button)(contacts, "btnAccept").PerformClick()
                                                 ' The new contact is put into edit mode and then
                                                 ' deleted. The OK queued in MessageBoxes answers the
                                                 ' delete question.
                                                 Find(Of Button)(contacts, "btnEdit").PerformClick()
                                                 Find(Of Button)(contacts, "btnDelete").PerformClick()
                                                 ' Edit would reopen the deleted row: what is typed then is "saved" to no row.
                                                 Assert.False(Find(Of Button)(contacts, "btnEdit").Enabled)
                                                 Find(Of Button)(contacts, "btnOK").PerformClick()
                                             End Sub)
                           Assert.Equal("Would you like to delete contact BUYER?", boxes.Texts.Last())
                       End Using
                   End Sub)
        ' The deleted contact is gone from the database, not just from the screen.
        Assert.False(New ContactDB(Con, "").ExistingContact("01", "ABC", "BUYER"))
    End Sub

    <Fact>
    Public Sub ANewMemoStartsFromTodayAndHasAnEditMenu()
        OnUiThread(Sub()
                       Dim gui As GUIProcessor = StartProgram()
                       LoadAbc(gui)
                       Using boxes As New MessageBoxes("OK", "OK")
                           gui.Customer.Menu.MenuItems.Cast(Of MenuItem)().SelectMany(Function(m) m.MenuItems.Cast(Of MenuItem)()) _
                               .Single(Function(m) m.Text = "View memos").PerformClick()
                           ' The memo screen's first menu must offer Paste among its items.
                           Assert.Contains("Paste", gui.Memo.Menu.MenuItems(0).MenuItems.Cast(Of MenuItem)().Select(Function(m) m.Text))
                           ' The pop-up memo CREDIT is dated 1/5/2024; after its Cancel, a new memo is added.
                           Enter(Find(Of TextBox)(gui.Memo, "txtMemoCode"), "CREDIT")
                           Find(Of Button)(gui.Memo, "btnCancel").PerformClick()
                           Enter(Find(Of TextBox)(gui.Memo, "txtMemoCode"), "note")
                           Find(Of TextBox)(gui.Memo, "txtSubject").Text = "Visit"
                           Find(Of TextBox)(gui.Memo, "txtMemo").Text = "Bring samples."
                           Find(Of Button)(gui.Memo, "btnAccept").PerformClick()
                           ' Only the one message box from Accept appears, so the Cancel on CREDIT
                           ' raises none.
                           Assert.Equal(1, boxes.Texts.Count)
                       End Using
                   End Sub)
        ' The new memo carries today's date, not the existing memo's 20240105.
        Assert.Equal(Today.ToString("yyyyMMdd"), New MemoDB(Con, "").GetMemo("01", "ABC", "NOTE").MemoDate)
    End Sub

    ' An unfinished order that cannot be read at startup is reported, and the customer screen opens.
    <Fact>
    Public Sub AnUnreadableUnfinishedOrderIsReportedAtStartup()
        ' The table has only a SalesOrderNo column, so the startup read of unfinished orders fails
        ' and its message is shown.
        Exec("CREATE TABLE tmpSO_SalesOrderHeader_HTMS(SalesOrderNo nvarchar(7))")
        OnUiThread(Sub()
                       ' MessageBoxes is given no answers here and is used only to record the text
                       ' shown while the program starts.
                       Using boxes As New MessageBoxes()
                           Dim gui As GUIProcessor = StartProgram()
                           Assert.Equal({"Error in loading the whole order list"}, boxes.Texts)
                           Assert.True(gui.Customer.Visible)
                       End Using
                   End Sub)
    End Sub

    ' While a customer or contact is edited, a lookup or a browse asks to save first: Cancel, or a
    ' Yes whose save fails, keeps the edit on screen and opens no other record.
    <Theory>
    <InlineData("txtEmail", "btnLookup", "Cancel")>
    <InlineData("txtEmail", "btnNextRec", "Yes")>
    <InlineData("txtContactEmail", "btnLookup", "Cancel")>
    <InlineData("txtContactEmail", "btnLookup", "Yes")>
    Public Sub AnEditIsKeptUnlessSavedOrDropped(ByVal field As String, ByVal button As String, ByVal answer As String)
        OnUiThread(Sub()
                       Dim gui As GUIProcessor = StartProgram()
                       LoadAbc(gui)
                       Dim shown As New List(Of String)
                       ' Each case puts pat into the field in edit mode and clicks the button
                       ' while the save question is answered. It then records three things: the
                       ' field's text, whether Accept is still visible, and whether any Lookup
                       ' window is visible.
                       Dim edit As Action(Of Form) = Sub(screen)
                                                         Find(Of Button)(screen, "btnEdit").PerformClick()
                                                         Find(Of TextBox)(screen, field).Text = "pat"
                                                         Using boxes As New MessageBoxes(answer, "OK")
                                                             ' Raise calls the control's OnClick directly. This
                                                             ' works for whatever Control type Find returns,
                                                             ' while PerformClick exists only on Button.
                                                             Raise(Find(Of Control)(screen, button), "OnClick", EventArgs.Empty)
                                                         End Using
                                                         shown.AddRange({Find(Of TextBox)(screen, field).Text, Find(Of Control)(screen, "btnAccept").Visible.ToString(),
                                                                         Application.OpenForms.OfType(Of LibraryMaster.Lookup)().Any(Function(l) l.Visible).ToString()})
                                                     End Sub
                       If field = "txtEmail" Then
                           edit(gui.Customer)
                           ' The customer number must still read 01-ABC, which shows that no other
                           ' customer was opened.
                           shown.Add(Find(Of TextBox)(gui.Customer, "txtCustomerNo").Text)
                       Else
                           OpenContacts(gui, Sub(contacts)
                                                 Enter(Find(Of TextBox)(contacts, "txtContactCode"), "JSMITH")
                                                 edit(contacts)
                                                 shown.Add(Find(Of TextBox)(contacts, "txtContactCode").Text)
                                                 contacts.Close()
                                             End Sub)
                       End If
                       ' The first three values come from edit and the last from the key field.
                       ' The edit text is kept, Accept stays visible, no Lookup is open, and the
                       ' record is unchanged.
                       Assert.Equal({"pat", "True", "False", If(field = "txtEmail", "01-ABC", "JSMITH")}, shown)
                   End Sub)
    End Sub

    ' A new customer, or a new contact, cancelled with none shown before leaves nothing to edit.
    <Fact>
    Public Sub ANewRecordCancelledWithNoneBeforeLeavesNothingToEdit()
        OnUiThread(Sub()
                       Dim gui As GUIProcessor = StartProgram()
                       ' The flag starts True so the assert below fails if the contacts work never
                       ' runs.
                       Dim contactEdit As Boolean = True
                       Using boxes As New MessageBoxes("OK", "OK")
                           TypeCustomer(gui, "01new")
                           ' Cancelling the new customer when none was shown before must leave
                           ' Edit disabled, because there is no record to edit.
                           Find(Of Button)(gui.Customer, "btnCancel").PerformClick()
                           Assert.False(Find(Of Button)(gui.Customer, "btnEdit").Enabled)

                           TypeCustomer(gui, "01bay")
                           OpenContacts(gui, Sub(contacts)
                                                 Enter(Find(Of TextBox)(contacts, "txtContactCode"), "buyer")
                                                 Find(Of Button)(contacts, "btnCancel").PerformClick()
                                                 contactEdit = Find(Of Button)(contacts, "btnEdit").Enabled
                                                 contacts.Close()
                                             End Sub)
                       End Using
                       Assert.False(contactEdit)
                   End Sub)
    End Sub

    ' Closing a modal screen, the pop-up memo or the price screen, by its window's close ends the
    ' program: Sub Main's Application.Run returns.
    <Theory>
    <InlineData("memo")>
    <InlineData("price")>
    Public Sub ClosingAModalScreenByItsWindowEndsTheProgram(ByVal screen As String)
        ' The program runs on its own STA thread, which Windows Forms needs. The test thread can
        ' then wait for Application.Run to return, using a timeout.
        Dim ui As New Threading.Thread(Sub()
                                 Dim gui As GUIProcessor = StartProgram()
                                 ' The timer fires only once the message loop in Application.Run
                                 ' is running, so the steps run inside that loop. Stop is called
                                 ' first so they run exactly once.
                                 Dim tmr As New System.Windows.Forms.Timer With {.Interval = 50}
                                 AddHandler tmr.Tick, Sub()
                                                          tmr.Stop()
                                                          If screen = "memo" Then
                                                              WhileShown(Function() gui.Memo, Sub(memo) memo.Close(), Sub() TypeCustomer(gui, "01abc"))
                                                          Else
                                                              ' The price screen opens from the order lines screen, itself modal.
                                                              LoadAbc(gui)
                                                              Find(Of Button)(gui.Customer, "btnOrder").PerformClick()
                                                              ' The order lines screen is opened by the order
                                                              ' entry screen's New Line button, after Order was
                                                              ' clicked on the customer screen.
                                                              WhileShown(Function() gui.Orderlines,
                                                                         Sub(lines)
                                                                             Enter(Find(Of TextBox)(lines, "txtItemNo"), "WIDGET")
                                                                             ' The price screen opens from the first item of the
                                                                             ' order lines screen's first menu and is closed by
                                                                             ' its window at once.
                                                                             WhileShown(Function() gui.Price, Sub(price) price.Close(),
                                                                                        Sub() lines.Menu.MenuItems(0).MenuItems(0).PerformClick())
                                                                         End Sub,
                                                                         Sub() Find(Of Button)(gui.OrderEntry, "btnNewLine").PerformClick())
                                                          End If
                                                      End Sub
                                 tmr.Start()
                                 Application.Run(gui)
                             End Sub)
        ui.IsBackground = True
        ui.SetApartmentState(Threading.ApartmentState.STA)
        ui.Start()
        ' If Application.Run has not returned after 30 seconds, closing the modal screen did not
        ' end the program.
        Assert.True(ui.Join(30000), "the program did not end")
    End Sub

    ' After the soft keyboard opens a second time, the fields still end above the buttons, on the
    ' customer screen and on the contact screen.
    <Fact>
    Public Sub TheKeyboardOpeningAgainLeavesTheButtonsUncovered()
        OnUiThread(Sub()
                       Dim gui As GUIProcessor = StartProgram()
                       LoadAbc(gui)
                       ' Focus goes to the customer number, then the address, then back to the
                       ' customer number. DoEvents after each focus change lets the screen handle
                       ' it before the next.
                       For Each field As String In {"txtCustomerNo", "txtAddress1", "txtCustomerNo"}
                           Find(Of TextBox)(gui.Customer, field).Focus()
                           Application.DoEvents()
                       Next
                       Dim tab As Control = Find(Of Control)(gui.Customer, "tabCustomer")
                       ' The tab's bottom edge, its Top plus WindowHeight, must not pass the top
                       ' of the bottom panel that holds the buttons.
                       Assert.InRange(tab.Top + WindowHeight(tab), 0, Find(Of Control)(gui.Customer, "pnlBottom").Top)

                       ' These are declared outside the callback so the values measured inside the
                       ' contact screen can be asserted after it has closed.
                       Dim fieldsEnd, buttonsTop As Integer
                       OpenContacts(gui, Sub(contacts)
                                             For Each field As String In {"txtContactCode", "txtContactTitle", "txtContactCode"}
                                                 Find(Of TextBox)(contacts, field).Focus()
                                                 Application.DoEvents()
                                             Next
                                             Dim fields As Control = Find(Of Control)(contacts, "pnlMiddle")
                                             fieldsEnd = fields.Top + WindowHeight(fields)
                                             buttonsTop = Find(Of Control)(contacts, "pnlBottom").Top
                                             contacts.Close()
                                         End Sub)
                       Assert.InRange(fieldsEnd, 0, buttonsTop)
                   End Sub)
    End Sub

End Class

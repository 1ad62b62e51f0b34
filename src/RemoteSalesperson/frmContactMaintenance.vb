''' <summary>
''' Maintains the contacts of the one customer row passed to the constructor. A code typed into
''' txtContactCode or picked in the lookup is read through ContactDB, and the loaded contact can
''' then be edited, saved, reverted or deleted. Each action stores a state in _formState and passes
''' it to formStateHandler, which sets the buttons and switches the fields between read-only and
''' editable. Contact holds the current row and _oldContact the code last loaded, which LostFocus,
''' Cancel and LoadPreviousContact use to go back to it. _loading is set while controls are filled,
''' so the text and focus handlers ignore those changes. The field GotFocus handlers toggle iplSIP,
''' whose EnabledChanged handler resizes the panels.
''' </summary>
Public Class frmContactMaintenance

#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' Last iplSIP.VisibleDesktop rectangle; its height becomes pnlMain's height while iplSIP is
    ''' enabled.
    ''' </summary>
    Private VisibleRect As Rectangle
    ''' <summary>
    ''' Sum of the top, middle and bottom panel heights, taken once in Load and restored when iplSIP
    ''' is disabled.
    ''' </summary>
    Private pnlMainHeight As Integer
    ''' <summary>
    ''' Middle panel height taken in Load; the base for the shrunken height and the value restored
    ''' when iplSIP is disabled.
    ''' </summary>
    Private pnlMidHeight As Integer
    ''' <summary>
    ''' Only Y is set, to the top of the field that last got focus, so the middle panel can scroll
    ''' back to that field after resizing.
    ''' </summary>
    Private pnlScrollPoint As Point

    ''' <summary>
    ''' Current contact row, or Nothing when no contact is shown. formStateHandler reads
    ''' newContactFlag from it in several states, so it must be set before those states are applied.
    ''' </summary>
    Private Contact As BLL.Schemas.AR_Contact.AR_CustomerContactDataSetRow
    Private ContactDatabase As BLLDB.BLLDB.ContactDB
    Private customer As BLL.Schemas.AR_Customer.AR_CustomerDataSetRow
    ''' <summary>
    ''' Created on the first lookup click and then reused; txtContactCode_TextChanged reads its
    ''' SelectedRecID.
    ''' </summary>
    Private frmContactLookup As LibraryMaster.Lookup

    ''' <summary>
    ''' Screen state passed to formStateHandler: FORM_LOAD while nothing is loaded, RECORD_LOAD
    ''' once a contact is loaded, then EDIT_ClICKED, ADD_NEW, ACCEPT_CLICKED, CANCEL_CLICKED or
    ''' DELETE_CLICKED.
    ''' </summary>
    Private _formState As formState
    ''' <summary>
    ''' Code of the contact last loaded. An empty string means there is nothing to go back to.
    ''' </summary>
    Private _oldContact As String
    ''' <summary>
    ''' True while code fills the controls, so that the TextChanged, LostFocus and GotFocus handlers
    ''' of txtContactCode skip their work.
    ''' </summary>
    Private _loading As Boolean
    ''' <summary>
    ''' Guards txtContactCode_GotFocus so that a focus change during its save prompt does not start
    ''' a second prompt.
    ''' </summary>
    Private SaveChangeCalled As Boolean


#End Region

    ''' <summary>
    ''' Every query and new row is scoped to myCustomer's division and customer number.
    ''' </summary>
    Public Sub New(ByVal myCustomer As BLL.Schemas.AR_Customer.AR_CustomerDataSetRow)
        MyBase.New()
        InitializeComponent()
        customer = myCustomer
        ContactDatabase = New BLLDB.BLLDB.ContactDB(LibraryMaster.Database.dbConnection, COMPANY)
    End Sub

    ''' <summary>
    ''' Re-applied before every Show, so the filter always follows the current customer.
    ''' </summary>
    Private Sub InitContactLookup()
        With frmContactLookup

            .DbTableName = COMPANY + SEP + TBL_CONTACT
            .DbColumnName1 = "ContactCode"
            .DbColumnName2 = "ContactName"

            ' Limits the lookup to this customer's contacts. Both values pass through
            ' ConvertSingleQuote before being placed inside the quoted literals.
            .DbWhereClause = " where ARDivisionNo ='" & LibraryMaster.GenericFunctions.ConvertSingleQuote(customer.ARDivisionNo) & "'" & _
            " and CustomerNo= '" & LibraryMaster.GenericFunctions.ConvertSingleQuote(customer.CustomerNo) & "'"

            .GrdIDColumn = "0"
            ' Label and column pairs joined by colons, with pairs separated by semicolons.
            .GrdSortByColumns = "Contact Code:ContactCode;Name:ContactName"
            .DbSortByColumnName = "ContactCode"
            .DbSortOrder = "a"

            .SearchText = ""
            ' Ties the lookup to txtContactCode; a pick then comes back through that box's
            ' TextChanged handler.
            .TextBoxControl = txtContactCode
            .LoadLookup()
        End With
    End Sub
    ''' <summary>
    ''' Fills the form from the stored row, switches to RECORD_LOAD and records the code as
    ''' _oldContact. Finally always clears _loading, even if the load fails.
    ''' </summary>
    Private Sub LoadContact(ByVal division As String, ByVal CustomerNo As String, ByVal contactCode As String)
        Try
            _loading = True
            ' Reloads the row from the database, so any unsaved changes held in the previous
            ' Contact object are no longer shown.
            Contact = ContactDatabase.GetContact(division, CustomerNo, contactCode)
            With Contact
                ' Setting the code text raises TextChanged, which does nothing here because
                ' _loading is True.
                txtContactCode.Text = .ContactCode
                txtContactTitle.Text = .ContactTitle
                txtContactName.Text = .ContactName
                ' The box is ticked when the customer's own ContactCode equals the requested code:
                ' loading "JOHN" for a customer whose ContactCode is "JOHN" ticks it, and any
                ' other code clears it.
                If customer.ContactCode = contactCode Then 'visible only for customer file
                    chkPrimary.Checked = True
                Else
                    chkPrimary.Checked = False
                End If

                txtContactPhone1.Text = .TelephoneNo1
                txtContactExt1.Text = .TelephoneExt1
                txtContactPhone2.Text = .TelephoneNo2
                txtContactExt2.Text = .TelephoneExt2
                txtContactFax.Text = .FaxNo
                txtContactEmail.Text = .EmailAddress


            End With

            _formState = formState.RECORD_LOAD
            formStateHandler(_formState)
            ' Recorded only after a successful load, so a failed load keeps the previous code for
            ' LostFocus and Cancel.
            _oldContact = Contact.ContactCode

            ' Rebuilds the edit menu after each load, the same call Load makes.
            LibraryMaster.EditMenu.CreateMenu(Me, mnuMain, LibraryMaster.EditMenu.DFLT_EDIT_MENU_POSITION)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        Finally
            _loading = False
        End Try

    End Sub
    ''' <summary>
    ''' Sets the buttons and read-only state for a screen state. OKAY_CLICKED and ORDER_CLICKED,
    ''' and unknown values, change nothing.
    ''' </summary>
    Private Sub formStateHandler(ByVal state As formState)
        ' States are handled in groups. Only FORM_LOAD, ACCEPT_CLICKED, RECORD_LOAD and
        ' DELETE_CLICKED leave the fields read-only with OK shown; EDIT_ClICKED and ADD_NEW make
        ' them editable and show Accept and Cancel in place of OK.
        Try
            Select Case state
                Case formState.FORM_LOAD

                    btnAccept.Visible = False
                    btnOK.Visible = True
                    btnOK.Enabled = True
                    btnEdit.Visible = True
                    btnEdit.Enabled = False
                    btnCancel.Visible = True
                    btnCancel.Enabled = False
                    btnDelete.Visible = True
                    btnDelete.Enabled = False
                    makeReadonly(True)

                ' After a save, Edit is enabled whatever the user's rights, unlike RECORD_LOAD.
                Case formState.ACCEPT_CLICKED
                    btnAccept.Visible = False
                    btnOK.Visible = True
                    btnOK.Enabled = True
                    btnEdit.Visible = True
                    btnEdit.Enabled = True
                    btnCancel.Visible = True
                    btnCancel.Enabled = False
                    btnDelete.Visible = True
                    btnDelete.Enabled = False
                    makeReadonly(True)

                Case formState.RECORD_LOAD
                    'normal state after loading
                    btnAccept.Visible = False
                    btnAccept.Enabled = False
                    btnOK.Visible = True
                    btnOK.Enabled = True
                    btnEdit.Visible = True
                    ' Edit needs either the edit right, or the add right on a row whose
                    ' newContactFlag is "Y". "And" evaluates both sides, so Contact must not be
                    ' Nothing once the first test fails.
                    If UserRightsDB.AllowEditCustomer Then
                        btnEdit.Enabled = True
                    ElseIf UserRightsDB.AllowAddNewCustomer = True And Contact.newContactFlag = "Y" Then
                        btnEdit.Enabled = True
                    Else
                        btnEdit.Enabled = False
                    End If


                    btnCancel.Visible = True
                    btnCancel.Enabled = False
                    btnDelete.Visible = True
                    btnDelete.Enabled = False
                    makeReadonly(True)

                Case formState.EDIT_ClICKED
                    btnAccept.Visible = True
                    btnAccept.Enabled = True
                    btnCancel.Visible = True
                    btnCancel.Enabled = True
                    btnEdit.Visible = False
                    btnEdit.Enabled = False
                    btnOK.Visible = False
                    btnOK.Enabled = False
                    btnDelete.Visible = True
                    ' Delete is offered only in edit mode, and only for a "Y"-flagged row when the
                    ' user has the add right.
                    If Contact.newContactFlag = "Y" And UserRightsDB.AllowAddNewCustomer = True Then
                        btnDelete.Enabled = True
                    Else
                        btnDelete.Enabled = False
                    End If
                    makeReadonly(False)

                Case formState.CANCEL_CLICKED
                    btnAccept.Visible = False
                    btnCancel.Visible = True
                    btnCancel.Enabled = False
                    btnEdit.Visible = True
                    If UserRightsDB.AllowEditCustomer Then
                        btnEdit.Enabled = True
                    ElseIf UserRightsDB.AllowAddNewCustomer = True And Contact.newContactFlag = "Y" Then
                        btnEdit.Enabled = True
                    Else
                        btnEdit.Enabled = False
                    End If
                    btnOK.Visible = True
                    btnOK.Enabled = True
                    btnDelete.Visible = True
                    btnDelete.Enabled = False

                    makeReadonly(True)

                ' btnDelete.Visible is left as the previous state set it; only Enabled is cleared.
                Case formState.ADD_NEW
                    btnAccept.Visible = True
                    btnAccept.Enabled = True
                    btnOK.Visible = False
                    btnCancel.Visible = True
                    btnCancel.Enabled = True

                    btnEdit.Visible = False
                    btnDelete.Enabled = False

                    makeReadonly(False)


                ' These two states share an empty case, so passing them leaves the screen
                ' unchanged.
                Case formState.OKAY_CLICKED, formState.ORDER_CLICKED
                Case formState.DELETE_CLICKED

                    btnAccept.Visible = False
                    btnOK.Visible = True
                    btnOK.Enabled = True
                    btnEdit.Visible = True
                    btnEdit.Enabled = False
                    btnCancel.Visible = True
                    btnCancel.Enabled = False
                    btnDelete.Enabled = False
                    ' Clears the fields after the row is deleted. Setting the code text to "" runs
                    ' TextChanged, which only uppercases because _loading is False.
                    Form_Clean()
                    makeReadonly(True)

            End Select
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub
    ''' <summary>
    ''' An empty code means there is nothing to go back to, so the form is cleared and returned to
    ''' FORM_LOAD with no contact.
    ''' </summary>
    Private Sub LoadPreviousContact(ByVal PreviousContact As String)
        ' Otherwise the previous code is read again from the database through LoadContact.
        If PreviousContact = "" Then
            Form_Clean()
            ' Cleared here, so btnCancel_Click can see that there is no contact and stay in
            ' FORM_LOAD.
            Contact = Nothing
            _formState = formState.FORM_LOAD
            formStateHandler(_formState)
        Else
            LoadContact(customer.ARDivisionNo, customer.CustomerNo, PreviousContact)
        End If


    End Sub
    Private Sub txtContactCode_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtContactCode.GotFocus
        ' When focus arrives during an edit, the user is asked to save before the code can be
        ' changed. The flag is set around the prompt because Accept or Cancel may move focus and
        ' call this handler again.
        If Not _loading Then
            iplSIP.Enabled = True
            If _formState = formState.EDIT_ClICKED And Not SaveChangeCalled Then
                SaveChangeCalled = True
                SaveChangeToContact()
                SaveChangeCalled = False
            End If

        Else
            ' No panel is shown while controls are being filled.
            iplSIP.Enabled = False
        End If
    End Sub

    Private Sub txtContactCode_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtContactCode.LostFocus
        Dim newContact As String
        Try
            If Not _loading Then
                newContact = Trim(txtContactCode.Text)
                ' An unchanged or empty code does nothing, so leaving the box without typing never
                ' reloads the contact or prompts.
                If newContact = _oldContact Or newContact = "" Then
                Else
                    ' A known code is loaded at once; a pending edit is not saved first.
                    If ContactDatabase.ExistingContact(customer.ARDivisionNo, customer.CustomerNo, txtContactCode.Text) Then
                        LoadContact(customer.ARDivisionNo, customer.CustomerNo, txtContactCode.Text)
                    Else
                        ' In edit mode an unknown code is put back to the loaded one, so a row's
                        ' code cannot be changed by typing. Outside edit mode the user may add the
                        ' new code if they hold the add right; otherwise the previous contact
                        ' comes back.
                        If _formState <> formState.EDIT_ClICKED Then
                            If UserRightsDB.AllowAddNewCustomer Then
                                If MsgBox("The contact " & txtContactCode.Text & " was not found. Would you like to add this new contact?", MsgBoxStyle.OkCancel, "Information") = MsgBoxResult.Ok Then
                                    addNewContact(newContact)
                                Else
                                    LoadPreviousContact(_oldContact)
                                End If
                            Else
                                LoadPreviousContact(_oldContact)
                            End If

                        Else
                            txtContactCode.Text = _oldContact
                        End If
                    End If


                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    Private Sub txtContactCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtContactCode.TextChanged
        Try
            ' A non-empty SelectedRecID means the text came from a lookup pick. It is cleared
            ' after loading, so later typing only uppercases the box.
            If Not _loading Then
                'If from the lookup find the value 
                If Not (frmContactLookup Is Nothing) Then
                    If Not (frmContactLookup.SelectedRecID = "") Then
                        Dim contactCode As String = frmContactLookup.SelectedRecID

                        LoadContact(customer.ARDivisionNo, customer.CustomerNo, contactCode)
                        frmContactLookup.SelectedRecID = ""
                    Else
                        maskContactCode()
                    End If
                Else
                    maskContactCode()
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub
    Private Sub maskContactCode()
        ' Uppercases the box, so typed codes match the stored form.
        LibraryMaster.GenericFunctions.ConvertToUppercase(txtContactCode)
    End Sub
    Private Sub iplSIP_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles iplSIP.EnabledChanged
        Try
            ' The panel is disabled from the field handlers and from txtContactCode_GotFocus while
            ' loading.
            If iplSIP.Enabled = False Then
                ' Hiding the panel restores the saved heights; the docking changes made when it
                ' was shown are left as they are. The fields panel's own height is set back too, so
                ' that the next undocking starts from it: Mono then puts back the height set last
                ' without resizing the panel's window.
                pnlMain.Height = pnlMainHeight
                pnlMiddle.Height = pnlMidHeight

            Else
                ' Undocked first so the heights can be set, then re-docked with the middle panel
                ' filling the space. Example: with pnlMainHeight 268, pnlMidHeight 200 and a
                ' visible height of 188, pnlMain becomes 188 and pnlMiddle becomes 200 - (268 -
                ' 188) = 120.
                pnlMiddle.Dock = DockStyle.None
                pnlMain.Dock = DockStyle.None
                VisibleRect = iplSIP.VisibleDesktop
                pnlMain.Height = VisibleRect.Height
                pnlMiddle.Height = pnlMidHeight - (pnlMainHeight - VisibleRect.Height)
                pnlBottom.Dock = DockStyle.Bottom
                pnlMiddle.Dock = DockStyle.Fill
                ' Scrolls to the Y of the field that last got focus, so it stays in view above the
                ' panel.
                pnlMiddle.AutoScrollPosition = pnlScrollPoint

            End If
        Catch ex As Exception

        End Try


    End Sub
    ''' <summary>
    ''' Clears the fields on screen only; Contact and _oldContact are left as they are.
    ''' </summary>
    Private Sub Form_Clean()
        txtContactCode.Text = ""
        txtContactTitle.Text = ""
        txtContactName.Text = ""
        chkPrimary.Checked = False
        txtContactEmail.Text = ""
        txtContactPhone1.Text = ""
        txtContactExt1.Text = ""
        txtContactPhone2.Text = ""
        txtContactExt2.Text = ""
        txtContactFax.Text = ""

    End Sub
    ''' <summary>
    ''' Builds an unsaved row for the typed code with every text column blank, so no column is left
    ''' null. The "Y" flag is what lets the add right edit and delete it.
    ''' </summary>
    Private Sub addNewContact(ByVal contactCode As String)
        Contact = ContactDatabase.newContact
        With Contact
            .ContactName = ""
            .ContactTitle = ""
            .AddressLine1 = ""
            .AddressLine2 = ""
            .AddressLine3 = ""
            .ZipCode = ""
            .City = ""
            .State = ""
            .newContactFlag = "Y"
            .ContactNotes = ""
            .TelephoneExt1 = ""
            .TelephoneExt2 = ""
            .TelephoneNo1 = ""
            .TelephoneNo2 = ""
            .EmailAddress = ""
            .FaxNo = ""
            .ARDivisionNo = customer.ARDivisionNo
            .CustomerNo = customer.CustomerNo
            ' AAAAAAAAAAAAAAAAAAA joins, in this order, the division, the customer number passed
            ' to Pad with width 7 and a right space fill, and the contact code passed to Pad with
            ' width 10 and the same fill.
            .AAAAAAAAAAAAAAAAAAA = customer.ARDivisionNo & BLLDB.BLLDB.general.Pad(customer.CustomerNo, 7, BLLDB.BLLDB.general.PadLocation.epadright, " ") & BLLDB.BLLDB.general.Pad(contactCode, 10, BLLDB.BLLDB.general.PadLocation.epadright, " ")
        End With
        'make sure this is unchecked
        chkPrimary.Checked = False
        ' _oldContact is not changed, so Cancel on the new row returns to the contact shown
        ' before.
        _formState = formState.ADD_NEW
        formStateHandler(_formState)

    End Sub

    Private Sub frmContactMaintenance_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' Runs while frmContactLookup is still set, so the cleared code goes through TextChanged
        ' first.
        Form_Clean()
        frmContactLookup = Nothing
        Contact = Nothing
        ContactDatabase = Nothing
    End Sub

    Private Sub frmContactMaintenance_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Closed by the user, the screen is not reused: the next customer's Contacts builds a new
        ' one, as after OK.
        If Not ClosedByGUI Then
            GUI.Contact = Nothing
        End If
    End Sub

    Private Sub frmContactMaintenance_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set so the layout and state changes below do not trigger the text and focus handlers.
        _loading = True
        pnlMiddle.Dock = DockStyle.Fill
        ' Measured after docking the middle panel; these heights are the baseline used each time
        ' iplSIP is enabled or disabled.
        pnlMainHeight = pnlTop.Height + pnlMiddle.Height + pnlBottom.Height
        pnlMidHeight = pnlMiddle.Height

        LibraryMaster.EditMenu.CreateMenu(Me, mnuMain, LibraryMaster.EditMenu.DFLT_EDIT_MENU_POSITION)

        _formState = formState.FORM_LOAD
        formStateHandler(_formState)
        _loading = False
    End Sub
    ''' <summary>
    ''' txtContactCode is not included, so the code box stays editable in every state for lookups
    ''' and new codes. The border style is the same whichever mode is set.
    ''' </summary>
    Private Sub makeReadonly(ByVal myreadonly As Boolean)
        Dim myBorderStyle As System.Windows.Forms.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle

        txtContactTitle.ReadOnly = myreadonly
        txtContactTitle.BorderStyle = myBorderStyle

        txtContactName.ReadOnly = myreadonly
        txtContactName.BorderStyle = myBorderStyle

        txtContactPhone1.ReadOnly = myreadonly
        txtContactPhone1.BorderStyle = myBorderStyle

        txtContactPhone2.ReadOnly = myreadonly
        txtContactPhone2.BorderStyle = myBorderStyle

        txtContactExt1.ReadOnly = myreadonly
        txtContactExt1.BorderStyle = myBorderStyle

        txtContactExt2.ReadOnly = myreadonly
        txtContactExt2.BorderStyle = myBorderStyle

        txtContactFax.ReadOnly = myreadonly
        txtContactFax.BorderStyle = myBorderStyle

        txtContactEmail.ReadOnly = myreadonly
        txtContactEmail.BorderStyle = myBorderStyle

        ' Always disabled: the primary tick only shows whether the customer's ContactCode matches
        ' and is never edited here.
        chkPrimary.Enabled = False


    End Sub
    
    ''' <summary>
    ''' Copies every edited field back into the row and sets Modified. Division and customer number
    ''' always come from this form's customer.
    ''' </summary>
    Private Sub SaveToContactFromGUI(ByVal contactRow As BLL.Schemas.AR_Contact.AR_CustomerContactDataSetRow)
        With contactRow
            .ARDivisionNo = customer.ARDivisionNo
            .CustomerNo = customer.CustomerNo
            .ContactCode = modGeneral.ConvertFromNull(txtContactCode)
            .ContactTitle = modGeneral.ConvertFromNull(txtContactTitle)
            .ContactName = modGeneral.ConvertFromNull(txtContactName)
            .TelephoneNo1 = modGeneral.ConvertFromNull(txtContactPhone1)
            .TelephoneExt1 = modGeneral.ConvertFromNull(txtContactExt1)
            .TelephoneNo2 = modGeneral.ConvertFromNull(txtContactPhone2)
            .TelephoneExt2 = modGeneral.ConvertFromNull(txtContactExt2)
            .FaxNo = modGeneral.ConvertFromNull(txtContactFax)
            .EmailAddress = modGeneral.ConvertFromNull(txtContactEmail)
            .Modified = True
        End With


    End Sub
    
    ''' <summary>
    ''' Switches to edit mode without reading the database again; the loaded row is edited in place.
    ''' </summary>
    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        _formState = formState.EDIT_ClICKED
        formStateHandler(_formState)
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' Closes this screen and returns to the customer screen, dropping any edit in progress
            ' without a prompt.
            GUI.closeContact()
            GUI.showCustomer()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' A new row has no stored version to go back to, so the previous contact is loaded. A
        ' stored row has its edit cancelled and is then read again by the code shown in the box.
        If Contact.RowState = DataRowState.Added Then
            LoadPreviousContact(_oldContact)
        Else
            Contact.CancelEdit()
            LoadContact(customer.ARDivisionNo, customer.CustomerNo, txtContactCode.Text)
        End If
        ' Set after the reload, so it replaces the RECORD_LOAD that LoadContact sets. With no
        ' contact to go back to, the screen stays in FORM_LOAD.
        If Contact Is Nothing Then Exit Sub
        _formState = formState.CANCEL_CLICKED
        formStateHandler(formState.CANCEL_CLICKED)

    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Try
            If MsgBox("Would you like to delete contact " & txtContactCode.Text & "?", MsgBoxStyle.OkCancel, "Information") = MsgBoxResult.Ok Then
                ' Deletes through ContactDB. Contact and _oldContact still refer to the deleted
                ' code afterwards, and only the screen is cleared.
                ContactDatabase.Delete(Contact)
                _formState = formState.DELETE_CLICKED
                formStateHandler(formState.DELETE_CLICKED)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub


    Private Sub btnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccept.Click

        Try

            ' The form values are written into the row before validation, since IsValid checks the
            ' row, not the controls.
            SaveToContactFromGUI(Contact)

            If ContactDatabase.IsValid(Contact) Then
                'housekeeping
                ContactDatabase.Save(Contact, customer)

                _formState = formState.ACCEPT_CLICKED
                formStateHandler(_formState)
            Else
                ' Shows the message ContactDB left in general.ErrMsg.
                MsgBox(BLLDB.BLLDB.general.ErrMsg, MsgBoxStyle.Information, "Invalid fields")
                ' Only a stored row is reverted (rejecting a new row would take it out of its
                ' table). The typed values and the edit state stay, so the user can correct them
                ' and accept again.
                If Contact.RowState <> DataRowState.Added Then Contact.RejectChanges()

            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            ' Any failure of the revert is swallowed so the first error's message is the only one
            ' shown.
            Try
                Contact.RejectChanges()
            Catch ex2 As Exception
            End Try
        End Try
    End Sub


    Private Sub btnLookup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLookup.Click
        Try

            ' Cancel keeps the edit, so the lookup does not open.
            If _formState = formState.EDIT_ClICKED Then
                If SaveChangeToContact() = MsgBoxResult.Cancel Then
                    Exit Sub
                End If

            End If

            ' The lookup is created once and kept; Closed releases it.
            If frmContactLookup Is Nothing Then
                frmContactLookup = New LibraryMaster.Lookup()
            End If

            InitContactLookup()
            frmContactLookup.Show()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try


    End Sub
    ''' <summary>
    ''' Yes runs Accept, No runs Cancel, and Cancel leaves the edit as it is. A Yes whose save fails
    ''' leaves the edit as well, and answers Cancel.
    ''' </summary>
    Private Function SaveChangeToContact() As MsgBoxResult
        Dim rslt As MsgBoxResult = MsgBox("Save any changes to contact " & txtContactCode.Text & "?", MsgBoxStyle.YesNoCancel, "Information")
        If rslt = MsgBoxResult.Yes Then
            ' Accept runs as if clicked. Success is judged by whether it reached ACCEPT_CLICKED,
            ' since btnAccept_Click returns nothing.
            btnAccept_Click(btnAccept, Nothing)
            SaveChangeToContact = IIf(_formState = formState.ACCEPT_CLICKED, MsgBoxResult.Yes, MsgBoxResult.Cancel)
        ElseIf rslt = MsgBoxResult.No Then
            ' Cancel runs as if clicked, which reloads or replaces the contact.
            btnCancel_Click(btnCancel, Nothing)
            SaveChangeToContact = MsgBoxResult.No
        Else
            SaveChangeToContact = MsgBoxResult.Cancel
        End If

    End Function

    Private Sub txtContactExt1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtContactExt1.GotFocus
        ' Every editable field records its own Y here before enabling the panel;
        ' iplSIP_EnabledChanged scrolls to this point.
        pnlScrollPoint.Y = txtContactExt1.Location.Y
        ' The panel is enabled only for an editable field, so read-only fields never shrink the
        ' screen.
        If txtContactExt1.ReadOnly = False Then
            iplSIP.Enabled = True
        Else
            iplSIP.Enabled = False
        End If
    End Sub

    Private Sub txtContactExt2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtContactExt2.GotFocus
        pnlScrollPoint.Y = txtContactExt2.Location.Y
        If txtContactExt2.ReadOnly = False Then
            iplSIP.Enabled = True
        Else
            iplSIP.Enabled = False
        End If
    End Sub

    Private Sub txtContactFax_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtContactFax.GotFocus
        pnlScrollPoint.Y = txtContactFax.Location.Y
        If txtContactFax.ReadOnly = False Then
            iplSIP.Enabled = True
        Else
            iplSIP.Enabled = False
        End If
    End Sub

    Private Sub txtContactPhone1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtContactPhone1.GotFocus
        pnlScrollPoint.Y = txtContactPhone1.Location.Y
        If txtContactPhone1.ReadOnly = False Then
            iplSIP.Enabled = True
        Else
            iplSIP.Enabled = False
        End If
    End Sub

    Private Sub txtContactPhone2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtContactPhone2.GotFocus
        pnlScrollPoint.Y = txtContactPhone2.Location.Y
        If txtContactPhone2.ReadOnly = False Then
            iplSIP.Enabled = True
        Else
            iplSIP.Enabled = False
        End If
    End Sub

    Private Sub txtContactTitle_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtContactTitle.GotFocus
        pnlScrollPoint.Y = txtContactTitle.Location.Y
        If txtContactTitle.ReadOnly = False Then
            iplSIP.Enabled = True
        Else
            iplSIP.Enabled = False
        End If
    End Sub

    Private Sub txtContactName_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtContactName.GotFocus
        pnlScrollPoint.Y = txtContactName.Location.Y
        If txtContactName.ReadOnly = False Then
            iplSIP.Enabled = True
        Else
            iplSIP.Enabled = False
        End If
    End Sub

    Private Sub txtContactEmail_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtContactEmail.GotFocus
        pnlScrollPoint.Y = txtContactEmail.Location.Y
        If txtContactEmail.ReadOnly = False Then
            iplSIP.Enabled = True
        Else
            iplSIP.Enabled = False
        End If


    End Sub

    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        ' LoadAbout is called before each Show.
        frmAbout.LoadAbout()
        frmAbout.Show()
    End Sub


    Private Sub mnuSync_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSync.Click
        ' LoadSync is called before each Show.
        frmSync.LoadSync()
        frmSync.Show()

    End Sub
End Class

' Shows, adds and edits the memos of one customer, and doubles as a read-only popup when
' constructed with a memo row. The memo code box drives the form: leaving it, or picking a code in
' the shared Lookup form, loads the memo through MemoDB, and an unknown code may start a new row
' when MemoRight is "2". Each transition calls formStateHandler, which sets button visibility,
' swaps the date picker with txtMemoDummy and locks fields by state and MemoRight. _Loading must
' be True while code fills fields, so the TextChanged and LostFocus handlers ignore text set by
' the program. Accept copies the fields into _Memo, validates and saves it, then returns the form
' to its empty, locked state.
Imports LibraryMaster.general
Imports LibraryMaster.DateTimePicker
Imports BLLDB.BLLDB
Imports BLL.Schemas
Imports BLL.BLLBases

Public Class frmMemo

#Region "Data Members"
    ''' <summary>
    ''' Created on the first lookup click and reused afterwards, so its SelectedRecID can still be
    ''' read when txtMemoCode changes.
    ''' </summary>
    Dim frmMemoLookup As LibraryMaster.Lookup
    Dim _Customer As AR_Customer.AR_CustomerDataSetRow
    Dim _MemoDB As MemoDB
    ''' <summary>
    ''' The row being shown or edited; set back to Nothing whenever the form is cleared.
    ''' </summary>
    Dim _Memo As AR_CustomerMemo.AR_CustomerMemoDataSetRow
    ''' <summary>
    ''' When set, the form opens as a read-only popup for this memo instead of the empty form.
    ''' </summary>
    Dim _AutoMemo As AR_CustomerMemo.AR_CustomerMemoDataSetRow = Nothing

    Dim _formState As formState
    ''' <summary>
    ''' While True, the code-box handlers do nothing, so text written by the program is not treated
    ''' as user input.
    ''' </summary>
    Dim _Loading As Boolean
    ''' <summary>
    ''' Memo box height and button top as laid out, captured on load so the input-panel handler can
    ''' restore them.
    ''' </summary>
    Dim MemoHeight As Integer
    Dim ButtonTop As Integer

    Private WithEvents MemoDatePicker As LibraryMaster.DateTimePickerControl.DateTimePicker = Nothing


#End Region

#Region "Constructor"
    Public Sub New(ByVal theCustomer As AR_Customer.AR_CustomerDataSetRow, Optional ByVal theAutoMemo As AR_CustomerMemo.AR_CustomerMemoDataSetRow = Nothing)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        _Customer = theCustomer
        ' One MemoDB per form, bound to the shared connection and the current company, serves
        ' every read, sequence lookup and save.
        _MemoDB = New MemoDB(LibraryMaster.Database.dbConnection, COMPANY)

        ' The picker takes the label's place and size in the same parent, and the label is then
        ' removed, so lblMemoDate must not be used after construction.
        MemoDatePicker = New LibraryMaster.DateTimePickerControl.DateTimePicker
        MemoDatePicker.Location = lblMemoDate.Location
        MemoDatePicker.Size = lblMemoDate.Size

        lblMemoDate.Parent.Controls.Add(MemoDatePicker)
        lblMemoDate.Parent.Controls.Remove(lblMemoDate)

        If Not theAutoMemo Is Nothing Then
            _AutoMemo = theAutoMemo
        End If
    End Sub
#End Region


#Region "Handlers"


#Region "Load & Close Form Event Handlers"
    Private Sub frmMemo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            MinimizeBox = False


            ' Set before any field is touched so the code-box handlers stay quiet during setup;
            ' the Finally clears it even if setup throws.
            _Loading = True

            ' Baseline sizes for SIP_EnabledChanged; they must be read before the input panel can
            ' change them.
            MemoHeight = txtMemo.Height
            ButtonTop = btnAccept.Top
            LibraryMaster.EditMenu.CreateMenu(Me, mnuMain, LibraryMaster.EditMenu.DFLT_EDIT_MENU_POSITION)

            If _AutoMemo Is Nothing Then
                _formState = formState.FORM_LOAD
                formStateHandler(_formState)
            Else
                ' LoadMemo ends in RECORD_LOAD, so RECORD_READONLY must be applied after it to give
                ' the read-only popup.
                LoadMemo(_AutoMemo.ARDivisionNo, _AutoMemo.CustomerNo, _AutoMemo.MemoCode)
                _formState = formState.RECORD_READONLY
                formStateHandler(_formState)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        Finally
            _Loading = False
        End Try
    End Sub

    ''' <summary>
    ''' Closing the form other than through the GUI shuts down the whole application; errors here
    ''' are ignored so the form still closes.
    ''' </summary>
    Private Sub frmMemo_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Marks the form as closing; formStateHandler has no case for FORM_CLOSED.
        _formState = formState.FORM_CLOSED
        Try
            If Not ClosedByGUI Then
                CloseApp()
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "Field Event Handlers"
    ''' <summary>
    ''' The input panel is shown only for an editable box; its EnabledChanged handler then resizes
    ''' the layout.
    ''' </summary>
    Private Sub txtMemoCode_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMemoCode.GotFocus
        If txtMemoCode.ReadOnly = False Then
            Me.SIP.Enabled = True
        Else
            Me.SIP.Enabled = False
        End If
    End Sub

    Private Sub txtMemoCode_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMemoCode.LostFocus

        Try
            ' Only user edits count: with _Loading set, LoadMemo writing txtMemoCode does not
            ' trigger a second load.
            If _Loading = False Then
                Dim tmpString As String = Trim(txtMemoCode.Text)

                ' An empty or whitespace-only code does nothing; a read-only code box is never
                ' looked up.
                If tmpString <> "" And txtMemoCode.ReadOnly = False Then

                    ' An existing code loads that memo; an unknown code may become a new memo only
                    ' for MemoRight "2", and every other path clears the form back to FORM_LOAD.
                    If _MemoDB.ExistingMemo(_Customer.ARDivisionNo, _Customer.CustomerNo, tmpString) Then
                        LoadMemo(_Customer.ARDivisionNo, _Customer.CustomerNo, tmpString)
                    ElseIf UserRightsDB.MemoRight = "2" Then
                        Dim msgResult As MsgBoxResult
                        msgResult = MsgBox("The memo " & txtMemoCode.Text & " was not found. Would you like to add this new memo?", MsgBoxStyle.OkCancel, "Information")

                        If msgResult = MsgBoxResult.Ok Then
                            addNewMemo(tmpString)
                        Else
                            CleanMemo()
                        End If
                    Else
                        CleanMemo()
                    End If

                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub txtMemoCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMemoCode.TextChanged
        Try

            If Not _Loading Then

                ' The lookup writes the chosen code into txtMemoCode, so this change carries a
                ' pending SelectedRecID: the memo is loaded and the ID cleared so later typing
                ' only uppercases.
                If Not (frmMemoLookup Is Nothing) Then

                    If frmMemoLookup.SelectedRecID <> "" Then

                        Dim tmpMemo As String = frmMemoLookup.SelectedRecID

                        LoadMemo(_Customer.ARDivisionNo, _Customer.CustomerNo, tmpMemo)

                        frmMemoLookup.SelectedRecID = ""

                    Else
                        maskMemoCode()
                    End If

                Else
                    maskMemoCode()
                End If

            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub maskMemoCode()
        ' Setting Text moves the caret, so its position is saved and put back so typing continues
        ' where it was.
        Dim tmpSelStart As Integer = txtMemoCode.SelectionStart
        txtMemoCode.Text = UCase(txtMemoCode.Text)
        txtMemoCode.SelectionStart = tmpSelStart

    End Sub

    Private Sub txtSubject_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSubject.GotFocus
        If txtSubject.ReadOnly = False Then
            Me.SIP.Enabled = True
        Else
            Me.SIP.Enabled = False
        End If
    End Sub

    Private Sub txtMemo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMemo.GotFocus
        If txtMemo.ReadOnly = False Then
            Me.SIP.Enabled = True
        Else
            Me.SIP.Enabled = False
        End If
    End Sub

    Private Sub btnLookup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLookup.Click
        Try
            If frmMemoLookup Is Nothing Then
                frmMemoLookup = New LibraryMaster.Lookup
            End If


            With frmMemoLookup
                .DbTableName = COMPANY & SEP & TBL_ARMEMO
                .DbColumnName1 = "MemoCode"
                .DbColumnName2 = "MemoDesc"
                .DbColumnName3 = "MemoDate"

                ' Single quotes are doubled so a value such as O'Neil becomes 'O''Neil' and stays
                ' inside the SQL string literal.
                .DbWhereClause = " where ARDivisionNo ='" & Replace(_Customer.ARDivisionNo, "'", "''") & "' and CustomerNo= '" & Replace(_Customer.CustomerNo, "'", "''") & "'"
                ' Pairs of grid caption and column, "Caption:Column", separated by semicolons.
                .GrdSortByColumns = "Memo Code:MemoCode;Description:MemoDesc;Date:MemoDate"
                .GrdIDColumn = "0"
                ' Ties the lookup to the code box; the selection reaches this form through
                ' txtMemoCode_TextChanged.
                .TextBoxControl = txtMemoCode


                .DbSortByColumnName = "MemoCode"
                .DbSortOrder = "a"
                .SearchText = ""
                .LoadLookup()
                .Show()
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly)
        End Try
    End Sub
#End Region

#Region "Command Button Event Handlers"
    Private Sub btnBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack.Click
        Main.GUI.showCustomer()
        Main.GUI.closeMemo()
    End Sub
    Private Sub btnAccept_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAccept.Click
        Try
            SaveToMemoFromGUI(_Memo)
            ' When validation fails the fields and _Memo stay as they are, so the user can correct
            ' them and accept again.
            If _MemoDB.IsValid(_Memo) Then
                _MemoDB.Save(_Memo, _Customer)
                ' The fields are cleared and _Memo released before the state change, so the locked
                ' form shows no stale memo.
                Form_Clean()

                _Memo = Nothing
                _formState = formState.ACCEPT_CLICKED
                formStateHandler(_formState)

            Else
                MsgBox(general.ErrMsg, MsgBoxStyle.Information, "Invalid fields")
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Yes runs the accept path, No the cancel path; dismissing the box returns Cancel and leaves
    ''' the form as it is.
    ''' </summary>
    Private Function SaveChangeToMemo() As MsgBoxResult
        Dim msgResult As MsgBoxResult

        msgResult = MsgBox("Save any changes to memo " & txtMemoCode.Text & "?", MsgBoxStyle.YesNoCancel, "Information")

        If msgResult = MsgBoxResult.Yes Then
            btnAccept_Click(btnAccept, Nothing)

            Return MsgBoxResult.Yes
        ElseIf msgResult = MsgBoxResult.No Then
            btnCancel_Click(btnCancel, Nothing)

            Return MsgBoxResult.No
        End If

        Return MsgBoxResult.Cancel

    End Function

    ''' <summary>
    ''' Drops the unsaved fields and row without touching the database and returns to the locked
    ''' state.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Form_Clean()

        _Memo = Nothing
        _formState = formState.CANCEL_CLICKED
        formStateHandler(formState.CANCEL_CLICKED)
    End Sub

    ''' <summary>
    ''' Only the read-only popup shows this button; it closes the popup through the GUI.
    ''' </summary>
    Private Sub btnOkay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOkay.Click
        Main.GUI.closeAutoMemo()
    End Sub
#End Region

#Region "Menu Handlers"
    Private Sub mnuSync_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSync.Click
        Main.frmSync.LoadSync()
        Main.frmSync.Show()
    End Sub

    Private Sub mnuAboutSP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAboutSP.Click
        Main.frmAbout.LoadAbout()
        Main.frmAbout.Show()
    End Sub

    Private Sub SIP_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SIP.EnabledChanged
        Try
            If SIP.Enabled Then
                ' The memo box shrinks and the buttons rise by the panel's height, e.g. a
                ' 120-pixel box under an 80-pixel panel becomes 40 pixels, and all four buttons
                ' share btnAccept's new top.
                txtMemo.Height = MemoHeight - SIP.Bounds.Height
                btnAccept.Top = ButtonTop - SIP.Bounds.Height
                btnCancel.Top = btnAccept.Top
                btnBack.Top = btnAccept.Top
                btnOkay.Top = btnAccept.Top

            Else
                txtMemo.Height = MemoHeight
                btnAccept.Top = ButtonTop
                btnCancel.Top = ButtonTop
                btnBack.Top = ButtonTop
                btnOkay.Top = ButtonTop

            End If
        Catch ex As Exception
        End Try
    End Sub

#End Region

#End Region


#Region "Methods"
    ''' <summary>
    ''' Fills the fields with _Loading set and ends in RECORD_LOAD. _Loading is always False
    ''' afterwards, even if the caller had set it.
    ''' </summary>
    Private Sub LoadMemo(ByVal division As String, ByVal CustomerNo As String, ByVal memo As String)

        Try
            _Loading = True

            ' LoadMemo has no check for a missing memo; any exception, including one from the fill
            ' below, is shown in a message box and the state is not changed.
            _Memo = _MemoDB.GetMemo(division, CustomerNo, memo)

            With _Memo
                txtMemoCode.Text = .MemoCode
                txtSubject.Text = .MemoDesc
                txtMemo.TextAlign = HorizontalAlignment.Left
                txtMemo.AcceptsReturn = True
                txtMemo.Text = DisplayText(.MemoText)
                ' The stored date is in MAS format and is shown in the picker as short-date text.
                MemoDatePicker.Text = translateFromMASDate(.MemoDate, DateFormat.SHORT_DATE)
            End With

            _formState = formState.RECORD_LOAD
            formStateHandler(_formState)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        Finally
            _Loading = False
        End Try
    End Sub


    ''' <summary>
    ''' Maps MemoRight onto the code box and date picker: "2" makes the subject writable and enables
    ''' the picker, "3" enables the subject and picker, any other right hides the code box and
    ''' disables the picker; the lookup button is hidden in every case.
    ''' </summary>
    Private Sub makeVisiableEnable()

        If UserRightsDB.MemoRight = "2" Then
            Me.txtMemoCode.Visible = True
            Me.btnLookup.Visible = False

            Me.txtSubject.ReadOnly = False
            MemoDatePicker.Enabled = True
        ElseIf UserRightsDB.MemoRight = "3" Then
            Me.txtMemoCode.Visible = True
            Me.btnLookup.Visible = False

            Me.txtSubject.Enabled = True
            MemoDatePicker.Enabled = True
        Else
            Me.txtMemoCode.Visible = False
            Me.btnLookup.Visible = False

            MemoDatePicker.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Locks or unlocks the subject, body and date placeholder together, while the code box gets
    ''' the opposite setting: with True only the code can be typed, with False only the memo
    ''' contents.
    ''' </summary>
    Private Sub makeReadOnly(ByVal myReadOnly As Boolean)

        Dim myBorder As System.Windows.Forms.BorderStyle = BorderStyle.FixedSingle


        Me.txtMemoCode.ReadOnly = Not (myReadOnly)
        Me.txtMemoCode.BorderStyle = myBorder

        Me.txtSubject.ReadOnly = myReadOnly
        Me.txtSubject.BorderStyle = myBorder

        Me.txtMemo.ReadOnly = myReadOnly
        Me.txtMemo.BorderStyle = myBorder

        Me.txtMemoDummy.ReadOnly = myReadOnly

    End Sub

    ''' <summary>
    ''' FORM_LOAD is the empty form, RECORD_LOAD a memo loaded, ADD_NEW a new memo and
    ''' RECORD_READONLY the read-only popup. MemoRight "2" may edit, "3" may only look up and view,
    ''' any other value may only view. ACCEPT_CLICKED, CANCEL_CLICKED and ADD_NEW do not consult
    ''' MemoRight.
    ''' </summary>
    Private Sub formStateHandler(ByVal state As formState)

        Select Case state
            Case formState.FORM_LOAD

                If UserRightsDB.MemoRight = "2" Then
                    Me.btnAccept.Visible = True
                    Me.btnAccept.Enabled = False

                    Me.btnCancel.Visible = True
                    Me.btnCancel.Enabled = False

                    Me.btnBack.Visible = True
                    Me.btnBack.Enabled = True

                    Me.btnOkay.Visible = False
                    Me.btnOkay.Enabled = False

                    Me.btnLookup.Visible = True

                ElseIf UserRightsDB.MemoRight = "3" Then
                    Me.btnAccept.Visible = False
                    Me.btnCancel.Visible = False

                    Me.btnBack.Visible = True
                    Me.btnBack.Enabled = True

                    Me.btnOkay.Visible = False
                    Me.btnOkay.Enabled = False

                    Me.btnLookup.Visible = True

                Else
                    Me.btnAccept.Visible = False
                    Me.btnCancel.Visible = False

                    Me.btnLookup.Visible = False

                    Me.btnBack.Visible = True
                    Me.btnBack.Enabled = True

                    Me.btnOkay.Visible = False
                    Me.btnOkay.Enabled = False
                End If

                ' With no memo loaded the picker is hidden and the placeholder box stands in its
                ' place.
                Me.MemoDatePicker.Visible = False
                Me.txtMemoDummy.Visible = True


                ' Only the code box stays writable, so the user can type a code to load or add.
                makeReadOnly(True)

            Case formState.RECORD_LOAD
                If UserRightsDB.MemoRight = "2" Then
                    Me.btnAccept.Visible = True
                    Me.btnAccept.Enabled = True

                    Me.btnCancel.Visible = True
                    Me.btnCancel.Enabled = True

                    Me.btnBack.Visible = True
                    Me.btnBack.Enabled = True

                    Me.btnOkay.Visible = False
                    Me.btnOkay.Enabled = False

                    Me.btnLookup.Visible = True
                ElseIf UserRightsDB.MemoRight = "3" Then
                    Me.btnAccept.Visible = False
                    Me.btnCancel.Visible = False

                    Me.btnBack.Visible = True
                    Me.btnBack.Enabled = True

                    Me.btnOkay.Visible = False
                    Me.btnOkay.Enabled = False

                    Me.btnLookup.Visible = True

                Else
                    Me.btnAccept.Visible = False
                    Me.btnCancel.Visible = False

                    Me.btnBack.Visible = True
                    Me.btnBack.Enabled = True

                    Me.btnOkay.Visible = False
                    Me.btnOkay.Enabled = False

                    Me.btnLookup.Visible = False
                End If

                Me.MemoDatePicker.Visible = True
                Me.txtMemoDummy.Visible = False

                makeReadOnly(False)

            ' After accept or cancel the form goes back to the empty layout with disabled Accept
            ' and Cancel, whatever MemoRight is.
            Case formState.ACCEPT_CLICKED, formState.CANCEL_CLICKED
                Me.btnAccept.Visible = True
                Me.btnAccept.Enabled = False
                Me.btnCancel.Visible = True
                Me.btnCancel.Enabled = False

                Me.btnBack.Visible = True
                Me.btnBack.Enabled = True

                Me.btnOkay.Visible = False
                Me.btnOkay.Enabled = False

                Me.btnLookup.Visible = True

                Me.MemoDatePicker.Visible = False
                Me.txtMemoDummy.Visible = True

                makeReadOnly(True)

            ' A new memo unlocks subject, body and date and locks the code box, so the code typed
            ' earlier cannot change before it is saved.
            Case formState.ADD_NEW
                Me.btnAccept.Visible = True
                Me.btnAccept.Enabled = True
                Me.btnCancel.Visible = True
                Me.btnCancel.Enabled = True

                Me.btnBack.Visible = True
                Me.btnBack.Enabled = True

                Me.btnOkay.Visible = False
                Me.btnOkay.Enabled = False

                Me.btnLookup.Visible = True

                Me.MemoDatePicker.Visible = True
                Me.txtMemoDummy.Visible = False

                makeReadOnly(False)

            Case formState.RECORD_READONLY
                Me.btnAccept.Visible = False
                Me.btnAccept.Enabled = False
                Me.btnCancel.Visible = False
                Me.btnCancel.Enabled = False
                Me.btnBack.Visible = False
                Me.btnBack.Enabled = False
                Me.btnOkay.Visible = True
                Me.btnOkay.Enabled = True

                Me.btnLookup.Visible = False
                Me.MemoDatePicker.Visible = False

                Me.txtMemoDummy.Visible = True
                ' The placeholder shows the date as text, since the picker is hidden in the popup.
                Me.txtMemoDummy.Text = MemoDatePicker.Text

                makeReadOnly(True)
                ' makeReadOnly(True) leaves the code box writable, so the popup locks it
                ' afterwards to keep every field read-only.
                Me.txtMemoCode.ReadOnly = True
        End Select

    End Sub

    ''' <summary>
    ''' Exceptions are shown and swallowed, so the caller's IsValid check then runs on whatever
    ''' fields were copied.
    ''' </summary>
    Private Sub SaveToMemoFromGUI(ByVal memo As AR_CustomerMemo.AR_CustomerMemoDataSetRow)

        Try
            With memo
                .ARDivisionNo = memo.ARDivisionNo
                .CustomerNo = memo.CustomerNo
                ' Leading and trailing spaces are trimmed, matching the trimmed code used for the
                ' lookup.
                .MemoCode = Trim(txtMemoCode.Text)
                ' The picker's value is written back in MAS format, the same format LoadMemo
                ' reads.
                .MemoDate = translateToMASDate(MemoDatePicker.Value)

                .MemoDesc = ConvertFromNull(txtSubject)
                .MemoText = ConvertFromNull(txtMemo)
                .Modified = True
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub

    Private Sub addNewMemo(ByVal MemoCode As String)
        ' The new row gets blank defaults; its MemoCode is only set from txtMemoCode when the memo
        ' is accepted.
        _Memo = _MemoDB.newMemo

        With _Memo
            .AutoDisplaySetting = "N"
            .ExpirationDate = ""
            .MemoDesc = ""
            .MemoText = ""
            .OriginalMemoType = ""
            .OriginalModuleCode = ""
            ' The sequence is fetched for this division, customer and code, so it must come after
            ' the customer is known and before the key below is built from it.
            .SeqNo = _MemoDB.NextSequence(_Customer.ARDivisionNo, _Customer.CustomerNo, MemoCode)
            .Attachment = ""
            .Modified = True

            .ARDivisionNo = _Customer.ARDivisionNo
            .CustomerNo = _Customer.CustomerNo
            ' The key joins the division, the customer number padded to 7 characters, the memo
            ' code padded to 10 and the sequence number, so each part begins at a fixed position.
            .AAAAAAAAAAAAAAAAAAAAAAAAA = .ARDivisionNo & general.Pad(.CustomerNo, 7, general.PadLocation.epadright, " ") & general.Pad(MemoCode, 10, general.PadLocation.epadright, " ") & .SeqNo
        End With

        _formState = formState.ADD_NEW
        formStateHandler(_formState)

    End Sub

    ''' <summary>
    ''' Back to the empty state, FORM_LOAD.
    ''' </summary>
    Private Sub CleanMemo()
        Form_Clean()

        _Memo = Nothing
        _formState = formState.FORM_LOAD
        formStateHandler(_formState)
    End Sub
    ''' <summary>
    ''' Clears only the visible fields and resets the date to today; callers reset _Memo and the
    ''' state themselves.
    ''' </summary>
    Public Sub Form_Clean()

        txtMemoCode.Text = ""
        txtSubject.Text = ""
        txtMemo.Text = ""
        MemoDatePicker.Value = Today

    End Sub

#End Region

End Class

' Lets the user enter or edit one sales order detail line for an order, with the form's fields
' changing to suit the line's type. The line is held in _SOline. The load routines copy its
' columns into the text boxes while _LoadingFrmItem is set, and the TextChanged handlers write
' user edits straight back into the row whenever no loading flag is set. Accept runs a save
' routine chosen by the line's type, which gathers field errors into errs. It then has the
' order-lines data object validate the row and store it in the temporary tables, recalculates the
' header's totals and discount, and either returns to order entry or clears the form for the next
' line. Focus handlers reprice inventory lines, track manual price overrides, recompute the
' extension and resize the panels while iplSIP is enabled.
Imports LibraryMaster
Imports BLL

Public Class frmOrderLines
    ''' <summary>
    ''' Each value is an index into ItemTypes, the captions in the designer's cboType order. The
    ''' stored ItemType codes are separate: inventory is "1", both charge captions are "3", both
    ''' comment captions are "4" and the misc item code is "5".
    ''' </summary>
    Enum itemType
        INVENTOTRY_ITEM = 0
        MISC_COMMENT_CODE = 1
        MISC_ITEM_CODE = 2
        MISC_CHARGE_CODE = 3
        COMMENT = 4
        MISC_CHARGE = 5
    End Enum
    ''' <summary>
    ''' True only while frmOrderLines_Load runs, so the TextChanged handlers don't write the values
    ''' being set up back into _SOline.
    ''' </summary>
    Private _Loading As Boolean
    ''' <summary>
    ''' Set by every load routine while it copies row columns into controls; it stops the
    ''' TextChanged and CheckStateChanged handlers from writing back and stops the txtItemNo
    ''' handlers from starting a lookup.
    ''' </summary>
    Private _LoadingFrmItem As Boolean
    ''' <summary>
    ''' Raised while a new type is chosen in cboType, so that clearing the item number does not
    ''' trigger the txtItemNo validation and load.
    ''' </summary>
    Private _TypeSelecting As Boolean
    ''' <summary>
    ''' Raised during ClearForm so that blanking txtItemNo does not start an item lookup from the
    ''' txtItemNo handlers.
    ''' </summary>
    Private _ClearForm As Boolean
    ''' <summary>
    ''' The detail row being edited; controls write into it directly, and a RowState of Added marks
    ''' a brand-new line for Load and Cancel.
    ''' </summary>
    Private _SOline As Schemas.SO_SalesOrderDetail.SO_SalesOrderDetailRow
    Private _OrderLinesDB As BLLDB.BLLDB.OrderLinesDB
    Private _CIItemDB As BLLDB.BLLDB.CIITEMDB
    Private _ShippingDB As BLLDB.BLLDB.ShippingDB
    ''' <summary>
    ''' Passed to deleteRow and to the inventory load of the order-lines data object; it is set once
    ''' in the constructor.
    ''' </summary>
    Private tempTable As Boolean
    Private _SOHeader As Schemas.SO_SalesOrderHeader.SO_SalesOrderHeaderRow
    Private _SOHeaderDB As BLLDB.BLLDB.OrderListDB
    ''' <summary>
    ''' Passed as the last argument of CalculateItemPrice on every repricing.
    ''' </summary>
    Private foundType As BLLDB.BLLDB.general.eDiscountType
    Private frmItemLookup As PageLookup 'lookup rows, conatins selected row
    Private frmWhseLookup As Lookup
    Private _ItemNumber As String
    ''' <summary>
    ''' Set by txtPrice_LostFocus when the entered price differs from mcurOrigPrice; while it is
    ''' True, leaving the quantity box no longer reprices the line, and leaving the price level box
    ''' clears it.
    ''' </summary>
    Private mbolPriceOverridden As Boolean

    '21209 maintain the original price when price level drop downs happen
    Private mcurOrigPrice As Decimal
    Private mbolQtyHasFocus As Boolean
    Private mbolPriceFieldHasFocus As Boolean

    ''' <summary>
    ''' Captions copied from the designer's combo before loadItemType replaces the combo's items, so
    ''' that every comparison by itemType keeps working whatever subset is shown.
    ''' </summary>
    Dim ItemTypes() As String
    ''' <summary>
    ''' The captions actually offered in cboType; its size depends on the user's AllowMischarges
    ''' right.
    ''' </summary>
    Dim _ItemTypeList() As String
    ''' <summary>
    ''' Field errors keyed by field name, cleared at the start of each save routine and listed by
    ''' PrintErrMsg when a save returns False.
    ''' </summary>
    Public errs As Collection
    ''' <summary>
    ''' True between Activated and Deactivate or Closing; iplSIP_EnabledChanged only moves the
    ''' panels while it is set.
    ''' </summary>
    Public formActivate As Boolean
    ''' <summary>
    ''' Needs the detail row and its header before Load runs. The type captions must be captured
    ''' here, because loadItemType clears the combo during Load. Every data object shares the
    ''' library's connection and COMPANY.
    ''' </summary>
    Public Sub New(ByVal SOLine As Schemas.SO_SalesOrderDetail.SO_SalesOrderDetailRow, ByVal SOHeader As Schemas.SO_SalesOrderHeader.SO_SalesOrderHeaderRow)
        MyBase.New()
        InitializeComponent()

        ' The designer's type list is in the order of the itemType values and gives the captions.
        ReDim ItemTypes(cboType.Items.Count - 1)
        cboType.Items.CopyTo(ItemTypes, 0)
        errs = New Collection
        ' The order being entered lives in the temporary order tables.
        tempTable = True
        _OrderLinesDB = New BLLDB.BLLDB.OrderLinesDB(LibraryMaster.Database.dbConnection, COMPANY)
        _CIItemDB = New BLLDB.BLLDB.CIITEMDB(LibraryMaster.Database.dbConnection, COMPANY)
        _SOHeaderDB = New BLLDB.BLLDB.OrderListDB(LibraryMaster.Database.dbConnection, COMPANY)
        _ShippingDB = New BLLDB.BLLDB.ShippingDB(LibraryMaster.Database.dbConnection, COMPANY)
        SetOrderHeaderDetail(SOLine, SOHeader)
    End Sub
#Region "Selection of Item type functions"
    ''' <summary>
    ''' Turns a type caption into the ItemType code used to filter the item lookup. Both comment
    ''' captions give "4" and both charge captions give "3". For example, the misc item code caption
    ''' gives "5". An unknown caption shows a message and returns an empty code.
    ''' </summary>
    Private Function selItemType(ByVal selText As String) As String
        Select Case selText
            Case ItemTypes(itemType.INVENTOTRY_ITEM)
                Return "1"
            Case ItemTypes(itemType.MISC_COMMENT_CODE)
                Return "4"
            Case ItemTypes(itemType.MISC_ITEM_CODE)
                Return "5"
            Case ItemTypes(itemType.MISC_CHARGE_CODE)
                Return "3"
            Case ItemTypes(itemType.COMMENT)
                Return "4"
            Case ItemTypes(itemType.MISC_CHARGE)
                Return "3"

            Case Else
                MsgBox(" not valid type selected")
                Return ""
        End Select
    End Function
#End Region
#Region "Set Form labels and child working record"
    ''' <summary>
    ''' Only stores the two references; the form edits these same row objects, so the caller sees
    ''' every change made through the controls.
    ''' </summary>
    Public Sub SetOrderHeaderDetail(ByRef row As Schemas.SO_SalesOrderDetail.SO_SalesOrderDetailRow, ByRef SOheader As Schemas.SO_SalesOrderHeader.SO_SalesOrderHeaderRow)
        _SOHeader = SOheader
        _SOline = row

    End Sub
    ''' <summary>
    ''' Every branch sets the visibility of each field, so switching types leaves no field from the
    ''' previous type showing. The plain comment and plain charge captions put the fixed code "/C"
    ''' or "/M" into a read-only item box with the lookup disabled. Load and LoadItem later use
    ''' those codes to tell them apart from coded comments and charges.
    ''' </summary>
    Private Sub HideShowControls(ByVal TypeText As String)
        'hide and show form fields depending on the type of line item selected

        Select Case TypeText  'labels depend on selected line item type
            ' For an inventory line, warehouse, unit of measure and extension are read-only. The
            ' warehouse comes from btnWhseLookup and the extension from Calculate_Extension.
            Case ItemTypes(itemType.INVENTOTRY_ITEM)
                With lblItemNo
                    .Visible = True
                    .Text = "No"
                End With
                With txtItemNo
                    .Visible = True
                    .ReadOnly = False
                    .Enabled = True
                End With
                btnItemLookup.Enabled = True
                With lblDesc
                    .Visible = True
                    .Text = "Desc"
                End With
                txtDesc1.Visible = True
                txtComment.Visible = False
                lblWhse.Visible = True
                With txtWhse
                    .Visible = True
                    .ReadOnly = True
                End With

                btnWhseLookup.Visible = True
                lblPriceLevel.Visible = True
                txtPriceLevel.Visible = True
                lblUM.Visible = True
                With txtUM
                    .Visible = True
                    .ReadOnly = True
                End With
                ' The line discount percent field appears only when the sales order options allow
                ' a discount rate.
                If Main.SOOptionsDB.AllowDiscountRate = True Then
                    lblDiscount.Visible = True
                    txtDisc.Visible = True
                Else
                    lblDiscount.Visible = False
                    txtDisc.Visible = False
                End If
                lblQty.Visible = True
                txtQty.Visible = True
                lblPrice.Visible = True
                txtPrice.Visible = True
                ' The price can be typed only by users with the OverridePrice right; otherwise it
                ' comes only from GetItemPrice.
                If Main.UserRightsDB.OverridePrice = True Then
                    txtPrice.ReadOnly = False
                Else
                    txtPrice.ReadOnly = True
                End If
                chkDisc.Visible = True
                lblExtension.Visible = True
                With txtExtension
                    .Visible = True
                    .ReadOnly = True
                End With

            ' A coded comment shows just the code, with lookup, and the comment text; no amount
            ' fields apply.
            Case ItemTypes(itemType.MISC_COMMENT_CODE)
                With lblItemNo
                    .Visible = True
                    .Text = "Code"
                End With
                With txtItemNo
                    .Visible = True
                    .ReadOnly = False
                End With
                btnItemLookup.Enabled = True

                With lblDesc
                    .Visible = True
                    .Text = "Comment"
                End With

                txtDesc1.Visible = False
                txtComment.Visible = True

                lblWhse.Visible = False
                txtWhse.Visible = False

                btnWhseLookup.Visible = False
                lblPriceLevel.Visible = False
                txtPriceLevel.Visible = False
                lblUM.Visible = False
                txtUM.Visible = False

                lblDiscount.Visible = False
                txtDisc.Visible = False
                lblPrice.Visible = False
                txtPrice.Visible = False
                lblQty.Visible = False
                txtQty.Visible = False
                chkDisc.Visible = False
                lblExtension.Visible = False
                txtExtension.Visible = False
            ' A misc item code line takes quantity and price and also lets the extension be typed,
            ' but has no warehouse, unit of measure or discount percent.
            Case ItemTypes(itemType.MISC_ITEM_CODE)
                With lblItemNo
                    .Visible = True
                    .Text = "Code"
                End With
                With txtItemNo
                    .Visible = True
                    .ReadOnly = False
                End With
                btnItemLookup.Enabled = True
                With lblDesc
                    .Visible = True
                    .Text = "Desc"
                End With

                txtDesc1.Visible = True
                txtComment.Visible = False

                lblWhse.Visible = False
                txtWhse.Visible = False

                btnWhseLookup.Visible = False
                lblPriceLevel.Visible = False
                txtPriceLevel.Visible = False
                lblUM.Visible = False
                txtUM.Visible = False
                lblDiscount.Visible = False
                txtDisc.Visible = False
                lblPrice.Visible = True
                txtPrice.Visible = True
                If Main.UserRightsDB.OverridePrice = True Then
                    txtPrice.ReadOnly = False
                Else
                    txtPrice.ReadOnly = True
                End If
                lblQty.Visible = True
                txtQty.Visible = True
                chkDisc.Visible = True

                lblExtension.Visible = True
                With txtExtension
                    .Visible = True
                    .ReadOnly = False
                End With
            ' A coded charge has no quantity or price; its amount is typed directly into the
            ' extension, plus the discount flag.
            Case ItemTypes(itemType.MISC_CHARGE_CODE)
                With lblItemNo
                    .Visible = True
                    .Text = "Code"
                End With
                With txtItemNo
                    .Visible = True
                    .ReadOnly = False
                End With
                btnItemLookup.Enabled = True
                With lblDesc
                    .Visible = True
                    .Text = "Desc"
                End With

                txtDesc1.Visible = True
                txtComment.Visible = False

                lblWhse.Visible = False
                txtWhse.Visible = False

                btnWhseLookup.Visible = False
                lblPriceLevel.Visible = False
                txtPriceLevel.Visible = False
                lblUM.Visible = False
                txtUM.Visible = False
                lblDiscount.Visible = False
                txtDisc.Visible = False
                lblPrice.Visible = False
                txtPrice.Visible = False
                lblQty.Visible = False
                txtQty.Visible = False
                chkDisc.Visible = True
                lblExtension.Visible = True
                With txtExtension
                    .Visible = True
                    .ReadOnly = False
                End With
            Case ItemTypes(itemType.COMMENT)
                With lblItemNo
                    .Visible = True
                    .Text = "Code"
                End With
                With txtItemNo
                    .Visible = True
                    ' This runs inside cboType_SelectedIndexChanged with _TypeSelecting raised, so
                    ' writing "/C" starts no lookup.
                    .Text = "/C"
                    .ReadOnly = True
                End With
                With lblDesc
                    .Visible = True
                    .Text = "Comment"
                End With

                txtDesc1.Visible = False
                txtComment.Visible = True

                btnItemLookup.Enabled = False
                lblWhse.Visible = False
                txtWhse.Visible = False
                btnWhseLookup.Visible = False
                lblPriceLevel.Visible = False
                txtPriceLevel.Visible = False
                lblUM.Visible = False
                txtUM.Visible = False
                lblDiscount.Visible = False
                txtDisc.Visible = False

                lblPrice.Visible = False
                txtPrice.Visible = False
                lblQty.Visible = False
                txtQty.Visible = False
                chkDisc.Visible = False
                lblExtension.Visible = False
                txtExtension.Visible = False
            Case ItemTypes(itemType.MISC_COMMENT_CODE)
                With lblItemNo
                    .Visible = True
                    .Text = "Code"
                End With
                With txtItemNo
                    .Visible = True
                    .Text = "/C"
                    .ReadOnly = True
                End With
                btnItemLookup.Enabled = False
                With lblDesc
                    .Visible = True
                    .Text = "Desc"
                End With
                txtDesc1.Visible = False
                txtComment.Visible = True
                lblWhse.Visible = False
                txtWhse.Visible = False

                btnWhseLookup.Visible = False
                lblPriceLevel.Visible = False
                txtPriceLevel.Visible = False
                lblUM.Visible = False
                txtUM.Visible = False
                lblDiscount.Visible = False
                txtDisc.Visible = False
                lblPrice.Visible = False
                txtPrice.Visible = False
                lblQty.Visible = False
                txtQty.Visible = False
                chkDisc.Visible = False
                lblExtension.Visible = False
                txtExtension.Visible = False

            Case ItemTypes(itemType.MISC_CHARGE)
                With lblItemNo
                    .Visible = True
                    .Text = "Code"
                End With

                With txtItemNo
                    .Visible = True
                    ' The fixed "/M" code survives ClearForm, which leaves the item number alone
                    ' for this type.
                    .Text = "/M"
                    .ReadOnly = True
                End With

                With lblDesc
                    .Visible = True
                    .Text = "Desc"
                End With

                txtDesc1.Visible = True
                txtComment.Visible = False

                lblWhse.Visible = False
                txtWhse.Visible = False

                btnWhseLookup.Visible = False
                lblPriceLevel.Visible = False
                txtPriceLevel.Visible = False
                lblUM.Visible = False
                txtUM.Visible = False
                lblDiscount.Visible = False
                txtDisc.Visible = False
                lblPrice.Visible = False
                txtPrice.Visible = False
                lblQty.Visible = False
                txtQty.Visible = False
                chkDisc.Visible = True
                lblExtension.Visible = True
                With txtExtension
                    .Visible = True
                    .ReadOnly = False
                End With

        End Select

    End Sub
#End Region
#Region "Form Load and set SOline to form"
    ''' <summary>
    ''' Without the AllowMischarges right, only three types are offered, in the order inventory,
    ''' misc charge, comment. Otherwise all six are offered in itemType order.
    ''' </summary>
    Private Sub loadItemType()

        'load item type list 
        If Main.UserRightsDB.AllowMischarges = True Then

            ReDim _ItemTypeList(5)
            _ItemTypeList(0) = ItemTypes(itemType.INVENTOTRY_ITEM)
            _ItemTypeList(1) = ItemTypes(itemType.MISC_COMMENT_CODE)
            _ItemTypeList(2) = ItemTypes(itemType.MISC_ITEM_CODE)
            _ItemTypeList(3) = ItemTypes(itemType.MISC_CHARGE_CODE)
            _ItemTypeList(4) = ItemTypes(itemType.COMMENT)
            _ItemTypeList(5) = ItemTypes(itemType.MISC_CHARGE)

        Else
            ReDim _ItemTypeList(2)
            _ItemTypeList(0) = ItemTypes(itemType.INVENTOTRY_ITEM)
            _ItemTypeList(1) = ItemTypes(itemType.MISC_CHARGE)
            _ItemTypeList(2) = ItemTypes(itemType.COMMENT)

        End If
        cboType.Items.Clear()
        Dim i As Integer
        For i = 0 To _ItemTypeList.Length - 1
            cboType.Items.Add(_ItemTypeList(i))
        Next

    End Sub
    ''' <summary>
    ''' Shows a plain "/M" charge. Both amounts pass through CDec and FormatNumber with 2 decimals,
    ''' so text that is not numeric raises an error that the catch shows as a message.
    ''' </summary>
    Private Sub loadMiscCharge()
        Try
            _LoadingFrmItem = True
            With _SOline
                cboType.Text = ItemTypes(itemType.MISC_CHARGE)
                txtItemNo.Text = .ItemCode
                txtDesc1.Text = .ItemCodeDesc
                txtExtension.Text = .ExtensionAmt
                ' The row stores the discount flag as "Y" or "N"; any other value leaves the box
                ' unchecked.
                chkDisc.Checked = IIf(.Discount = "Y", True, False)
                txtDisc.Text = FormatNumber(CDec(txtDisc.Text), 2)
                txtExtension.Text = FormatNumber(CDec(txtExtension.Text), 2)
            End With
            _LoadingFrmItem = False
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Shows a plain "/C" comment: the fixed code and its text only.
    ''' </summary>
    Private Sub loadCOMMENT()
        Try
            _LoadingFrmItem = True
            With _SOline
                cboType.Text = ItemTypes(itemType.COMMENT)
                txtItemNo.Text = .ItemCode
                txtComment.Text = .CommentText
            End With
            _LoadingFrmItem = False
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Shows a coded charge. Its amount is formatted to 2 decimals and never recomputed, since a
    ''' charge has no price or quantity.
    ''' </summary>
    Private Sub loadMiscChargeCode()
        Try
            _LoadingFrmItem = True
            With _SOline
                cboType.Text = ItemTypes(itemType.MISC_CHARGE_CODE)
                txtItemNo.Text = .ItemCode
                txtDesc1.Text = .ItemCodeDesc
                txtExtension.Text = .ExtensionAmt
                txtExtension.Text = FormatNumber(CDec(txtExtension.Text), 2)
                chkDisc.Checked = IIf(.Discount = "Y", True, False)
            End With
            _LoadingFrmItem = False
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Quantity and price use the inventory options' decimal counts. Calculate_Extension then
    ''' replaces the stored extension with one worked out from the shown values; for example, price
    ''' 12.50, discount field "0" and quantity 4 give 50.00.
    ''' </summary>
    Private Sub loadMiscItemCode()
        Try
            _LoadingFrmItem = True
            With _SOline
                cboType.Text = ItemTypes(itemType.MISC_ITEM_CODE)
                txtItemNo.Text = .ItemCode
                txtDesc1.Text = .ItemCodeDesc
                txtPrice.Text = .UnitPrice
                txtUM.Text = .UnitOfMeasure
                txtQty.Text = .QuantityOrdered
                txtExtension.Text = .ExtensionAmt
                txtQty.Text = FormatNumber(CDec(txtQty.Text), Main.IMOptionsDB.QtyDecimal)
                txtPrice.Text = FormatNumber(CDec(txtPrice.Text), Main.IMOptionsDB.PriceDecimal)

                txtExtension.Text = FormatNumber(CDec(txtExtension.Text), 2)
                chkDisc.Checked = IIf(.Discount = "Y", True, False)

            End With
            Calculate_Extension()
            _LoadingFrmItem = False
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Shows a coded comment: code plus comment text, matching the fields HideShowControls makes
    ''' visible.
    ''' </summary>
    Private Sub loadMiscComment()
        Try
            _LoadingFrmItem = True
            With _SOline
                cboType.Text = ItemTypes(itemType.MISC_COMMENT_CODE)
                txtItemNo.Text = .ItemCode
                txtComment.Text = .CommentText

            End With
            _LoadingFrmItem = False
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally

        End Try
    End Sub


    ''' <summary>
    ''' Fills every inventory field from _SOline, then formats the values and recomputes the
    ''' extension. The flag stays raised throughout, so none of these assignments is written back
    ''' through the TextChanged handlers that check it.
    ''' </summary>
    Private Sub loadInventoryItem()
        Dim item As Schemas.CI_Item.CI_ItemDataSetRow
        Try
            _LoadingFrmItem = True

            With _SOline
                item = _CIItemDB.GetItem(.ItemCode)
                cboType.Text = ItemTypes(itemType.INVENTOTRY_ITEM)
                txtItemNo.Text = .ItemCode
                txtDesc1.Text = .ItemCodeDesc
                txtWhse.Text = .WarehouseCode
                txtPriceLevel.Text = .PriceLevel
                txtUM.Text = .UnitOfMeasure
                chkDisc.Checked = IIf(.Discount = "Y", True, False)
                ' A null line discount shows as 0, so the later CDec on txtDisc has a number to
                ' convert.
                txtDisc.Text = If(.IsNull("LineDiscountPercent"), 0, .LineDiscountPercent)
                txtQty.Text = .QuantityOrdered
                txtPrice.Text = .UnitPrice
                ' Remembering the loaded price lets txtPrice_LostFocus tell a manual override from
                ' an unchanged price.
                mcurOrigPrice = CDec(txtPrice.Text)

                txtExtension.Text = .ExtensionAmt

                'Change price from entry to text so can be formatted
                txtDisc.Text = FormatNumber(CDec(txtDisc.Text), 2)
                txtQty.Text = FormatNumber(CDec(txtQty.Text), Main.IMOptionsDB.QtyDecimal)
                txtPrice.Text = FormatNumber(CDec(txtPrice.Text), Main.IMOptionsDB.PriceDecimal)
                txtExtension.Text = FormatNumber(CDec(txtExtension.Text), 2)

            End With
            ' For example, price 10.00, discount 5 and quantity 3 give (10.00 - 0.50) * 3 = 28.50,
            ' which replaces the stored extension.
            Calculate_Extension()
            _LoadingFrmItem = False
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally

        End Try
    End Sub
#End Region
    ''' <summary>
    ''' formActivate must be set before ctls_GotFocus changes iplSIP, or the resize handler would
    ''' ignore the change.
    ''' </summary>
    Private Sub frmOrderLines_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Activated
        formActivate = True
        ctls_GotFocus()
    End Sub

    Private Sub frmOrderLines_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            ' iplSIP is turned off while formActivate is still True, so the panels go back to
            ' their saved sizes before the flag is cleared.
            iplSIP.Enabled = False
            formActivate = False
        Catch
        Finally
            ' The data objects and item lookup are dropped here; the header and warehouse data
            ' objects are kept.
            _OrderLinesDB = Nothing
            _CIItemDB = Nothing
            frmItemLookup = Nothing
        End Try
    End Sub
    Private Sub frmOrderLines_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        formActivate = False
    End Sub
    ''' <summary>
    ''' Builds the type list, then either offers a type choice for a new line or loads an existing
    ''' line by its stored type. Everything runs under _Loading, so no TextChanged handler that
    ''' checks it writes back into the row.
    ''' </summary>
    Private Sub frmOrderLines_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        _Loading = True

        ' Saved baselines that iplSIP_EnabledChanged shrinks from and restores to.
        pnlTopHeight = pnlTop.Height
        pnlBottomTop = pnlBottom.Top
        iplSIP.Enabled = False

        Me.MinimizeBox = False 'remove minimize box
        ' Under Mono a form without a control box loses the menu's height from its client area.
        Me.ClientSize = New System.Drawing.Size(240, 268)
        loadItemType()
        With _SOline
            ' A new row defaults to the inventory caption. An existing row cannot change type,
            ' because the save routines and LoadItem act on the stored code.
            If .RowState = DataRowState.Added Then
                cboType.Enabled = True 'user chooses to select line item type
                cboType.Text = ItemTypes(itemType.INVENTOTRY_ITEM)
            Else
                cboType.Enabled = False 'type cannot be modified during edit
                ' Codes "3" and "4" each cover two captions, and the fixed item codes "/M" and
                ' "/C" pick the plain form. Any other code loads nothing into the fields.
                Select Case .ItemType
                    Case "1"
                        loadInventoryItem()
                    Case "3"
                        If .ItemCode = "/M" Then
                            loadMiscCharge()
                        Else
                            loadMiscChargeCode()
                        End If
                    Case "4"
                        If .ItemCode = "/C" Then
                            loadCOMMENT()
                        Else
                            loadMiscComment()
                        End If
                    Case "5"
                        loadMiscItemCode()
                End Select
            End If
        End With
        _Loading = False
    End Sub
#Region "errors"
    ''' <summary>
    ''' Collection.Add raises an error when the key already exists, so each field name can be
    ''' recorded only once between clears of errs.
    ''' </summary>
    Private Sub errHandler(ByVal ErrField As String, ByVal ErrMsg As String)
        Dim nErr As New BLLDB.BLLDB.general.Err
        With nErr
            .ErrField = ErrField
            .ErrMsg = ErrMsg
        End With
        errs.Add(nErr, ErrField)
    End Sub

#End Region
#Region "Accept functions and start of process to save record"
    ''' <summary>
    ''' Copies every inventory field into the row, forcing type "1". The row is written as it goes,
    ''' so fields that pass are already stored even when the function returns False. Numeric fields
    ''' are checked with IsNumeric before CDec. A field that fails adds an error, and the function
    ''' succeeds only when errs stays empty. Any exception returns False with no message.
    ''' </summary>
    Private Function saveInventoryItem() As Boolean
        'save inventory item
        Try
            errs.Clear()

            With _SOline
                .ItemType = "1"
                .ItemCodeDesc = ConvertFromNull(txtDesc1)
                .WarehouseCode = ConvertFromNull(txtWhse)
                .Discount = IIf(chkDisc.CheckState = CheckState.Checked, "Y", "N")
                ' This value is replaced at the discount check below whenever the discount text is
                ' numeric.
                .LineDiscountPercent = ConvertToDecimal(txtDisc)
                .PriceLevel = ConvertFromNull(txtPriceLevel)

                .Modified = True

                If Not IsDBNull(txtItemNo) Then
                    .ItemCode = txtItemNo.Text
                Else
                    errHandler("ItemNo", "missing")
                End If
                If Not IsDBNull(txtQty) Then
                    If IsNumeric(txtQty.Text) Then
                        .QuantityOrdered = CDec(txtQty.Text)
                    Else
                        errHandler("Qty", "not numeric")
                    End If
                Else
                    errHandler("Qty", "missing")
                End If
                If Not IsDBNull(txtPrice) Then
                    If IsNumeric(txtPrice.Text) Then
                        .UnitPrice = CDec(txtPrice.Text)
                    Else
                        errHandler("Price", "not numeric")
                    End If
                Else
                    errHandler("Price", "missing")
                End If
                If Not IsDBNull(txtExtension) Then
                    If IsNumeric(txtExtension.Text) Then
                        .ExtensionAmt = CDec(txtExtension.Text)
                    Else
                        errHandler("ExtensionAmt", "numeric")
                    End If
                Else
                    errHandler("ExtensionAmt", "missing")
                End If
                If Not IsDBNull(txtDisc) Then
                    If IsNumeric(txtDisc.Text) Then
                        .LineDiscountPercent = CDec(txtDisc.Text)
                    Else
                        errHandler("Discount", "numeric")
                    End If
                Else
                    .LineDiscountPercent = 0
                End If


            End With
            ' Only errors added through errHandler make the save fail; an empty errs means
            ' success.
            If errs.Count = 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' A comment line has no checks: code and text are copied and the save succeeds unless an
    ''' exception occurs.
    ''' </summary>
    Private Function saveComment() As Boolean
        Try
            errs.Clear()
            With _SOline
                .ItemCode = txtItemNo.Text
                .CommentText = ConvertFromNull(txtComment)
                .Modified = True
            End With
            If errs.Count = 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Used for misc item code lines (type "5"). IIf evaluates both branches, so CDec runs on the
    ''' price and extension text every time. Text that won't convert throws and returns False with
    ''' no entry in errs, and so with no listed field errors. Only quantity gets a named error.
    ''' </summary>
    Private Function saveItemCode() As Boolean

        Try
            errs.Clear()

            With _SOline
                .ItemCode = txtItemNo.Text

                .ItemCodeDesc = ConvertFromNull(txtDesc1)
                .Discount = IIf(chkDisc.CheckState = CheckState.Checked, "Y", "N")
                .UnitPrice = IIf(IsDBNull(txtPrice), 0, CDec(txtPrice.Text))
                .ExtensionAmt = IIf(IsDBNull(txtExtension), 0, CDec(txtExtension.Text))
                .Modified = True

                If Not IsDBNull(txtQty) Then
                    If IsNumeric(txtQty.Text) Then
                        .QuantityOrdered = CDec(txtQty.Text)
                    Else
                        errHandler("Qty", "not numeric")
                    End If
                Else
                    errHandler("Qty", "missing")
                End If

            End With
            If errs.Count = 0 Then
                Return True
            Else
                Return False
            End If
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' A coded or plain charge saves code, description, discount flag and amount. Only the amount
    ''' is checked, and a failed conversion is reported as ExtensionAmt instead of aborting.
    ''' </summary>
    Private Function saveMiscChargeCode() As Boolean
        Try
            errs.Clear()
            With _SOline
                .ItemCode = ConvertFromNull(txtItemNo)
                .ItemCodeDesc = ConvertFromNull(txtDesc1)
                .Discount = IIf(chkDisc.CheckState = CheckState.Checked, "Y", "N")
                .Modified = True
                Try
                    ' Because IIf evaluates CDec in every case, blank or non-numeric text throws
                    ' here and is turned into a field error by the inner Catch.
                    .ExtensionAmt = IIf(IsDBNull(txtExtension), 0, CDec(txtExtension.Text))
                Catch ex As Exception
                    errHandler("ExtensionAmt", "input invalid")
                End Try


                If errs.Count = 0 Then
                    Return True
                Else
                    Return False
                End If
            End With
        Catch
            Return False
        End Try
    End Function
#End Region
    ''' <summary>
    ''' Builds one "Field: message" line per error, shown with the information icon.
    ''' </summary>
    Private Sub PrintErrMsg()
        Dim ErrMsg As BLLDB.BLLDB.general.Err
        Dim MsgToShow As String = ""
        For Each ErrMsg In errs
            ' For example, errors for Qty "not numeric" and Price "missing" give "Qty: not
            ' numeric" and "Price: missing" on separate lines, joined by line-feed characters.
            MsgToShow &= ErrMsg.ErrField & ": " & ErrMsg.ErrMsg & Chr(10)
        Next
        MsgBox(MsgToShow, MsgBoxStyle.Information, "Invalid fields")

    End Sub
    ''' <summary>
    ''' Picks the save routine from the stored type code, set either by Load or by choosing a type.
    ''' A failed save lists the field errors. A row that saves but fails the data object's IsValid
    ''' shows the shared validation message from general.ErrMsg instead.
    ''' </summary>
    Private Sub btnAccept_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAccept.Click
        Dim OK As Boolean
        Try
            OK = False
            'validate form based on line item type


            With _SOline
                Select Case .ItemType
                    Case "1"
                        OK = saveInventoryItem()
                    Case "3"
                        OK = saveMiscChargeCode()
                    Case "4"
                        OK = saveComment()
                    Case "5"
                        OK = saveItemCode()
                    Case Else
                        MsgBox("Line Item not valid")
                        Exit Sub
                End Select
            End With
            '  save was succcessful
            If OK = True Then 'save record and recreate a new line
                'validate, save record, set the order header.sales total and the right information
                'First validate THE record for the order
                If _OrderLinesDB.IsValid(_SOline) Then
                    ' Only after the row is stored in the temporary tables are the header figures
                    ' recalculated: total, then amount subject to discount, then discount. The
                    ' discount is calculated last, after the amount subject to discount.
                    If _OrderLinesDB.SaveToTempTbl(_SOline) Then
                        _SOHeaderDB.CalcTotal(_SOHeader, 2)
                        _SOHeaderDB.CalcTotalAmtSubjectToDiscount(_SOHeader, 2)
                        _SOHeaderDB.CalculateDiscount(_SOHeader, 2, False)

                        ' AcceptChanges marks the saved values as the row's original ones, so a
                        ' later Cancel on this row has nothing of them to roll back.
                        _SOline.AcceptChanges()
                        ' With gStayInForm set, the same row object is kept for another line:
                        ' fields are cleared and it takes the next sequence number for its order.
                        If gStayInForm = False Then
                            GUI.closeOrderLines()
                            GUI.showOrderEntry(_SOHeader)
                        Else
                            ClearForm()
                            _SOline.LineSeqNo = _OrderLinesDB.NextSequence(_SOline.SalesOrderNo, True)
                        End If
                    Else
                        MsgBox("save failed")
                    End If
                Else
                    'Show validation error messages        
                    MsgBox(BLLDB.BLLDB.general.ErrMsg, MsgBoxStyle.Information, "Invalid fields")
                End If
            Else
                PrintErrMsg()

            End If

        Catch ex As Exception
            ' On any unexpected error the row's pending changes are rolled back and the user
            ' returns to order entry; errors during that recovery are ignored.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Try
                _SOline.RejectChanges()
                GUI.closeOrderLines()
                GUI.showOrderEntry(_SOHeader)

            Catch
            End Try
        End Try
    End Sub
    ''' <summary>
    ''' Clears the fields for a fresh entry. The item number is kept for the plain comment and plain
    ''' charge, whose fixed "/C" or "/M" must survive. Numeric fields are set to "0", not blank.
    ''' Outside load, the TextChanged handlers that do not check _ClearForm write these values into
    ''' the row too: quantity, price and discount become 0, and description, comment and warehouse
    ''' become empty.
    ''' </summary>
    Private Sub ClearForm()
        'Clears form fields
        _ClearForm = True
        Select Case cboType.Text
            Case ItemTypes(itemType.INVENTOTRY_ITEM)
                txtItemNo.Text = ""
            Case ItemTypes(itemType.MISC_CHARGE_CODE)
                txtItemNo.Text = ""
            Case ItemTypes(itemType.MISC_CHARGE)
            Case ItemTypes(itemType.COMMENT)
            Case ItemTypes(itemType.MISC_ITEM_CODE)
                txtItemNo.Text = ""
            Case ItemTypes(itemType.MISC_COMMENT_CODE)
                txtItemNo.Text = ""
        End Select
        txtDesc1.Text = ""
        txtComment.Text = ""
        txtWhse.Text = ""
        txtPriceLevel.Text = ""
        txtUM.Text = ""
        txtDisc.Text = "0"
        txtQty.Text = "0"
        txtPrice.Text = "0"
        chkDisc.CheckState = CheckState.Unchecked
        txtExtension.Text = "0"
        _ClearForm = False
    End Sub

    ''' <summary>
    ''' Order matters here. Fields are cleared first, then HideShowControls may set "/C" or "/M",
    ''' and last the row's type code is set. The save dispatch, the lookup filter and LoadItem all
    ''' use that code. Example: choosing the misc charge caption stores "3" with item "/M".
    ''' </summary>
    Private Sub cboType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboType.SelectedIndexChanged
        _TypeSelecting = True
        ClearForm()

        HideShowControls(cboType.Text)

        Select Case cboType.Text

            Case ItemTypes(itemType.INVENTOTRY_ITEM)
                _SOline.ItemType = "1"

            Case ItemTypes(itemType.MISC_CHARGE_CODE)
                _SOline.ItemType = "3"

            Case ItemTypes(itemType.MISC_CHARGE)
                _SOline.ItemType = "3"


            Case ItemTypes(itemType.COMMENT)
                _SOline.ItemType = "4"

            Case ItemTypes(itemType.MISC_ITEM_CODE)
                _SOline.ItemType = "5"


            Case ItemTypes(itemType.MISC_COMMENT_CODE)
                _SOline.ItemType = "4"
        End Select
        _TypeSelecting = False
    End Sub

    ''' <summary>
    ''' After confirmation, a new line is removed from the temporary table and deleted from the data
    ''' table. An edited line has its changes rolled back. An unchanged line is left as it is.
    ''' Either way the user returns to order entry.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        'Close and return to previous form
        Try
            If MsgBox("Cancel this line item?", MsgBoxStyle.YesNo, "Information") = vbYes Then

                If _SOline.RowState = DataRowState.Added Then
                    _OrderLinesDB.deleteRow(_SOline, tempTable)
                    _SOline.Delete()
                ElseIf _SOline.RowState = DataRowState.Modified Then
                    _SOline.RejectChanges()
                End If
                GUI.closeOrderLines()
                GUI.showOrderEntry(_SOHeader)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Header totals are recalculated and the row deleted only when the temporary table delete
    ''' succeeds. The form returns to order entry whether or not the delete worked.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDelete.Click
        Try
            If MsgBox("Would you like to delete the line item?", MsgBoxStyle.OkCancel, "Information") = MsgBoxResult.Ok Then
                If _OrderLinesDB.deleteRow(_SOline, tempTable) = True Then
                    _SOHeaderDB.CalcTotal(_SOHeader, 2)
                    _SOHeaderDB.CalcTotalAmtSubjectToDiscount(_SOHeader, 2)
                    _SOHeaderDB.CalculateDiscount(_SOHeader, 2, False)
                    _SOline.Delete()
                Else
                    MsgBox("Delete failed")
                End If
                GUI.closeOrderLines()
                GUI.showOrderEntry(_SOHeader)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' The box's Y position is stored before iplSIP changes, so iplSIP_EnabledChanged can scroll
    ''' the top panel to it. The other GotFocus handlers follow the same pattern.
    ''' </summary>
    Private Sub txtDesc1_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtDesc1.GotFocus
        pnlScrollPoint.Y = txtDesc1.Location.Y
        If txtDesc1.ReadOnly = True Then
            iplSIP.Enabled = False
        Else
            iplSIP.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Only types "1", "3" and "5" use txtDesc1 for the description; comment lines keep their text
    ''' in txtComment.
    ''' </summary>
    Private Sub txtDesc1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDesc1.TextChanged
        Try
            If Not _Loading = True And Not _LoadingFrmItem = True Then
                With _SOline
                    Select Case .ItemType
                        Case "1"
                            .ItemCodeDesc = Trim(txtDesc1.Text)
                        Case "3"
                            .ItemCodeDesc = Trim(txtDesc1.Text)
                        Case "5"
                            .ItemCodeDesc = Trim(txtDesc1.Text)

                    End Select
                End With
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub txtItemNo_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtItemNo.GotFocus
        pnlScrollPoint.Y = txtItemNo.Location.Y
        If txtItemNo.ReadOnly = True Then
            iplSIP.Enabled = False
        Else
            iplSIP.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Typing an item number and leaving the box validates it for the current type and loads it.
    ''' When the lookup has a pending selection, txtItemNo_TextChanged handles it instead. The
    ''' number is captured before ClearForm blanks the box, and LoadItem puts it back from the row.
    ''' Errors are ignored.
    ''' </summary>
    Private Sub txtItemNo_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtItemNo.LostFocus
        Try

            If Not _Loading = True And Not _LoadingFrmItem = True And Not _ClearForm = True And Not _TypeSelecting = True Then
                _ItemNumber = Trim(txtItemNo.Text)

                If Not frmItemLookup Is Nothing Then
                    If frmItemLookup.SelectedRecID = "" Then
                        ClearForm()
                        If _CIItemDB.validateItem(_ItemNumber, _SOline.ItemType) Then
                            LoadItem()
                        End If
                    End If
                Else
                    ClearForm()
                    If _CIItemDB.validateItem(_ItemNumber, _SOline.ItemType) Then
                        LoadItem()
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' The data object fills _SOline from the number first; the matching load routine then copies
    ''' the row into the controls. Inventory lines use the header's division and customer. As in
    ''' Load, a type "4" line coded "/C" goes to loadCOMMENT.
    ''' </summary>
    Private Sub LoadItem()
        Select Case _SOline.ItemType
            Case "1"
                If _OrderLinesDB.loadInventoryItem(_SOHeader.ARDivisionNo, _SOHeader.CustomerNo, _ItemNumber, _SOline, tempTable) = True Then
                    loadInventoryItem()
                End If
            Case "3"
                If _OrderLinesDB.loadCharge(_ItemNumber, _SOline) = True Then
                    ' As in Load, "/M" and "/C" tell apart the two types of each code.
                    If _SOline.ItemCode = "/M" Then
                        loadMiscCharge()
                    Else
                        loadMiscChargeCode()
                    End If
                End If
            Case "4"
                If _OrderLinesDB.loadComment(_ItemNumber, _SOline) = True Then
                    If _SOline.ItemCode = "/C" Then
                        loadCOMMENT()
                    Else
                        loadMiscComment()
                    End If
                End If
            Case "5"
                If _OrderLinesDB.loadMiscItem(_ItemNumber, _SOline) = True Then
                    loadMiscItemCode()
                End If
        End Select

    End Sub
    ''' <summary>
    ''' Uppercases the entered number and reacts only to a selection from the item lookup, which
    ''' leaves SelectedRecID set. Clearing SelectedRecID afterwards means later typing goes through
    ''' LostFocus again.
    ''' </summary>
    Private Sub txtItemNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtItemNo.TextChanged
        Try
            If Not _Loading = True And Not _LoadingFrmItem = True And Not _ClearForm = True And Not _TypeSelecting = True Then
                If Trim(txtItemNo.Text) <> "" Then
                    GenericFunctions.ConvertToUppercase(txtItemNo)
                    _ItemNumber = Trim(txtItemNo.Text)
                    If Not frmItemLookup Is Nothing Then
                        If frmItemLookup.SelectedRecID <> "" Then
                            If _CIItemDB.validateItem(_ItemNumber, _SOline.ItemType) Then
                                ClearForm()
                                LoadItem()
                                frmItemLookup.SelectedRecID = ""
                            End If
                        End If

                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message & " In txtItemNo lostfocus", MsgBoxStyle.Critical, "Error")
        End Try

    End Sub

    Private Sub chkDisc_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDisc.CheckStateChanged
        Try
            If Not _Loading = True And Not _LoadingFrmItem = True Then
                ' The row stores the flag as "Y" or "N", the same values the load routines read
                ' back.
                _SOline.Discount = IIf(chkDisc.Checked, "Y", "N")
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub txtExtension_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtExtension.GotFocus
        ' A read-only extension leaves iplSIP and the scroll point as they are; only an editable
        ' one takes focus handling.
        If txtExtension.ReadOnly = False Then
            pnlScrollPoint.Y = txtExtension.Location.Y
            If txtExtension.ReadOnly = True Then
                iplSIP.Enabled = False
            Else
                iplSIP.Enabled = True
            End If
        End If
    End Sub

    Private Sub txtExtension_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtExtension.LostFocus
        ' With On Error Resume Next, any failure in formatting or in the mask helpers is skipped
        ' and the remaining steps still run.
        On Error Resume Next
        ' With no item number the amount is forced to 0.00.
        If txtItemNo.Text = "" Then
            txtExtension.Text = "0"
            txtExtension.Text = FormatNumber(CDec(txtExtension.Text), 2)
        End If
        SetMask(gintExt, gintExtDecimal, False, False)
        p_TB_LostFocus(txtExtension)
    End Sub

    Private Sub txtExtension_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtExtension.TextChanged
        Try
            If Not _Loading = True And Not _LoadingFrmItem = True Then
                ' A leading "." gets a "0" prefix, so ".5" stores 0.5. Empty text makes Chars(0)
                ' throw; the catch then shows no message and the row keeps its previous amount.
                If Trim(txtExtension.Text).Chars(0) = "." Then
                    _SOline.ExtensionAmt = CDec("0" & Trim(txtExtension.Text))
                Else
                    _SOline.ExtensionAmt = CDec(Trim(txtExtension.Text))
                End If
                SetMask(gintExt, gintExtDecimal, False, True)
                gVerify_Change(txtExtension)
            End If
        Catch ex As System.Exception
            If Trim(txtExtension.Text) <> "" Then
                MsgBox("Enter a number please.", MsgBoxStyle.Information, "Information")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Creates the item lookup once and reuses it, pointing it at the item master table's code and
    ''' description columns and at txtItemNo as its box.
    ''' </summary>
    Private Sub Initialize()
        'This will initialize the Lookup for the item number
        Dim GrdIDColumn As String = "0"
        If frmItemLookup Is Nothing Then
            frmItemLookup = New PageLookup
        End If
        With frmItemLookup
            'Set the Database info to be used by Lookup.
            .DbTableName = COMPANY & SEP & TBL_CIITEM
            .DbColumnName1 = "ItemCode"
            .DbColumnName2 = "ItemCodeDesc"
            'Set the TextBox control the Lookup will search to
            .TextBoxControl = txtItemNo
            .GrdIDColumn = GrdIDColumn
        End With
    End Sub
    ''' <summary>
    ''' Recomputes and shows the extension from the shown price, discount percent and quantity, and
    ''' returns False when it can't. An empty price becomes "0", and a lone "." counts as zero. An
    ''' empty discount or quantity makes CDec throw, which returns False and leaves the extension as
    ''' it was. Example: 19.99, 10 and 6 give 0.10 as the discount rate, (19.99 - 1.999) * 6 =
    ''' 107.946, shown as 107.95.
    ''' </summary>
    Private Function Calculate_Extension() As Boolean
        Dim curExt As Decimal
        Dim curPrice As Decimal
        Dim curDisc As Decimal
        Dim lngQty As Decimal
        Try
            If txtPrice.Text = "" Then
                txtPrice.Text = "0"
            End If

            If Trim(txtPrice.Text) = "." Then
                curPrice = 0
            Else
                curPrice = CDec(Trim(txtPrice.Text))
            End If

            If Trim(txtDisc.Text) = "." Then
                curDisc = 0
            Else
                curDisc = CDec(Trim(txtDisc.Text)) / CDec(100)
            End If

            If Trim(txtQty.Text) = "." Then
                lngQty = 0
            Else
                lngQty = CDec(Trim(txtQty.Text))
            End If

            ' Extension is formula ( (price - (price*discount)) * Quantity)
            curExt = ((curPrice - (curPrice * curDisc))) * lngQty
            ' Anything above 99,999,999.99 is refused: the extension shows 0.00 and the caller
            ' resets the field it was checking to zero.
            If curExt > 99999999.99 Then
                MsgBox("Extension is too large.")
                curExt = 0
                Calculate_Extension = False
            Else
                Calculate_Extension = True
            End If
            txtExtension.Text = FormatNumber(curExt, 2, , , )
        Catch
            Calculate_Extension = False
        End Try
    End Function

    Private Sub txtPrice_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPrice.TextChanged
        Try
            If Not _Loading = True And Not _LoadingFrmItem = True Then
                ' The same leading "." rule as the extension box. The mask and change helpers run
                ' only after a successful conversion, since a failure jumps to the catch.
                If Trim(txtPrice.Text).Chars(0) = "." Then
                    _SOline.UnitPrice = CDec("0" & Trim(txtPrice.Text))
                Else
                    _SOline.UnitPrice = CDec(Trim(txtPrice.Text))
                End If
                SetMask(8, Main.IMOptionsDB.PriceDecimal, False, True)
                gVerify_Change(txtPrice)
            End If
        Catch ex As System.Exception
            If Trim(txtPrice.Text) <> "" Then
                MsgBox("Enter a price please.", MsgBoxStyle.Information, "Information")
            End If
        End Try
    End Sub

    Private Sub txtPriceLevel_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtPriceLevel.GotFocus
        ' Selecting the whole text lets a typed level replace the old one.
        txtPriceLevel.SelectionStart = 0
        txtPriceLevel.SelectionLength = Len(txtPriceLevel.Text)
        pnlScrollPoint.Y = txtPriceLevel.Location.Y
        If txtPriceLevel.ReadOnly = True Then
            iplSIP.Enabled = False
        Else
            iplSIP.Enabled = True
        End If
    End Sub

    Private Sub txtPriceLevel_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPriceLevel.TextChanged
        If Not _Loading = True And Not _LoadingFrmItem = True Then
            ' The trimmed level goes into the row, which GetItemPrice reads when the box loses
            ' focus.
            _SOline.PriceLevel = Trim(txtPriceLevel.Text)
        End If
    End Sub

    Private Sub txtQty_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtQty.GotFocus
        mbolQtyHasFocus = True
        pnlScrollPoint.Y = txtQty.Location.Y
        If txtQty.ReadOnly = True Then
            iplSIP.Enabled = False
        Else
            iplSIP.Enabled = True
        End If
    End Sub
    Private Sub txtQty_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtQty.TextChanged
        Try
            If Not _Loading = True And Not _LoadingFrmItem = True Then
                ' Stores the quantity into the row as typed. GetItemPrice prices from the row's
                ' QuantityOrdered, so this write must happen before quantity LostFocus reprices
                ' the line.
                If Trim(txtQty.Text).Chars(0) = "." Then
                    _SOline.QuantityOrdered = CDec("0" & Trim(txtQty.Text))
                Else
                    _SOline.QuantityOrdered = CDec(Trim(txtQty.Text))
                End If
                SetMask(6, Main.IMOptionsDB.QtyDecimal, False, True)
                gVerify_Change(txtQty)
            End If
        Catch ex As System.Exception
            If Trim(txtQty.Text) <> "" Then
                MsgBox("Enter a number please.", MsgBoxStyle.Information, "Information")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Opens the item lookup filtered to the current type's code and sorted ascending by item code.
    ''' Errors are ignored.
    ''' </summary>
    Private Sub btnItemLookup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnItemLookup.Click
        Initialize() ' initialize the lookup class searches for, sets search boxes, buttons for a given lookup.
        Try
            With frmItemLookup
                'Show the lookup form.
                .DbSortByColumnName = "ItemCode"
                .DbSortOrder = "a"
                ' For example, the inventory caption gives " where ItemType ='1'".
                .DbWhereClause = " where ItemType ='" & selItemType(cboType.Text) & "'"
                .SearchText = ""
                .GrdSortByColumns = "Item Code:ItemCode;Item Code Desc:ItemCodeDesc"
                .LoadLookup()
                .Show()
            End With
        Catch ex As Exception
        End Try
    End Sub

    Private Sub txtDisc_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtDisc.GotFocus
        pnlScrollPoint.Y = txtDisc.Location.Y
        If txtDisc.ReadOnly = True Then
            iplSIP.Enabled = False
        Else
            iplSIP.Enabled = True
        End If
    End Sub
    'SIP support
    Dim pnlTopHeight, pnlBottomTop As Integer
    Dim pnlScrollPoint As Point
    ''' <summary>
    ''' Called on activation; iplSIP is enabled exactly when one of the editable text boxes listed
    ''' has focus.
    ''' </summary>
    Sub ctls_GotFocus()
        Dim bolFocus As Boolean = False

        bolFocus = txtItemNo.Focused Or txtDesc1.Focused Or txtDisc.Focused Or txtPriceLevel.Focused Or _
                   txtComment.Focused Or txtQty.Focused Or txtPrice.Focused _
                   Or txtExtension.Focused

        iplSIP.Enabled = bolFocus
    End Sub

    Private Sub txtDisc_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDisc.TextChanged
        Try
            If Not _Loading = True And Not _LoadingFrmItem = True Then
                ' Stores the percent as typed, for example 5 for five percent; Calculate_Extension
                ' is what divides it by 100.
                If Trim(txtDisc.Text).Chars(0) = "." Then
                    _SOline.LineDiscountPercent = CDec("0" & Trim(txtDisc.Text))
                Else
                    _SOline.LineDiscountPercent = CDec(Trim(txtDisc.Text))
                End If

                SetMask(3, 2, False, True)
                gVerify_Change(txtDisc)
            End If
        Catch ex As System.Exception
            If Trim(txtDisc.Text) <> "" Then
                MsgBox("Enter a number please.", MsgBoxStyle.Information, "Information")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Both menu entries reuse forms held by Main and reload them before showing.
    ''' </summary>
    Private Sub mnuAboutSP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAboutSP.Click
        Main.frmAbout.LoadAbout()
        Main.frmAbout.Show()
    End Sub

    Private Sub mnuSync_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSync.Click
        Main.frmSync.LoadSync()
        Main.frmSync.Show()
    End Sub

    ''' <summary>
    ''' With no item number the discount becomes 0.00. The extension is then recomputed, and if that
    ''' fails the discount is reset to 0.00.
    ''' </summary>
    Private Sub txtDisc_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtDisc.LostFocus
        On Error Resume Next
        If txtItemNo.Text = "" Then
            txtDisc.Text = "0"
            txtDisc.Text = FormatNumber(CDec(txtDisc.Text), 2)
        End If
        SetMask(3, 2, False, False)
        p_TB_LostFocus(txtDisc)
        If Calculate_Extension() = False Then
            txtDisc.Text = "0"
            txtDisc.Text = FormatNumber(CDec(txtDisc.Text), 2)
        End If
    End Sub

    ''' <summary>
    ''' Leaving the price level drops any manual override, so the new level's price replaces it. The
    ''' Decimal price is shown with the inventory price decimals before the extension is recomputed.
    ''' </summary>
    Private Sub txtPriceLevel_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtPriceLevel.LostFocus
        mbolPriceOverridden = False
        txtPrice.Text = GetItemPrice()
        'Change price from entry to text so can be formatted
        txtPrice.Text = FormatNumber(CDec(txtPrice.Text), Main.IMOptionsDB.PriceDecimal)
        Calculate_Extension()
    End Sub

    ''' <summary>
    ''' Prices the line using the row's item code, price level, unit conversion factor and quantity,
    ''' with the header's division, customer and order date. The quantity text is parsed first as a
    ''' check: a non-numeric quantity throws, and the Catch returns the price already shown. The
    ''' row's values are used, not the boxes, and they arrive there through the TextChanged
    ''' handlers.
    ''' </summary>
    Private Function GetItemPrice() As Decimal
        Dim curPrice As Decimal
        Dim lngQty As Decimal
        Dim item As Schemas.CI_Item.CI_ItemDataSetRow
        Dim PriceDB As New BLLDB.BLLDB.ItemPriceDB(Database.dbConnection, Main.COMPANY)
        Try
            'check and see if they have info in the qty field
            lngQty = CDec(txtQty.Text)

            'get item information
            With _SOline
                item = _CIItemDB.GetItem(.ItemCode)

                Return PriceDB.CalculateItemPrice(.ItemCode, _SOHeader.ARDivisionNo, _SOHeader.CustomerNo, .PriceLevel, .UMConvFactor, .QuantityOrdered, _SOHeader.OrderDate, "", foundType)
            End With
        Catch 'ignore the error
            Return txtPrice.Text
        Finally
            item = Nothing
            PriceDB = Nothing
        End Try
    End Function


    ''' <summary>
    ''' With no item number the quantity becomes zero. Otherwise an inventory line is repriced
    ''' unless the user overrode its price. The extension is then recomputed, and the quantity is
    ''' reset to zero when that fails.
    ''' </summary>
    Private Sub txtQty_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtQty.LostFocus
        'Makes sure decimals in quantity are valid.
        On Error Resume Next
        If txtItemNo.Text = "" Then
            txtQty.Text = "0"
            txtQty.Text = FormatNumber(CDec(txtQty.Text), Main.IMOptionsDB.QtyDecimal)
        End If
        SetMask(6, Main.IMOptionsDB.QtyDecimal, False, False)
        p_TB_LostFocus(txtQty)
        mbolQtyHasFocus = False
        If mbolPriceOverridden = False Then
            If _SOline.ItemType = "1" Then
                txtPrice.Text = GetItemPrice()
                'Change price from entry to text so can be formatted
                txtPrice.Text = FormatNumber(CDec(txtPrice.Text), Main.IMOptionsDB.PriceDecimal)
            End If
        End If
        If Calculate_Extension() = False Then
            txtQty.Text = "0"
            txtQty.Text = FormatNumber(CDec(txtQty.Text), Main.IMOptionsDB.QtyDecimal)
        End If
    End Sub

    ''' <summary>
    ''' Remembers the price on entry, so LostFocus can tell whether the user changed it.
    ''' </summary>
    Private Sub txtPrice_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtPrice.GotFocus
        Try
            mbolPriceFieldHasFocus = True
            If txtPrice.Text = "" Then
                txtPrice.Text = "0"
            End If
            mcurOrigPrice = CDec(txtPrice.Text)
            pnlScrollPoint.Y = txtPrice.Location.Y
            If txtPrice.ReadOnly = True Then
                iplSIP.Enabled = False
            Else
                iplSIP.Enabled = True
            End If
        Catch
        End Try
    End Sub

    Private Sub txtPrice_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtPrice.LostFocus
        Dim curTemp As Decimal
        Try
            If txtItemNo.Text = "" Then
                txtPrice.Text = "0"
                txtPrice.Text = FormatNumber(CDec(txtPrice.Text), Main.IMOptionsDB.PriceDecimal)

            End If

            If Trim(txtPrice.Text) = "." Then
                curTemp = 0
            Else
                curTemp = CDec(txtPrice.Text)
            End If
            ' Comparing decimals means reformatting, such as "10" to "10.00", is not an override.
            ' Example: entering at 10.00 and leaving at 9.50 sets the override, and later quantity
            ' changes keep 9.50.
            If curTemp <> mcurOrigPrice Then
                mbolPriceOverridden = True
            End If


            If Calculate_Extension() = False Then
                txtPrice.Text = "0"
                txtPrice.Text = FormatNumber(CDec(txtPrice.Text), Main.IMOptionsDB.PriceDecimal)

            Else
                ' The mask and lost-focus helpers run only when the extension was recomputed
                ' successfully.
                SetMask(8, Main.IMOptionsDB.PriceDecimal, False, False)
                p_TB_LostFocus(txtPrice)
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Opens the price form only for an inventory line with an item number found in the item table,
    ''' passing the header's customer and the row's price level. iplSIP is turned off first.
    ''' </summary>
    Private Sub mnuPricing_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPricing.Click
        Dim item As Schemas.CI_Item.CI_ItemDataSetRow
        Dim cust As Schemas.AR_Customer.AR_CustomerDataSetRow
        Dim CustDB As BLLDB.BLLDB.CustomerDB
        Dim ItemDB As BLLDB.BLLDB.CIITEMDB
        Dim ItemPriceDB As BLLDB.BLLDB.ItemPriceDB
        Try
            ItemPriceDB = New BLLDB.BLLDB.ItemPriceDB(Database.dbConnection, Main.COMPANY)
            If _SOline.ItemType = "1" Then
                If Trim(txtItemNo.Text) = "" Then
                    MsgBox("Please input an item number.", MsgBoxStyle.Information, "Information")
                    Exit Sub
                End If

                CustDB = New BLLDB.BLLDB.CustomerDB(Database.dbConnection, Main.COMPANY)
                cust = CustDB.GetCustomer(_SOHeader.ARDivisionNo, _SOHeader.CustomerNo)

                ' Retrieve the CI_Item row.
                ItemDB = New BLLDB.BLLDB.CIITEMDB(Database.dbConnection, Main.COMPANY)
                item = ItemDB.GetItem(txtItemNo.Text)

                If item Is Nothing Then
                    MsgBox("The item number is not valid.", MsgBoxStyle.Information, "Information")
                    Exit Sub
                End If

                'Show the price form
                iplSIP.Enabled = False
                GUI.showPrice(item, cust, _SOline.PriceLevel)
            Else
                MsgBox("Must be an inventory item!", MsgBoxStyle.Information, "Information")
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Errors")
        End Try
    End Sub
    Private Sub btnWhseLookup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnWhseLookup.Click
        Dim GrdIDColumn As String
        Try
            ' The lookup needs the row's item code, because warehouses are listed from the
            ' warehouse detail table for that item only.
            If _SOline.ItemCode <> "" Then
                GrdIDColumn = "0" 'Should always be Zero
                If frmWhseLookup Is Nothing Then frmWhseLookup = New Lookup
                With frmWhseLookup
                    'Set the Database info to be used by Lookup.
                    .DbTableName = COMPANY & SEP & TBL_WHSEDETAIL
                    .DbColumnName1 = "WhseCode"
                    .DbColumnName2 = "ItemNumber"
                    'Set the TextBox control the Lookup will search to
                    .TextBoxControl = txtWhse
                    .GrdIDColumn = GrdIDColumn
                    'Set the sort column
                    .DbSortByColumnName = "WhseCode"
                    'Set the sort order - (Ascending/Descending)
                    .DbSortOrder = "a"
                    'Set the where clause to search only important data
                    .DbWhereClause = " where ItemNumber ='" & GenericFunctions.ConvertSingleQuote(_SOline.ItemCode) & "'"
                    'Set the search match phrase.
                    .SearchText = ""
                    'Set the sort columns to be shown on the Sort Dropdown
                    .GrdSortByColumns = "Warehouse Code:WhseCode"
                    'Load the lookup.
                    .LoadLookup()
                    .Show()
                End With
            Else
                MsgBox("Select a line item first please!", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub txtWhse_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtWhse.TextChanged
        ' Only _Loading is checked here, so the load routines also write the same warehouse back
        ' into the row.
        If Not _Loading = True Then
            _SOline.WarehouseCode = txtWhse.Text
        End If
    End Sub

    ''' <summary>
    ''' While the form is active, enabling iplSIP shrinks the top panel and moves the bottom panel
    ''' up by its height, then scrolls to the stored point. Disabling it restores the saved sizes.
    ''' Example: top 200 and iplSIP 80 give a top height of 120.
    ''' </summary>
    Private Sub iplSIP_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles iplSIP.EnabledChanged
        Try
            If formActivate = True Then
                If iplSIP.Enabled = False Then
                    pnlTop.Height = pnlTopHeight
                    pnlBottom.Top = pnlBottomTop
                Else
                    pnlTop.Height = pnlTopHeight - iplSIP.Bounds.Height
                    pnlBottom.Top = pnlBottomTop - iplSIP.Bounds.Height
                    pnlTop.AutoScrollPosition = pnlScrollPoint

                End If
            End If
        Catch
        Finally

        End Try
    End Sub

    Private Sub txtComment_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtComment.GotFocus
        pnlScrollPoint.Y = txtComment.Location.Y
        If txtComment.ReadOnly = True Then
            iplSIP.Enabled = False
        Else
            iplSIP.Enabled = True
        End If
    End Sub

    Private Sub txtComment_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtComment.TextChanged
        ' Only _Loading is checked, so ClearForm and the comment load routines also write the
        ' trimmed text into CommentText.
        If Not _Loading = True Then
            _SOline.CommentText = Trim(txtComment.Text)
        End If
    End Sub
End Class

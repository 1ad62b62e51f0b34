' Shows the quantity-break price table for one item and customer. The constructor fetches the
' price record once and hands FoundType to that lookup. On load, the header labels are chosen from
' FoundType, then one row is added per usable break quantity with a unit price worked out at that
' quantity, and then header boxes left empty are hidden. Closing the form ends the application
' unless the GUI closed it, and the menu opens the About and Sync forms.
#Region " Imports "
Imports RemoteSalesperson.modGeneral
Imports BLL.Schemas
Imports BLLDB.BLLDB
#End Region

Public Class frmPrice

#Region " Attributes "
    ''' <summary>
    ''' Matched price record; its break quantities build the table rows and its codes fill the
    ''' header boxes.
    ''' </summary>
    Private _Price As BLL.Schemas.IM_Price.IMBPriceCodeDatasetRow = Nothing
    Private _Item As BLL.Schemas.CI_Item.CI_ItemDataSetRow = Nothing
    Private _ItemPriceDB As ItemPriceDB = Nothing
    Private _CustomerDB As CustomerDB = Nothing
    Private _Customer As BLL.Schemas.AR_Customer.AR_CustomerDataSetRow = Nothing
    Private _PriceLevel As String = ""
    ''' <summary>
    ''' Starts as unknown. It is passed to both GetPriceRecord and RegularItemPrice, and
    ''' loadPriceHeader reads it to pick which labels and codes the header shows.
    ''' </summary>
    Private FoundType As general.eDiscountType = general.eDiscountType.unknown
#End Region

#Region " Constructor "

    Public Sub New(ByRef Item As BLL.Schemas.CI_Item.CI_ItemDataSetRow, ByRef customer As BLL.Schemas.AR_Customer.AR_CustomerDataSetRow, ByVal priceLevel As String)

        MyBase.New()

        ' The lookup runs before InitializeComponent, so _Price and FoundType are ready before
        ' Load fires. No control is touched here.
        _ItemPriceDB = New ItemPriceDB(LibraryMaster.Database.dbConnection, Main.COMPANY)

        _Price = _ItemPriceDB.GetPriceRecord(Item.PriceCode, Item.ItemCode, priceLevel, customer.ARDivisionNo, customer.CustomerNo, _
                                        Item.PriceByCustomerNo, Item.PriceByItem, Item.PriceByCustPriceLevel, "", FoundType)

        _Item = Item
        _Customer = customer
        _CustomerDB = New CustomerDB(LibraryMaster.Database.dbConnection, Main.COMPANY)
        _PriceLevel = priceLevel

        'This call is required by the Windows Form Designer.
        Me.InitializeComponent()

    End Sub

#End Region

#Region " Controls "

    ''' <summary>
    ''' Closing through Main.GUI, not Close, lets frmPrice_Closing tell a normal return from an
    ''' application exit.
    ''' </summary>
    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        Main.GUI.ClosePrice()
    End Sub

    ''' <summary>
    ''' Must run after loadPriceHeader, because it tests the text that method wrote. A case that
    ''' never sets a box, such as unknown for txtPriceLevel, leaves that box hidden.
    ''' </summary>
    Private Sub ShowHideControls()
        If (txtPriceCode.Text = "") Then
            txtPriceCode.Visible = False
        End If
        If (txtPriceLevel.Text = "") Then
            txtPriceLevel.Visible = False
        End If
        txtPriceCode.ReadOnly = True
        txtPriceLevel.ReadOnly = True
    End Sub

#End Region

#Region " Functions "

    ''' <summary>
    ''' Unit price for the given quantity as of today, using the same customer, price level and
    ''' FoundType as the header. The quantity is in stock units, as the breaks are, so its break is
    ''' found at factor 1 and the price is then that of a sales unit. Any exception gives 0, so a
    ''' row then shows a zero price instead of an error.
    ''' </summary>
    Private Function calcUnitPrice(ByVal Qty As Decimal) As Decimal
        Dim Price As Decimal
        Price = 0
        Try

            Dim TransDate As String = translateToMASDate(Today)

            ' With the break found at factor 1, the stock-unit price is scaled to a sales unit.
            ' For example, 2.50 per stock unit with SalesUMConvFctr 12 gives 30.00.
            Price = _ItemPriceDB.RegularItemPrice( _
                     _Item, _Customer.ARDivisionNo, _
                     _Customer.CustomerNo, _PriceLevel, 1, _
                     Qty, TransDate, "", FoundType) * _Item.SalesUMConvFctr

        Catch ex As Exception

        End Try

        Return Price

    End Function

    Private Sub LoadPrices()

        Try
            Dim Price As IM_Price.IMBPriceCodeDatasetRow = _Price

            ' Row 1 always starts at 1 and ends at BreakQuantity1. It is priced at its upper
            ' bound, like every other row.
            If Price.BreakQuantity1 >= 0 Then

                Dim Lvi As New ListViewItem("1")
                Lvi.SubItems.Add("1")
                Lvi.SubItems.Add(Price.BreakQuantity1)
                Lvi.SubItems.Add(FormatNumber(calcUnitPrice(Price.BreakQuantity1), Main.IMOptionsDB.PriceDecimal, TriState.True))
                Me.lsvPrice.Items.Add(Lvi)
            End If

            ' When break 1 reaches 999999, no further rows are added, whatever breaks 2 to 5 hold.
            If Price.BreakQuantity1 < 999999 Then

                ' Each later row starts one above the previous break. For example, with break 1 at
                ' 10 and break 2 at 50, row 2 reads 11 to 50 and is priced at quantity 50. A break
                ' of 0 skips only its own row, not the rows after it.
                If Price.BreakQuantity2 > 0 Then
                    Dim Lvi As New ListViewItem("2")
                    Lvi.SubItems.Add(Price.BreakQuantity1 + 1)
                    Lvi.SubItems.Add(Price.BreakQuantity2)
                    Lvi.SubItems.Add(FormatNumber(calcUnitPrice(Price.BreakQuantity2), Main.IMOptionsDB.PriceDecimal, TriState.True))
                    Me.lsvPrice.Items.Add(Lvi)
                End If

                If Price.BreakQuantity3 > 0 Then
                    Dim Lvi As New ListViewItem("3")
                    Lvi.SubItems.Add(Price.BreakQuantity2 + 1)
                    Lvi.SubItems.Add(Price.BreakQuantity3)
                    Lvi.SubItems.Add(FormatNumber(calcUnitPrice(Price.BreakQuantity3), Main.IMOptionsDB.PriceDecimal, TriState.True))
                    Me.lsvPrice.Items.Add(Lvi)
                End If

                If Price.BreakQuantity4 > 0 Then
                    Dim Lvi As New ListViewItem("4")
                    Lvi.SubItems.Add(Price.BreakQuantity3 + 1)
                    Lvi.SubItems.Add(Price.BreakQuantity4)
                    Lvi.SubItems.Add(FormatNumber(calcUnitPrice(Price.BreakQuantity4), Main.IMOptionsDB.PriceDecimal, TriState.True))
                    Me.lsvPrice.Items.Add(Lvi)
                End If

                If Price.BreakQuantity5 > 0 Then
                    Dim Lvi As New ListViewItem("5")
                    Lvi.SubItems.Add(Price.BreakQuantity4 + 1)
                    Lvi.SubItems.Add(Price.BreakQuantity5)
                    Lvi.SubItems.Add(FormatNumber(calcUnitPrice(Price.BreakQuantity5), Main.IMOptionsDB.PriceDecimal, TriState.True))
                    Me.lsvPrice.Items.Add(Lvi)
                End If

            End If

            ' Any failure while building rows stops the table there, keeping the rows already
            ' added, and reports the message.
            Me.lsvPrice.Update()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub loadPriceHeader()
        ' The header shows the record that matched. The first box holds the customer, item or
        ' price code, and the second holds the item, price level or price code, as the case
        ' requires.
        Select Case FoundType
            Case general.eDiscountType.eItemAndCustomer
                lblPriceCode.Text = "Customer"
                txtPriceCode.Text = _Price.CustomerNo
                ' When the user's rights include Division, the division is prefixed. For example,
                ' division 01 and customer ABC show as 01-ABC.
                If Main.UserRightsDB.Division Then
                    txtPriceCode.Text = _Price.ARDivisionNo & "-" & txtPriceCode.Text
                End If
                lblCustomerPL.Text = "Item"
                txtPriceLevel.Text = _Price.ItemCode
            Case general.eDiscountType.eItemCustomerPriceLevel
                lblPriceCode.Text = "Item"
                txtPriceCode.Text = _Price.ItemCode
                lblCustomerPL.Text = "Price Level"
                txtPriceLevel.Text = _PriceLevel
                ' An empty price level is shown as an empty box, with "(Standard)" added to its
                ' label instead.
                If (_PriceLevel = "") Then
                    lblCustomerPL.Text = lblCustomerPL.Text & "(Standard)"
                End If
            Case general.eDiscountType.eItemPriceCodePriceLevel
                lblPriceCode.Text = "Price Code"
                txtPriceCode.Text = _Price.PriceCode
                lblCustomerPL.Text = "Price Level"
                txtPriceLevel.Text = _PriceLevel
                If (_PriceLevel = "") Then
                    lblCustomerPL.Text = lblCustomerPL.Text & "(Standard)"
                End If
            Case general.eDiscountType.eItemPriceCode
                lblPriceCode.Text = "Item"
                txtPriceCode.Text = _Item.ItemCode
                lblCustomerPL.Text = "Price Code"
                txtPriceLevel.Text = _Price.PriceCode
            ' Only the first box is filled here, so ShowHideControls hides the second box.
            Case general.eDiscountType.unknown
                lblPriceCode.Text = "Item"
                txtPriceCode.Text = _Price.ItemCode
                lblCustomerPL.Text = "Standard Pricing"
        End Select
    End Sub
#End Region

#Region " Forms "
  
    ''' <summary>
    ''' If the form closes by any route other than the GUI, the whole application is closed. Errors
    ''' are swallowed so the close still proceeds.
    ''' </summary>
    Private Sub frmPrice_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            If Main.ClosedByGUI = False Then
                Main.CloseApp()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Minimize is disabled before the data loads. Any error from the three steps is shown once and
    ''' stops the steps that follow it.
    ''' </summary>
    Private Sub frmPrice_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.MinimizeBox = False

        Try

            loadPriceHeader()
            LoadPrices()
            ShowHideControls()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub mnuAboutSP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAboutSP.Click
        Main.frmAbout.LoadAbout()
        Main.frmAbout.Show()
    End Sub

    Private Sub mnuSync_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSync.Click
        Main.frmSync.LoadSync()
        Main.frmSync.Show()
    End Sub

#End Region

End Class

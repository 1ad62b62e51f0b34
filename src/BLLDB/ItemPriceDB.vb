Imports BLL.Schemas
Imports System.Data.SqlServerCe
Imports LibraryMaster
Imports LibraryMaster.general
Imports LibraryMaster.GenericFunctions

''' <summary>
''' Prices items and reads price code records. Table names are the company prefix, the separator
''' and the base table name.
''' </summary>
Public Class ItemPriceDB
#Region "variables."

    Private _con As SqlCeConnection
    Const TBL_ITEMPRICECODES = "IM_Price_HTMS"
    Private _COMPANY As String
    Private SEP As String = ""

#End Region

#Region "Constructors and initializers."
    ''' <summary>
    ''' The separator is chosen here from the company passed in, and again whenever Company is
    ''' set.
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

#End Region

#Region "properties"
    Property Company() As String
        Get
            Return _COMPANY
        End Get
        Set(ByVal Value As String)
            _COMPANY = Value
            SEP = If(Value = "", SEP_EMPTY, SEP_UNDERSCORE)
        End Set
    End Property
#End Region

#Region "pricing methods"
    ''' <summary>
    ''' Calculates item pricing.
    ''' </summary>
    ''' <param name="item"></param>
    ''' <param name="qty"></param>
    ''' <param name="options"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CalculateItemPrice(ByVal item As String, ByVal div As String, ByVal cust As String,
                                       ByVal pl As String, ByVal uocf As Decimal, ByVal qty As Decimal,
                                       ByVal theDate As String, ByVal options As String, ByRef FoundType As eDiscountType) As Decimal
        Dim result As Decimal = 0
        Dim tmpCIITEM As CI_Item.CI_ItemDataSetRow
        Dim itemDB As CIITEMDB

        ' Any failure below, including an invalid item, is rethrown as a new Exception with
        ' the item appended to its message. The original exception is not kept as the inner
        ' exception.
        Try
            Dim passedValidation As Boolean = False

            itemDB = New CIITEMDB(_con, _COMPANY)
            'step 1 item validation
            If itemDB.validateItem(item) = False Then
                Throw New Exception("Item " & item & " is not valid.")
            End If
            passedValidation = True
            If passedValidation Then
                'step 2. get CI_item object.
                tmpCIITEM = itemDB.GetItem(item)
                'step3. what type of pricing does this item need
                Select Case tmpCIITEM.ItemType
                    ' Only type "1" goes through price codes, breaks, sales and the unit
                    ' conversion factor. Types "5" and "3" return the standard unit price
                    ' without scaling by uocf, and any other type returns 0. FoundType is only
                    ' assigned on the type "1" path.
                    Case INVENTORY_ITEM
                        result = RegularItemPrice(tmpCIITEM, div, cust, pl, uocf, qty, theDate, options, FoundType)
                    Case MISC_ITEM
                        result = tmpCIITEM.StandardUnitPrice
                    Case CHARGE
                        result = tmpCIITEM.StandardUnitPrice
                End Select


            End If
        Catch ex As Exception
            Throw New Exception(ex.Message & " Calculating Item price for" & item)
        Finally
            itemDB = Nothing
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Returns the price for REGULAR item type.
    ''' </summary>
    ''' <param name="tmpCIITEM"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function RegularItemPrice(ByVal tmpCIITEM As CI_Item.CI_ItemDataSetRow, ByVal div As String, ByVal cust As String,
                                     ByVal pl As String, ByVal uocf As Decimal, ByVal qty As Decimal,
                                     ByVal theDate As String, ByVal options As String, ByRef FoundType As eDiscountType) As Decimal
        Dim result As Decimal
        Dim pricingRate As Decimal
        Dim useBreak As Decimal
        Dim tmpPriceRecord As IM_Price.IMBPriceCodeDatasetRow = Nothing
        Dim tmpIMITEM As IM_Item.IM_ItemRow
        Dim itemDB As New IMItemDB(_con, _COMPANY)
        ' The steps run in a fixed order: pick the price record, pick the quantity break, turn
        ' its rate into a unit price, apply any active sale, and only then scale by uocf, so
        ' sale comparisons are made per unit. Example: standard price 10, method "D", rate 20
        ' gives 8, and with uocf 12 the result is 96.
        Try
            'get item record.
            tmpIMITEM = itemDB.GetItem(tmpCIITEM.ItemCode)
            'look for price record based on priroties

            tmpPriceRecord = GetPriceRecord(tmpCIITEM.PriceCode, tmpCIITEM.ItemCode,
                                            pl, div,
                                            cust, tmpCIITEM.PriceByCustomerNo,
                                            tmpCIITEM.PriceByItem, tmpCIITEM.PriceByCustPriceLevel, "", FoundType)

            ' The "S" record stands for the plain standard price. Copying the standard unit
            ' price into rate 1 makes the "O"/"S" branch of calcPriceOnMethod return it when
            ' break 1 is chosen.
            If (tmpPriceRecord.PricingMethod = "S") Then tmpPriceRecord.DiscountMarkupPriceRate1 = tmpCIITEM.StandardUnitPrice

            'get break #
            useBreak = getBreak(qty, uocf, tmpPriceRecord)
            ' A break outside 1 to 5 yields a rate of 0.
            pricingRate = getPriceRate(tmpPriceRecord, useBreak)

            'calculate price based on method and rate.
            result = calcPriceOnMethod(tmpPriceRecord, tmpCIITEM, tmpIMITEM, pricingRate)
            'calc by the sales price from the item
            result = getSalePrice(tmpCIITEM, tmpIMITEM, theDate, result)
            result = result * uocf

        Catch ex As Exception
            Throw New Exception(ex.Message & " Calculating regular Item pricing.")
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Returns the price for option based pricing for REGULAR item type.
    ''' </summary>
    ''' <param name="qty"></param>
    ''' <param name="options"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CalculateOptionsPrice(ByVal item As String, ByVal options As String) As Decimal
        Dim result As Decimal = 0

        Return result
    End Function

    ''' <summary>
    ''' Returns the Sale price or regular price back 
    ''' depending on dates.
    ''' </summary>
    ''' <param name="tmpCIItem">CI item to get unit price</param>
    ''' <param name="tmpIMItem">IM item to get Sale discount info</param>
    ''' <param name="RefDate">the date to use for the sale pricing.</param>
    ''' <param name="Price">The price to deduct from.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getSalePrice(ByVal tmpCIItem As CI_Item.CI_ItemDataSetRow,
                                  ByVal tmpIMItem As IM_Item.IM_ItemRow,
                                  ByVal RefDate As String,
                                  ByVal Price As Decimal,
                                  Optional ByVal optionsPrice As Decimal = 0) As Decimal
        ' Returns Price unless a named sale with an end date covers RefDate and the sale price
        ' is lower, so a sale never raises the price. All dates go through
        ' translateFromMASDate before conversion, and a date that cannot be converted throws.
        Dim result As Decimal = 0
        'default result to Price
        result = Price
        Try
            ' For type "P" the value in SalePriceDiscountPercent is used directly as the sale
            ' price. For "D" it is a percent taken off the standard unit price, not off Price.
            Dim discountedPrice As Decimal

            'convert RefDate and set it to a date.
            Dim theDate As Date = CDate("#" & translateFromMASDate(RefDate, DateFormat.LONG_DATE) & "#")
            Dim SaleBeginDate As Date = Nothing
            Dim SaleEndDate As Date = Nothing
            'if there is a discount percent calculate it to add to the Price
            If tmpIMItem.SaleDiscountType = "P" Then
                'get price discounted
                discountedPrice = tmpIMItem.SalePriceDiscountPercent
            ElseIf tmpIMItem.SaleDiscountType = "D" Then
                ' Example: standard unit price 10 and percent 15 gives 10 - 1.5 = 8.5.
                discountedPrice = tmpCIItem.StandardUnitPrice - ((tmpCIItem.StandardUnitPrice) * tmpIMItem.SalePriceDiscountPercent / 100)
            End If
            'if sale name and end date are populated.
            If tmpIMItem.NameOfSale <> "" AndAlso tmpIMItem.SaleEndingDate <> "" Then
                SaleEndDate = CDate("#" & translateFromMASDate(tmpIMItem.SaleEndingDate, DateFormat.LONG_DATE) & "#")
                If tmpIMItem.SaleStartingDate <> "" Then
                    SaleBeginDate = CDate("#" & translateFromMASDate(tmpIMItem.SaleStartingDate, DateFormat.LONG_DATE) & "#")
                Else
                    SaleBeginDate = #1/1/1900# 'this forces an any date is before 1/1/1900 rule.
                End If
                ' Both ends are inclusive, so a sale ending on RefDate still applies that day.
                ' optionsPrice is added to the sale price before it is compared with Price.
                If theDate <= SaleEndDate And theDate >= SaleBeginDate Then
                    If (discountedPrice + optionsPrice < Price) Then result = discountedPrice + optionsPrice
                End If
            End If

        Catch ex As Exception
            Throw New Exception(ex.Message & " Getting salesPrice.")
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Returns the break # from the price record.  THe break # corresponds
    ''' to the bracket the QTY is supposed to use for getting the multiplier
    ''' in the multiple plain.
    ''' </summary>
    ''' <param name="tmpIMPRICE"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getBreak(ByVal qty As Decimal, ByVal UnitOfCF As Decimal, ByVal tmpIMPRICE As IM_Price.IMBPriceCodeDatasetRow) As Integer
        ' Picks the first of the five breaks whose quantity is at least the whole number of
        ' units. A zero break marks the end of the list: the previous break is used, or break
        ' 1 if the first is zero. Above every nonzero break, break 5 is used. Example: breaks
        ' 10, 50, 0 with qty 3 and factor 12 gives 36 and break 2. Qty 100 gives 1200, reaches
        ' the zero third break and also gets break 2.
        Dim useBreak As Integer
        Dim workBreak As Decimal
        Try
            For ctr As Integer = 1 To 5
                If ctr = 1 Then workBreak = tmpIMPRICE.BreakQuantity1
                If ctr = 2 Then workBreak = tmpIMPRICE.BreakQuantity2
                If ctr = 3 Then workBreak = tmpIMPRICE.BreakQuantity3
                If ctr = 4 Then workBreak = tmpIMPRICE.BreakQuantity4
                If ctr = 5 Then workBreak = tmpIMPRICE.BreakQuantity5
                'IM2 assumes that if this break is null to use the last break entered.
                If workBreak = 0 Then
                    If ctr = 1 Then
                        useBreak = ctr
                        ' Setting ctr to 6 ends the For loop after this pass.
                        ctr = 6
                    Else
                        useBreak = ctr - 1
                        ctr = 6
                    End If

                Else
                    ' Int rounds down, so 2.9 units are compared as 2 against the break.
                    If Int(qty * UnitOfCF) <= workBreak Then
                        useBreak = ctr
                        ctr = 6
                    End If
                    'must forxe upper bracket if nothing was found.
                    If ctr = 5 Then useBreak = 5
                End If
            Next
        Catch ex As Exception
            Throw New Exception(ex.Message & " Deciding which bracket to use in IM_PRICE.")
        End Try
        Return useBreak
    End Function

    ''' <summary>
    ''' Returns the correct rate to use based on the breaks
    ''' quantity.  The QTY dictates which bracket's rate is
    ''' used. also the Method this price uses is used to
    ''' find the rate as well.
    ''' </summary>
    ''' <param name="tmpIMPRICE"></param>
    ''' <param name="useBreak"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getPriceRate(ByVal tmpIMPRICE As IM_Price.IMBPriceCodeDatasetRow, ByVal useBreak As Decimal) As Decimal
        ' Any break other than 1 to 5 reaches End Function and returns 0.
        Try
            If useBreak = 1 Then
                Return tmpIMPRICE.DiscountMarkupPriceRate1
            ElseIf useBreak = 2 Then
                Return tmpIMPRICE.DiscountMarkupPriceRate2
            ElseIf useBreak = 3 Then
                Return tmpIMPRICE.DiscountMarkupPriceRate3
            ElseIf useBreak = 4 Then
                Return tmpIMPRICE.DiscountMarkupPriceRate4
            ElseIf useBreak = 5 Then
                Return tmpIMPRICE.DiscountMarkupPriceRate5
            End If
            'the break's rate to use based on the method for that Price

        Catch ex As Exception
            Throw New Exception(ex.Message & " Invalid break!")
        End Try
    End Function

    ''' <summary>
    ''' Calculates the Price based on the pricecode method.
    ''' Uses the pricingRate and the proper calculation
    ''' indicated by PricingMethod in the price record.
    ''' </summary>
    ''' <param name="tmpIMPRICE">the IM Price record to use.</param>
    ''' <param name="tmpCIITEM">the CI item used.</param>
    ''' <param name="tmpIMITEM">the IM Item used.</param>
    ''' <param name="pricingRate">the break Rate of the Price record.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function calcPriceOnMethod(ByVal tmpIMPRICE As IM_Price.IMBPriceCodeDatasetRow, ByVal tmpCIITEM As CI_Item.CI_ItemDataSetRow,
                                       ByVal tmpIMITEM As IM_Item.IM_ItemRow,
                                       ByVal pricingRate As Decimal, _
                                       Optional ByVal optionsPrice As Decimal = 0) As Decimal
        Dim result As Decimal = 0
        Try
            ' optionsPrice is added for "C", "M", "O" and "S" but not for "P" and "D". A zero
            ' StandardUnitCost switches "C" and "M" to LastUnitCost.
            Select Case tmpIMPRICE.PricingMethod
                Case "C"    'cost plus
                    ' Example: cost 0, last unit cost 4, rate 1.5 gives 5.5.
                    result = tmpCIITEM.StandardUnitCost + optionsPrice + pricingRate
                    If tmpCIITEM.StandardUnitCost = 0 Then
                        result = tmpIMITEM.LastUnitCost + optionsPrice + pricingRate
                    End If

                Case "P" 'price less
                    result = tmpCIITEM.StandardUnitPrice - pricingRate

                Case "M" 'Cost plus percentage
                    ' Example: cost 8, rate 25 gives 8 + 2 = 10.
                    result = tmpCIITEM.StandardUnitCost + optionsPrice + ((tmpCIITEM.StandardUnitCost * pricingRate) / 100)
                    If tmpCIITEM.StandardUnitCost = 0 Then
                        result = tmpIMITEM.LastUnitCost + optionsPrice + ((tmpIMITEM.LastUnitCost * pricingRate) / 100)
                    End If

                Case "D" 'price less percent
                    result = tmpCIITEM.StandardUnitPrice - ((tmpCIITEM.StandardUnitPrice * pricingRate) / 100)
                ' For these methods the break rate is the price itself.
                Case "O", "S"
                    result = pricingRate + optionsPrice
                Case Else
                    'price remains at CI_item.StandardUnitPrice
                    result = tmpCIITEM.StandardUnitPrice
            End Select
        Catch ex As Exception
            Throw New Exception(ex.Message & " Calc price on method " & tmpIMPRICE.PricingMethod & " in IM_Price.")
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Returns the price code record using priorities.
    ''' </summary>
    ''' <param name="tmpItemNo">The item No. from the CI_ITEM recordn being looked up.</param>
    ''' <param name="tmpCustomerPriceLevel"></param>
    ''' <param name="tmpARDivisionNo"></param>
    ''' <param name="tmpCustomerNo"></param>
    ''' <param name="tmpPriceByCustomerNo"></param>
    ''' <param name="tmpPriceByItem"></param>
    ''' <param name="tmpPriceByCustPriceLevel"></param>
    ''' <returns></returns>
    Public Function GetPriceRecord(ByVal tmpPriceCode As String,
                                   ByVal tmpItemNo As String, _
                               ByVal tmpCustomerPriceLevel As String, _
                               ByVal tmpARDivisionNo As String, _
                               ByVal tmpCustomerNo As String, _
                               ByVal tmpPriceByCustomerNo As String, _
                               ByVal tmpPriceByItem As String, _
                               ByVal tmpPriceByCustPriceLevel As String,
                               ByRef tmpPriceType As String,
                               ByRef foundType As eDiscountType) As IM_Price.IMBPriceCodeDatasetRow
        ' Tries sources in priority order and returns the first hit, setting foundType to
        ' match. (1) Item-and-customer record "2" when the item prices by customer. (2) Item
        ' record "1" for the customer's price level, when the item's flags allow it. (3) Price
        ' code record "0" for that price level. (4) Price code record "0" with no level, only
        ' when the customer has a level. (5) A built "S" record that prices at the standard
        ' unit price, with foundType unknown.
        Dim tmpIMPriceCode As IM_Price.IMBPriceCodeDatasetRow = Nothing
        Dim tmpPriceRecord As String = ""

        Try

            'set criteria based on priority 

            'Search for Price by Customer on Item.
            If tmpPriceByCustomerNo = "Y" Then
                tmpPriceRecord = "1"
                ' The customer lookup also matches on the division.
                tmpIMPriceCode = GetIMPriceCode(tmpItemNo, "2", tmpARDivisionNo, tmpCustomerNo)
            End If

            'PRICE BY CUSTOMER. 
            If tmpIMPriceCode Is Nothing Then
                'Pricebycustomerpriceroutine
                'Search for Price by Item and Price by Item with price Breaks.
                If (tmpCustomerPriceLevel = "" And tmpPriceByItem = "Y") Or
                    (tmpCustomerPriceLevel <> "" And tmpPriceByCustPriceLevel = "Y") Then

                    If tmpCustomerPriceLevel <> "" Then
                        tmpPriceRecord = "2"
                    Else
                        tmpPriceRecord = "3"
                    End If

                    tmpIMPriceCode = GetIMPriceCode(tmpItemNo, "1", , , tmpCustomerPriceLevel)
                End If
            Else
                foundType = eDiscountType.eItemAndCustomer
                Return tmpIMPriceCode
            End If

            If tmpIMPriceCode Is Nothing Then
                If tmpCustomerPriceLevel <> "" Then
                    tmpPriceRecord = "4"
                Else
                    tmpPriceRecord = "5"
                End If

                ' When the customer has no price level this is already the no-level lookup, so
                ' step 4 below only runs for a customer with a level.
                tmpIMPriceCode = GetIMPriceCode("", "0", , , tmpCustomerPriceLevel, tmpPriceCode)

            Else
                foundType = eDiscountType.eItemCustomerPriceLevel
                Return tmpIMPriceCode
            End If


            'PriceCode By Customer level Routine - FOR Price BREAKS
            If tmpIMPriceCode Is Nothing Then

                'Pricecodebycustomerpricelevelroutine
                If tmpCustomerPriceLevel <> "" Then
                    tmpPriceRecord = "5"
                    tmpIMPriceCode = GetIMPriceCode("", "0", , , , tmpPriceCode)
                End If
            Else
                foundType = eDiscountType.eItemPriceCodePriceLevel
                Return tmpIMPriceCode
            End If


            'PriceCode By base price on CI ITEM
            If tmpIMPriceCode Is Nothing Then
                tmpPriceRecord = "6"
                tmpIMPriceCode = newIMPrice()
                ' BreakQuantity1 of 999999 makes getBreak choose break 1 for any whole
                ' quantity up to 999999.
                With tmpIMPriceCode
                    .ItemCode = tmpItemNo
                    .PriceCode = "3"
                    .PricingMethod = "S"
                    .BreakQuantity1 = 999999
                    foundType = eDiscountType.unknown
                End With

                Return tmpIMPriceCode
            Else
                foundType = eDiscountType.eItemPriceCode
                Return tmpIMPriceCode
            End If

        Catch ex As Exception
            Throw New Exception(ex.Message & " getting priceRecord.")
        End Try


    End Function

#End Region

#Region "IM_Price CLASS"
    Public Function GetIMPriceCode(Optional ByVal ItemNumber As String = "",
        Optional ByVal PriceCodeRecord As String = "",
        Optional ByVal ARDivisionNo As String = "",
        Optional ByVal CustomerNo As String = "",
        Optional ByVal CustomerPriceLevel As String = "",
        Optional ByVal PriceCode As String = "") As IM_Price.IMBPriceCodeDatasetRow

        ' Every column is matched by equality, so an argument left out matches only rows
        ' holding an empty string in that column. A row is returned only when exactly one
        ' matches. None or several give Nothing, and GetPriceRecord then moves on to its next
        ' source.
        Dim ds As New IM_Price
        Dim da As New SqlCeDataAdapter
        Dim cmd As SqlCeCommand
        Try
            cmd = New SqlCeCommand
            With cmd
                .Connection = _con
                .CommandTimeout = 60
                .CommandType = CommandType.Text
                ' Only the table name is concatenated; every value goes in as a parameter.
                .CommandText = "Select *  from " & _COMPANY & SEP & "IM_Price_HTMS WHERE"
                .CommandText = .CommandText & " ItemCode=@ItemCode"
                .CommandText = .CommandText & " AND PriceCodeRecord=@PriceCodeRecord"
                .CommandText = .CommandText & " AND ARDivisionNo=@ARDivisionNo"
                .CommandText = .CommandText & " AND CustomerNo=@CustomerNo"
                .CommandText = .CommandText & " AND PriceCode=@PriceCode"
                .CommandText = .CommandText & " AND CustomerPriceLevel=@CustomerPriceLevel"
                .Parameters.AddWithValue("@ItemCode", If(ItemNumber, ""))
                .Parameters.AddWithValue("@PriceCodeRecord", If(PriceCodeRecord, ""))
                .Parameters.AddWithValue("@ARDivisionNo", If(ARDivisionNo, ""))
                .Parameters.AddWithValue("@CustomerNo", If(CustomerNo, ""))
                .Parameters.AddWithValue("@PriceCode", If(PriceCode, ""))
                .Parameters.AddWithValue("@CustomerPriceLevel", If(CustomerPriceLevel, ""))
            End With
            da.SelectCommand = cmd
            ' Turned off so rows that do not meet the typed dataset's constraints still load
            ' instead of failing Fill.
            ds.EnforceConstraints = False
            da.Fill(ds, ds.Tables(0).TableName)
        Catch e As Exception
            Throw New Exception(e.Message & " loading price information from table IM_Price.")
        Finally
            da = Nothing
        End Try
        If ds.Tables(0).Rows.Count = 1 Then
            Return ds.Tables(0).Rows(0)
        Else
            Return Nothing
        End If
    End Function


    ''' <summary>
    ''' Returns a new blank row added to this method's own dataset, which Fill first loads with
    ''' the whole price table. Fields the caller does not set hold the column defaults.
    ''' </summary>
    Public Function newIMPrice() As IM_Price.IMBPriceCodeDatasetRow
        'This is the Price Code with the PriceCodeRecord of
        ' the ItemNumber, not the break Code used.
        Dim ds As New IM_Price
        Dim da As New SqlCeDataAdapter
        Dim cmd As New SqlCeCommand
        With cmd
            .Connection = _con
            .CommandTimeout = 60
            .CommandType = CommandType.Text
            .CommandText = " select * from " & _COMPANY & SEP & TBL_ITEMPRICECODES
        End With
        da.SelectCommand = cmd
        Try
            ds.EnforceConstraints = False
            da.Fill(ds, ds.Tables(0).TableName)

            newIMPrice = ds.Tables(0).Rows.Add()
        Catch e As Exception
            Throw New Exception("Error in creating a new IM price.")
        End Try
    End Function
#End Region


End Class

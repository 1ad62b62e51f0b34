' Loads, checks and stores sales order detail lines in a SQL Server CE database, in a main detail
' table and a temporary copy. Both table names are prefixed with the company code and a separator.
' A loader chosen by item type fills a detail row from the item master and related settings.
' IsValid checks the row and leaves its findings in the shared general.errs collection. The row is
' then written with Save (main table) or SaveToTempTbl (temporary table), and BatchInsert copies
' an order's temporary lines into the main table. createTempSODetailTable must have run before any
' temporary-table call, and NextSequence supplies the three-digit LineSeqNo that, joined with
' SalesOrderNo, keys each line.
Imports BLL.Schemas.SO_SalesOrderDetail
Imports BLL.Schemas.SO_SalesOrderHeader

Public Class OrderLinesDB
    ''' <summary>
    ''' Connection supplied by the caller and handed to every helper DB object created in the load
    ''' methods, so all reads and writes share it; this class never opens, closes or disposes it.
    ''' </summary>
    Private _con As SqlServerCe.SqlCeConnection
    ''' <summary>
    ''' Base name of the main detail table; the full name is company, then SEP, then this name, for
    ''' example "ABC" &amp; SEP &amp; "SO_SalesOrderDetail_HTMS".
    ''' </summary>
    Const TBL_SODETAIL As String = "SO_SalesOrderDetail_HTMS"
    ''' <summary>
    ''' Public so callers can build the same temporary-table name; createTempSODetailTable and
    ''' BatchInsert spell this name out literally, so a change here must be made there too.
    ''' </summary>
    Public Const TBL_TEMPSODETAIL As String = "tmpSO_SalesOrderDetail_HTMS"
    Private _COMPANY As String
    ''' <summary>
    ''' Separator placed between company and base table name; it is only kept in step with the
    ''' company through the constructor and the Company setter.
    ''' </summary>
    Private SEP As String = ""
    ''' <summary>
    ''' Reads and writes the same field as _COMPANY, so methods using Company and methods using
    ''' _COMPANY always build the same table name.
    ''' </summary>
    Public Property Company() As String
        Get
            Return _COMPANY
        End Get
        Set(ByVal Value As String)
            _COMPANY = Value
            ' An empty company selects general.SEP_EMPTY, so the table name is just the base name;
            ' any other value selects general.SEP_UNDERSCORE.
            SEP = If(Value = "", general.SEP_EMPTY, general.SEP_UNDERSCORE)
        End Set
    End Property

    ''' <summary>
    ''' SEP is set here from the company passed in, and again whenever Company is set. Every table
    ''' name is built from the company, then SEP, then the base name.
    ''' </summary>
    Sub New(ByRef myCon As SqlServerCe.SqlCeConnection, ByVal COMPANY As String)
        _con = myCon
        _COMPANY = COMPANY
        If _COMPANY = "" Then
            SEP = general.SEP_EMPTY
        Else
            SEP = general.SEP_UNDERSCORE
        End If
    End Sub

    ''' <summary>
    ''' Returns True when no rule is broken; on False the reasons are in general.errs, keyed by
    ''' field name, for the caller to read after this call returns.
    ''' </summary>
    Function IsValid(ByVal detailRow As BLL.Schemas.SO_SalesOrderDetail.SO_SalesOrderDetailRow) As Boolean

        Dim err As general.Err
        ' The shared error collection is emptied first, so it only ever holds findings from the
        ' latest row checked.
        general.errs.Clear()

        ' Any exception raised while reading a field ends in the Catch and returns False, with
        ' general.errs holding only the findings added before the throw.
        Try

            With detailRow

                ' Every line type needs exactly one character here; an empty ItemType, such as one
                ' left by resetLineDetail, fails this rule.
                If .ItemType.Length <> 1 Then
                    err = New general.Err
                    err.ErrField = "ItemType"
                    err.ErrMsg = "Length not equal to 1"
                    general.errs.Add(err, "ItemType")
                End If

                ' The item code is required for every type, including comment and charge lines; it
                ' must be 1 to 15 characters, matching the nvarchar(15) column.
                If .ItemCode = "" Then
                    err = New general.Err
                    err.ErrField = "ItemCode"
                    err.ErrMsg = "missing"
                    general.errs.Add(err, "ItemCode")
                ElseIf .ItemCode.Length > 15 Then
                    err = New general.Err
                    err.ErrField = "ItemCode"
                    err.ErrMsg = "Length greater than 15"
                    general.errs.Add(err, "ItemCode")
                End If

                ' Per-type limits mirror the temporary table's column sizes: ItemCodeDesc 30,
                ' PriceLevel 1, WarehouseCode 3, CommentText 100; a type outside the four cases
                ' gets only the two checks above.
                Select Case .ItemType
                    Case INVENTORY_ITEM
                        If .ItemType <> INVENTORY_ITEM Then
                            err = New general.Err
                            err.ErrField = "ItemType"
                            err.ErrMsg = "not an inventory item."
                            general.errs.Add(err, "ItemType")
                        End If


                        If .ItemCodeDesc.Length > 30 Then
                            err = New general.Err
                            err.ErrField = "ItemCodeDesc"
                            err.ErrMsg = "Length greater than 30"
                            general.errs.Add(err, "ItemCodeDesc")
                        End If


                        If .PriceLevel.Length > 1 Then
                            err = New general.Err
                            err.ErrField = "PriceLevel"
                            err.ErrMsg = "Length greater than 1"
                            general.errs.Add(err, "PriceLevel")
                        End If

                        ' A zero quantity is rejected for inventory and misc lines only; comment
                        ' and charge lines are not checked for quantity.
                        If .QuantityOrdered = 0 Then
                            err = New general.Err
                            err.ErrField = "Quantity"
                            err.ErrMsg = "can not be 0"
                            general.errs.Add(err, "Quantity")
                        End If

                        If .WarehouseCode.Length > 3 Then
                            err = New general.Err
                            err.ErrField = "WarehouseCode"
                            err.ErrMsg = "Length greater than 3"
                            general.errs.Add(err, "WarehouseCode")
                        End If

                    Case MISC_ITEM
                        If .ItemType <> MISC_ITEM Then
                            err = New general.Err
                            err.ErrField = "ItemType"
                            err.ErrMsg = "not an misc item"
                            general.errs.Add(err, "ItemType")
                        End If

                        If .ItemCodeDesc.Length > 30 Then
                            err = New general.Err
                            err.ErrField = "ItemCodeDesc"
                            err.ErrMsg = "Length greater than 30"
                            general.errs.Add(err, "ItemCodeDesc")
                        End If

                        If .QuantityOrdered = 0 Then
                            err = New general.Err
                            err.ErrField = "Quantity"
                            err.ErrMsg = "can not be 0"
                            general.errs.Add(err, "Quantity")
                        End If


                    ' A comment line must carry between 1 and 100 characters of CommentText; its
                    ' description and quantity are not checked.
                    Case COMMENT
                        If .ItemType <> COMMENT Then
                            err = New general.Err
                            err.ErrField = "ItemType"
                            err.ErrMsg = "not a comment item"
                            general.errs.Add(err, "ItemType")
                        End If

                        If .CommentText = "" Then
                            err = New general.Err
                            err.ErrField = "CommentText"
                            err.ErrMsg = "CommentText cannot be empty."
                            general.errs.Add(err, "CommentText")
                        ElseIf .CommentText.Length > 100 Then
                            err = New general.Err
                            err.ErrField = "CommentText"
                            err.ErrMsg = "Length greater than 100"
                            general.errs.Add(err, "CommentText")
                        End If

                    ' Charge lines are only limited on description length.
                    Case CHARGE
                        If .ItemType <> CHARGE Then
                            err = New general.Err
                            err.ErrField = "ItemType"
                            err.ErrMsg = "not a charge item"
                            general.errs.Add(err, "ItemType")
                        End If

                        If .ItemCodeDesc.Length > 30 Then
                            err = New general.Err
                            err.ErrField = "ItemCodeDesc"
                            err.ErrMsg = "Length greater than 30"
                            general.errs.Add(err, "ItemCodeDesc")
                        End If

                    Case Else

                End Select

            End With

            ' Any recorded finding, from any branch above, makes the row invalid.
            If general.errs.Count > 0 Then
                Return False
            Else
                Return True
            End If


        Catch ex As Exception
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Creates the per-company temporary detail table; its column order is the order BatchInsert
    ''' relies on when it copies rows with select *.
    ''' </summary>
    Public Function createTempSODetailTable() As Boolean
        Try

            ' AAAAAAAAAA is the 10-character primary key, filled by InsertSQL with SalesOrderNo
            ' (7) followed by LineSeqNo (3), for example "0001234" & "005" = "0001234005".
            ' Defaults here fill the columns that a given line type's insert leaves out.
            Dim strSQL As String = "CREATE TABLE " & _COMPANY & SEP & "tmpSO_SalesOrderDetail_HTMS(AAAAAAAAAA nvarchar(10)NOT NULL Primary Key , SalesOrderNo nvarchar(7) not null, LineSeqNo nvarchar(3) not null, ItemType nvarchar(1)  default '1'   , ItemCode nvarchar(15)    ,ItemCodeDesc  nvarchar(30) DEFAULT ''   ,UnitOfMeasure nvarchar(4) DEFAULT ''  not null , Discount  nvarchar(1) DEFAULT 'N' not null, PriceLevel nvarchar(1) DEFAULT ''  not null , QuantityOrdered FLOAT default 0 not null , UnitPrice  FLOAT DEFAULT 0  not null, ExtensionAmt FLOAT DEFAULT 0 not null ,UMConvFactor FLOAT DEFAULT 0 not null , LineDiscountPercent FLOAT DEFAULT 0 not null , Deleted  nvarchar(1) DEFAULT 'N' not null , WarehouseCode nvarchar(3) DEFAULT '' not null  , CommentText nvarchar(100) DEFAULT '' not null,  Modified bit Default 1 not null )"
            SqlHelper.ExecuteNonQuery(_con, CommandType.Text, strSQL)
            Return True

        Catch ex As Exception
            ' On any failure the table is dropped before the new exception is raised; if the drop
            ' itself fails, that error propagates instead of the message below.
            Dim sql As String = "drop table " & _COMPANY & SEP & TBL_TEMPSODETAIL
            SqlHelper.ExecuteNonQuery(_con, CommandType.Text, sql)
            Throw New Exception("Unable to create temp SODetail table for company " & _COMPANY)
        End Try

    End Function

    ''' <summary>
    ''' Clears the item, description, pricing and quantity fields so a loader starts from known
    ''' values. SalesOrderNo, LineSeqNo, ExtensionAmt, LineDiscountPercent and Modified are left as
    ''' they were.
    ''' </summary>
    Private Sub resetLineDetail(ByRef Item As BLL.Schemas.SO_SalesOrderDetail.SO_SalesOrderDetailRow)

        With Item
            .ItemCode = ""
            .ItemType = ""
            .ItemCodeDesc = ""
            .CommentText = ""
            .WarehouseCode = ""
            .PriceLevel = ""
            .UnitOfMeasure = ""
            .Discount = "N"
            .QuantityOrdered = 0
            .UMConvFactor = 0
            .UnitPrice = 0
        End With

    End Sub
    ''' <summary>
    ''' Fills Item as a misc line from the item master and returns True. The caller must set
    ''' ItemType to MISC_ITEM first, because the type is checked before resetLineDetail clears it.
    ''' </summary>
    Public Function loadMiscItem(ByVal ItemNo As String, ByRef Item As BLL.Schemas.SO_SalesOrderDetail.SO_SalesOrderDetailRow) As Boolean

        Dim iRow As BLL.Schemas.CI_Item.CI_ItemDataSetRow
        Dim iDB As CIITEMDB
        Dim uMaintDB As UserMaintenanceDB

        Dim ret As Boolean = False

        Try

            ' A type mismatch throws, and the Catch turns it into a False return with Item still
            ' unchanged.
            If Item.ItemType = MISC_ITEM Then

                iDB = New CIITEMDB(_con, Company)
                iRow = iDB.GetItem(ItemNo)
                uMaintDB = New UserMaintenanceDB(_con, Company)

                ' The reset runs only after GetItem has returned, so a failed lookup leaves Item
                ' as it was; a failure after this point leaves Item partly filled.
                resetLineDetail(Item)
                With Item
                    .ItemCode = ItemNo
                    .ItemType = MISC_ITEM
                    .ItemCodeDesc = iRow.ItemCodeDesc
                    .UnitPrice = iRow.StandardUnitPrice
                    .UnitOfMeasure = iRow.SalesUnitOfMeasure
                    .Discount = iRow.TradeDiscount
                    ' The default quantity comes from user maintenance, and the extension is that
                    ' quantity times the standard price, for example 2 × 5.50 = 11.00.
                    .QuantityOrdered = uMaintDB.DefaultQty
                    .ExtensionAmt = uMaintDB.DefaultQty * iRow.StandardUnitPrice

                End With
                ret = True
            Else

                Throw New Exception("Item " & ItemNo & " isn't an MISC item")
            End If

        Catch ex As Exception

            Return False
        Finally
            If Not iDB Is Nothing Then iDB = Nothing
            If Not iRow Is Nothing Then iRow = Nothing
            If Not uMaintDB Is Nothing Then uMaintDB = Nothing
        End Try

        Return ret

    End Function


    ''' <summary>
    ''' Fills Item as a charge line. A wrong type returns False directly instead of throwing, so
    ''' every failure path returns False here as well.
    ''' </summary>
    Public Function loadCharge(ByVal ItemNo As String, ByRef Item As BLL.Schemas.SO_SalesOrderDetail.SO_SalesOrderDetailRow) As Boolean

        Dim iRow As BLL.Schemas.CI_Item.CI_ItemDataSetRow
        Dim iDB As CIITEMDB
        Dim ret As Boolean = False

        Try

            If Item.ItemType = CHARGE Then
                iDB = New CIITEMDB(_con, Company)
                iRow = iDB.GetItem(ItemNo)

                resetLineDetail(Item)
                With Item
                    .ItemCode = ItemNo
                    .ItemType = CHARGE
                    ' For the "/M" code the description keeps the empty value set by
                    ' resetLineDetail; any other code copies the item master description.
                    If .ItemCode = "/M" Then
                    Else
                        .ItemCodeDesc = iRow.ItemCodeDesc
                    End If
                    .Discount = iRow.TradeDiscount
                    ' The charge amount goes straight into ExtensionAmt; UnitPrice and
                    ' QuantityOrdered stay at the zero set by resetLineDetail.
                    .ExtensionAmt = iRow.StandardUnitPrice

                End With

                ret = True
            Else

                Return False
            End If

        Catch ex As Exception

            Return False
        Finally
            If Not iDB Is Nothing Then iDB = Nothing
            If Not iRow Is Nothing Then iRow = Nothing

        End Try

        Return ret

    End Function

    ''' <summary>
    ''' Fills Item as a comment line; ItemType must already be COMMENT, or the thrown mismatch
    ''' becomes a False return.
    ''' </summary>
    Public Function loadComment(ByVal ItemNo As String, ByRef Item As BLL.Schemas.SO_SalesOrderDetail.SO_SalesOrderDetailRow) As Boolean

        Dim iRow As BLL.Schemas.CI_Item.CI_ItemDataSetRow
        Dim iDB As CIITEMDB
        Dim ret As Boolean = False

        Try

            If Item.ItemType = COMMENT Then
                iDB = New CIITEMDB(_con, Company)
                iRow = iDB.GetItem(ItemNo)

                resetLineDetail(Item)
                With Item
                    .ItemCode = ItemNo
                    .ItemType = COMMENT
                    ' The "/C" code keeps the description empty from the reset; CommentText is
                    ' copied from the item master for every comment code.
                    If .ItemCode = "/C" Then
                    Else
                        .ItemCodeDesc = iRow.ItemCodeDesc
                    End If
                    .CommentText = iRow.CommentText
                End With

                ret = True
            Else

                Throw New Exception("Item " & ItemNo & " isn't a comment item")
            End If

        Catch ex As Exception

            Return False
        Finally
            If Not iDB Is Nothing Then iDB = Nothing
            If Not iRow Is Nothing Then iRow = Nothing

        End Try

        Return ret

    End Function

    ''' <summary>
    ''' Fills Item as an inventory line for a division and customer, taking price level, warehouse,
    ''' unit of measure and price from customer, item and option settings. tempTable selects which
    ''' header table GetHeader reads.
    ''' </summary>
    Public Function loadInventoryItem(ByVal Div As String, ByVal Cust As String, ByVal ItemNo As String, ByRef Item As BLL.Schemas.SO_SalesOrderDetail.SO_SalesOrderDetailRow, Optional ByVal tempTable As Boolean = False) As Boolean

        Dim iRow As BLL.Schemas.CI_Item.CI_ItemDataSetRow
        Dim iDB As CIITEMDB
        Dim ret As Boolean = False
        Dim cDB As CustomerDB
        Dim priceLevel As String
        Dim sDB As ShippingDB
        Dim optDB As SO_OptionsDB
        Dim uMaintDB As UserMaintenanceDB
        Dim oRow As BLL.Schemas.SO_SalesOrderHeader.SO_SalesOrderHeaderRow
        Dim OrderDB As OrderListDB

        Try

            If Item.ItemType = INVENTORY_ITEM Then
                cDB = New CustomerDB(_con, Company)
                iDB = New CIITEMDB(_con, Company)
                optDB = New SO_OptionsDB(_con, Company)
                sDB = New ShippingDB(_con, Company)
                OrderDB = New OrderListDB(_con, Company)
                uMaintDB = New UserMaintenanceDB(_con, Company)

                ' All lookups run before resetLineDetail, so a lookup that throws returns False
                ' with Item untouched.
                priceLevel = cDB.GetPriceLevel(Div, Cust)
                iRow = iDB.GetItem(ItemNo)

                ' Item.SalesOrderNo is read here, before the reset; the reset does not clear it
                ' anyway.
                oRow = OrderDB.GetHeader(Item.SalesOrderNo, tempTable)

                resetLineDetail(Item)

                With Item
                    .ItemCode = ItemNo
                    Item.ItemType = INVENTORY_ITEM
                    .ItemCodeDesc = IIf(IsDBNull(iRow.ItemCodeDesc), "", iRow.ItemCodeDesc)
                    .WarehouseCode = ""
                    ' The options decide the warehouse: the item's own default warehouse, or the
                    ' single warehouse set in the sales order options.
                    If optDB.UseDefaultItemWhse Then
                        .WarehouseCode = iRow.DefaultWarehouseCode
                    Else
                        .WarehouseCode = optDB.DefaultWarehouse
                    End If
                    .UnitOfMeasure = IIf(IsDBNull(iRow.SalesUnitOfMeasure), "", iRow.SalesUnitOfMeasure)
                    .UMConvFactor = IIf(IsDBNull(iRow.SalesUMConvFctr), "", iRow.SalesUMConvFctr)
                    .PriceLevel = priceLevel
                    .Discount = iRow.TradeDiscount
                    .QuantityOrdered = uMaintDB.DefaultQty
                    ' The unit price is converted to the sales unit of measure, for example 1.25 ×
                    ' 12 = 15.00 per sales unit. With a default quantity of 2 the extension is 2 ×
                    ' 15.00 = 30.00.
                    .UnitPrice = iRow.StandardUnitPrice * iRow.SalesUMConvFctr
                    .ExtensionAmt = uMaintDB.DefaultQty * .UnitPrice

                End With

                ret = True
            Else

                Throw New Exception("Item " & ItemNo & " isn't an inventory item")
            End If

        Catch ex As Exception

            Return False
        Finally
            If Not cDB Is Nothing Then cDB = Nothing
            If Not iDB Is Nothing Then iDB = Nothing
            If Not iRow Is Nothing Then iRow = Nothing
            If Not sDB Is Nothing Then sDB = Nothing
            If Not optDB Is Nothing Then optDB = Nothing
            If Not iRow Is Nothing Then iRow = Nothing
            If Not oRow Is Nothing Then oRow = Nothing
            If Not uMaintDB Is Nothing Then uMaintDB = Nothing
        End Try

        Return ret

    End Function
    ''' <summary>
    ''' Returns the number of lines stored for an order in the main or temporary table. 0 is
    ''' returned both for an order with no lines and for any error.
    ''' </summary>
    Public Function Count(ByVal OrderNum As String, Optional ByVal tempTable As Boolean = False) As Integer

        Dim rd As SqlServerCe.SqlCeDataReader = Nothing
        Dim cnt As Integer

        Try

            Dim sql As String = "SELECT count(SalesOrderNo)  FROM  " & Company & SEP & IIf(Not tempTable, TBL_SODETAIL, TBL_TEMPSODETAIL) & " where SalesOrderNo = @OrderNum"
            Dim cmd As New System.Data.SqlServerCe.SqlCeCommand(sql, _con)
            ' The order number is passed as a parameter; a Nothing order number is sent as an
            ' empty string.
            cmd.Parameters.AddWithValue("@OrderNum", If(OrderNum, ""))
            rd = cmd.ExecuteReader()
            rd.Read()

            ' IIf evaluates both branches, but count never yields DBNull, so the read value is
            ' used as it is.
            cnt = IIf(rd(0).Equals(DBNull.Value), 0, rd(0))
            rd.Close()
            Return cnt
        Catch ex As Exception
            Return 0
        Finally
            If Not (rd Is Nothing) Then
                rd = Nothing
            End If

        End Try

    End Function

    ''' <summary>
    ''' Returns the next LineSeqNo for an order as a three-character string. With no lines it
    ''' returns the padded "0"; otherwise it returns the highest existing number plus one.
    ''' </summary>
    Public Function NextSequence(ByVal OrderNum As String, Optional ByVal tmpTable As Boolean = False) As String

        Dim sql As String = ""
        Dim strNextSequence As String
        Dim cmd As SqlServerCe.SqlCeCommand
        Dim rd As SqlServerCe.SqlCeDataReader = Nothing

        Dim count As Integer = 0
        strNextSequence = ""
        Try

            ' see if there is already a record if not return line seq 000
            sql = "SELECT count(LineSeqNo)  FROM  " & Company & SEP & IIf(Not tmpTable, TBL_SODETAIL, TBL_TEMPSODETAIL) & " where SalesOrderNo = @OrderNum"

            cmd = New SqlServerCe.SqlCeCommand(sql, _con)
            cmd.Parameters.AddWithValue("@OrderNum", If(OrderNum, ""))
            rd = cmd.ExecuteReader()
            rd.Read()

            ' The count query is needed because max over no rows would yield DBNull, which CInt
            ' could not convert.
            count = CInt(rd(0))
            rd.Close()

            If count > 0 Then
                ' LineSeqNo is text, so max compares strings; this matches numeric order only
                ' while every stored value has the same zero-padded width.
                sql = "SELECT max(LineSeqNo)  FROM  " & Company & SEP & IIf(Not tmpTable, TBL_SODETAIL, TBL_TEMPSODETAIL) & " where SalesOrderNo = @OrderNum"

                cmd = New SqlServerCe.SqlCeCommand(sql, _con)
                cmd.Parameters.AddWithValue("@OrderNum", If(OrderNum, ""))
                rd = cmd.ExecuteReader()
                rd.Read()

                ' Worked case: stored lines "000", "001" and "002" give max "002", CInt gives 2,
                ' plus one gives "3", and Pad is asked to pad it on the left with "0" to width 3,
                ' giving "003".
                strNextSequence = CStr(CInt(rd(0)) + 1)
                rd.Close()
                strNextSequence = general.Pad(strNextSequence, 3, general.PadLocation.ePadLeft, "0")
            Else
                strNextSequence = general.Pad("0", 3, general.PadLocation.ePadLeft, "0")
            End If

            rd = Nothing
            Return strNextSequence

        Catch ex As Exception
            ' Any failure, including a non-numeric LineSeqNo, surfaces only as this generic
            ' message.
            Throw New Exception("No next sequence number available.")
        Finally

        End Try

    End Function


    ''' <summary>
    ''' Returns up to max lines of an order, starting at SeqNum and ordered by LineSeqNo. The &gt;=
    ''' comparison is on text, so SeqNum should be given in the same three-digit form, for example
    ''' "005".
    ''' </summary>
    Public Function GetLineDetails(ByVal OrderNum As String, ByVal SeqNum As String, ByVal max As Integer, Optional ByVal tempTable As Boolean = False) As BLL.Schemas.SO_SalesOrderDetail.SO_SalesOrderDetailDataTable

        Dim cmd As System.Data.SqlServerCe.SqlCeCommand
        Dim dt As BLL.Schemas.SO_SalesOrderDetail = New BLL.Schemas.SO_SalesOrderDetail
        Dim da As New System.Data.SqlServerCe.SqlCeDataAdapter

        Try
            cmd = New System.Data.SqlServerCe.SqlCeCommand()
            With cmd
                .Connection = _con
                .CommandTimeout = 60
                .CommandType = CommandType.Text
                .CommandText = "Select *  from " & _COMPANY & SEP & IIf(Not tempTable, TBL_SODETAIL, TBL_TEMPSODETAIL) & " WHERE SalesOrderNo = @OrderNum " & _
                                "AND LineSeqNo >=@SeqNum order by LineSeqNo "
                .Parameters.AddWithValue("@OrderNum", If(OrderNum, ""))
                .Parameters.AddWithValue("@SeqNum", If(SeqNum, ""))

            End With

            da.SelectCommand = cmd

            ' Constraints are switched off so rows whose values break the typed schema's
            ' constraints can still be loaded.
            dt.EnforceConstraints = False
            ' Fill starts at record 0 and keeps at most max records; by the DbDataAdapter
            ' contract, a max of 0 returns every matching row.
            da.Fill(dt, 0, max, dt.Tables(0).TableName)

        Catch ex As Exception
            ' The original exception is replaced, so callers see only the order and sequence
            ' numbers in the message.
            Throw New Exception("Error in getting order line. SalesOrderNo=" & OrderNum & ", SeqNum=" & SeqNum)

        Finally
            If Not da Is Nothing Then _
                 da = Nothing
        End Try
        ' The first table of the typed DataSet is cast to its typed form; it may hold zero rows.
        Return DirectCast(dt.Tables(0), BLL.Schemas.SO_SalesOrderDetail.SO_SalesOrderDetailDataTable)

    End Function


    ''' <summary>
    ''' Builds, but does not run, an INSERT for one line into the main or temporary table. Each line
    ''' type writes only its own columns and leaves the rest to the table defaults. Other types
    ''' return an empty string.
    ''' </summary>
    Private Function InsertSQL(ByVal lineDetail As BLL.Schemas.SO_SalesOrderDetail.SO_SalesOrderDetailRow, Optional ByVal TempTBL As Boolean = False) As String

        Dim sSQL As String = ""

        Try

            With lineDetail


                Select Case .ItemType
                    Case INVENTORY_ITEM
                        ' The key value joins SalesOrderNo and LineSeqNo to match the temp
                        ' table's primary key, so each order and line can be inserted only
                        ' once per table. Quotes are doubled in every text value. Numbers are
                        ' written in as literals by Str, which always takes '.' as the decimal
                        ' point.
                        sSQL = sSQL & " Insert into " & _COMPANY & SEP & IIf(Not TempTBL, TBL_SODETAIL, TBL_TEMPSODETAIL) & "(AAAAAAAAAA, SalesOrderNo, LineSeqNo, ItemType, ItemCode, ItemCodeDesc, WarehouseCode,UnitOfMeasure,Discount,PriceLevel, QuantityOrdered, UnitPrice, ExtensionAmt, UMConvFactor , LineDiscountPercent, Modified)" & _
                            " values ('" & Replace(.SalesOrderNo & .LineSeqNo, "'", "''") & "','" & Replace(.SalesOrderNo, "'", "''") & "','" & Replace(.LineSeqNo, "'", "''") & "','" & .ItemType & "','" & LibraryMaster.GenericFunctions.ConvertSingleQuote(.ItemCode) & "','" & _
                            LibraryMaster.GenericFunctions.ConvertSingleQuote(.ItemCodeDesc) & "', '" & LibraryMaster.GenericFunctions.ConvertSingleQuote(.WarehouseCode) & "','" & LibraryMaster.GenericFunctions.ConvertSingleQuote(.UnitOfMeasure) & "', '" & Replace(.Discount, "'", "''") & "', '" & LibraryMaster.GenericFunctions.ConvertSingleQuote(.PriceLevel) & "', " & Str(.QuantityOrdered) & "," & Str(.UnitPrice) & "," & Str(.ExtensionAmt) & "," & Str(.UMConvFactor) & "," & Str(.LineDiscountPercent) & "," & IIf(.Modified, 1, 0) & " )"

                    ' Misc lines write no warehouse, unit of measure, price level or conversion
                    ' factor, so those columns take their defaults.
                    Case MISC_ITEM


                        sSQL = sSQL & " Insert into " & _COMPANY & SEP & IIf(Not TempTBL, TBL_SODETAIL, TBL_TEMPSODETAIL) & " (AAAAAAAAAA, SalesOrderNo, LineSeqNo, ItemType, ItemCode, ItemCodeDesc, QuantityOrdered, UnitPrice, Discount, ExtensionAmt, Modified)" & _
                            " values ('" & Replace(.SalesOrderNo & .LineSeqNo, "'", "''") & "','" & Replace(.SalesOrderNo, "'", "''") & "','" & Replace(.LineSeqNo, "'", "''") & "','" & .ItemType & "','" & LibraryMaster.GenericFunctions.ConvertSingleQuote(.ItemCode) & "','" & _
                            LibraryMaster.GenericFunctions.ConvertSingleQuote(.ItemCodeDesc) & "', " & Str(.QuantityOrdered) & "," & Str(.UnitPrice) & ", '" & Replace(.Discount, "'", "''") & "', " & Str(.ExtensionAmt) & ", " & IIf(.Modified, 1, 0) & " )"
                    ' Comment lines write only identity, code and text; quantities and amounts
                    ' fall to the column defaults, which are 0 in the temporary table.
                    Case COMMENT

                        sSQL = sSQL & " Insert into " & _COMPANY & SEP & IIf(Not TempTBL, TBL_SODETAIL, TBL_TEMPSODETAIL) & " (AAAAAAAAAA, SalesOrderNo, LineSeqNo, ItemType, ItemCode, CommentText, Modified)" & _
                            " values ('" & Replace(.SalesOrderNo & .LineSeqNo, "'", "''") & "','" & Replace(.SalesOrderNo, "'", "''") & "','" & Replace(.LineSeqNo, "'", "''") & "','" & .ItemType & "','" & LibraryMaster.GenericFunctions.ConvertSingleQuote(.ItemCode) & "','" & LibraryMaster.GenericFunctions.ConvertSingleQuote(.CommentText) & "'," & IIf(.Modified, 1, 0) & " )"

                    ' Charge lines write the amount into ExtensionAmt but leave UnitPrice and
                    ' QuantityOrdered to their defaults.
                    Case CHARGE


                        sSQL = sSQL & " Insert into " & _COMPANY & SEP & IIf(Not TempTBL, TBL_SODETAIL, TBL_TEMPSODETAIL) & " (AAAAAAAAAA, SalesOrderNo, LineSeqNo, ItemType, ItemCode, ItemCodeDesc, Discount, ExtensionAmt, Modified)" & _
                            " values ('" & Replace(.SalesOrderNo & .LineSeqNo, "'", "''") & "','" & Replace(.SalesOrderNo, "'", "''") & "','" & Replace(.LineSeqNo, "'", "''") & "','" & .ItemType & "','" & LibraryMaster.GenericFunctions.ConvertSingleQuote(.ItemCode) & "','" & LibraryMaster.GenericFunctions.ConvertSingleQuote(.ItemCodeDesc) & "', '" & Replace(.Discount, "'", "''") & "', " & Str(.ExtensionAmt) & ", " & IIf(.Modified, 1, 0) & " )"

                    Case Else
                        '' invalid type


                End Select

            End With

        Catch ex As Exception
            ' Any error building the string becomes this message, naming the item type.
            Throw New Exception("Error in insert SQL statement for itemType " & lineDetail.ItemType)
        End Try
        Return sSQL

    End Function

    ''' <summary>
    ''' Builds an UPDATE for an existing line, matched on SalesOrderNo and LineSeqNo. Unlike
    ''' InsertSQL, it always sets Modified to 1, whatever the row's Modified value.
    ''' </summary>
    Private Function UpdateSQL(ByVal lineDetail As BLL.Schemas.SO_SalesOrderDetail.SO_SalesOrderDetailRow, Optional ByVal TempTBL As Boolean = False) As String

        Dim sSQL As String = ""

        Try

            With lineDetail
                Select Case .ItemType
                    Case INVENTORY_ITEM
                        ' The inventory update sets every column that the inventory insert writes,
                        ' except the key columns.
                        sSQL = sSQL & " Update " & _COMPANY & SEP & IIf(Not TempTBL, TBL_SODETAIL, TBL_TEMPSODETAIL) & " set ItemCode = '" & LibraryMaster.GenericFunctions.ConvertSingleQuote(.ItemCode) & "'," & _
                                    " ItemType = '" & .ItemType & "'," & _
                                    " ItemCodeDesc = '" & LibraryMaster.GenericFunctions.ConvertSingleQuote(.ItemCodeDesc) & "'," & _
                                     " WarehouseCode = '" & LibraryMaster.GenericFunctions.ConvertSingleQuote(.WarehouseCode) & "'," & _
                                    " UnitOfMeasure = '" & LibraryMaster.GenericFunctions.ConvertSingleQuote(.UnitOfMeasure) & "'," & _
                           " Discount= '" & Replace(.Discount, "'", "''") & "', " & _
                           " PriceLevel = '" & LibraryMaster.GenericFunctions.ConvertSingleQuote(.PriceLevel) & "'," & _
                           " QuantityOrdered= " & Str(.QuantityOrdered) & ", " & _
                           " UnitPrice= " & Str(.UnitPrice) & ", " & _
                           " ExtensionAmt= " & Str(.ExtensionAmt) & ", " & _
                           " UMConvFactor= " & Str(.UMConvFactor) & ", " & _
                           " LineDiscountPercent=" & Str(.LineDiscountPercent) & ", " & _
                           " Modified =1" & _
                           " where SalesOrderNo= '" & Replace(.SalesOrderNo, "'", "''") & "' and LineSeqNo= '" & Replace(.LineSeqNo, "'", "''") & "'"

                    Case MISC_ITEM

                        ' Misc lines update code, type, description, quantity, price, discount and
                        ' extension, matching the misc insert's columns.
                        sSQL = sSQL & " Update " & _COMPANY & SEP & IIf(Not TempTBL, TBL_SODETAIL, TBL_TEMPSODETAIL) & " set ItemCode = '" & LibraryMaster.GenericFunctions.ConvertSingleQuote(.ItemCode) & "'," & _
                                    " ItemType = '" & .ItemType & "'," & _
                                    " ItemCodeDesc = '" & LibraryMaster.GenericFunctions.ConvertSingleQuote(.ItemCodeDesc) & "'," & _
                           " QuantityOrdered= " & Str(.QuantityOrdered) & ", " & _
                           " UnitPrice= " & Str(.UnitPrice) & ", " & _
                           " Discount= '" & Replace(.Discount, "'", "''") & "'," & _
                           " ExtensionAmt= " & Str(.ExtensionAmt) & ", " & _
                           " Modified =1" & _
                           " where SalesOrderNo= '" & Replace(.SalesOrderNo, "'", "''") & "' and LineSeqNo= '" & Replace(.LineSeqNo, "'", "''") & "'"

                    Case COMMENT

                        ' Comment lines update only code, type and text.
                        sSQL = sSQL & " Update " & _COMPANY & SEP & IIf(Not TempTBL, TBL_SODETAIL, TBL_TEMPSODETAIL) & " set ItemCode = '" & LibraryMaster.GenericFunctions.ConvertSingleQuote(.ItemCode) & "'," & _
                                    " ItemType = '" & .ItemType & "'," & _
                           " CommentText= '" & LibraryMaster.GenericFunctions.ConvertSingleQuote(.CommentText) & "', " & _
                           " Modified =1" & _
                           " where SalesOrderNo= '" & Replace(.SalesOrderNo, "'", "''") & "' and LineSeqNo= '" & Replace(.LineSeqNo, "'", "''") & "'"

                    Case CHARGE

                        ' Charge lines also update QuantityOrdered, which the charge insert does
                        ' not write.
                        sSQL = sSQL & " Update " & _COMPANY & SEP & IIf(Not TempTBL, TBL_SODETAIL, TBL_TEMPSODETAIL) & " set ItemCode = '" & LibraryMaster.GenericFunctions.ConvertSingleQuote(.ItemCode) & "'," & _
                                    " ItemType = '" & .ItemType & "'," & _
                                   " ItemCodeDesc = '" & LibraryMaster.GenericFunctions.ConvertSingleQuote(.ItemCodeDesc) & "'," & _
                           " QuantityOrdered=" & Str(.QuantityOrdered) & ", " & _
                           " Discount ='" & Replace(.Discount, "'", "''") & "'," & _
                           " ExtensionAmt =" & Str(.ExtensionAmt) & ", " & _
                           " Modified =1" & _
                           " where SalesOrderNo= '" & Replace(.SalesOrderNo, "'", "''") & "' and LineSeqNo= '" & Replace(.LineSeqNo, "'", "''") & "'"

                    Case Else
                        '' invalid type

                End Select

            End With

        Catch ex As Exception
            ' As in InsertSQL, build errors become a message that names the item type.
            Throw New Exception("Error in update SQL statement for itemType " & lineDetail.ItemType)
        End Try
        Return sSQL

    End Function

    ''' <summary>
    ''' Deletes every line of one order from the main or temporary table; any error returns False.
    ''' </summary>
    Public Function deleteRows(ByVal OrderNum As String, Optional ByVal tmpDB As Boolean = False) As Boolean

        Dim ret As Boolean = False
        Try
            Dim sSQL As String = ""

            sSQL = "Delete from " & _COMPANY & SEP & IIf(Not tmpDB, TBL_SODETAIL, TBL_TEMPSODETAIL) & " where SalesOrderNo='" & Replace(OrderNum, "'", "''") & "'"
            ' ret takes the result of ExecuteNonQuery converted to Boolean.
            ret = SqlHelper.ExecuteNonQuery(_con, CommandType.Text, sSQL)
            Return ret

        Catch ex As Exception

            Return False
        Finally

        End Try

    End Function


    ''' <summary>
    ''' Deletes one line, matched on order number and line sequence, from the main or temporary
    ''' table.
    ''' </summary>
    Public Function deleteRow(ByVal line As BLL.Schemas.SO_SalesOrderDetail.SO_SalesOrderDetailRow, Optional ByVal tmpDB As Boolean = False) As Boolean

        Dim ret As Boolean = False

        Try

            Dim sSQL As String = ""

            ' SalesOrderNo is read by column name through the row indexer and CStr, while
            ' LineSeqNo uses the typed property.
            sSQL = "Delete from " & _COMPANY & SEP & IIf(Not tmpDB, TBL_SODETAIL, TBL_TEMPSODETAIL) & " where SalesOrderNo='" & Replace(CStr(line("SalesOrderNo")), "'", "''") & "' and LineSeqNo='" & Replace(line.LineSeqNo, "'", "''") & "'"
            ret = SqlHelper.ExecuteNonQuery(_con, CommandType.Text, sSQL)

            Return ret

        Catch ex As Exception

            Return False
        Finally

        End Try

    End Function


    ''' <summary>
    ''' Writes one line to the temporary table as a replace: any row with the same order and
    ''' sequence is removed, then the line is inserted. This keeps the temporary table's primary key
    ''' from rejecting a second save of the same line.
    ''' </summary>
    Public Function SaveToTempTbl(ByVal lineDetail As BLL.Schemas.SO_SalesOrderDetail.SO_SalesOrderDetailRow) As Boolean

        Dim sSql As String
        Dim ret As Boolean = False
        Dim bTmpTable As Boolean = True

        Try

            With lineDetail
                ' The delete's result is ignored, so a line that was not yet stored goes on to the
                ' insert.
                deleteRow(lineDetail, bTmpTable)
                sSql = InsertSQL(lineDetail, bTmpTable)
                ret = SqlHelper.ExecuteNonQuery(_con, CommandType.Text, sSql)
            End With

            Return ret

        Catch ex As Exception
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Copies every temporary line of an order into the main table. The target column list must
    ''' stay in the same order as the columns created in createTempSODetailTable, because select *
    ''' maps them by position.
    ''' </summary>
    Public Function BatchInsert(ByVal OrderNum As String) As Boolean
        Dim sSQL As String = ""
        Dim ret As Boolean = False
        Try

            sSQL = " Insert into " & _COMPANY & SEP & "SO_SalesOrderDetail_HTMS" & _
                   "(AAAAAAAAAA, SalesOrderNo, " & _
                   " LineSeqNo, " & _
                   " ItemType, " & _
                   " ItemCode, " & _
                   " ItemCodeDesc, " & _
                   " UnitOfMeasure, " & _
                   " Discount , " & _
                   "  PriceLevel , " & _
                   "  QuantityOrdered , " & _
                   " UnitPrice, " & _
                   "  ExtensionAmt, " & _
                   " UMConvFactor, " & _
                   " LineDiscountPercent , " & _
                   " Deleted ," & _
                   " WarehouseCode, " & _
                   " CommentText," & _
                   " Modified " & _
                   " )" & _
                          "  select * from " & _COMPANY & SEP & "tmpSO_SalesOrderDetail_HTMS where SalesOrderNo ='" & Replace(OrderNum, "'", "''") & "'"

            ' Nothing removes the order's temporary rows here; callers that repeat the copy must
            ' clear them, for example with deleteRows on the temporary table.
            ret = SqlHelper.ExecuteNonQuery(_con, CommandType.Text, sSQL)

            Return ret

        Catch ex As Exception
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Writes one line to the main table only. Without insert, the row state picks INSERT for Added
    ''' rows or UPDATE for Modified rows; any other state runs nothing and returns False. With
    ''' insert, an INSERT is forced whatever the state.
    ''' </summary>
    Public Function Save(ByVal lineDetail As BLL.Schemas.SO_SalesOrderDetail.SO_SalesOrderDetailRow, Optional ByVal insert As Boolean = False) As Boolean

        Dim sSql As String
        Dim ret As Boolean = False

        Try

            If Not insert Then

                With lineDetail
                    If .RowState = DataRowState.Added Then

                        sSql = InsertSQL(lineDetail)
                        ret = SqlHelper.ExecuteNonQuery(_con, CommandType.Text, sSql)

                    ElseIf .RowState = DataRowState.Modified Then

                        sSql = UpdateSQL(lineDetail)
                        ret = SqlHelper.ExecuteNonQuery(_con, CommandType.Text, sSql)
                    End If
                End With

            Else

                sSql = InsertSQL(lineDetail)
                ret = SqlHelper.ExecuteNonQuery(_con, CommandType.Text, sSql)

            End If


            ' On success the row is marked Unchanged, so a second Save of the same row without new
            ' edits runs nothing and returns False.
            If ret Then
                lineDetail.AcceptChanges()
            End If

            Return ret

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns the single stored line for an order and sequence number from the main or temporary
    ''' table.
    ''' </summary>
    Public Function GetLineDetail(ByVal OrderNum As String, ByVal SeqenceNo As String, Optional ByVal TempTable As Boolean = False) As BLL.Schemas.SO_SalesOrderDetail.SO_SalesOrderDetailRow

        Dim cmd As System.Data.SqlServerCe.SqlCeCommand
        Dim dt As BLL.Schemas.SO_SalesOrderDetail = New BLL.Schemas.SO_SalesOrderDetail
        Dim da As New System.Data.SqlServerCe.SqlCeDataAdapter

        Try
            cmd = New System.Data.SqlServerCe.SqlCeCommand()
            With cmd
                .Connection = _con
                .CommandTimeout = 60
                .CommandType = CommandType.Text
                .CommandText = "Select *  from " & _COMPANY & SEP & IIf(Not TempTable, TBL_SODETAIL, TBL_TEMPSODETAIL) & " WHERE SalesOrderNo = @OrderNum and LineSeqNo = @SeqNo"
                .Parameters.AddWithValue("@OrderNum", If(OrderNum, ""))
                .Parameters.AddWithValue("@SeqNo", If(SeqenceNo, ""))

            End With

            da.SelectCommand = cmd

            dt.EnforceConstraints = False
            ' Unlike GetLineDetails, no row limit is passed, so every matching row is loaded.
            da.Fill(dt, dt.Tables(0).TableName)

        Catch ex As Exception
            Throw New Exception("Error in getting line detail")

        Finally
            If Not da Is Nothing Then _
                 da = Nothing
        End Try
        ' This runs outside the Try, so a line that is not found raises an index error from
        ' Rows(0) rather than the message above.
        Return DirectCast(dt.Tables(0).Rows(0), BLL.Schemas.SO_SalesOrderDetail.SO_SalesOrderDetailRow)

    End Function


End Class

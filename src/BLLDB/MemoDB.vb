Imports BLL.Schemas
Imports BLL.Schemas.AR_CustomerMemo
Imports BLL.Schemas.AR_Customer
Imports LibraryMaster

Public Class MemoDB

    ''' <summary>
    ''' Kept from the constructor and shared by every query. ExistingMemo and NextSequence call
    ''' ExecuteReader directly, which needs the connection already open. The adapter Fill calls open
    ''' and close it themselves when it is closed.
    ''' </summary>
    Private _con As SqlServerCe.SqlCeConnection
    ''' <summary>
    ''' The full table name is built as company, SEP and this name, though several methods spell the
    ''' table name out rather than using this constant.
    ''' </summary>
    Private Const TBL_MEMO As String = "AR_CustomerMemo_HTMS"
    Private _COMPANY As String  'holds the current company name
    ''' <summary>
    ''' Separator between company and table name. The constructor and the Company setter keep it in
    ''' step with _COMPANY: SEP_EMPTY when the company is empty, SEP_UNDERSCORE otherwise.
    ''' </summary>
    Private SEP As String = ""

    Public Property Company() As String
        Get
            Return _COMPANY
        End Get
        Set(ByVal Value As String)
            _COMPANY = Value
            ' Recomputing SEP here sends every later query of this object to the new company's
            ' table.
            SEP = If(Value = "", SEP_EMPTY, SEP_UNDERSCORE)
        End Set
    End Property

    ''' <summary>
    ''' The connection is only stored here, never opened or closed, so the caller keeps charge of
    ''' its lifetime.
    ''' </summary>
    Public Sub New(ByRef myCon As SqlServerCe.SqlCeConnection, ByVal COMPANY As String)
        _con = myCon
        _COMPANY = COMPANY

        If _COMPANY = "" Then
            SEP = SEP_EMPTY
        Else
            SEP = SEP_UNDERSCORE
        End If
    End Sub

    ' <summary> for loading the memos of a customer that are set to display automatically </summary>
    Public Function GetAutoSettingYesMemos(ByVal Division As String, ByVal CustomerNo As String) As AR_CustomerMemoDataSetDataTable

        Dim _ds As New AR_CustomerMemo
        Dim _da As New SqlServerCe.SqlCeDataAdapter

        Try
            Dim _cmd As New SqlServerCe.SqlCeCommand
            With _cmd
                .Connection = _con
                .CommandTimeout = 60
                .CommandType = CommandType.Text
                ' Each filter value goes through GenericFunctions.ConvertSingleQuote before it is
                ' placed between quotes. Only rows with AutoDisplaySetting 'Y' come back.
                .CommandText = " Select *   from " & _COMPANY & SEP & "AR_CustomerMemo_HTMS where ARDivisionNo='" & GenericFunctions.ConvertSingleQuote(Division) & _
                    "' and  CustomerNo='" & GenericFunctions.ConvertSingleQuote(CustomerNo) & _
                    "'  and AutoDisplaySetting = 'Y' ORDER BY AutoDisplaySetting"
            End With
            _da.SelectCommand = _cmd

            ' With constraint checks off, Fill loads rows that the typed dataset's schema would
            ' otherwise reject, instead of throwing.
            _ds.EnforceConstraints = False
            _da.Fill(_ds, _ds.Tables(0).TableName)

        Catch ex As Exception
            ' The original exception is replaced, so callers see only this message.
            Throw New Exception("Error in loading memo information")
        Finally
            _da = Nothing
        End Try

        ' When nothing matches, this is an empty table, not Nothing.
        Return _ds.Tables(0)

    End Function

    ' <summary> for loading one Memo </summary>
    Public Function GetMemo(ByVal Division As String, ByVal CustomerNo As String, ByVal MemoCode As String) As AR_CustomerMemoDataSetRow

        Dim _ds As New AR_CustomerMemo
        Dim _da As New SqlServerCe.SqlCeDataAdapter

        Try
            Dim _cmd As New SqlServerCe.SqlCeCommand
            With _cmd
                .Connection = _con
                .CommandTimeout = 60
                .CommandType = CommandType.Text
                .CommandText = " Select *   from " & _COMPANY & SEP & "AR_CustomerMemo_HTMS where ARDivisionNo='" & GenericFunctions.ConvertSingleQuote(Division) & _
                    "' and  CustomerNo='" & GenericFunctions.ConvertSingleQuote(CustomerNo) & _
                    "'  and MemoCode = '" & GenericFunctions.ConvertSingleQuote(MemoCode) & "'"
            End With
            _da.SelectCommand = _cmd

            _ds.EnforceConstraints = False
            _da.Fill(_ds, _ds.Tables(0).TableName)

        Catch ex As Exception
            Throw New Exception("Error in loading memo information")
        Finally
            _da = Nothing
        End Try


        ' Exactly one row is required; zero matches and duplicate matches both end in "Memo not
        ' found".
        If _ds.Tables(0).Rows.Count = 1 Then
            Return _ds.Tables(0).Rows(0)
        Else
            Throw New Exception("Memo not found")
        End If

    End Function

    ' <summary> Creates a new memo (doesn't commit to customer table until save is done) </summary>
    Public Function newMemo() As AR_CustomerMemoDataSetRow

        Dim _AR_CustomerMemoDataSet As New AR_CustomerMemo
        Dim _da As New SqlServerCe.SqlCeDataAdapter

        Dim _cmd As New SqlServerCe.SqlCeCommand
        With _cmd
            .Connection = _con
            .CommandTimeout = 60
            .CommandType = CommandType.Text
            ' There is no WHERE clause, so the whole memo table is loaded just so the new row is
            ' created inside a filled table with the schema's columns.
            .CommandText = " select *  from " & _COMPANY & SEP & TBL_MEMO
        End With
        _da.SelectCommand = _cmd

        Try
            _AR_CustomerMemoDataSet.EnforceConstraints = False
            _da.Fill(_AR_CustomerMemoDataSet, _AR_CustomerMemoDataSet.Tables(0).TableName)

            ' Rows.Add with no values appends a row of default values whose RowState is Added,
            ' which later makes Save choose the INSERT branch.
            newMemo = _AR_CustomerMemoDataSet.Tables(0).Rows.Add()

        Catch ex As Exception
            Throw New Exception("Error in creating a new memo")
        End Try

    End Function


    ' <summary> Inserts a new memo or updates a modified one </summary>
    Public Function Save(ByVal memo As AR_CustomerMemoDataSetRow, ByVal customer As AR_CustomerDataSetRow) As Boolean

        Dim sql As String = ""
        Dim iupdate As Boolean = False

        Try

            With memo

                ' The row state picks the statement: Added rows, as made by newMemo, are inserted,
                ' and Modified rows are updated. Any other state leaves sql empty.
                If .RowState = DataRowState.Added Then
                    ' Division and customer number are taken from the customer argument, not from
                    ' the memo row, and ExpirationDate is written as an empty literal.
                    sql = "Insert into " & _COMPANY & SEP & TBL_MEMO & "(" & _
                            "AAAAAAAAAAAAAAAAAAAAAAAAA," & _
                            "ARDivisionNo, CustomerNo, Attachment, AutoDisplaySetting, ExpirationDate," & _
                            "MemoCode, MemoDate,MemoDesc,MemoText, OriginalMemoType,OriginalModuleCode," & _
                            "SeqNo," & _
                            "Modified)" & _
                            "values('" & _
                            GenericFunctions.ConvertSingleQuote(.AAAAAAAAAAAAAAAAAAAAAAAAA) & "','" & _
                            GenericFunctions.ConvertSingleQuote(customer.ARDivisionNo) & "','" & GenericFunctions.ConvertSingleQuote(customer.CustomerNo) & "','" & _
                            GenericFunctions.ConvertSingleQuote(.Attachment) & "','" & GenericFunctions.ConvertSingleQuote(.AutoDisplaySetting) & "','" & "" & "', '" & _
                            GenericFunctions.ConvertSingleQuote(.MemoCode) & "', '" & GenericFunctions.ConvertSingleQuote(.MemoDate) & "', '" & _
                            GenericFunctions.ConvertSingleQuote(.MemoDesc) & "', '" & _
                            GenericFunctions.ConvertSingleQuote(.MemoText) & "', '" & GenericFunctions.ConvertSingleQuote(.OriginalMemoType) & "', '" & _
                            GenericFunctions.ConvertSingleQuote(.OriginalModuleCode) & "', '" & GenericFunctions.ConvertSingleQuote(.SeqNo) & "', " & _
                            IIf(.Modified = True, 1, 0) & " )"
                ElseIf .RowState = DataRowState.Modified Then
                    ' Only MemoDesc, MemoText and MemoDate are changed, and Modified is always set
                    ' to 1. The row is located by its own division, customer, memo code and
                    ' sequence number.
                    sql = " Update " & _COMPANY & SEP & _
                    "AR_CustomerMemo_HTMS set MemoDesc = '" & GenericFunctions.ConvertSingleQuote(.MemoDesc) & _
                    "', MemoText = '" & GenericFunctions.ConvertSingleQuote(.MemoText) & _
                    "', MemoDate = '" & GenericFunctions.ConvertSingleQuote(.MemoDate) & _
                    "',  Modified = " & 1 & " where ARDivisionNo= '" & GenericFunctions.ConvertSingleQuote(.ARDivisionNo) & "' and CustomerNo= '" & _
                        GenericFunctions.ConvertSingleQuote(.CustomerNo) & "' and MemoCode = '" & GenericFunctions.ConvertSingleQuote(.MemoCode) & "' and SeqNo='" & _
                        GenericFunctions.ConvertSingleQuote(.SeqNo) & "'"
                End If

            End With

            ' The result of SqlHelper.ExecuteNonQuery is held as a Boolean, and the row is
            ' accepted only when that value is True.
            iupdate = SqlHelper.ExecuteNonQuery(_con, CommandType.Text, sql)

            If iupdate Then
                ' AcceptChanges returns the row to Unchanged, so saving it again without edits
                ' won't repeat the insert or update.
                memo.AcceptChanges()
            End If

            Return iupdate

        Catch ex As Exception
            ' Every failure, including one while building the statement, is reported only as
            ' False.
            Return False
        End Try

    End Function

    ' <summary> Checks the field lengths of a memo and fills errs </summary>
    Public Function IsValid(ByVal memo As AR_CustomerMemoDataSetRow) As Boolean

        ' errs is cleared first so it holds only this memo's problems, one entry per failed field,
        ' keyed by the field name.
        errs.Clear()

        With memo

            ' Some fields need an exact length (ARDivisionNo 2, SeqNo 6, AutoDisplaySetting 1) and
            ' the rest only a maximum. For example, an empty ARDivisionNo fails, while an empty
            ' CustomerNo passes.
            If .ARDivisionNo.Length <> 2 Then
                Dim e As New Err
                e.ErrField = "ARDivisionNo"
                e.ErrMsg = "Length not equal to 2"
                errs.Add(e, "ARDivisionNo")
            End If

            If .CustomerNo.Length > 7 Then
                Dim e As New Err
                e.ErrField = "CustomerNo"
                e.ErrMsg = "Length greater than 7"
                errs.Add(e, "CustomerNo")
            End If

            If .MemoCode.Length > 10 Then
                Dim e As New Err
                e.ErrField = "MemoCode"
                e.ErrMsg = "Length greater than 10"
                errs.Add(e, "MemoCode")
            End If

            If .SeqNo.Length <> 6 Then
                Dim e As New Err
                e.ErrField = "SeqNo"
                e.ErrMsg = "Length not equal to 6"
                errs.Add(e, "SeqNo")
            End If

            If .MemoDesc.Length > 30 Then
                Dim e As New Err
                e.ErrField = "MemoDesc"
                e.ErrMsg = "Length greater than 30"
                errs.Add(e, "MemoDesc")
            End If

            If .Attachment.Length > 128 Then
                Dim e As New Err
                e.ErrField = "Attachment"
                e.ErrMsg = "Length greater than 128"
                errs.Add(e, "Attachment")
            End If

            If .AutoDisplaySetting.Length <> 1 Then
                Dim e As New Err
                e.ErrField = "AutoDisplaySetting"
                e.ErrMsg = "Length not equal to 1"
                errs.Add(e, "AutoDisplaySetting")
            End If

            ' Comparing to Nothing tests for the type's default value, so an unset date counts as
            ' missing.
            If .MemoDate = Nothing Then
                Dim e As New Err
                e.ErrField = "MemoDate"
                e.ErrMsg = "missing"
                errs.Add(e, "MemoDate")
            End If

            If .OriginalMemoType.Length > 2 Then
                Dim e As New Err
                e.ErrField = "OriginalMemoType"
                e.ErrMsg = "length greater than 2"
                errs.Add(e, "OriginalMemoType")
            End If

            If .OriginalModuleCode.Length > 3 Then
                Dim e As New Err
                e.ErrField = "OriginalModuleCode"
                e.ErrMsg = "Length greater than 3"
                errs.Add(e, "OriginalModuleCode")
            End If

            If .MemoText.Length > 7168 Then
                Dim e As New Err
                e.ErrField = "MemoText"
                e.ErrMsg = "Length greater than 7168"
                errs.Add(e, "MemoText")
            End If


        End With
        ' Any failed check gives False, and the caller reads errs for the details.
        If errs.Count > 0 Then
            Return False
        End If
        Return True
    End Function


    ' <summary> Checks whether a memo already exists for the customer </summary>
    Public Function ExistingMemo(ByVal Division As String, ByVal CustomerNo As String, ByVal MemoCode As String) As Boolean


        Dim _sql As String = "SELECT count(*)  FROM " & Company & SEP & _
            "AR_CustomerMemo_HTMS where ARDivisionNo='" + GenericFunctions.ConvertSingleQuote(Division) + _
            "' and CustomerNo = '" & GenericFunctions.ConvertSingleQuote(CustomerNo) & "' and MemoCode='" & _
            GenericFunctions.ConvertSingleQuote(MemoCode) & "'"
        Dim _cmd As New SqlServerCe.SqlCeCommand(_sql, _con)
        ' ExecuteReader needs _con to be open already.
        Dim _dataReader = _cmd.ExecuteReader()

        _dataReader.Read()
        Dim count As Integer = _dataReader(0)
        _dataReader.Close()

        ' Only a count of exactly one gives True; zero or more than one both give False.
        If count = 1 Then  'if count(*) = 1 then record has already been set up
            Return True
        Else
            Return False
        End If
    End Function

    ' <summary> Deletes all memos of a customer </summary>
    Public Function DeleteByCust(ByVal Division As String, ByVal CustNo As String) As Boolean

        Dim _sql As String = Nothing
        Dim _idelete As Boolean = False

        Try
            ' Removes every memo row of the division and customer, whatever its memo code or
            ' sequence number.
            _sql = "delete from " & _COMPANY & SEP & "AR_CustomerMemo_HTMS where ARDivisionNo= '" & _
                        GenericFunctions.ConvertSingleQuote(Division) & "' and CustomerNo= '" & GenericFunctions.ConvertSingleQuote(CustNo) & "'"

            _idelete = SqlHelper.ExecuteNonQuery(_con, CommandType.Text, _sql)

            Return _idelete
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Removes only the memo matching the row's division, customer, memo code and sequence number,
    ''' and turns any failure into False.
    ''' </summary>
    Public Function Delete(ByVal Memo As AR_CustomerMemoDataSetRow) As Boolean

        Dim _sql As String = Nothing
        Dim _idelete As Boolean = False

        Try

            _sql = "delete from " & _COMPANY & SEP & "AR_CustomerMemo_HTMS where ARDivisionNo= '" & _
                        GenericFunctions.ConvertSingleQuote(Memo.ARDivisionNo) & "' and CustomerNo= '" & GenericFunctions.ConvertSingleQuote(Memo.CustomerNo) & _
                        "' and MemoCode= '" & GenericFunctions.ConvertSingleQuote(Memo.MemoCode) & "' and SeqNo='" & GenericFunctions.ConvertSingleQuote(Memo.SeqNo) & "'"

            _idelete = SqlHelper.ExecuteNonQuery(_con, CommandType.Text, _sql)

            Return _idelete
        Catch ex As Exception
            Return False
        End Try

    End Function

    ' <method>Locate next available sequence for table, used in adding a new memo </method>
    Public Function NextSequence(ByVal Division As String, ByVal CustomerNo As String, ByVal MemoCode As String) As String
        Dim _dataReader As SqlServerCe.SqlCeDataReader = Nothing
        Try
            Dim nextSeq As String = ""
            ' The maximum SeqNo is taken per division, customer and memo code, so each memo code
            ' has its own run of sequence numbers.
            Dim _sql As String = "SELECT max(SeqNo)  FROM  " & Company & SEP & "AR_CustomerMemo_HTMS where ARDivisionNo = '" & GenericFunctions.ConvertSingleQuote(Division) & _
                "' and CustomerNo='" & GenericFunctions.ConvertSingleQuote(CustomerNo) & "' and MemoCode='" & GenericFunctions.ConvertSingleQuote(MemoCode) & "'"
            Dim _cmd As New SqlServerCe.SqlCeCommand(_sql, _con)
            _dataReader = _cmd.ExecuteReader()

            _dataReader.Read()
            Dim newValue As String = ""
            ' Example: a maximum of "000041" gives CInt 41, plus 1 makes 42, which is stored as
            ' "42" and padded to "000042" below.
            newValue = CInt(_dataReader(0)) + 1
            _dataReader.Close()
            nextSeq = Pad(newValue, 6, PadLocation.ePadLeft, "0")
            _dataReader = Nothing
            Return nextSeq
        Catch ex As InvalidCastException
            _dataReader.Close()
            Return "000000"
        Catch ex As Exception
            ' Any other failure is replaced with this message.
            Throw New Exception("No next sequence number available.")
        End Try
    End Function

End Class

Option Explicit On 

Imports LibraryMaster
Imports System.Data.SqlServerCe
Imports System.IO

''' <summary>
''' Carries out sync commands on the device's SQL Server Compact database. ExecuteCommand splits the
''' PRM_DEL-separated parameter string, runs one private routine for the named function, and packs
''' the parameters, with any outputs written into them, back into the same ByRef string. Routines
''' report failure by leaving text in the Shared strException as code ^ message ^ key rather than by
''' throwing. The record routines share a cached schema loaded by GetDatabaseSchema, which also
''' fixes the field order of records on the wire. GetModifiedRecords keeps a paging cursor between
''' calls. All state is Shared, so only one call may run at a time.
''' </summary>
Class Sync

    'Declarations
    Public Shared strException As String
    ''' <summary>
    ''' EndSync shows the abort message only for this value; ExecuteCommand passes it when a routine
    ''' throws.
    ''' </summary>
    Public Const SYNC_ABORTED = 1
    ''' <summary>
    ''' Separates the parameters inside ExecuteCommand's Parameters string, both coming in and going
    ''' back out.
    ''' </summary>
    Public Const PRM_DEL = "~,~"
    ''' <summary>
    ''' Separates records, keys and SQL statements within one parameter; each routine passes it with
    ''' Chr(141) to Translate and then splits at Chr(141), since Split here takes a single
    ''' character.
    ''' </summary>
    Public Const REC_DEL = "~;~"
    ''' <summary>
    ''' Separates the fields of one record, handled the same way with Chr(142); ReadRecords and
    ''' GetModifiedRecords join fields with it.
    ''' </summary>
    Public Const FLD_DEL = "~.~"
    ''' <summary>
    ''' The same character that CreateTable looks for, as a literal, between a column's type and its
    ''' name.
    ''' </summary>
    Public Const TYPE_DEL = ":"
    ''' <summary>
    ''' Separates the three parts of strException; the routines write the literal "^" rather than
    ''' this constant, so changing it here alone changes nothing they send.
    ''' </summary>
    Public Const ERR_DEL = "^"

    ''' <summary>
    ''' The log sits beside the running assembly; AddLogEntry appends to it, and EndSync writes
    ''' abort messages there.
    ''' </summary>
    Private Shared LOG_FILE As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location) & "\syncLog.txt"
    ''' <summary>
    ''' Third part of strException. ExecuteCommand sets it to "0" before each command; WriteRecords
    ''' and GetModifiedRecords overwrite it with the key they are working on, so their errors name
    ''' that key.
    ''' </summary>
    Private Shared FAILED_KEY As String = "0"

    'Error Codes - All exceptions should be returned to the Client in the format
    'strException  = {Sync.Error Code} & "^" & {Exception Message} & "^" & {Failed Key}
    '
    'If the exception is not related to a failed key, i.e. Error Code 1000 DB Does Not Exist
    'the {Failed Key} field will be set to "0", ex: strErrCode & "^" & FAILED_KEY
    '
    'Warning: Failed Keys CANNOT contain the "^" delimeter, CF_Sync will interpret that as
    'a malformed exception. Furthermore, Failed_Keys should not contain any "Pipe" characters

    Private Const DB_DOES_NOT_EXIST = "1000"
    Private Const DB_ALREADY_EXIST = "1002"
    Private Const DB_NOT_CREATED = "1003"
    ''' <summary>
    ''' Only InitSync reports this, when the running-application check, its numeric conversion or
    ''' DisplayProgress throws; a failed open is reported by OpenDatabase as DB_DOES_NOT_EXIST
    ''' instead.
    ''' </summary>
    Private Const SYNC_NOT_INITIALIZED = "1005"
    ''' <summary>
    ''' Sent with the key that was not found as its third part, not FAILED_KEY.
    ''' </summary>
    Private Const KEY_DOES_NOT_EXIST = "1006"
    Private Const INVALID_DATABASE = "1007"
    Private Const DB_NOT_DELETED = "1008"
    Private Const SCHEMA_NOT_CREATED = "1009"
    Private Const UNKNOWN_ERROR = "9999"

    ''' <summary>
    ''' Marks the table whose schema is cached in the arrays below. Only GetModifiedRecords stores a
    ''' name here; GetDatabaseSchema, CreateTable and DeleteTable blank it, so the other record
    ''' routines look the table up again on each call unless GetModifiedRecords ran last for the
    ''' same table.
    ''' </summary>
    Private Shared strLastTableAccessed As String = ""
    ''' <summary>
    ''' Paging cursor for GetModifiedRecords: the key of the last row returned, or "" to start from
    ''' the first flagged row. A table switch there and ClearModifiedBits reset it.
    ''' </summary>
    Private Shared strLastKeyValue As String = ""
    ''' <summary>
    ''' Built by GetDatabaseSchema in information_schema column order, Modified included: the INSERT
    ''' column list, one "?" per column, and "col=?" pairs for UPDATE; WriteRecords binds its
    ''' parameters in that same order.
    ''' </summary>
    Private Shared strInsertColNames As String
    Private Shared strInsertQMarks As String
    Private Shared strUpdateColNames As String
    ''' <summary>
    ''' Statement being run, kept Shared so that the error handlers in DirectSQL and UpdateRecords
    ''' can put it in strException.
    ''' </summary>
    Private Shared strSQLCommand As String = ""
    Private Shared strKeyColumnName As String

    ''' <summary>
    ''' Column names in information_schema order. GetDatabaseSchema grows the array after each row
    ''' it reads, so after a load the last slot is empty, which is why loops stop at UBound - 1 or
    ''' skip Nothing.
    ''' </summary>
    Private Shared strColName(0) As String
    ''' <summary>
    ''' Type codes as text, at the same index as strColName; the code treats 135 as a date and 130
    ''' as a string, and sizes 130 columns by strColMaxLength.
    ''' </summary>
    Private Shared strColDataType(0) As String
    ''' <summary>
    ''' Maximum length of each column, or "0" where information_schema gives none.
    ''' </summary>
    Private Shared strColMaxLength(0) As String
    ''' <summary>
    ''' Next free index of the matching per-type array below; GetDatabaseSchema resets each one to
    ''' zero before a load.
    ''' </summary>
    Private Shared intByteArrSize As Integer
    Private Shared intBooleanArrSize As Integer
    Private Shared intIntegerArrSize As Integer
    Private Shared intSingleArrSize As Integer
    Private Shared intDoubleArrSize As Integer
    Private Shared intDateArrSize As Integer
    Private Shared intStringArrSize As Integer
    Private Shared intAllTypesArrSize As Integer

    ''' <summary>
    ''' Names of the non-Modified columns grouped by type code. Each array starts with one empty
    ''' slot, so an empty group still holds a single Nothing, which addToArray skips.
    ''' </summary>
    Private Shared strByteArr(0) As String
    Private Shared strBooleanArr(0) As String
    Private Shared strIntegerArr(0) As String
    Private Shared strSingleArr(0) As String
    Private Shared strDoubleArr(0) As String
    Private Shared strDateArr(0) As String
    Private Shared strStringArr(0) As String
    ''' <summary>
    ''' The sorted groups joined in a fixed order: byte, boolean, integer, single, double, date,
    ''' string. A column's position here is its position in a record on the wire.
    ''' </summary>
    Private Shared strAllTypesArr(0) As String

    ''' <summary>
    ''' For each schema index, the column's position in strAllTypesArr. Example: columns AAKey
    ''' (130), Qty (3), Modified, Price (5) give strAllTypesArr Qty, Price, AAKey and intOrderArr 2,
    ''' 0, empty, 1, so a record travels as Qty, Price, AAKey.
    ''' </summary>
    Private Shared intOrderArr(0) As String
    ''' <summary>
    ''' One record being assembled: in schema order while writing, in wire order while reading.
    ''' </summary>
    Private Shared strRecordArr(0) As String

    'Properties
    Private Property LastTableAccessed() As String
        Get
            LastTableAccessed = strLastTableAccessed
        End Get
        Set(ByVal Value As String)
            strLastTableAccessed = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns through strIsAppRunning, which is written back into the caller's parameter slot, the
    ''' value IsApplicationRunning gives for strAppName; a nonzero value leaves without touching the
    ''' database. Otherwise it closes any open connection, creates the database and opens it.
    ''' </summary>
    Private Shared Sub InitSync(ByVal strAppName As String, ByRef strIsAppRunning As String)
        Try
            strIsAppRunning = LibraryMaster.Application.IsApplicationRunning(strAppName)
            ' CDbl throws on a non-numeric result, which lands in the handler below as
            ' SYNC_NOT_INITIALIZED.
            If CDbl(strIsAppRunning) <> 0 Then Exit Sub

            DisplayProgress("Synchronizing " & strAppName, False)

            'Make sure database is closed
            Try
                CloseDatabase()
            Catch ex As Exception
            End Try

            Try
                ' Failures to create are ignored, so an existing database is simply opened next;
                ' OpenDatabase clears strException before opening, so only an open failure remains
                ' for the caller.
                Call Database.dbEngine.CreateDatabase()
            Catch ex As Exception
            End Try

            'Open the database
            OpenDatabase()

        Catch Ex As Exception
            strException = SYNC_NOT_INITIALIZED & "^" & Ex.Message & "^" & FAILED_KEY
        End Try
    End Sub

    ''' <summary>
    ''' Closes the database and tells the user how the sync ended. Any intSyncAborted other than
    ''' SYNC_ABORTED, such as 0, counts as completed; message boxes appear only when frmSync exists,
    ''' and only an abort with a message is logged.
    ''' </summary>
    Private Shared Sub EndSync(ByVal intSyncAborted As Integer, ByVal strMessage As String)
        Try
            ' CloseDatabase first sets strException to Nothing, so an error left by the previous
            ' step is lost after EndSync unless the close itself fails.
            CloseDatabase()
        Catch ex As Exception
        End Try

        If intSyncAborted = SYNC_ABORTED Then
            DisplayProgress("Synchronization Aborted", True)
            If strMessage <> "" Then
                Call AddLogEntry(strMessage)
                If Not frmSync Is Nothing Then
                    MsgBox(strMessage, vbExclamation + vbOKOnly, "Synchronization Aborted")
                End If
            End If
        Else
            DisplayProgress("Synchronization Completed", True)
            If Not frmSync Is Nothing Then
                MsgBox("Synchronization Completed", vbOKOnly, "MAS90 Sync")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs each REC_DEL-separated statement in turn and carries on after failures. Errors pile up
    ''' in strException as 9999 followed by one "message[SQL=statement]^" per failure, so two
    ''' failing statements give 9999^m1[SQL=s1]^m2[SQL=s2]^, not the usual three-part form.
    ''' </summary>
    Private Shared Sub DirectSQL(ByVal strSQL As String)

        Dim cmdMaintain As SqlCeCommand = Nothing

        strException = Nothing
        strSQLCommand = ""
        Try
            strSQL = GenericFunctions.Translate(strSQL, REC_DEL, Chr(141))
            Dim arrCommand() As String = strSQL.Split(Chr(141))

            cmdMaintain = Database.dbConnection.CreateCommand

            ' The loop variable is the Shared strSQLCommand, so the outer handler below reports
            ' the statement that was running.
            For Each strSQLCommand In arrCommand
                cmdMaintain.CommandText = strSQLCommand

                Try
                    cmdMaintain.ExecuteNonQuery()
                Catch ex As Exception
                    If strException Is Nothing Then
                        strException = UNKNOWN_ERROR & "^"
                    End If
                    strException = strException & ex.Message & "[SQL=" & strSQLCommand & "]" & "^"
                End Try
            Next


        Catch ex As Exception
            strException = UNKNOWN_ERROR & "^" & ex.Message & "^" & strSQLCommand
        Finally
            If Not cmdMaintain Is Nothing Then
                cmdMaintain.Dispose()
                cmdMaintain = Nothing
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Creates a table from a definition of REC_DEL-separated TYPE:Name entries, where STRING names
    ''' carry their size in parentheses and the first STRING column becomes the primary key; every
    ''' table gets an extra Modified bit column. Example: STRING:AAKey(10), INTEGER:Qty,
    ''' STRING:Note(300) with strAutoIncr "0" give CREATE TABLE T(AAKey nvarchar(10) PRIMARY KEY,
    ''' Qty int, Note ntext, Modified bit).
    ''' </summary>
    Private Shared Sub CreateTable(ByVal strTableName As String, ByVal strDefinition As String, ByVal strAutoIncr As String)
        Dim strCol As String
        Dim strColName As String
        Dim strColType As String
        Dim strPrimaryKey As String
        Dim strFieldSize As String
        Dim strDefColumns As String
        Dim intStartChr As Integer
        Dim intStopChr As Integer
        Dim blnPrimaryKeyFound As Boolean
        Dim stcCmd As SqlCeCommand = Nothing

        strException = Nothing
        strLastTableAccessed = ""
        Try
            ' Names over 32 characters or containing a hyphen are refused before anything is
            ' parsed.
            If Len(strTableName) > 32 Then
                strException = INVALID_DATABASE & "^" & "Table name " & strTableName & " is too long." & "^" & FAILED_KEY
                Exit Sub
            End If
            If InStr(strTableName, "-") <> 0 Then
                strException = INVALID_DATABASE & "^" & "Hyphens are not allowed in table names." & "^" & FAILED_KEY
                Exit Sub
            End If
            strDefinition = GenericFunctions.Translate(strDefinition, REC_DEL, Chr(141))
            Dim arrColumns() As String = strDefinition.Split(Chr(141))
            strCol = Nothing
            strColName = Nothing
            strPrimaryKey = Nothing
            strColType = Nothing
            strFieldSize = Nothing
            strDefColumns = Nothing
            blnPrimaryKeyFound = False
            For Each strCol In arrColumns
                If strCol.Trim <> "" Then
                    ' The name is everything after the first colon and the type everything before
                    ' it; an entry without a colon makes Mid throw on the next step and ends up as
                    ' UNKNOWN_ERROR.
                    strColName = Mid(strCol, InStr(strCol, ":") + Len(":"))
                    If InStr(strColName, "-") <> 0 Then
                        strException = INVALID_DATABASE & "^" & "Hyphens are not allowed in column names." & "^" & FAILED_KEY
                        Exit Sub
                    End If
                    strColType = Mid(strCol, 1, InStr(strCol, ":") - 1)
                    strPrimaryKey = Nothing

                    Select Case strColType
                        Case "BYTE"
                            strFieldSize = "tinyint"
                        Case "INTEGER"
                            strFieldSize = "int"
                        Case "BOOLEAN"
                            strFieldSize = "bit"
                        Case "SINGLE"
                            strFieldSize = "real"
                        Case "DOUBLE"
                            strFieldSize = "float"
                        Case "DATE"
                            strFieldSize = "datetime"
                        Case "STRING"
                            Dim strMaxLength As String = Nothing
                            intStartChr = InStr(strColName, "(")
                            intStopChr = InStr(strColName, ")")
                            ' The size is the text between the first "(" and the first ")".
                            If Not intStartChr = 0 And Not intStopChr = 0 Then
                                strMaxLength = (Mid(strColName, intStartChr + 1, intStopChr - intStartChr - 1))
                            End If
                            ' Also true for "()", since an empty string equals Nothing in a Visual
                            ' Basic string comparison.
                            If strMaxLength = Nothing Then
                                strException = INVALID_DATABASE & "^" & "No field size specified." & "^" & FAILED_KEY
                                Exit Sub
                            End If

                            ' Only the first STRING column becomes the key; a definition without
                            ' one creates a table with no primary key.
                            If blnPrimaryKeyFound = False Then
                                blnPrimaryKeyFound = True
                                ' With strAutoIncr "1" the key in the example above becomes "AAKey
                                ' int IDENTITY(0, 1) PRIMARY KEY": int whatever size was given,
                                ' numbered from 0 in steps of 1.
                                If strAutoIncr = "1" Then
                                    strPrimaryKey = " IDENTITY(0, 1) PRIMARY KEY"
                                Else
                                    strPrimaryKey = " PRIMARY KEY"
                                End If
                                strColName = Mid(strColName, 1, intStartChr - 1)
                                If strAutoIncr = "1" Then
                                    strFieldSize = "int"
                                Else
                                    ' Sizes above 255 map to ntext, so 255 gives nvarchar(255) and
                                    ' 256 gives ntext; CDbl throws on a non-numeric size.
                                    If CDbl(strMaxLength) > 255 Then
                                        strFieldSize = "ntext"
                                    Else
                                        strFieldSize = "nvarchar(" & strMaxLength & ")"
                                    End If
                                End If
                            Else
                                strColName = Mid(strColName, 1, intStartChr - 1)
                                If CDbl(strMaxLength) > 255 Then
                                    strFieldSize = "ntext"
                                Else
                                    strFieldSize = "nvarchar(" & strMaxLength & ")"
                                End If
                            End If

                        Case Else
                            strException = INVALID_DATABASE & "^" & "Unsupported data type " & strColType & "." & "^" & FAILED_KEY
                            Exit Sub
                    End Select

                    ' True for the first column too, since strDefColumns starts as Nothing and
                    ' Nothing equals "" here.
                    If strDefColumns = "" Then
                        strDefColumns = (strColName & " " & strFieldSize & strPrimaryKey)
                    Else
                        strDefColumns = strDefColumns & ", " & strColName & " " & strFieldSize & strPrimaryKey
                    End If
                End If
            Next
            ' WriteRecords stores 0 in this column, and GetModifiedRecords returns the rows where
            ' it is 1.
            strDefColumns = strDefColumns & ", Modified bit"
            strSQLCommand = "CREATE TABLE " & strTableName & "(" & strDefColumns & ")"
            stcCmd = Database.dbConnection.CreateCommand

            stcCmd.CommandText = strSQLCommand
            Try
                stcCmd.ExecuteNonQuery()
            Catch ex As Exception
                ' Any failure of CREATE TABLE is reported as DB_ALREADY_EXIST with the engine's
                ' message.
                strException = DB_ALREADY_EXIST & "^" & ex.Message & "^" & FAILED_KEY
            Finally
                If Not stcCmd Is Nothing Then
                    stcCmd.Dispose()
                    stcCmd = Nothing
                End If
            End Try

        Catch ex As Exception
            strException = UNKNOWN_ERROR & "^" & ex.Message & "^" & FAILED_KEY
        Finally
            If Not stcCmd Is Nothing Then
                stcCmd.Dispose()
                stcCmd = Nothing
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Drops a table after closing and reopening the database, ignoring errors from both. A SELECT
    ''' COUNT(*) probe comes first: if it fails, the table is taken as missing and DB_DOES_NOT_EXIST
    ''' is returned without trying DROP TABLE.
    ''' </summary>
    Private Shared Sub DeleteTable(ByVal strTableName As String)
        Dim stcCmd As SqlCeCommand = Nothing

        strException = Nothing
        strLastTableAccessed = ""

        'Make sure database is closed
        Try
            CloseDatabase()
        Catch ex As Exception
            'Do nothing
        End Try

        Try
            OpenDatabase()
        Catch ex As Exception
            'Do nothing
        End Try

        Try
            stcCmd = Database.dbConnection.CreateCommand
            stcCmd.CommandText = "SELECT COUNT(*) FROM " & strTableName
            stcCmd.ExecuteNonQuery()
        Catch ex As Exception
            strException = DB_DOES_NOT_EXIST & "^" & ex.Message & "^" & FAILED_KEY
            Exit Sub
        Finally
            If Not stcCmd Is Nothing Then
                stcCmd.Dispose()
                stcCmd = Nothing
            End If
        End Try
        Try
            stcCmd = Database.dbConnection.CreateCommand
            stcCmd.CommandText = "DROP TABLE " & strTableName
            stcCmd.ExecuteNonQuery()
        Catch ex As Exception
            strException = DB_NOT_DELETED & "^" & ex.Message & "^" & FAILED_KEY
        Finally
            If Not stcCmd Is Nothing Then
                stcCmd.Dispose()
                stcCmd = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Deletes one row per REC_DEL-separated key, matching the key column by parameter. Rows
    ''' deleted before a failure stay deleted: the first key that matches nothing stops the loop
    ''' with KEY_DOES_NOT_EXIST and that key as third part, so keys A and B with B absent delete A
    ''' and leave 1006^^B.
    ''' </summary>
    Private Shared Sub DeleteRecords(ByVal strTableName As String, ByVal strKeys As String)
        Dim strLine As String
        Dim cmd As SqlCeCommand = Nothing
        Dim strSQLStatement As String
        Dim dbDeleteRecord As SqlCeDataReader = Nothing

        strException = Nothing
        strSQLStatement = ""
        Try
            If strLastTableAccessed <> strTableName Then
                strLastTableAccessed = ""
                strKeyColumnName = Database.GetKeyColumnName(strTableName)
                ' With no key column the routine returns with strException still Nothing.
                If strKeyColumnName = Nothing Then
                    Exit Sub
                End If
            End If

            strKeys = GenericFunctions.Translate(strKeys, REC_DEL, Chr(141))
            Dim arrLines() As String = strKeys.Split(Chr(141))

            For Each strLine In arrLines
                strSQLStatement = "DELETE FROM " & strTableName & " WHERE " & strKeyColumnName & "=@Key"
                cmd = New SqlCeCommand(strSQLStatement, Database.dbConnection)
                cmd.Parameters.AddWithValue("@Key", strLine)
                ' The DELETE runs through ExecuteReader so that RecordsAffected can give the
                ' number of rows removed.
                dbDeleteRecord = cmd.ExecuteReader()
                dbDeleteRecord.Read()
                If dbDeleteRecord.RecordsAffected = 0 Then
                    strException = KEY_DOES_NOT_EXIST & "^" & "" & "^" & strLine
                    Exit For
                End If
                dbDeleteRecord.Close()
                cmd.Dispose()
            Next
        Catch ex As Exception
            strException = UNKNOWN_ERROR & "^" & ex.Message & "^" & FAILED_KEY
        Finally
            If Not dbDeleteRecord Is Nothing Then
                dbDeleteRecord.Close()
                dbDeleteRecord = Nothing
            End If
            If Not cmd Is Nothing Then
                cmd.Dispose()
                cmd = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Stores incoming records, each one inserted or, when its key already exists, updated. Fields
    ''' arrive in wire order (see intOrderArr) and are put back in schema order before being bound
    ''' as parameters to the INSERT or UPDATE text that GetDatabaseSchema prepared.
    ''' intRecordsWritten returns how many records went in.
    ''' </summary>
    Private Shared Sub WriteRecords(ByVal strTableName As String, ByVal strRecords As String, ByVal strLastKey As String, ByVal intLimit As Integer, ByRef intRecordsWritten As Integer, ByRef intEOF As Integer)
        Dim strLine As String
        Dim cmdInsert As SqlCeCommand = Nothing
        Dim cmdCollection As SqlCeCommand = Nothing
        Dim dbCollection As SqlCeDataReader = Nothing
        Dim objFieldData As System.Object = ""
        Dim intIndex As Integer
        Dim intCount As Integer
        Dim dbtDataType As System.Data.SqlDbType
        Dim strType As String

        ' Errors raised before a key field is reached report "N/A" as the key.
        FAILED_KEY = "N/A"

        strException = Nothing

        Try
            intRecordsWritten = 0

            'Determine if the schema of  the table has already been read
            If strLastTableAccessed <> strTableName Then
                If Not GetDatabaseSchema(strTableName) Then
                    Exit Sub
                End If
                strKeyColumnName = Database.GetKeyColumnName(strTableName)
                If strKeyColumnName = Nothing Then
                    Exit Sub
                End If
            End If

            strRecords = GenericFunctions.Translate(strRecords, REC_DEL, Chr(141))

            ' Split Out Records
            Dim arrRecords As String() = strRecords.Split(Chr(141))

            'Determine Key Field
            Dim intKeyField As Integer = 0

            ' The key field is the last column whose name starts with "AA"; if none does, column 0
            ' is used.
            For intCount = LBound(Sync.strColName) To UBound(Sync.strColName)
                If Sync.strColName(intCount) <> Nothing Then
                    If Sync.strColName(intCount).StartsWith("AA") Then
                        intKeyField = intCount
                    End If
                End If
            Next

            ' Loop through the Records
            For Each strLine In arrRecords
                FAILED_KEY = "N/A"

                'Exit the loop if the limit has reached and limiting is enforced
                If intRecordsWritten >= intLimit And intLimit <> Nothing Then
                    ' A limit of 0 means no limit, since 0 equals Nothing for an Integer. With 50,
                    ' the loop stops once 50 records are written; the rest of the batch is left
                    ' unwritten, and intRecordsWritten tells the caller how many went in.
                    Exit For
                End If

                If strLine.Trim <> "" Then
                    'Translate the value changed earlier back to the Field Delimiter
                    strLine = GenericFunctions.Translate(strLine, FLD_DEL, Chr(142))
                    Dim arrFields() As String = strLine.Split(Chr(142))
                    If Not cmdInsert Is Nothing Then cmdInsert.Dispose()
                    cmdInsert = Database.dbConnection.CreateCommand
                    ' Each record starts as an INSERT; the key check below may switch it to the
                    ' UPDATE form.
                    strSQLCommand = "INSERT INTO " & strTableName & "(" & strInsertColNames & ") VALUES (" & strInsertQMarks & ")"
                    cmdInsert.CommandText = strSQLCommand

                    For Each strData As String In arrFields
                        ' There's apparently a bug in SQLCE where it will flag rows as having been modified when
                        ' they in point of fact were not iterated in the update statement.  The easiest shortcut
                        ' to accomodate this bug was to accomodate it at the most basic layer.
                        If Sync.strColName(intIndex) = Nothing Or Sync.strColName(intIndex) = "Modified" Then
                            ' intIndex is not reset between records; it returns to 0 when it
                            ' reaches the empty trailing slot or the Modified column.
                            intIndex = 0
                        End If

                        ' Determine Fields order in row
                        For intCount = LBound(Sync.intOrderArr) To UBound(Sync.intOrderArr)
                            ' Finds the schema index whose intOrderArr entry equals this wire
                            ' position; intCount is then that column's index in strColName,
                            ' strColDataType and strRecordArr.
                            If intIndex = System.Convert.ToSingle(Sync.intOrderArr(intCount)) Then Exit For
                        Next

                        'DateTime in MAS90 is being returned YYYYMMDD, SQL wants
                        'it to be in MM/DD/YYYY format
                        If Sync.strColDataType(intCount) = "135" Then
                            strData = Mid(strData, 5, 2) & "/" & Mid(strData, 7, 2) & "/" & Mid(strData, 1, 4)
                        End If

                        ' Update Key
                        If intCount = intKeyField Then
                            FAILED_KEY = strData

                            Try
                                ' The probe uses a parameter. If Read finds no row, reading the
                                ' field throws, the empty handlers swallow it, and the record
                                ' stays an INSERT.
                                strSQLCommand = "SELECT " & Sync.strColName(intKeyField) & " FROM " & strTableName & " WHERE " & Sync.strColName(intKeyField) & "=@Key"
                                cmdCollection = New SqlCeCommand(strSQLCommand, Database.dbConnection)
                                cmdCollection.Parameters.AddWithValue("@Key", strData)

                                dbCollection = cmdCollection.ExecuteReader()
                                dbCollection.Read()

                                Try
                                    If Not dbCollection(Sync.strColName(intKeyField)) Is Nothing Then
                                        ' When the key exists, the same command becomes an UPDATE
                                        ' that sets every column, key included, with single quotes
                                        ' in the key doubled for the literal.
                                        strSQLCommand = "UPDATE " & strTableName & " SET " & strUpdateColNames & " WHERE " & strKeyColumnName & " = '" & strData.Replace("'", "''") & "'"
                                        cmdInsert.CommandText = strSQLCommand
                                    End If

                                Catch ex As SqlCeException
                                Catch ex As Exception
                                End Try
                            Catch ex As SqlCeException
                                'Do Nothing
                            Catch ex As Exception
                                'Do Nothing
                            Finally
                                If Not dbCollection Is Nothing Then
                                    dbCollection.Close()
                                    dbCollection = Nothing
                                End If

                                If Not cmdCollection Is Nothing Then
                                    cmdCollection.Dispose()
                                    cmdCollection = Nothing
                                End If
                            End Try
                        End If

                        'attach value to the appropriate order
                        ReDim Preserve Sync.strRecordArr(UBound(Sync.strColName) - 1)
                        ' strRecordArr has been sized to the column count, since strColName
                        ' carries one empty slot beyond it.
                        Sync.strRecordArr(intCount) = strData

                        intIndex = intIndex + 1
                    Next

                    ' Create Database Column Name Parameters
                    ' Create Database Insert Parameters
                    For intCount = LBound(Sync.strColName) To UBound(Sync.strColName) - 1
                        ' Parameters are added in schema order to match the "?" marks; Modified is
                        ' always bound as 0, so records written here are not reported back as
                        ' modified.
                        If Sync.strColName(intCount) = "Modified" Then
                            dbtDataType = System.Data.SqlDbType.Bit
                            objFieldData = CByte("0")
                        Else
                            strType = Sync.strColDataType(intCount)
                            ' Each value is converted from text by its type code. A text that does
                            ' not convert, such as "x" for code 3, throws InvalidCastException,
                            ' which the SqlCeException handler below does not catch, so it reaches
                            ' ExecuteCommand and aborts the sync.
                            Select Case strType
                                Case "17" 'VbVarType.vbByte
                                    dbtDataType = System.Data.SqlDbType.TinyInt
                                    objFieldData = CByte(Sync.strRecordArr(intCount))
                                Case "3" 'VbVarType.vbInteger
                                    dbtDataType = System.Data.SqlDbType.Int
                                    objFieldData = CInt(Sync.strRecordArr(intCount))
                                Case "11" 'VbVarType.vbBoolean
                                    dbtDataType = System.Data.SqlDbType.Bit
                                    objFieldData = CBool(Sync.strRecordArr(intCount))
                                Case "4" 'VbVarType.vbSingle
                                    dbtDataType = System.Data.SqlDbType.Real
                                    objFieldData = CDbl(Sync.strRecordArr(intCount))
                                Case "5" 'VbVarType.vbDouble
                                    dbtDataType = System.Data.SqlDbType.Float
                                    objFieldData = CDbl(Sync.strRecordArr(intCount))
                                Case "135" 'VbVarType.vbDate
                                    dbtDataType = System.Data.SqlDbType.DateTime
                                    objFieldData = CDate(Sync.strRecordArr(intCount))
                                Case "130" 'VbVarType.vbString
                                    ' Code 130 columns over 255 characters are bound as NText,
                                    ' matching the ntext that CreateTable gives them.
                                    If CDbl(Sync.strColMaxLength(intCount)) > 255 Then
                                        dbtDataType = System.Data.SqlDbType.NText
                                    Else
                                        dbtDataType = System.Data.SqlDbType.NVarChar
                                    End If
                                    objFieldData = Sync.strRecordArr(intCount)
                            End Select
                        End If

                        cmdInsert.Parameters.Add(New SqlCeParameter(Sync.strColName(intCount).ToString, dbtDataType))
                        cmdInsert.Parameters(Sync.strColName(intCount).ToString).Value = objFieldData
                    Next

                    cmdInsert.ExecuteNonQuery()

                    ' Change command text to buffer
                    Dim bufTest(cmdInsert.CommandText.Length) As Byte
                    Dim charCmdText() As Char = cmdInsert.CommandText.ToCharArray
                    For intCount = LBound(charCmdText) To UBound(charCmdText)
                        bufTest(intCount) = AscW(charCmdText(intCount))
                    Next

                    ' Counts only non-blank records that were executed.
                    intRecordsWritten = intRecordsWritten + 1
                End If
            Next

        Catch ex As SqlCeException
            ' Engine errors are reported with NativeError after the message and the current key as
            ' third part.
            strException = UNKNOWN_ERROR & "^" & ex.Message & "-" & ex.NativeError & "^" & FAILED_KEY
        Finally
            If Not dbCollection Is Nothing Then
                dbCollection.Close()
                dbCollection = Nothing
            End If
            If Not cmdCollection Is Nothing Then
                cmdCollection.Dispose()
                cmdCollection = Nothing
            End If
            If Not cmdInsert Is Nothing Then
                cmdInsert.Dispose()
                cmdInsert = Nothing
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Applies records to explicitly named columns, building literal SQL in which each value is
    ''' quoted, with single quotes doubled. Each record is inserted first; if that fails, the same
    ''' values are written with an UPDATE keyed on the column whose name starts with "AA". Example:
    ''' columns "AAKey,Qty" and record K1, 5 give INSERT INTO T (AAKey,Qty) VALUES ('K1','5'), then
    ''' if needed UPDATE T SET AAKey='K1',Qty='5' WHERE AAKey='K1'.
    ''' </summary>
    Private Shared Sub UpdateRecords(ByVal strTableName As String, ByVal strColumns As String, ByVal strRecords As String)
        Dim arrColNames() As String
        Dim arrLines() As String
        Dim arrFields() As String
        Dim strLine As String
        Dim strFieldData As String
        Dim strInsertStatement As String
        Dim strUpdateStatement As String
        Dim strWhereClause As String
        Dim lngRowsAffected As Long
        Dim cmd As SqlCeCommand = Nothing
        Dim intIndex As Integer
        Dim exInsert As Exception

        strException = Nothing
        strSQLCommand = ""
        Try
            strRecords = GenericFunctions.Translate(strRecords, REC_DEL, Chr(141))
            ' Split on commas without trimming: with "Qty, AAKey" the second name is " AAKey",
            ' which does not start with "AA".
            arrColNames = strColumns.Split(","c)
            arrLines = strRecords.Split(Chr(141))
            For Each strLine In arrLines
                If strLine.Trim <> "" Then
                    strLine = GenericFunctions.Translate(strLine, FLD_DEL, Chr(142))
                    arrFields = strLine.Split(Chr(142))

                    strInsertStatement = "INSERT INTO " & strTableName & " (" & strColumns & ") VALUES ("
                    strUpdateStatement = "UPDATE " & strTableName & " SET "
                    ' Stays 1=0 when no column starts with "AA", so the UPDATE then matches no
                    ' row.
                    strWhereClause = "1=0"

                    For intIndex = LBound(arrColNames) To UBound(arrColNames)
                        If arrColNames(intIndex) <> Nothing Then
                            ' A record with fewer fields than columns throws here and ends the
                            ' batch as UNKNOWN_ERROR.
                            strFieldData = "'" & arrFields(intIndex).Replace("'", "''") & "'"

                            If intIndex > 0 Then
                                strInsertStatement = strInsertStatement & ","
                                strUpdateStatement = strUpdateStatement & ","
                            End If
                            strInsertStatement = strInsertStatement & strFieldData
                            strUpdateStatement = strUpdateStatement & arrColNames(intIndex) & "=" & strFieldData
                            If arrColNames(intIndex).StartsWith("AA") Then
                                strWhereClause = arrColNames(intIndex) & "=" & strFieldData
                            End If
                        End If
                    Next
                    strInsertStatement = strInsertStatement & ")"
                    strUpdateStatement = strUpdateStatement & " WHERE " & strWhereClause

                    lngRowsAffected = 0
                    exInsert = Nothing
                    If Not cmd Is Nothing Then cmd.Dispose()
                    cmd = Database.dbConnection.CreateCommand
                    Try
                        strSQLCommand = strInsertStatement

                        cmd.CommandText = strSQLCommand
                        lngRowsAffected = cmd.ExecuteNonQuery()

                    Catch ex As Exception
                        exInsert = ex
                    End Try

                    'Insert failed; try update, and report the insert's error when no row was there to update
                    If lngRowsAffected = Nothing Then
                        strSQLCommand = strUpdateStatement
                        cmd.CommandText = strUpdateStatement
                        lngRowsAffected = cmd.ExecuteNonQuery()
                        ' Throwing leaves the loop, so later records in the batch are not applied,
                        ' and the error carries the UPDATE text as its SQL.
                        If lngRowsAffected = 0 And Not exInsert Is Nothing Then Throw exInsert
                    End If
                End If
            Next
        Catch ex As Exception
            strException = UNKNOWN_ERROR & "^" & ex.Message & "-" & "SQL" & "=" & strSQLCommand & "^" & FAILED_KEY
        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
                cmd = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns the rows for the REC_DEL-separated keys as wire-order records, with fields joined by
    ''' FLD_DEL, records joined by REC_DEL, and dates back in YYYYMMDD form. The first key without a
    ''' row, or a field that cannot become text such as a NULL, stops the loop with
    ''' KEY_DOES_NOT_EXIST and that key; strRecords is then set to Nothing, so no partial result
    ''' goes back.
    ''' </summary>
    Private Shared Sub ReadRecords(ByVal strTableName As String, ByVal strKeys As String, ByRef strRecords As String)
        Dim strSQLStatement As String = ""
        Dim cmdRecords As SqlCeCommand = Nothing
        Dim dbRecords As SqlCeDataReader = Nothing
        Dim strFieldData As String
        Dim strLine As String = Nothing
        Dim arrKeys() As String
        Dim strDbKey As String
        Dim intIndex As Integer

        strFieldData = ""
        strRecords = ""
        strException = Nothing
        Try
            If strLastTableAccessed <> strTableName Then
                If Not GetDatabaseSchema(strTableName) Then
                    Exit Sub
                End If
                strKeyColumnName = Database.GetKeyColumnName(strTableName)
                If strKeyColumnName = Nothing Then
                    Exit Sub
                End If
            End If

            strKeys = GenericFunctions.Translate(strKeys, REC_DEL, Chr(141))
            arrKeys = strKeys.Split(Chr(141))

            strDbKey = Nothing
            For Each strDbKey In arrKeys
                strSQLStatement = "SELECT * FROM " & strTableName & " WHERE " & strKeyColumnName & "=@Key"
                cmdRecords = New SqlCeCommand(strSQLStatement, Database.dbConnection)
                cmdRecords.Parameters.AddWithValue("@Key", strDbKey)
                dbRecords = cmdRecords.ExecuteReader()
                dbRecords.Read()
                Try
                    ' Reading the key column throws when Read found no row, which sends a missing
                    ' key to the handler below.
                    If Not dbRecords(strKeyColumnName) Is Nothing Then
                        ReDim strRecordArr(UBound(Sync.intOrderArr))
                        For intIndex = 0 To dbRecords.FieldCount - 1
                            'Modified does not need to be returned to the device
                            If Sync.strColName(intIndex) <> "Modified" Then
                                strFieldData = dbRecords(intIndex)
                                If Sync.strColDataType(intIndex) = "135" Then
                                    ' ConvertDate turns the date text back into YYYYMMDD, the form
                                    ' WriteRecords accepts.
                                    strFieldData = ConvertDate(strFieldData)
                                End If

                                ' Places each field at its wire position, the reverse of
                                ' WriteRecords' mapping.
                                Sync.strRecordArr(Sync.intOrderArr(intIndex)) = strFieldData
                            End If
                        Next

                        For intIndex = LBound(Sync.strRecordArr) To UBound(Sync.strRecordArr)
                            If intIndex = 0 Then
                                strLine = Sync.strRecordArr(intIndex)
                            Else
                                strLine = strLine & FLD_DEL & Sync.strRecordArr(intIndex)
                            End If
                        Next

                        If strRecords = "" Then
                            strRecords = strRecords & strLine
                        Else
                            strRecords = strRecords & REC_DEL & strLine
                        End If
                    End If
                Catch ex As Exception
                    strRecords = Nothing
                    strException = KEY_DOES_NOT_EXIST & "^" & ex.Message & "^" & strDbKey
                    Exit For
                End Try
                dbRecords.Close()
                dbRecords = Nothing
                cmdRecords.Dispose()
                cmdRecords = Nothing
            Next
        Catch ex As Exception
            strRecords = Nothing
            strException = UNKNOWN_ERROR & "^" & ex.Message & "^" & FAILED_KEY
        Finally
            If Not dbRecords Is Nothing Then
                dbRecords.Close()
                dbRecords = Nothing
            End If
            If Not cmdRecords Is Nothing Then
                cmdRecords.Dispose()
                cmdRecords = Nothing
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Returns the rows whose Modified bit is 1 in ascending key order, one page per call. intLimit
    ''' comes in as the page size, 0 for no limit, and goes back as the number of rows returned;
    ''' strLastKeyValue keeps the last key so the next call continues after it. Example: 250 flagged
    ''' rows with limit 100 give pages of 100, 100 and 50, then 0.
    ''' </summary>
    Private Shared Sub GetModifiedRecords(ByVal strTableName As String, ByRef intLimit As Integer, ByRef strRecords As String)
        Dim cmdRecords As SqlCeCommand = Nothing
        Dim dbRecords As SqlCeDataReader = Nothing
        Dim strSQLStatement As String
        Dim intFieldCount As Integer = 0
        Dim strWhereClause As String
        Dim strField As String
        Dim strLine As String
        Dim strFieldData As String
        Dim strLocation As String = ""

        Dim i As Integer
        Dim p As Integer = 0

        Dim intRecordsReturned As Integer = 0

        strLine = ""
        strField = ""
        FAILED_KEY = ""

        strException = Nothing
        Try
            If strLastTableAccessed <> strTableName Then
                If Not GetDatabaseSchema(strTableName) Then
                    strRecords = Nothing
                    strException = SCHEMA_NOT_CREATED & "^" & "Cannot load Schema for " & strTableName & "^" & FAILED_KEY
                    Exit Sub
                End If

                strKeyColumnName = Database.GetKeyColumnName(strTableName)
                If strKeyColumnName = Nothing Then
                    strRecords = Nothing
                    strException = SCHEMA_NOT_CREATED & "^" & "No Key Column for " & strTableName & "^" & FAILED_KEY
                    Exit Sub
                End If

                ' The only place the marker is set. A table switch restarts paging; ReadRecords or
                ' WriteRecords in between reload the schema, which blanks the marker, so paging
                ' then restarts from the first flagged key.
                strLastTableAccessed = strTableName
                strLastKeyValue = ""
            End If

        Catch ex As Exception
            strRecords = Nothing
            strException = UNKNOWN_ERROR & "^" & "Loading Schema >>> " & ex.Message & "^" & FAILED_KEY
            Exit Sub
        End Try


        Try
            strLocation = "Creating WHERE Clause"

            strWhereClause = " WHERE Modified=1 "
            If strLastKeyValue <> "" Then
                ' The cursor is sent as a quoted literal, so for a string key the next page begins
                ' at the first flagged key sorting after it.
                strWhereClause = " WHERE " & strKeyColumnName & " > '" & GenericFunctions.ConvertSingleQuote(strLastKeyValue) & "' AND " & "Modified" & "=1 "
            End If

            strLocation = "Creating SQL Statement"
            strSQLStatement = "SELECT * FROM " & strTableName & strWhereClause & " ORDER BY " & strKeyColumnName & " ASC"
            strLocation = "Connecting to Database [SQL=" & strSQLStatement & "]"
            cmdRecords = New SqlCeCommand(strSQLStatement, Database.dbConnection)

            strLocation = "Executing Reader [SQL=" & strSQLStatement & "]"
            dbRecords = cmdRecords.ExecuteReader()

            strLocation = "Executing reader.Read()"
            While dbRecords.Read()

                'Records returned from a sync call SHOULD NOT exceed the limit
                If intRecordsReturned >= intLimit And intLimit <> Nothing Then
                    ' The row read when the limit is hit is not used, and the cursor stays before
                    ' it, so that row opens the next page.
                    Exit While
                End If

                'read the record from the table into array
                ReDim strRecordArr(UBound(Sync.intOrderArr))
                strLine = ""
                strField = ""
                intFieldCount = intFieldCount + 1

                For p = 0 To dbRecords.FieldCount - 1
                    strLocation = "Accessing Field=" & p
                    ' Field p of SELECT * is matched to strColName(p), relying on the reader
                    ' returning columns in the order GetDatabaseSchema read them.
                    strField = strColName(p)
                    If Not strField = "Modified" Then
                        strLocation = "Accessing Column Data for '" & strField & "'"
                        strFieldData = dbRecords(p)
                        If Sync.strColDataType(p) = "135" Then
                            strLocation = "Converting Column=" & strField & " Value=" & strFieldData & " to Date"
                            strFieldData = ConvertDate(strFieldData)
                        End If
                        'Set the LastKeyValue for paging
                        If strColName(p) = strKeyColumnName Then
                            ' Also kept in FAILED_KEY, so a later error names the last key read.
                            strLastKeyValue = strFieldData
                            FAILED_KEY = strFieldData
                        End If

                        strRecordArr(intOrderArr(p)) = strFieldData
                    End If
                Next

                'Finally, it is time to write the record
                strLocation = "Constructing Record"
                'write the record from array, in order specified by intOrderArr
                For i = LBound(Sync.strRecordArr) To UBound(Sync.strRecordArr)
                    If i = 0 Then
                        strLine = Sync.strRecordArr(i)
                    Else
                        strLine = strLine & FLD_DEL & Sync.strRecordArr(i)
                    End If
                Next

                strLocation = "Appending Record"
                ' When no row matches, strRecords is never assigned, so the caller's third
                ' parameter goes back as it came in, with intLimit 0.
                If intRecordsReturned = 0 Then
                    strRecords = strLine
                Else
                    strRecords = strRecords & REC_DEL & strLine
                End If

                intRecordsReturned = intRecordsReturned + 1

                strLocation = "Executing reader.Read()"
            End While

            intLimit = intFieldCount

        Catch ex As Exception
            strRecords = Nothing
            ' strLocation tells which step failed, with the SQL text where it applies.
            strException = UNKNOWN_ERROR & "^" & strLocation & " >>> " & ex.Message & "^" & FAILED_KEY
        Finally
            If Not dbRecords Is Nothing Then
                dbRecords.Close()
                dbRecords = Nothing
            End If

            If Not cmdRecords Is Nothing Then
                cmdRecords.Dispose()
                cmdRecords = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Clears the Modified bit on every flagged row of the table in one statement, returns the
    ''' count in intRecordsCleared, and resets the paging cursor. It takes no account of intLimit or
    ''' of which pages were read, so it belongs after the last GetModifiedRecords page; otherwise
    ''' rows flagged but not yet returned lose their flag.
    ''' </summary>
    Private Shared Sub ClearModifiedBits(ByVal strTableName As String, ByVal intLimit As Integer, ByRef intRecordsCleared As Integer)
        Dim cmd As SqlCeCommand = Nothing

        strException = Nothing
        Try
            cmd = Database.dbConnection.CreateCommand
            cmd.CommandText = "UPDATE " & strTableName & " SET " & "Modified" & "=0 WHERE " & "Modified" & "=1"
            intRecordsCleared = cmd.ExecuteNonQuery()
            strLastKeyValue = ""
        Catch ex As Exception
            strException = UNKNOWN_ERROR & "^" & ex.Message & "^" & FAILED_KEY
        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
                cmd = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Appends an entry to LOG_FILE: a date-and-time line unless blnTimestamp is False, the message
    ''' indented by one space, and a dashed separator. It then echoes the whole log to the console.
    ''' blnAddToPDA False skips everything; the routine also clears strException first.
    ''' </summary>
    Private Shared Sub AddLogEntry(ByVal strMsg As String, Optional ByVal intCode As Integer = Nothing, Optional ByVal blnTimestamp As Boolean = True, Optional ByVal blnAddToPDA As Boolean = True)
        Dim line As String

        strException = Nothing

        If blnAddToPDA = False Then Exit Sub

        Try
            Dim sw As StreamWriter = File.AppendText(LOG_FILE)
            If blnTimestamp Then
                sw.WriteLine("{0} {1}", DateTime.Now.ToShortDateString(), DateTime.Now.ToLongTimeString())
            End If
            sw.WriteLine(" {0}", strMsg)
            sw.WriteLine("-------------------------------")
            sw.Flush()
            sw.Close()

            Dim sr As StreamReader = File.OpenText(LOG_FILE)
            line = sr.ReadLine()
            While Not line Is Nothing
                Console.WriteLine(line)
                line = sr.ReadLine()
            End While
            sr.Close()
        Catch ex As Exception
            strException = UNKNOWN_ERROR & "^" & ex.Message & "^" & FAILED_KEY
        End Try
    End Sub

    ''' <summary>
    ''' Appends the non-Nothing names of one group to strAllTypesArr; intAllTypesArrSize is the next
    ''' free index, so groups land one after another in the order they are passed.
    ''' </summary>
    Private Shared Sub addToArray(ByVal strArray() As String)
        For intCount As Integer = LBound(strArray) To UBound(strArray)
            If strArray(intCount) <> Nothing Then
                ReDim Preserve Sync.strAllTypesArr(intAllTypesArrSize)
                Sync.strAllTypesArr(UBound(Sync.strAllTypesArr)) = strArray(intCount)
                intAllTypesArrSize = intAllTypesArrSize + 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' Turns M/D/YYYY text into YYYYMMDD. A one-digit month or day gets a leading zero, and only
    ''' the four characters after the second slash are kept as the year, so any time part is
    ''' dropped.
    ''' </summary>
    Private Shared Function ConvertDate(ByVal strDate As String) As String
        Dim intSlash As Integer
        Dim intPos As Integer
        Dim strFirst As String
        Dim strSecond As String

        intSlash = InStr(strDate, "/")
        If intSlash = 2 Then
            strFirst = "0" & Mid(strDate, 1, 1)
        Else
            strFirst = Mid(strDate, 1, intSlash - 1)
        End If
        intPos = InStr(Mid(strDate, intSlash + 1), "/")
        If intPos = 2 Then
            strSecond = "0" & Mid(strDate, intSlash + 1, 1)
        Else
            strSecond = Mid(strDate, intSlash + 1, intPos - 1)
        End If
        strDate = Mid(strDate, intSlash + 1)
        intPos = InStr(strDate, "/")
        strDate = Mid(strDate, intPos + 1, 4)
        strDate = (strDate & strFirst & strSecond)
        ConvertDate = strDate
    End Function

    ''' <summary>
    ''' Loads the table's columns from information_schema into the Shared arrays and strings above
    ''' and returns True; on failure it returns False with strException set. Columns other than
    ''' Modified are grouped by type code, each group is passed to BubbleSort, and the groups are
    ''' joined into strAllTypesArr, from which intOrderArr is built. It blanks strLastTableAccessed,
    ''' so a caller that wants the cache kept must set it afterwards.
    ''' </summary>
    Private Shared Function GetDatabaseSchema(ByVal strTableName As String) As Boolean
        Dim stcCmd As SqlCeCommand = Nothing
        Dim dbDatabase As SqlCeDataReader = Nothing
        Dim strSQLStatement As String
        Dim TableExists As Boolean = False
        Dim intIndex As Integer
        Dim intCount As Integer

        strException = Nothing
        strLastTableAccessed = ""

        ReDim strByteArr(0)
        ReDim strBooleanArr(0)
        ReDim strIntegerArr(0)
        ReDim strSingleArr(0)
        ReDim strDoubleArr(0)
        ReDim strDateArr(0)
        ReDim strStringArr(0)

        ReDim strAllTypesArr(0)

        ReDim intOrderArr(0)
        ReDim strRecordArr(0)

        intByteArrSize = Nothing
        intBooleanArrSize = Nothing
        intIntegerArrSize = Nothing
        intSingleArrSize = Nothing
        intDoubleArrSize = Nothing
        intDateArrSize = Nothing
        intStringArrSize = Nothing
        intAllTypesArrSize = Nothing

        Try
            strSQLStatement = "SELECT column_name, data_type, character_maximum_length FROM information_schema.columns WHERE TABLE_NAME = @TableName"
            stcCmd = New SqlCeCommand(strSQLStatement, Database.dbConnection)
            stcCmd.Parameters.AddWithValue("@TableName", strTableName)
            dbDatabase = stcCmd.ExecuteReader()

            ' A table with no key column is reported as DB_DOES_NOT_EXIST, before any column is
            ' read.
            strKeyColumnName = Database.GetKeyColumnName(strTableName)
            If strKeyColumnName = Nothing Then
                strException = DB_DOES_NOT_EXIST & "^" & "" & "^" & FAILED_KEY
                Return False
            Else
                TableExists = True
            End If

            While dbDatabase.Read()
                If intIndex = 0 Then
                    strInsertColNames = dbDatabase(0)
                    strInsertQMarks = "?"
                    strUpdateColNames = dbDatabase(0) & "=?"
                Else
                    strInsertColNames = strInsertColNames & ", " & dbDatabase(0)
                    strInsertQMarks = strInsertQMarks & ",?"
                    strUpdateColNames = strUpdateColNames & ", " & dbDatabase(0) & "=?"
                End If
                strColName(intIndex) = dbDatabase(0)
                strColDataType(intIndex) = dbDatabase(1)

                Try
                    ' A NULL length fails the conversion and is stored as "0".
                    strColMaxLength(intIndex) = dbDatabase(2)
                Catch ex As Exception
                    strColMaxLength(intIndex) = "0"
                End Try
                If strColName(intIndex) <> "Modified" Then
                    Select Case strColDataType(intIndex)
                        Case "17" 'VbVarType.vbByte
                            ReDim Preserve strByteArr(intByteArrSize)
                            strByteArr(UBound(strByteArr)) = strColName(intIndex)
                            intByteArrSize = intByteArrSize + 1
                        Case "3" 'VbVarType.vbInteger
                            ' An integer key column joins the string group, so it is ordered among
                            ' the string columns on the wire.
                            If strKeyColumnName = strColName(intIndex) Then
                                ReDim Preserve strStringArr(intStringArrSize)
                                strStringArr(UBound(strStringArr)) = strColName(intIndex)
                                intStringArrSize = intStringArrSize + 1
                            Else
                                ReDim Preserve strIntegerArr(intIntegerArrSize)
                                strIntegerArr(UBound(strIntegerArr)) = strColName(intIndex)
                                intIntegerArrSize = intIntegerArrSize + 1
                            End If
                        Case "11" 'VbVarType.vbBoolean
                            ReDim Preserve strBooleanArr(intBooleanArrSize)
                            strBooleanArr(UBound(strBooleanArr)) = strColName(intIndex)
                            intBooleanArrSize = intBooleanArrSize + 1
                        Case "4" 'VbVarType.vbSingle
                            ReDim Preserve strSingleArr(intSingleArrSize)
                            strSingleArr(UBound(strSingleArr)) = strColName(intIndex)
                            intSingleArrSize = intSingleArrSize + 1
                        Case "5" 'VbVarType.vbDouble
                            ReDim Preserve strDoubleArr(intDoubleArrSize)
                            strDoubleArr(UBound(strDoubleArr)) = strColName(intIndex)
                            intDoubleArrSize = intDoubleArrSize + 1
                        Case "135" 'VbVarType.vbDate
                            ReDim Preserve strDateArr(intDateArrSize)
                            strDateArr(UBound(strDateArr)) = strColName(intIndex)
                            intDateArrSize = intDateArrSize + 1
                        Case "130" 'VbVarType.vbString
                            ReDim Preserve strStringArr(intStringArrSize)
                            strStringArr(UBound(strStringArr)) = strColName(intIndex)
                            intStringArrSize = intStringArrSize + 1
                    End Select
                End If
                intIndex = intIndex + 1
                ' Growing after each row leaves the empty trailing slot noted at strColName.
                ReDim Preserve strColName(intIndex)
                ReDim Preserve strColDataType(intIndex)
                ReDim Preserve strColMaxLength(intIndex)
            End While

            dbDatabase.Close()
            dbDatabase = Nothing
            stcCmd.Dispose()
            stcCmd = Nothing

            ' Sort Order Arrays And add them to a combined array
            GenericFunctions.BubbleSort(strByteArr)
            GenericFunctions.BubbleSort(strBooleanArr)
            GenericFunctions.BubbleSort(strIntegerArr)
            GenericFunctions.BubbleSort(strSingleArr)
            GenericFunctions.BubbleSort(strDoubleArr)
            GenericFunctions.BubbleSort(strDateArr)
            GenericFunctions.BubbleSort(strStringArr)

            addToArray(strByteArr)
            addToArray(strBooleanArr)
            addToArray(strIntegerArr)
            addToArray(strSingleArr)
            addToArray(strDoubleArr)
            addToArray(strDateArr)
            addToArray(strStringArr)

            ' find the order index in the order array
            For intIndex = LBound(strColName) To UBound(strColName) - 1
                ' Modified gets no order entry, so it never appears in a wire record.
                If strColName(intIndex) <> "Modified" Then
                    For intCount = LBound(strAllTypesArr) To UBound(strAllTypesArr)
                        If strAllTypesArr(intCount) = strColName(intIndex) Then
                            ReDim Preserve intOrderArr(intIndex)
                            intOrderArr(intIndex) = intCount
                            Exit For
                        End If
                    Next
                End If
            Next
            Return True
        Catch ex As Exception
            ' TableExists tells whether the key lookup succeeded, choosing SCHEMA_NOT_CREATED over
            ' DB_DOES_NOT_EXIST.
            If (TableExists) Then
                strException = SCHEMA_NOT_CREATED & "^" & ex.Message & "^" & FAILED_KEY
            Else
                strException = DB_DOES_NOT_EXIST & "^" & ex.Message & "^" & FAILED_KEY
            End If
            Return False
        Finally
            If Not dbDatabase Is Nothing Then
                dbDatabase.Close()
                dbDatabase = Nothing
            End If
            If Not stcCmd Is Nothing Then
                stcCmd.Dispose()
                stcCmd = Nothing
            End If
        End Try
    End Function


    ''' <summary>
    ''' Returns whether the database can be opened and closed; any exception gives False, and
    ''' strException is left as it was.
    ''' </summary>
    Public Shared Function CheckDatabase() As Boolean
        Try
            Database.OpenDatabase()
            Database.CloseDatabase()
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Turns an open failure into DB_DOES_NOT_EXIST in strException instead of an exception, so
    ''' callers carry on and must look at strException to see it.
    ''' </summary>
    Private Shared Sub OpenDatabase()
        strException = Nothing

        Try
            'run the actual code
            Database.OpenDatabase()
        Catch ex As Exception
            strException = DB_DOES_NOT_EXIST & "^" & ex.Message & "^" & FAILED_KEY
        End Try
    End Sub

    ''' <summary>
    ''' Like OpenDatabase, records a close failure in strException as UNKNOWN_ERROR rather than
    ''' throwing.
    ''' </summary>
    Private Shared Sub CloseDatabase()
        strException = Nothing

        Try
            'run the actual code
            Database.CloseDatabase()
        Catch ex As Exception
            strException = UNKNOWN_ERROR & "^" & "Unable to close the database." & "^" & FAILED_KEY
        End Try
    End Sub

    ''' <summary>
    ''' Entry point for every command. Parameters comes in PRM_DEL-separated and goes back repacked,
    ''' with results in fixed zero-based slots: for SYNCINIT the running value in slot 1; for
    ''' CLEARMODIFIEDBITS the cleared count in slot 2; for GETMODIFIEDRECORDS the row count in slot
    ''' 1 and the records in slot 2; for READRECORDS the records in slot 2; for WRITERECORDS the
    ''' written count in slot 4. An unknown function name runs nothing. If a routine throws, EndSync
    ''' aborts the sync and theFunction comes back as ENDSYNC.
    ''' </summary>
    Public Shared Sub ExecuteCommand(ByRef theFunction As String, ByRef Parameters As String)
        Dim arrParameters() As String
        Dim strTableName As String
        Dim strRecords As String
        Dim strLastKey As String
        Dim intLimit As Integer
        Dim intRecordsWritten As Integer
        Dim intRecordsCleared As Integer
        Dim intEOF As Integer

        Parameters = GenericFunctions.Translate(Parameters, PRM_DEL, Chr(140))
        arrParameters = Split(Parameters, Chr(140))
        FAILED_KEY = "0"
        ' Refreshes the progress display with the label's current text whenever frmSync exists.
        If Not frmSync Is Nothing Then DisplayProgress(frmSync.lblSyncUpdate.Text, False)
        Try
            Select Case UCase(theFunction)
                Case "SYNCINIT"
                    ' Array elements pass ByRef, so the routines write their outputs straight into
                    ' arrParameters.
                    InitSync(arrParameters(0), arrParameters(1))
                Case "ENDSYNC"
                    EndSync(CInt(arrParameters(0)), arrParameters(1))
                Case "CREATETABLE"
                    CreateTable(arrParameters(0), arrParameters(1), arrParameters(2))
                Case "DELETETABLE"
                    DeleteTable(arrParameters(0))
                Case "CLEARMODIFIEDBITS"
                    strTableName = arrParameters(0)
                    intLimit = CInt(arrParameters(1))
                    intRecordsCleared = CInt(arrParameters(2))
                    ClearModifiedBits(strTableName, intLimit, intRecordsCleared)
                    arrParameters(2) = CStr(intRecordsCleared)
                Case "DELETERECORDS"
                    DeleteRecords(arrParameters(0), arrParameters(1))
                Case "GETMODIFIEDRECORDS"
                    strTableName = arrParameters(0)
                    intLimit = CInt(arrParameters(1))
                    GetModifiedRecords(strTableName, intLimit, arrParameters(2))
                    arrParameters(1) = CStr(intLimit)
                Case "READRECORDS"
                    ReadRecords(arrParameters(0), arrParameters(1), arrParameters(2))
                Case "WRITERECORDS"
                    strTableName = arrParameters(0)
                    strRecords = arrParameters(1)
                    strLastKey = arrParameters(2)
                    intLimit = CInt(arrParameters(3))
                    intRecordsWritten = CInt(arrParameters(4))
                    intEOF = CInt(arrParameters(5))
                    WriteRecords(strTableName, strRecords, strLastKey, intLimit, intRecordsWritten, intEOF)
                    arrParameters(4) = CStr(intRecordsWritten)
                    ' The batch itself is blanked so it is not sent back in Parameters.
                    arrParameters(1) = ""
                Case "UPDATERECORDS"
                    UpdateRecords(arrParameters(0), arrParameters(1), arrParameters(2))
                    arrParameters(1) = ""
                    arrParameters(2) = ""
                Case "DIRECTSQL"
                    DirectSQL(arrParameters(0))
            End Select

            ' Reached only when no routine threw; otherwise Parameters is left as the translated
            ' input from the top of this routine.
            Parameters = GenericFunctions.Pack(arrParameters, PRM_DEL)

        Catch exErr As Exception
            ' This also covers failures of CInt on a parameter and calls with too few parameters.
            Call EndSync(SYNC_ABORTED, exErr.Message)
            theFunction = "ENDSYNC"
        End Try
    End Sub

End Class

' Provides shared helpers for the data layer: string padding, joining collected field errors into
' one message, converting between a packed year-month-day text form and slash-separated dates,
' checking for and dropping tables on a SQL Server Compact connection, and basic e-mail checks.
' The module-level errs collection holds Err entries that ErrMsg turns into text. The separator
' values are what the table classes place between company and base table name.
Imports System.Data.SqlServerCe
Imports BLL.Schemas


Public Module general

    Public Enum eDiscountType
        eItemPriceCode = 0
        eItemPriceCodePriceLevel = 1
        eItemCustomerStdPriceLevel = 2
        eItemCustomerPriceLevel = 3
        eItemAndCustomer = 4
        unknown = 5
    End Enum
    Public Class Err
        Private Field As String
        Private Msg As String

        Public Property ErrMsg() As String
            Get
                Return Msg
            End Get
            Set(ByVal Value As String)
                Msg = Value
            End Set
        End Property
        Public Property ErrField() As String
            Get
                Return Field
            End Get
            Set(ByVal Value As String)
                Field = Value
            End Set
        End Property
    End Class
    Public Enum DateFormat
        SHORT_DATE = 0
        LONG_DATE = 1
    End Enum
    Public Enum PadLocation
        epadright = 0
        ePadLeft = 1
    End Enum

    ''' <summary>
    ''' ErrMsg casts each entry in this collection to Err as it loops over it.
    ''' </summary>
    Public errs As New Collection
    Public Const INVENTORY_ITEM As String = "1"
    Public Const COMMENT As String = "4"
    Public Const MISC_ITEM As String = "5"
    Public Const CHARGE As String = "3"
    Public Const TBL_POFIX As String = "_HTMS"

    ''' <summary>
    ''' These go between company and table name: SEP_EMPTY when the company is blank, SEP_UNDERSCORE
    ''' otherwise.
    ''' </summary>
    Public SEP_EMPTY As String = ""
    Public SEP_UNDERSCORE As String = "_"
    ''' <summary>
    ''' Adds chr to the chosen side until the length is reached, and a string already at or over
    ''' length comes back unchanged. With the defaults, Pad("7", 3) gives "  7"; with chr "0" it
    ''' gives "007".
    ''' </summary>
    Public Function Pad(ByVal string1 As String, ByVal length As Long, Optional ByVal location As PadLocation = PadLocation.ePadLeft, Optional ByVal chr As String = " ") As String
        While Len(string1) < length
            If location = PadLocation.epadright Then
                string1 = string1 + chr
            Else
                string1 = chr + string1
            End If
        End While
        Return string1
    End Function

    ''' <summary>
    ''' Each entry becomes "field: message" followed by a line feed, so two errors give two lines.
    ''' An empty errs yields an empty string.
    ''' </summary>
    Public Function ErrMsg() As String
        Dim er As Err
        ErrMsg = ""
        For Each er In errs
            ErrMsg = ErrMsg & er.ErrField & ": " & er.ErrMsg & vbLf
        Next
    End Function

    ''' <summary>
    ''' Expects the packed form, with the year in characters 1-4, the month in 5-6 and the day in
    ''' 7-8. SHORT_DATE drops a leading zero from month and day, so month 03 and day 05 come out as
    ''' 3/5 before the year, while LONG_DATE keeps 03/05. Any other format returns an empty string.
    ''' </summary>
    Public Function translateFromMASDate(ByVal strDate As String, ByVal myDateFormat As DateFormat) As String
        If myDateFormat = DateFormat.SHORT_DATE Then
            Dim day As String
            Dim year As String
            Dim d As String
            Dim y As String
            Dim mo As String

            d = Mid(strDate, 5, 1)
            If d = "0" Then
                mo = Mid(strDate, 6, 1)
            Else
                mo = Mid(strDate, 5, 2)
            End If

            y = Mid(strDate, 7, 1)
            If y = "0" Then
                day = Mid(strDate, 8, 1)
            Else
                day = Mid(strDate, 7, 2)
            End If

            year = Mid(strDate, 1, 4)
            Return (mo & "/" & day & "/" & year)
        ElseIf myDateFormat = DateFormat.LONG_DATE Then
            Dim Month As String
            Dim day As String
            Dim year As String

            Month = Mid(strDate, 5, 2)
            day = Mid(strDate, 7, 2)
            year = Mid(strDate, 1, 4)
            Return (Month & "/" & day & "/" & year)
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Builds the year, then a two-digit month, then a two-digit day with no separators, which is
    ''' the packed form translateFromMASDate reads. For example, month 3 and day 9 become 03 and 09
    ''' after the year.
    ''' </summary>
    Public Function translateToMASDate(ByVal theDate As Date) As String
        Dim Month As String
        Dim day As String
        Dim y As String
        Dim strMASDate As String
        Month = ""
        strMASDate = ""
        Month = IIf(CStr(theDate.Month).Length = 1, "0" + CStr(theDate.Month), CStr(theDate.Month))
        strMASDate = strMASDate & Month
        day = IIf(CStr(theDate.Day).Length = 1, "0" + CStr(theDate.Day), CStr(theDate.Day))
        strMASDate = strMASDate & day
        y = CStr(Year(theDate))
        strMASDate = y & strMASDate
        Return strMASDate
    End Function

    ''' <summary>
    ''' Looks the name up in the schema view through a parameter. Any returned row means the table
    ''' exists, and any error, such as a closed connection, is reported as False.
    ''' </summary>
    Public Function TableExists(ByVal pTableName As String, ByRef connCE As SqlCeConnection) As Boolean
        Dim strSQL As String
        strSQL = "SELECT TABLE_NAME FROM information_schema.tables WHERE TABLE_NAME = @tableName"
        Dim cmdCE As New SqlCeCommand(strSQL, connCE)
        cmdCE.Parameters.AddWithValue("@tableName", pTableName)
        Dim rt As SqlCeDataReader
        Try
            rt = cmdCE.ExecuteReader
            If rt.Read Then
                Return True
            End If
            Return False
        Catch e As Exception
            Return False
        Finally
            ' ExecuteReader may throw before rt is assigned, hence the check before closing.
            If rt IsNot Nothing Then rt.Close()
            rt = Nothing
            cmdCE = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Any exception raised while dropping returns False instead of propagating.
    ''' </summary>
    Public Function dropTable(ByRef myCon As SqlCeConnection, ByVal tableName As String) As Boolean
        Try
            Dim cmd As String = "DROP TABLE " & tableName

            SqlHelper.ExecuteNonQuery(myCon, CommandType.Text, cmd)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The checks run in order, and all but the length rule return False at the first failure after
    ''' setting ErrorMsg. The length rule only marks the result invalid and continues, so a later
    ''' failing check replaces its message. An address over 50 characters that passes every other
    ''' check returns False with "Invalid length".
    ''' </summary>
    Public Function ValidateEmailAddress(ByVal email As String, ByRef ErrorMsg As String) As Boolean
        Dim Valid As Boolean = True
        If email.Length > 50 Then
            ErrorMsg = "Invalid length"
            Valid = False
        End If
        ' Only the presence of '@' is checked here; the single-'@' rule comes further down.
        If InStr(email, "@") <= 0 Then
            ErrorMsg = "'@' must exist and only 1 '@'"
            Return False
        End If
        If (email.StartsWith("@") Or email.EndsWith("@")) Then
            ErrorMsg = "'@' can not be the first or last character"
            Return False
        End If
        ' The first and last positions of '@' differ only when it appears more than once.
        If Not email.IndexOf("@") = email.LastIndexOf("@") Then
            ErrorMsg = "only one '@' is allowed."
            Return False
        End If
        If InStr(email, ".") <= 0 Then
            ErrorMsg = "at least one '.'"
            Return False
        End If
        ' The first '.' after the '@' must come at least two positions after it. With '@' at
        ' position 2, that '.' must be at 4 or later.
        If InStr(email, "@") + 2 > InStr(InStr(email, "@"), email, ".") Then
            ErrorMsg = "a character must exist between '@' and '.'"
            Return False
        End If
        If email.EndsWith(".") Then
            ErrorMsg = "'.' can not be the last character"
            Return False
        End If
        If InStr(email, "..") > 0 Then
            ErrorMsg = "no consecutive '.'"
            Return False
        End If
        Return Valid
    End Function


End Module

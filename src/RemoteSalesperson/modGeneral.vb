' Shared helpers for the sales forms: reading trimmed text or decimals from controls, splitting a
' division-customer entry, converting between yyyyMMdd strings and display dates, escaping and
' cleaning text, and masking a customer number as it is typed. The functions keep no state between
' calls except the public flags. maskOn is raised only while maskCustomerNo rewrites the text box.
' A hyphenated division-customer entry, as built by that mask, is what extractCustomer expects
' when divisions are on.
Option Explicit On

Module modGeneral
    'Name:      modGeneral
    'Module for use in general routines
    'Date:      9/26/2002

    Public Enum formState
        FORM_LOAD = 0
        EDIT_ClICKED = 1
        ACCEPT_CLICKED = 2
        CANCEL_CLICKED = 3
        RECORD_LOAD = 4
        OKAY_CLICKED = 5
        DELETE_CLICKED = 6
        ORDER_CLICKED = 7
        ADD_NEW = 8
        RECORD_READONLY = 9
        FORM_CLOSED = 10
    End Enum

    Public Enum DateFormat
        SHORT_DATE
        LONG_DATE
    End Enum

    Public Const gintAmtSubject As Integer = 9
    Public Const gintAmtSubjectDecimal As Integer = 2

    Public Const gintDiscRate As Integer = 4
    Public Const gintDiscRateDecimal As Integer = 3

    Public Const gintDiscAmt As Integer = 3
    Public Const gintDiscAmtDecimal As Integer = 2

    Public Const gintExt As Integer = 8
    Public Const gintExtDecimal As Integer = 2

    Public Const MaintainMemoFromNotAllowed As String = "1"
    Public Const MaintainMemoFromPDA As String = "2"
    Public Const MaintainMemoFromMas90 As String = "3"

    Public gStayInForm As Boolean = False
    Public maskOn As Boolean = False

    Public Function ConvertFromNull(ByVal ctl As Control) As String
        'Name:      ConvertFromNull
        'Module used:  modGeneral
        'Created:   8/22/2003
        If ctl.Equals(DBNull.Value) Then
            Return ""
        Else
            Return Trim(ctl.Text)
        End If
    End Function

    ''' <summary>
    ''' Blank or non-numeric text yields 0 rather than an error, because CDec failures are caught,
    ''' so "abc" and "" both read as 0.
    ''' </summary>
    Public Function ConvertToDecimal(ByVal ctl As Control) As Decimal
        'Name:      ConvertToDecimal
        'Module used:  modGeneral
        'Created:   9/18/2003
        Try
            If ctl.Equals(DBNull.Value) Then
                Return 0
            ElseIf Trim(ctl.Text) = "" Then
                Return 0
            Else
                Return CDec(Trim(ctl.Text))
            End If
        Catch ex As Exception
            Return 0
        End Try

    End Function
    Public Function extractCustomer(ByVal txtCustomer As String, ByVal DivisionOn As Boolean) As String()
        'Name:      extractCustomer
        'Module used:  modGeneral
        'Created:   6/11/2003
        'Comments:  Separate Division and Customer from the user enter. Both customer and Division
        '           is expected from the user.
        Dim Customer(1) As String
        Try

            If DivisionOn = True Then
                ' Text before the first hyphen is the division and text after it is the customer,
                ' so "01-ABC" gives "01" and "ABC". With no hyphen, IndexOf is -1, Left raises,
                ' and the Catch returns two empty strings.
                Customer(0) = Left(txtCustomer, txtCustomer.IndexOf("-"))
                Customer(1) = Mid(txtCustomer, txtCustomer.IndexOf("-") + 2)
            Else
                Customer(0) = DEFAULT_DIVISION
                Customer(1) = Trim(txtCustomer)
            End If

            ' The division must be exactly two characters and the customer at most seven.
            ' Otherwise the user is told, and both parts come back empty, so callers test for an
            ' empty element rather than catching an error.
            If Customer(0).Length = 2 And Customer(1).Length <= 7 Then
                Return Customer
            Else
                MsgBox("Invalid Customer " & Customer(0) & "-" & Customer(1), MsgBoxStyle.Information, "Information")
                Customer(0) = ""
                Customer(1) = ""
                Return Customer
            End If
        Catch ex As Exception
            Customer(0) = ""
            Customer(1) = ""
            Return Customer
        End Try
    End Function
    Public Function translateFromMASDate(ByVal strDate As String, ByVal myDateFormat As DateFormat) As String
        'Module used:  modGeneral
        'Created:   8/22/2003
        Dim tempPart As String
        Dim theDate As String
        ' The input is read by position as yyyyMMdd: characters 1-4 are the year, 5-6 the month
        ' and 7-8 the day. The short form drops a leading zero from month and day, so month 07 and
        ' day 05 give 7/5/year. The long form keeps both digits. An unknown format value returns
        ' "".
        Select Case myDateFormat
            Case DateFormat.SHORT_DATE
                tempPart = Mid(strDate, 5, 1)
                If tempPart = "0" Then
                    theDate = Mid(strDate, 6, 1)
                Else
                    theDate = Mid(strDate, 5, 2)
                End If
                tempPart = Mid(strDate, 7, 1)
                If tempPart = "0" Then
                    theDate = theDate & "/" & Mid(strDate, 8, 1)
                Else
                    theDate = theDate & "/" & Mid(strDate, 7, 2)
                End If
                theDate = theDate & "/" & Mid(strDate, 1, 4)
                Return theDate
            Case DateFormat.LONG_DATE
                Return Mid(strDate, 5, 2) & "/" & Mid(strDate, 7, 2) & "/" & Mid(strDate, 1, 4)
        End Select
        Return ("")
    End Function

    Public Function translateToMASDate(ByVal theDate As DateTime) As String
        'Module used:  modGeneral
        'Created:   8/27/2003
        Dim strVal As String = ""
        Dim strDate As String = ""

        ' Month and day are zero-padded to two digits, so month 3 and day 9 become "0309". The
        ' year is then put in front to give yyyyMMdd.
        strVal = CStr(IIf(CStr(theDate.Month).Length = 1, "0" & theDate.Month, CStr(theDate.Month)))

        strDate = strDate & strVal
        strVal = CStr(IIf(CStr(theDate.Day).Length = 1, "0" & theDate.Day, CStr(theDate.Day)))
        strDate = strDate & strVal
        strVal = CStr(Year(theDate))
        strDate = strVal & strDate

        Return strDate

    End Function

    Public Function StoreText(ByVal theText As Object) As Object
        Dim tempText As Object = ""
        tempText = CStr(theText)
        If Len(tempText) > 0 Then
            ' Double quotes become &quot; and each single quote is doubled. Only the CR-LF pair is
            ' removed, so a lone CR or LF is kept. Empty input returns "" unchanged.
            tempText = Replace(CStr(tempText), Chr(34), "&quot;", 1, -1, CompareMethod.Text)
            tempText = Replace(CStr(tempText), "'", "''", 1, -1, CompareMethod.Text)
            tempText = Replace(CStr(tempText), vbCrLf, "", 1, -1, CompareMethod.Text)
        End If
        StoreText = tempText
    End Function

    Public Function DisplayText(ByVal theText As String) As String
        Dim tempText As String = ""
        tempText = theText
        If Len(tempText) > 0 Then
            ' Unlike StoreText, CR and LF are removed separately, so every line-break form is
            ' dropped before the outer spaces are trimmed.
            tempText = Replace(tempText, vbCr, "", 1, -1, CompareMethod.Text)
            tempText = Replace(tempText, vbLf, "", 1, -1, CompareMethod.Text)
        End If
        tempText = Trim(tempText)
        Return tempText
    End Function

    Public Function Pad(ByVal string1 As String, ByVal length As Long, ByVal chr As Char) As String
        Dim index As Integer

        ' Appends chr length times rather than padding up to length, so Pad("AB", 3, "0") gives
        ' "AB000". A zero or negative length returns the string unchanged.
        While index < length
            string1 = string1 & chr
            index = index + 1
        End While
        Pad = string1
    End Function


    Sub maskCustomerNo(ByVal txtCustomerNo As TextBox)
        Dim index As Integer

        ' maskOn stays True while this routine rewrites the text and is cleared at the end.
        maskOn = True

        LibraryMaster.GenericFunctions.ConvertToUppercase(txtCustomerNo)

        ' With divisions on, the first two characters must be digits forming a valid division.
        ' Once two digits validate, a hyphen is appended and the caret is moved past it, so typing
        ' 0 then 1 gives "01-". Text longer than two characters is not changed here.
        If Main.UserRightsDB.Division() Then
            If Len(txtCustomerNo.Text) = 1 Then
                If Char.IsNumber(txtCustomerNo.Text.Chars(0)) = False Then
                    txtCustomerNo.Text = ""
                End If
            ElseIf Len(txtCustomerNo.Text) = 2 Then
                If Char.IsNumber(txtCustomerNo.Text.Chars(0)) = False Then
                    ' A non-digit first character is dropped, and only the second character is
                    ' kept.
                    txtCustomerNo.Text = "" & txtCustomerNo.Text.Chars(1)
                ElseIf Char.IsNumber(txtCustomerNo.Text.Chars(1)) = True Then

                    If Main.DivisionDB.validateDivision(txtCustomerNo.Text) = True Then
                        index = txtCustomerNo.SelectionStart
                        txtCustomerNo.Text = txtCustomerNo.Text & "-"
                        txtCustomerNo.SelectionStart = index + 1
                    Else
                        txtCustomerNo.Text = ""
                    End If

                Else
                    ' A first digit followed by a non-digit keeps just the digit.
                    txtCustomerNo.Text = txtCustomerNo.Text.Chars(0)
                End If
            End If
        Else
            ' Without divisions, the customer is capped at seven characters, matching the limit in
            ' extractCustomer. It is cleared if the default division does not validate.
            If Main.DivisionDB.validateDivision(DEFAULT_DIVISION) Then
                If Len(txtCustomerNo.Text) > 7 Then
                    txtCustomerNo.Text = Left(txtCustomerNo.Text, 7)
                End If
            Else
                txtCustomerNo.Text = ""
            End If
        End If

        maskOn = False
    End Sub

End Module

Option Explicit On 

''' <summary>
''' The mask state is shared by every text box, so SetMask must be called with the limits of the box
''' being checked before the checks run.
''' </summary>
Module MAS90Mask

    Private gstrOld As String
    Dim gintBefore, gintAfter As Long
    Private gbolPadZeroes, gbolAllowNegative As Boolean

    Public Sub SetMask(ByVal Before As Long, ByVal After As Long, Optional ByVal padWithZeroes As Boolean = False, Optional ByVal allowNegative As Boolean = False)
        gintBefore = Before
        gintAfter = After
        gbolPadZeroes = padWithZeroes
        gbolAllowNegative = allowNegative
    End Sub


    ''' <summary>
    ''' Reformats the text when focus leaves the box. Empty text or a lone "." becomes 0. Other text
    ''' goes through CDec, which throws if it is not numeric.
    ''' </summary>
    Public Sub p_TB_LostFocus(ByVal p_TB As TextBox)
        Dim lngNumber As Decimal
        Dim strNumber As String

        strNumber = p_TB.Text
        If strNumber = "" Then GoTo CheckAutoDecimal
        If strNumber = "." Then lngNumber = 0 : GoTo CheckAutoDecimal
        lngNumber = CDec(strNumber)

CheckAutoDecimal:

        ' The number gets a leading zero, no parentheses and no grouping, with gintAfter decimals.
        ' For example, with After 2, "1234.5" becomes "1234.50" and ".5" becomes "0.50".
        p_TB.Text = FormatNumber(lngNumber, gintAfter, TriState.True, TriState.False, TriState.False)

        If gbolPadZeroes Then p_TB.Text = PadZeroes(p_TB.Text)
    End Sub

    Public Function gVerify_Change(ByRef tbox As TextBox) As Boolean
        ' This function prevents the user from typing in any invalid characters
        ' throughout the loading of the form.  The script of the 'KeyPress' event
        ' only launches the invalid input messages upon the form's final cleanup.
        Dim WholeString, curr_char, DecString, tempString As String
        Dim intPeriodLocation As Integer
        Dim i, intCursorLoc As Integer
        Dim LngIteration, dblNumber As Decimal

        ' if textbox is blank then exit function
        tempString = tbox.Text
        If tempString = "" Then gVerify_Change = True : Exit Function

        ' There is no need to prevent decimal order values from being entered anyway
        ' The order qty field is set to round to the nearest integer
        gVerify_Change = True

        If gbolAllowNegative = False Then
            If Left(tbox.Text, 1) = "-" Then
                tbox.Text = ""
                gVerify_Change = False
                MsgBox("Please enter a positive number.")
                Exit Function
            End If
        End If

        ' This is the 1-based position of the first ".", or 0 when there is none.
        intPeriodLocation = InStr(tempString, ".")

        'check to see if there is a decimal in the number and how many decimals
        gVerify_Change = True

        If intPeriodLocation > 0 Then
            ' A second "." makes the entry invalid.
            If InStr(intPeriodLocation + 1, tempString, ".") > intPeriodLocation Then
                gVerify_Change = False
            End If
            ' For example, with After 2, "12.345" splits into "12" and "345", and three decimals
            ' exceed the limit.
            WholeString = Left(tempString, intPeriodLocation - 1)
            DecString = Right(tempString, Len(tempString) - intPeriodLocation)
            If Len(DecString) > gintAfter Then gVerify_Change = False
        Else
            WholeString = tempString
        End If

        If Len(WholeString) > gintBefore Then gVerify_Change = False

        If gbolPadZeroes Then tempString = PadZeroes(tempString)
        ' i counts the zeros padding put in front, which move the point as many places right.
        i = Len(tempString) - Len(tbox.Text)
        If intPeriodLocation > 0 Then intPeriodLocation = intPeriodLocation + i
        ' Cycling through each character.
        ' Checking to make sure only numbers are entered.

        On Error Resume Next
        LngIteration = 1

        ' A non-digit makes CDec raise error 13, which Resume Next turns into Err.Number. The
        ' character is removed unless it sits at the decimal point position, or is a minus sign
        ' in front where negatives are allowed.
        While LngIteration <= Len(tempString) And gVerify_Change
            dblNumber = CDec(Mid(tempString, LngIteration, 1))
            curr_char = CStr(dblNumber)

            If Err.Number = 13 And Not LngIteration = intPeriodLocation And Not (LngIteration = i + 1 And gbolAllowNegative And Mid(tempString, LngIteration, 1) = "-") Then
                tempString = Mid(tempString, 1, LngIteration - 1) & Mid(tempString, LngIteration + 1)
                If LngIteration <= intPeriodLocation Then intPeriodLocation = intPeriodLocation - 1
                gVerify_Change = False
                Err.Clear()
            Else
                If Err.Number = 13 Then Err.Clear()
                LngIteration = LngIteration + 1
            End If
        End While
        ' The padding is taken off again, so the text and positions below are the box's.
        tempString = Mid(tempString, i + 1)
        If intPeriodLocation > 0 Then intPeriodLocation = intPeriodLocation - i

        intCursorLoc = tbox.SelectionStart()
        If gVerify_Change Then
            If intPeriodLocation > 0 Then
                ' Rebuild the string as a whole number with decimal places
                tempString = WholeString & "." & DecString
            Else
                ' Rebuild the string as a whole number without decimal places
                tempString = WholeString
            End If
        Else
            ' On invalid input the character just typed is removed, unless the loop above already
            ' took it out: the last one if the cursor is at the end, otherwise the one before the
            ' cursor. The cursor then moves back one place.
            If Len(tempString) < Len(tbox.Text) Then
            ElseIf Len(tempString) = tbox.SelectionStart Then
                ' A character was entered at the end of the string.  Take off the last character
                tempString = Mid(tempString, 1, Len(tempString) - 1)
            Else
                If intCursorLoc <> intPeriodLocation - 1 Then
                    ' An invalid character was entered in the middle of the string.  Take out the extra character
                    tempString = Mid(tempString, 1, tbox.SelectionStart - 1) & Mid(tempString, tbox.SelectionStart + 1)
                Else
                    tempString = Mid(tempString, 1, tbox.SelectionStart - 1) & "." & DecString
                End If
            End If
            intCursorLoc = intCursorLoc - 1
        End If

        tbox.Text = tempString
        tbox.SelectionStart = intCursorLoc
        Exit Function

MasoError:
        gVerify_Change = False
        tempString = gstrOld
    End Function

    ''' <summary>
    ''' Pads the number on the left with zeros to gintBefore digits before the point. For example,
    ''' with gintBefore 5, "12.5" has its dot at position 3, so 5 + 2 - 3 = 4 and three zeros are
    ''' added, giving "00012.5".
    ''' </summary>
    Private Function PadZeroes(ByVal strNumber As String) As String
        Dim i, intPeriodLocation As Long

        'check to see where the decimal falls
        i = 1
        intPeriodLocation = InStr(1, strNumber, ".")

        'pad front with 0's
        If intPeriodLocation = 0 Then
            'there is no decimal thusly strnumber is a whole number
            intPeriodLocation = gintBefore + 1 - Len(strNumber)
        Else
            intPeriodLocation = gintBefore + 2 - intPeriodLocation
        End If

        'find the number of spaces between decimal and unpadded number
        While i < intPeriodLocation
            strNumber = "0" + strNumber
            i = i + 1
        End While

        PadZeroes = strNumber
    End Function
End Module

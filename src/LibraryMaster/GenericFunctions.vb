Option Explicit On

''' <summary>
''' String and array helpers shared by the device programs.
''' </summary>
Public Module GenericFunctions

    ''' <summary>
    ''' Replaces every occurrence of strFind (a multi-character delimiter) with strReplacement, so
    ''' that the text can be split on a single character. Nothing stays Nothing.
    ''' </summary>
    Public Function Translate(ByVal strText As String, ByVal strFind As String, ByVal strReplacement As String) As String
        If strText Is Nothing Then
            Return Nothing
        End If
        Return strText.Replace(strFind, strReplacement)
    End Function

    ''' <summary>
    ''' Joins the elements with the delimiter; a Nothing element gives an empty field.
    ''' </summary>
    Public Function Pack(ByVal arrValues() As String, ByVal strDelimiter As String) As String
        Return String.Join(strDelimiter, arrValues)
    End Function

    ''' <summary>
    ''' Sorts the array in place in ascending (binary) order.
    ''' </summary>
    Public Sub BubbleSort(ByRef arrValues() As String)
        Dim intPass As Integer
        Dim intIndex As Integer
        Dim strSwap As String

        For intPass = UBound(arrValues) To LBound(arrValues) + 1 Step -1
            For intIndex = LBound(arrValues) To intPass - 1
                If arrValues(intIndex) > arrValues(intIndex + 1) Then
                    strSwap = arrValues(intIndex)
                    arrValues(intIndex) = arrValues(intIndex + 1)
                    arrValues(intIndex + 1) = strSwap
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Doubles each single quote so the text can stand inside a quoted SQL literal.
    ''' </summary>
    Public Function ConvertSingleQuote(ByVal strText As String) As String
        Return Replace(strText, "'", "''")
    End Function

    ''' <summary>
    ''' Upper-cases the text box's text in place and puts the caret back where it was, so typing
    ''' goes on at the same place. Text that is already upper case is left alone.
    ''' </summary>
    Public Sub ConvertToUppercase(ByVal txtBox As System.Windows.Forms.TextBox)
        Dim intSelStart As Integer = txtBox.SelectionStart

        If txtBox.Text <> UCase(txtBox.Text) Then
            txtBox.Text = UCase(txtBox.Text)
            txtBox.SelectionStart = intSelStart
        End If
    End Sub

End Module

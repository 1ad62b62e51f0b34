''' <summary>
''' The number mask of the order screens' boxes, used as their handlers use it: SetMask for the box,
''' then the check of each change, or the reformatting when focus leaves the box.
''' </summary>
Public Class MaskTests

    Private Shared ReadOnly Mask As Type = GetType(GUIProcessor).Assembly.GetType("RemoteSalesperson.MAS90Mask")

    ' Each box takes 5 digits before the point. masks are set in turn, the last for this box ("pad"
    ' pads with zeros, "neg" allows a minus). A text with | is checked as just typed with the
    ' cursor there; one without is reformatted as focus leaves.
    <Theory>
    <InlineData("neg", 2, "-|", "-")>
    <InlineData("pad", 2, "1.|", "1.")>
    <InlineData("pad", 2, "1.234|", "1.23")>
    <InlineData("", 2, "12a|34", "1234")>
    <InlineData("pad", 2, "12", "00012.00")>
    <InlineData("pad", 0, "12", "00012")>
    <InlineData("pad,", 2, "12", "12.00")>
    Public Sub TheMaskKeepsWhatIsRight(ByVal masks As String, ByVal decimals As Long, ByVal typed As String, ByVal expected As String)
        For Each m As String In masks.Split(","c)
            Mask.GetMethod("SetMask").Invoke(Nothing, New Object() {5L, decimals, m = "pad", m = "neg"})
        Next
        Dim box As New TextBox With {.Text = typed.Replace("|", "")}
        If typed.Contains("|") Then
            box.SelectionStart = typed.IndexOf("|")
            Mask.GetMethod("gVerify_Change").Invoke(Nothing, New Object() {box})
        Else
            Mask.GetMethod("p_TB_LostFocus").Invoke(Nothing, New Object() {box})
        End If
        Assert.Equal(expected, box.Text)
    End Sub

End Class

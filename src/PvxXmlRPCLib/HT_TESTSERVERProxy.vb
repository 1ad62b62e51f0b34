Public NotInheritable Class HT_TESTSERVERProxy

    Private Sub New()
    End Sub

    ' Calls the test function on the server.
    Public Shared Sub test(ByRef X As Decimal)
        Dim args(0) As Object
        args(0) = X
        XMLServerReference.MakeCall("ht_testserver.test", args)
        ' X is read back from args(0) after the call. CDec throws if that value cannot become a
        ' Decimal.
        X = CDec(args(0))
    End Sub

End Class

Option Explicit On

Namespace DateTimePickerControl

    ''' <summary>
    ''' Date control of the device screens: Value is the date; Text shows and takes it as M/d/yyyy
    ''' (for example 9/5/2003), whatever the culture.
    ''' </summary>
    Public Class DateTimePicker
        Inherits System.Windows.Forms.DateTimePicker

        Private Const DATE_FORMAT As String = "M/d/yyyy"

        Public Sub New()
            MyBase.New()
            Me.Format = System.Windows.Forms.DateTimePickerFormat.Custom
            Me.CustomFormat = DATE_FORMAT
        End Sub

        Public Overrides Property Text() As String
            Get
                Return Me.Value.ToString(DATE_FORMAT, System.Globalization.CultureInfo.InvariantCulture)
            End Get
            Set(ByVal value As String)
                Me.Value = Date.ParseExact(value, DATE_FORMAT, System.Globalization.CultureInfo.InvariantCulture)
            End Set
        End Property

    End Class

End Namespace

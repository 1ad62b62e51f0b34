Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading

''' <summary>
''' Runs Remote Salesperson's screens as Sub Main and GUIProcessor join them, and acts as the user:
''' types into boxes, leaves them, presses buttons and answers the message boxes (under Xvfb).
''' </summary>
Public Module ProgramUi

    ' Module Main is Friend in the program; what Sub Main and CloseApp set is set here as at start.
    Private ReadOnly MainModule As Type = GetType(GUIProcessor).Assembly.GetType("RemoteSalesperson.Main")

    ''' <summary>
    ''' Runs the test's screens on a thread of their own, so that the program's Application.Exit
    ''' ends only that thread's message queue; the screens left open are closed afterwards.
    ''' </summary>
    Public Sub OnUiThread(ByVal work As Action)
        Dim failure As ExceptionDispatchInfo = Nothing
        Dim ui As New Thread(Sub()
                                 Try
                                     work()
                                 Catch ex As Exception
                                     failure = ExceptionDispatchInfo.Capture(ex)
                                 End Try
                                 For Each open As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                     open.Dispose()
                                 Next
                             End Sub)
        ui.SetApartmentState(ApartmentState.STA)
        ui.Start()
        ui.Join()
        If failure IsNot Nothing Then
            failure.Throw()
        End If
    End Sub

    ''' <summary>
    ''' Builds the hidden host form as Sub Main does; Show runs its Load, which opens the first screen.
    ''' </summary>
    Public Function StartProgram() As GUIProcessor
        MainModule.GetField("ClosedByGUI").SetValue(Nothing, False)
        MainModule.GetField("NewCompanyEntered").SetValue(Nothing, False)
        MainModule.GetField("frmAbout").SetValue(Nothing, New LibraryMaster.About)
        MainModule.GetField("frmSync").SetValue(Nothing, New LibraryMaster.Sync)
        Dim gui As New GUIProcessor
        MainModule.GetField("GUI").SetValue(Nothing, gui)
        gui.Show()
        Return gui
    End Function

    Public Function Find(Of T As Control)(ByVal form As Form, ByVal name As String) As T
        Return CType(form.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>Types the text one key at a time at the end of the box.</summary>
    Public Sub TypeInto(ByVal box As TextBox, ByVal text As String)
        For Each typed As Char In text
            box.Text &= typed
            box.SelectionStart = box.Text.Length
        Next
    End Sub

    ''' <summary>Replaces the box's text and leaves the box, as the user does.</summary>
    Public Sub Enter(ByVal box As TextBox, ByVal text As String)
        box.Text = text
        Leave(box)
    End Sub

    ''' <summary>Raises LostFocus, as leaving the box does.</summary>
    Public Sub Leave(ByVal box As Control)
        Raise(box, "OnLostFocus", EventArgs.Empty)
    End Sub

    ''' <summary>Calls the control's protected On... method, as the user's action does.</summary>
    Public Sub Raise(ByVal ctl As Control, ByVal method As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, New Object() {e})
    End Sub

    ''' <summary>The height of the control's own window, as Mono last sized it on the display.</summary>
    Public Function WindowHeight(ByVal ctl As Control) As Integer
        Dim hwnd As Type = GetType(Form).Assembly.GetType("System.Windows.Forms.Hwnd")
        Return CInt(hwnd.GetProperty("Height").GetValue(hwnd.GetMethod("ObjectFromHandle").Invoke(Nothing, New Object() {ctl.Handle})))
    End Function

    ''' <summary>
    ''' While the modal screen that open() shows is up, work() acts on it; it must close it.
    ''' </summary>
    Public Sub WhileShown(ByVal shown As Func(Of Form), ByVal work As Action(Of Form), ByVal open As Action)
        Dim tmr As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler tmr.Tick, Sub()
                                 Dim screen As Form = shown()
                                 If screen IsNot Nothing AndAlso screen.Visible Then
                                     tmr.Stop()
                                     work(screen)
                                 End If
                             End Sub
        tmr.Start()
        open()
        tmr.Dispose()
    End Sub

End Module

''' <summary>
''' Answers the program's message boxes with the given buttons, in turn ("OK" once they run out),
''' and keeps their texts.
''' </summary>
Public Class MessageBoxes
    Implements IDisposable

    Public ReadOnly Texts As New List(Of String)
    Private ReadOnly _answers As Queue(Of String)
    Private WithEvents _timer As New System.Windows.Forms.Timer With {.Interval = 50}

    Public Sub New(ByVal ParamArray answers() As String)
        _answers = New Queue(Of String)(answers)
        _timer.Start()
    End Sub

    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs) Handles _timer.Tick
        For Each box As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If box.GetType().FullName = "System.Windows.Forms.MessageBox+MessageBoxForm" AndAlso box.Visible Then
                Dim text As FieldInfo = box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                Texts.Add(If(text Is Nothing, box.Text, CStr(text.GetValue(box))))
                Dim pressed As String = If(_answers.Count > 0, _answers.Dequeue(), "OK")
                box.Controls.OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = pressed).PerformClick()
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Dispose()
    End Sub

End Class

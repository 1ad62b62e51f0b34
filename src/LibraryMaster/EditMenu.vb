Option Explicit On

''' <summary>
''' The Edit menu of the device screens: Undo, Cut, Copy, Paste, Clear and Select All, acting on
''' the text box that has the focus.
''' </summary>
Public Module EditMenu

    ''' <summary>
    ''' The place of the Edit menu in a screen's main menu: the first item.
    ''' </summary>
    Public Const DFLT_EDIT_MENU_POSITION As Integer = 0

    Private Const EDIT_MENU_TEXT As String = "Edit"

    ''' <summary>
    ''' Fills the "Edit" item at that position of the form's main menu (or puts one there) with the
    ''' edit commands. A menu already filled is left as it is, so calling it again adds nothing.
    ''' </summary>
    Public Sub CreateMenu(ByVal frm As Form, ByVal mnuMain As MainMenu, ByVal intPosition As Integer)
        Dim mnuEdit As MenuItem
        Dim mnuCommand As MenuItem

        If intPosition < mnuMain.MenuItems.Count AndAlso mnuMain.MenuItems(intPosition).Text = EDIT_MENU_TEXT Then
            mnuEdit = mnuMain.MenuItems(intPosition)
        Else
            mnuEdit = New MenuItem(EDIT_MENU_TEXT)
            mnuMain.MenuItems.Add(Math.Min(intPosition, mnuMain.MenuItems.Count), mnuEdit)
        End If
        If mnuEdit.Tag Is frm Then
            Exit Sub
        End If

        mnuEdit.MenuItems.Clear()
        For Each strCommand As String In New String() {"Undo", "-", "Cut", "Copy", "Paste", "Clear", "-", "Select All"}
            mnuCommand = New MenuItem(strCommand)
            If strCommand <> "-" Then
                AddHandler mnuCommand.Click, AddressOf mnuCommand_Click
            End If
            mnuEdit.MenuItems.Add(mnuCommand)
        Next
        mnuEdit.Tag = frm
    End Sub

    ''' <summary>
    ''' Runs the clicked item's command on the form whose Edit menu holds it (the menu's Tag).
    ''' </summary>
    Private Sub mnuCommand_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim mnuCommand As MenuItem = CType(sender, MenuItem)

        EditCommand(CType(CType(mnuCommand.Parent, MenuItem).Tag, Form), mnuCommand.Text)
    End Sub

    ''' <summary>
    ''' Runs the command on the form's focused text box; with none focused it does nothing. Cut,
    ''' Paste and Clear leave a read-only box unchanged.
    ''' </summary>
    Private Sub EditCommand(ByVal frm As Form, ByVal strCommand As String)
        Dim ctlActive As Control = frm.ActiveControl

        ' The focus can sit in a text box inside panels.
        While TypeOf ctlActive Is ContainerControl
            ctlActive = CType(ctlActive, ContainerControl).ActiveControl
        End While
        If Not TypeOf ctlActive Is TextBoxBase Then
            Exit Sub
        End If

        With CType(ctlActive, TextBoxBase)
            Select Case strCommand
                Case "Undo"
                    .Undo()
                Case "Cut"
                    If Not .ReadOnly Then .Cut()
                Case "Copy"
                    .Copy()
                Case "Paste"
                    If Not .ReadOnly Then .Paste()
                Case "Clear"
                    If Not .ReadOnly Then .SelectedText = ""
                Case "Select All"
                    .SelectAll()
            End Select
        End With
    End Sub

End Module

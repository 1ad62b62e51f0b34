' Lets the user enter the next company code in a dialog whose look depends on NewCompanyEntered.
' The constructor keeps the given company info row and builds SP_CompanyInfoDB on dbConnection.
' Load records the button positions, which the iplSIP EnabledChanged handler restores after moving
' the buttons. Accept writes the typed code into the row's NextCompany, validates and saves it,
' then leaves closing to GUI.closeChangeCompany. Cancel goes straight to GUI.closeChangeCompany
' without saving.
Imports LibraryMaster.Database
Imports LibraryMaster.EditMenu
Imports LibraryMaster.GenericFunctions

Public Class frmChangeCompany

    Dim VisibleRect As Rectangle
    Dim btnAcceptTop As Integer
    Dim btnCancelTop As Integer
    Dim SPCompInfoDB As BLLDB.BLLDB.SP_CompanyInfoDB
    Dim compInfo As BLL.Schemas.SP_CompanyInfo.SP_CompanyInfoRow

    Public Sub New(ByVal mySPcompanyInfo As BLL.Schemas.SP_CompanyInfo.SP_CompanyInfoRow)
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call.
        compInfo = mySPcompanyInfo
        SPCompInfoDB = New BLLDB.BLLDB.SP_CompanyInfoDB(dbConnection, COMPANY)
    End Sub

    Private Sub frmChangeCompany_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' These are captured before iplSIP can move the buttons, so disabling it later puts
            ' the buttons back at their designer positions.
            btnAcceptTop = btnAccept.Top
            btnCancelTop = btnCancel.Top

            CreateMenu(Me, mnuMain, DFLT_EDIT_MENU_POSITION)
            ' When true, the current code is shown read-only; otherwise the screen is titled for a
            ' new company and the current-code field is hidden.
            If NewCompanyEntered Then
                lblCurrentCompany.Visible = True
                txtCurrentCompany.Visible = True
                txtCurrentCompany.Text = compInfo.CompanyCode
                txtCurrentCompany.Enabled = False
            Else
                Me.Text = "New Company"
                lblCurrentCompany.Visible = False
                txtCurrentCompany.Visible = False
            End If

        Catch ee As Exception
            MsgBox(ee.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub iplSIP_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles iplSIP.EnabledChanged
        Try
            If iplSIP.Enabled Then
                VisibleRect = iplSIP.VisibleDesktop
                ' Each button rises by 268 minus the visible height; for example, a visible height
                ' of 188 moves each button up 80 pixels.
                btnAccept.Top = btnAccept.Top - (268 - VisibleRect.Height)
                btnCancel.Top = btnCancel.Top - (268 - VisibleRect.Height)
            Else
                btnAccept.Top = btnAcceptTop
                btnCancel.Top = btnCancelTop
            End If
        Catch ee As Exception
        End Try
    End Sub

    Private Sub btnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccept.Click
        Try
            compInfo.ModuleCode = "S/P"
            compInfo.NextCompany = ConvertFromNull(txtNewCompany)

            ' CompanyCode is blanked only when validation passes, just before the save. On failure
            ' the row keeps the new ModuleCode and NextCompany but nothing is saved, and the
            ' message shown comes from BLLDB.BLLDB.general.ErrMsg.
            If SPCompInfoDB.IsValid(compInfo) Then
                compInfo.CompanyCode = ""
                SPCompInfoDB.Save(compInfo)
                GUI.closeChangeCompany()
            Else
                MsgBox(BLLDB.BLLDB.general.ErrMsg, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Please enter a company")
                txtNewCompany.Focus()
            End If
        Catch ee As Exception
            MsgBox(ee.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        GUI.closeChangeCompany()
    End Sub

    Private Sub frmChangeCompany_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Closed by the user, it does what closeChangeCompany does after Cancel: the screen is not
        ' reused, and at startup the application ends.
        If Not ClosedByGUI Then
            GUI.ChangeCompany = Nothing
            If Not GUI.openChangeCompanyfrmMenu Then
                CloseApp()
            End If
        End If
    End Sub

    Private Sub txtNewCompany_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNewCompany.GotFocus
        ' Enabling iplSIP raises its EnabledChanged event, which shifts the buttons.
        iplSIP.Enabled = True
    End Sub

    Private Sub txtNewCompany_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNewCompany.TextChanged
        ConvertToUppercase(txtNewCompany)
    End Sub
End Class

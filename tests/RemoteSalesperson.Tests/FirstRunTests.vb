Imports LibraryMaster.Database

''' <summary>
''' The first start on a device without a database: the program makes the database at its place
''' and asks for a company. A database already there is put aside for the test and back after it.
''' </summary>
Public Class FirstRunTests
    Implements IDisposable

    Private ReadOnly _file As String = DATABASE_FILE.Replace("\", "/")
    Private ReadOnly _aside As String = _file & ".aside"

    Public Sub New()
        Directory.CreateDirectory(Path.GetDirectoryName(_file))
        If File.Exists(_file) Then
            File.Move(_file, _aside)
        End If
        dbConnection = New SqlCeConnection("Data Source=" & DATABASE_FILE)
    End Sub

    Private Function CompanyRow() As SP_CompanyInfo.SP_CompanyInfoRow
        dbConnection.Open()
        Try
            Return New SP_CompanyInfoDB(dbConnection, "").GetSPCompanyInfo()
        Finally
            dbConnection.Close()
        End Try
    End Function

    <Fact>
    Public Sub StartupOnAnEmptyDatabaseAsksForACompany()
        OnUiThread(Sub()
                       Dim gui As GUIProcessor = StartProgram()
                       Assert.True(File.Exists(_file))
                       Assert.Null(gui.Customer)
                       Assert.True(gui.ChangeCompany.Visible)
                       Assert.Equal("New Company", gui.ChangeCompany.Text)

                       ' No code: the code's message, and the prompt stays.
                       Using boxes As New MessageBoxes()
                           Find(Of Button)(gui.ChangeCompany, "btnAccept").PerformClick()
                           Assert.Equal({"NextCompany: missing" & vbLf}, boxes.Texts)
                       End Using
                       Assert.True(gui.ChangeCompany.Visible)

                       Dim code As TextBox = Find(Of TextBox)(gui.ChangeCompany, "txtNewCompany")
                       TypeInto(code, "abc")
                       Assert.Equal("ABC", code.Text)
                       Find(Of Button)(gui.ChangeCompany, "btnAccept").PerformClick()

                       ' The program ends: the prompt is gone and the database closed.
                       Assert.Null(gui.ChangeCompany)
                       Assert.Equal(ConnectionState.Closed, dbConnection.State)
                   End Sub)
        Dim company As SP_CompanyInfo.SP_CompanyInfoRow = CompanyRow()
        Assert.Equal("", company.CompanyCode)
        Assert.Equal("ABC", company.NextCompany)
    End Sub

    <Fact>
    Public Sub ClosingTheCompanyPromptEndsTheProgram()
        OnUiThread(Sub()
                       Dim gui As GUIProcessor = StartProgram()
                       gui.ChangeCompany.Close()

                       Assert.Null(gui.ChangeCompany)
                       Assert.Equal(ConnectionState.Closed, dbConnection.State)
                   End Sub)
        Assert.Null(CompanyRow())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        dbConnection.Close()
        File.Delete(_file)
        If File.Exists(_aside) Then
            File.Move(_aside, _file)
        End If
    End Sub

End Class

Imports LibraryMaster.Database

''' <summary>
''' The company the device works for, as Remote Salesperson's start and Change Company screen use it.
''' </summary>
Public Class CompanyTests
    Inherits DeviceDatabase

    <Fact>
    Public Sub AChosenCompanyIsSavedForTheNextSync()
        Dim db As New SP_CompanyInfoDB(dbConnection, "")
        ' The company table does not exist in a new database until createSPTable builds it.
        Assert.False(general.TableExists("SP_CompanyInfo_HTMS", dbConnection))
        db.createSPTable()
        Assert.True(general.TableExists("SP_CompanyInfo_HTMS", dbConnection))
        ' With the table still empty, GetSPCompanyInfo returns Nothing rather than a blank row.
        Assert.Null(db.GetSPCompanyInfo())
        Dim info As SP_CompanyInfo.SP_CompanyInfoRow = db.NewSPCompanyInfo()
        Assert.Equal("", info.CompanyCode)

        info.ModuleCode = "S/P"
        Assert.False(db.IsValid(info))
        Assert.Equal("NextCompany: missing" & vbLf, general.ErrMsg())
        info.NextCompany = "ABCD"
        ' A four-character NextCompany fails validation, while the three-character one below
        ' passes.
        Assert.False(db.IsValid(info))
        info.NextCompany = "ABC"
        Assert.True(db.IsValid(info))
        Assert.True(db.Save(info))

        info = db.GetSPCompanyInfo()
        Assert.Equal("ABC", info.NextCompany)
        ' Modified reads True after the first save, so the chosen company is flagged for the next
        ' sync.
        Assert.True(CBool(info("Modified")))
        info.NextCompany = "XYZ"
        Assert.True(db.Save(info))
        Assert.Equal("XYZ", db.GetSPCompanyInfo().NextCompany)
    End Sub

End Class

Imports System.Data.SqlServerCe
Imports BLL.Schemas

''' <summary>
''' The one-row table that tells which company this device works for. It is the device's own table
''' and is shared by every company, so its name carries no company prefix. CompanyCode is the
''' current company ("" until the first sync after one is chosen) and NextCompany the company asked
''' for; the office server makes NextCompany current at the next sync. AAA, the key, holds
''' ModuleCode.
''' </summary>
Public Class SP_CompanyInfoDB
    Private _con As SqlCeConnection
    Private Const TBL_SPCOMPANYINFO As String = "SP_CompanyInfo" & TBL_POFIX
    Private _COMPANY As String

    Public Sub New(ByRef myCon As SqlCeConnection, ByVal COMPANY As String)
        _con = myCon
        _COMPANY = COMPANY
    End Sub

    Public Function createSPTable() As Boolean
        Dim sql As String = "CREATE TABLE " & TBL_SPCOMPANYINFO & _
              "(AAA nvarchar(3) Primary Key, " & _
              "CompanyCode nvarchar(3) DEFAULT '' NOT NULL, " & _
              "ModuleCode nvarchar(3) DEFAULT '' NOT NULL, " & _
              "NextCompany nvarchar(3) DEFAULT '' NOT NULL, " & _
              "Modified bit Default 1 NOT NULL)"
        Return SqlHelper.ExecuteNonQuery(_con, CommandType.Text, sql)
    End Function

    ''' <summary>
    ''' The stored row, or Nothing when the table holds none yet.
    ''' </summary>
    Public Function GetSPCompanyInfo() As SP_CompanyInfo.SP_CompanyInfoRow
        Dim ds As New SP_CompanyInfo
        Dim da As New SqlCeDataAdapter
        Try
            Dim cmd As New SqlCeCommand
            With cmd
                .Connection = _con
                .CommandTimeout = 60
                .CommandType = CommandType.Text
                .CommandText = "Select *  from " & TBL_SPCOMPANYINFO
            End With
            da.SelectCommand = cmd
            ds.EnforceConstraints = False
            da.Fill(ds, ds.Tables(0).TableName)
        Catch ex As Exception
            Throw New Exception("Error in loading company information")
        Finally
            da = Nothing
        End Try
        If ds.Tables(0).Rows.Count = 0 Then Return Nothing
        Return ds.Tables(0).Rows(0)
    End Function

    ''' <summary>
    ''' A new row with CompanyCode, ModuleCode and NextCompany "". Save inserts it.
    ''' </summary>
    Public Function NewSPCompanyInfo() As SP_CompanyInfo.SP_CompanyInfoRow
        Dim ds As New SP_CompanyInfo
        Return ds.Tables(0).Rows.Add()
    End Function

    Public Function IsValid(ByVal info As SP_CompanyInfo.SP_CompanyInfoRow) As Boolean
        errs.Clear()
        Dim e As Err
        With info
            If .NextCompany = "" Then
                e = New Err
                e.ErrField = "NextCompany"
                e.ErrMsg = "missing"
                errs.Add(e, "NextCompany")
            ElseIf .NextCompany.Length > 3 Then
                e = New Err
                e.ErrField = "NextCompany"
                e.ErrMsg = "Length greater than 3"
                errs.Add(e, "NextCompany")
            End If
        End With
        If errs.Count > 0 Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Inserts an Added row or rewrites the one stored row, and marks it Modified so the next sync
    ''' uploads it. Other row states write nothing and give False.
    ''' </summary>
    Public Function Save(ByVal info As SP_CompanyInfo.SP_CompanyInfoRow) As Boolean
        Dim sql As String
        If info.RowState = DataRowState.Added Then
            sql = "INSERT INTO " & TBL_SPCOMPANYINFO & "(AAA, CompanyCode, ModuleCode, NextCompany, Modified) " & _
                  "VALUES (@AAA, @CompanyCode, @ModuleCode, @NextCompany, 1)"
        ElseIf info.RowState = DataRowState.Modified Then
            sql = "UPDATE " & TBL_SPCOMPANYINFO & " SET AAA = @AAA, CompanyCode = @CompanyCode, " & _
                  "ModuleCode = @ModuleCode, NextCompany = @NextCompany, Modified = 1"
        Else
            Return False
        End If
        Dim cmd As New SqlCeCommand(sql, _con)
        cmd.Parameters.AddWithValue("@AAA", info.ModuleCode)
        cmd.Parameters.AddWithValue("@CompanyCode", info.CompanyCode)
        cmd.Parameters.AddWithValue("@ModuleCode", info.ModuleCode)
        cmd.Parameters.AddWithValue("@NextCompany", info.NextCompany)
        Dim saved As Boolean = (cmd.ExecuteNonQuery() <> 0)
        cmd.Dispose()
        If saved Then info.AcceptChanges()
        Return saved
    End Function

End Class

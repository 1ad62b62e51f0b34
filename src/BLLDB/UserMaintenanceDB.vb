' Loads one row from each of three company-specific SQL Server Compact tables (user rights, user
' preferences and AR options) when constructed, and exposes single settings from those cached
' rows. The constructor picks the separator, then runs the three loaders in turn. Every accessor
' reads the cached rows, so values reflect the database at construction time. Flags stored as "Y"
' become True and anything else False. A loader failure reaches the caller as an
' ApplicationException from the constructor.
Imports BLL

Public Class UserMaintenanceDB
    Private _con As System.Data.SqlServerCe.SqlCeConnection
    Private Const TBL_USERMAINTENANCE As String = "SPBUserMaintenance_HTMS"
    Private Const TBL_USERPERFERENCE As String = "SPCUserPreferences_HTMS"
    Private Const TBL_AROPTION As String = "AR_Options_HTMS"
    Private _COMPANY As String
    ''' <summary>
    ''' Setting Company afterwards neither recomputes SEP nor reloads the rows, because the loaders
    ''' run only from the constructor.
    ''' </summary>
    Property Company() As String
        Get
            Return _COMPANY
        End Get
        Set(ByVal Value As String)
            _COMPANY = Value
        End Set
    End Property
    ''' <summary>
    ''' Placed between the company name and each base table name; chosen once in the constructor.
    ''' </summary>
    Private SEP As String = ""

    Private UserRights As Schemas.SPBUserMaintenance.SPBUserMaintenanceDatasetRow
    Private UserPreference As Schemas.SPC_UserPreference.SPC_UserPreferenceRow
    Private ar_options As Schemas.AR_Options.AR_OptionsDataSetRow
    ''' <summary>
    ''' The connection must be usable before the loaders run here. Each table name is built as
    ''' company, separator and base name. An empty company uses general.SEP_EMPTY instead of
    ''' general.SEP_UNDERSCORE.
    ''' </summary>
    Public Sub New(ByRef myCon As System.Data.SqlServerCe.SqlCeConnection, ByVal COMPANY As String)
        _con = myCon
        _COMPANY = COMPANY
        If _COMPANY = "" Then
            SEP = general.SEP_EMPTY
        Else
            SEP = general.SEP_UNDERSCORE
        End If
        ' All three rows must load before any accessor is called. An empty table makes its loader,
        ' and so this constructor, throw.
        UserRights = GetUserRights()
        ar_options = GetAROptions()
        UserPreference = GetUserPreference()
    End Sub
    Public Function AddQuotesAllow() As Boolean

        ' Only the exact value "Y" yields True; "N", blank or any other text yields False.
        Return CType(IIf(UserRights.AddQuotesAllowYN = "Y", True, False), Boolean)

    End Function

    Public Function AddOrdersAllow() As Boolean

        Return CType(IIf(UserRights.AddOrdersAllowYN = "Y", True, False), Boolean)

    End Function

    Public Function ShowItemDescInSO() As Boolean

        Return CType(IIf(UserRights.ShowItemDescInSO = "Y", True, False), Boolean)

    End Function
    Public Function AllowEditCustomer() As Boolean
        Return CType(IIf(UserRights.EditCustomersAllowYN = "Y", True, False), Boolean)
    End Function

    Public Function AllowAddNewCustomer() As Boolean
        Return CType(IIf(UserRights.AddNewCustomersAllowYN = "Y", True, False), Boolean)
    End Function


    Public Function OverridePrice() As Boolean

        Return CType(IIf(UserRights.OverridePriceYN = "Y", True, False), Boolean)

    End Function


    Public Function AllowMischarges() As Boolean

        Return CType(IIf(UserRights.AllowMiscChargesYN = "Y", True, False), Boolean)

    End Function

    ''' <summary>
    ''' Returned as stored, with no conversion or trimming.
    ''' </summary>
    Public Function SalesprsnARDivision() As String

        Return UserRights.ARDivision

    End Function
    Public Function Salesperson() As String

        Return UserRights.Salesperson

    End Function
    ''' <summary>
    ''' Comes from the AR options row, not from the user's rights.
    ''' </summary>
    Public Function Division() As Boolean
        Return CType(IIf(ar_options.Divisions = "Y", True, False), Boolean)
    End Function
    Public Function CreditLimitChecking() As Boolean
        Return CType(IIf(ar_options.CreditLimitChecking = "Y", True, False), Boolean)
    End Function


    Public Function MemoRight() As String

        Return UserRights.MaintainMemoFrom

    End Function

    ''' <summary>
    ''' CType converts the stored value to Integer, so a value that cannot convert raises an
    ''' exception here.
    ''' </summary>
    Public Function DefaultQty() As Integer

        Return (CType(UserRights.DefaultQty, Integer))

    End Function

    ''' <summary>
    ''' Returned unchanged from the preferences row.
    ''' </summary>
    Public Function DefaultPrintCopies() As Decimal

        Return UserPreference.DefaultPrintCopies

    End Function

    Public Function OrderCustomTextLine1() As String

        Return UserPreference.OrderCustomTextLine1

    End Function

    Public Function OrderCustomTextLine2() As String

        Return UserPreference.OrderCustomTextLine2

    End Function


    Public Function QuoteCustomTextLine1() As String
        Return UserPreference.QuoteCustomTextLine1
    End Function

    Public Function QuoteCustomTextLine2() As String
        Return UserPreference.QuoteCustomTextLine2
    End Function

    Public Function DefaultSyncOption() As String
        Return UserPreference.DefaultSyncOption
    End Function

    ''' <summary>
    ''' Reads every row of the table but keeps only the first.
    ''' </summary>
    Private Function GetUserRights() As Schemas.SPBUserMaintenance.SPBUserMaintenanceDatasetRow
        Dim ds As New Schemas.SPBUserMaintenance()
        Dim da As New System.Data.SqlServerCe.SqlCeDataAdapter

        Try
            Dim cmd As New System.Data.SqlServerCe.SqlCeCommand
            With cmd
                .Connection = _con
                .CommandTimeout = 60
                .CommandType = CommandType.Text
                ' The name comes from the company name, SEP and the constant, so each company
                ' reads its own copy of the table.
                .CommandText = " select *  from " & _COMPANY & SEP & TBL_USERMAINTENANCE
            End With

            'Attach Command to Adapter
            da.SelectCommand = cmd

            ' Turned off so the fill does not fail when data breaks the typed schema's
            ' constraints, such as keys or non-null columns.
            ds.EnforceConstraints = False
            'Execute Command and Fill DataSet

            da.Fill(ds, ds.Tables(0).TableName)
            ' The cast holds because the typed dataset's table creates typed rows. With no rows,
            ' Rows(0) throws, and the catch below turns that into the ApplicationException.
            Return DirectCast(ds.Tables(0).Rows(0), Schemas.SPBUserMaintenance.SPBUserMaintenanceDatasetRow)

        Catch ex As System.Exception
            ' The original exception is not passed on as an inner exception, so only this message
            ' reaches the caller.
            Throw New ApplicationException("Error in getting SP user maintenance")
        Finally
            ' Only clears the local reference; nothing is disposed here.
            da = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Same pattern as GetUserRights, against the preferences table, returning its first row.
    ''' </summary>
    Private Function GetUserPreference() As Schemas.SPC_UserPreference.SPC_UserPreferenceRow
        Dim ds As New Schemas.SPC_UserPreference()
        Dim da As New System.Data.SqlServerCe.SqlCeDataAdapter

        Try
            Dim cmd As New System.Data.SqlServerCe.SqlCeCommand
            With cmd
                .Connection = _con
                .CommandTimeout = 60
                .CommandType = CommandType.Text
                .CommandText = " select *  from " & _COMPANY & SEP & TBL_USERPERFERENCE
            End With

            'Attach Command to Adapter
            da.SelectCommand = cmd

            ds.EnforceConstraints = False
            'Execute Command and Fill DataSet

            da.Fill(ds, ds.Tables(0).TableName)
            Return DirectCast(ds.Tables(0).Rows(0), Schemas.SPC_UserPreference.SPC_UserPreferenceRow)

        Catch ex As System.Exception
            Throw New ApplicationException("Error in getting SP user preference.")
        Finally
            da = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Same pattern again for the AR options table. Its first row feeds Division and
    ''' CreditLimitChecking.
    ''' </summary>
    Private Function GetAROptions() As Schemas.AR_Options.AR_OptionsDataSetRow
        Dim ds As New Schemas.AR_Options()
        Dim da As New System.Data.SqlServerCe.SqlCeDataAdapter

        Try
            Dim cmd As New System.Data.SqlServerCe.SqlCeCommand
            With cmd
                .Connection = _con
                .CommandTimeout = 60
                .CommandType = CommandType.Text
                .CommandText = " select *  from " & _COMPANY & SEP & TBL_AROPTION
            End With

            'Attach Command to Adapter
            da.SelectCommand = cmd

            ds.EnforceConstraints = False
            'Execute Command and Fill DataSet

            da.Fill(ds, ds.Tables(0).TableName)
            ' An empty AR options table throws here, which aborts construction of the whole
            ' object.
            Return DirectCast(ds.Tables(0).Rows(0), Schemas.AR_Options.AR_OptionsDataSetRow)

        Catch ex As System.Exception
            Throw New ApplicationException("Error in getting AR_Options")
        Finally
            da = Nothing
        End Try
    End Function
End Class

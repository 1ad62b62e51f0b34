Option Explicit On

Imports System.Data.SqlServerCe

''' <summary>
''' A modeless pick list of a table's rows on the device database. The caller sets the table, up
''' to four columns (shown in that order), an optional " where ..." clause, the sort column and
''' order ("a" ascending, "d" descending), the "Caption:Column;..." choices of the Sort by list, the
''' index of a column not to show and of the ID column, and the text box that receives a pick; then
''' LoadLookup and Show. Typing in Find lists the rows whose Sort by column starts with the text.
''' A pick sets SelectedRecID to the row's ID column value, hides the list and writes the value
''' into the text box, whose TextChanged handler loads it. The caller reuses the instance, so
''' closing only hides it.
''' </summary>
Public Class Lookup
    Inherits System.Windows.Forms.Form

    Public DbTableName As String = ""
    Public DbColumnName1 As String = ""
    Public DbColumnName2 As String = ""
    Public DbColumnName3 As String = ""
    Public DbColumnName4 As String = ""
    Public DbWhereClause As String = ""
    Public DbSortByColumnName As String = ""
    Public DbSortOrder As String = "a"
    Public GrdSortByColumns As String = ""
    Public GrdHiddenColumn As String = ""
    Public GrdIDColumn As String = "0"
    Public SearchText As String = ""
    Public TextBoxControl As TextBox = Nothing
    Public SelectedRecID As String = ""

    ''' <summary>The columns selected, in order; the Sort by list's column names.</summary>
    Protected _Columns As New List(Of String)
    Protected _SortColumns As New List(Of String)
    Protected _SortColumn As String = ""
    Private _Loading As Boolean = False

    Protected lblSearch As System.Windows.Forms.Label
    Protected WithEvents txtSearch As System.Windows.Forms.TextBox
    Protected lblSortBy As System.Windows.Forms.Label
    Protected WithEvents cboSortBy As System.Windows.Forms.ComboBox
    Protected WithEvents lvwList As System.Windows.Forms.ListView
    Protected WithEvents btnSelect As System.Windows.Forms.Button
    Protected WithEvents btnCancel As System.Windows.Forms.Button

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.lblSearch = New System.Windows.Forms.Label
        Me.txtSearch = New System.Windows.Forms.TextBox
        Me.lblSortBy = New System.Windows.Forms.Label
        Me.cboSortBy = New System.Windows.Forms.ComboBox
        Me.lvwList = New System.Windows.Forms.ListView
        Me.btnSelect = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblSearch
        '
        Me.lblSearch.Location = New System.Drawing.Point(3, 6)
        Me.lblSearch.Name = "lblSearch"
        Me.lblSearch.Size = New System.Drawing.Size(50, 16)
        Me.lblSearch.Text = "Find"
        '
        'txtSearch
        '
        Me.txtSearch.Location = New System.Drawing.Point(56, 3)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(181, 21)
        Me.txtSearch.TabIndex = 0
        '
        'lblSortBy
        '
        Me.lblSortBy.Location = New System.Drawing.Point(3, 31)
        Me.lblSortBy.Name = "lblSortBy"
        Me.lblSortBy.Size = New System.Drawing.Size(50, 16)
        Me.lblSortBy.Text = "Sort by"
        '
        'cboSortBy
        '
        Me.cboSortBy.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSortBy.Location = New System.Drawing.Point(56, 28)
        Me.cboSortBy.Name = "cboSortBy"
        Me.cboSortBy.Size = New System.Drawing.Size(181, 22)
        Me.cboSortBy.TabIndex = 1
        '
        'lvwList
        '
        Me.lvwList.FullRowSelect = True
        Me.lvwList.HideSelection = False
        Me.lvwList.Location = New System.Drawing.Point(3, 54)
        Me.lvwList.MultiSelect = False
        Me.lvwList.Name = "lvwList"
        Me.lvwList.Size = New System.Drawing.Size(234, 186)
        Me.lvwList.TabIndex = 2
        Me.lvwList.View = System.Windows.Forms.View.Details
        '
        'btnSelect
        '
        Me.btnSelect.Location = New System.Drawing.Point(3, 245)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(56, 20)
        Me.btnSelect.TabIndex = 3
        Me.btnSelect.Text = "Select"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(61, 245)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(56, 20)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        '
        'Lookup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSelect)
        Me.Controls.Add(Me.lvwList)
        Me.Controls.Add(Me.cboSortBy)
        Me.Controls.Add(Me.lblSortBy)
        Me.Controls.Add(Me.txtSearch)
        Me.Controls.Add(Me.lblSearch)
        Me.MinimizeBox = False
        Me.Name = "Lookup"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Lookup"
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' Takes the settings and lists the rows. The Sort by list starts on the sort column, or on the
    ''' first column shown when the sort column is not among its choices.
    ''' </summary>
    Public Sub LoadLookup()
        Dim strChoice As String
        Dim intIndex As Integer

        _Loading = True
        Try
            SelectedRecID = ""
            _Columns.Clear()
            For Each strColumn As String In New String() {DbColumnName1, DbColumnName2, DbColumnName3, DbColumnName4}
                If Trim(strColumn) <> "" Then
                    _Columns.Add(Trim(strColumn))
                End If
            Next
            _SortColumn = IIf(Trim(DbSortByColumnName) = "", _Columns(0), Trim(DbSortByColumnName))

            ' Headers take the caption of the Sort by choice for the same column.
            cboSortBy.Items.Clear()
            _SortColumns.Clear()
            lvwList.Columns.Clear()
            Dim colCaptions As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each strChoice In Split(GrdSortByColumns, ";")
                intIndex = InStr(strChoice, ":")
                If intIndex > 0 Then
                    cboSortBy.Items.Add(Mid(strChoice, 1, intIndex - 1))
                    _SortColumns.Add(Mid(strChoice, intIndex + 1))
                    colCaptions(Mid(strChoice, intIndex + 1)) = Mid(strChoice, 1, intIndex - 1)
                End If
            Next
            For intIndex = 0 To _Columns.Count - 1
                If Not IsHiddenColumn(intIndex) Then
                    lvwList.Columns.Add(If(colCaptions.ContainsKey(_Columns(intIndex)), colCaptions(_Columns(intIndex)), _Columns(intIndex)), 60)
                End If
            Next
            SizeColumns()

            intIndex = IndexOfSortColumn(_SortColumn)
            If intIndex < 0 Then
                For intColumn As Integer = 0 To _Columns.Count - 1
                    If Not IsHiddenColumn(intColumn) Then
                        intIndex = IndexOfSortColumn(_Columns(intColumn))
                        Exit For
                    End If
                Next
            End If
            If intIndex < 0 And cboSortBy.Items.Count > 0 Then
                intIndex = 0
            End If
            cboSortBy.SelectedIndex = intIndex

            txtSearch.Text = SearchText

            ' It stands over the screen that called it, as on the device.
            If Not TextBoxControl Is Nothing AndAlso Not TextBoxControl.FindForm() Is Nothing Then
                Me.Location = TextBoxControl.FindForm().Location
            End If
        Finally
            _Loading = False
        End Try
        FillList()
    End Sub

    Private Function IndexOfSortColumn(ByVal strColumn As String) As Integer
        For intIndex As Integer = 0 To _SortColumns.Count - 1
            If String.Compare(_SortColumns(intIndex), strColumn, True) = 0 Then
                Return intIndex
            End If
        Next
        Return -1
    End Function

    Private Function HasHiddenColumn() As Boolean
        Return IsNumeric(GrdHiddenColumn)
    End Function

    Protected Function IsHiddenColumn(ByVal intIndex As Integer) As Boolean
        Return HasHiddenColumn() AndAlso CInt(GrdHiddenColumn) = intIndex
    End Function

    Private Sub SizeColumns()
        If lvwList.Columns.Count > 0 Then
            For Each colHeader As ColumnHeader In lvwList.Columns
                colHeader.Width = (lvwList.ClientSize.Width - 4) \ lvwList.Columns.Count
            Next
        End If
    End Sub

    ''' <summary>
    ''' The column that Find searches: the Sort by choice, or the sort column when there is none.
    ''' </summary>
    Protected Function SearchColumn() As String
        If cboSortBy.SelectedIndex >= 0 Then
            Return _SortColumns(cboSortBy.SelectedIndex)
        End If
        Return _SortColumn
    End Function

    Protected Function SortDirection() As String
        Return IIf(LCase(Trim(DbSortOrder)) = "d", " desc", " asc")
    End Function

    ''' <summary>
    ''' Appends a condition to a " where ..." clause, or starts one.
    ''' </summary>
    Protected Shared Function AddCondition(ByVal strWhere As String, ByVal strCondition As String) As String
        If Trim(strWhere) = "" Then
            Return " where " & strCondition
        End If
        Return strWhere & " and " & strCondition
    End Function

    ''' <summary>
    ''' The caller's where clause with the Find text added as a parameter of the command.
    ''' </summary>
    Protected Function WhereClause(ByVal cmdList As SqlCeCommand) As String
        Dim strWhere As String = IIf(DbWhereClause Is Nothing, "", DbWhereClause)

        If txtSearch.Text <> "" Then
            strWhere = AddCondition(strWhere, SearchColumn() & " like @Search")
            cmdList.Parameters.AddWithValue("@Search", txtSearch.Text & "%")
        End If
        Return strWhere
    End Function

    Protected Function SelectList() As String
        Return "select " & String.Join(", ", _Columns.ToArray()) & " from " & DbTableName
    End Function

    ''' <summary>
    ''' Adds one row of the reader to the list; the ID column's value is kept with it.
    ''' </summary>
    Protected Sub AddRow(ByVal rdrList As SqlCeDataReader)
        Dim lviRow As ListViewItem = Nothing
        Dim strValue As String

        For intIndex As Integer = 0 To _Columns.Count - 1
            strValue = IIf(IsDBNull(rdrList(intIndex)), "", CStr(rdrList(intIndex)))
            If Not IsHiddenColumn(intIndex) Then
                If lviRow Is Nothing Then
                    lviRow = New ListViewItem(strValue)
                Else
                    lviRow.SubItems.Add(strValue)
                End If
            End If
        Next
        lviRow.Tag = IIf(IsDBNull(rdrList(CInt(GrdIDColumn))), "", CStr(rdrList(CInt(GrdIDColumn))))
        lvwList.Items.Add(lviRow)
    End Sub

    ''' <summary>
    ''' Lists every row that the where clause and the Find text let through, in sort order.
    ''' </summary>
    Protected Overridable Sub FillList()
        Dim cmdList As SqlCeCommand = Nothing
        Dim rdrList As SqlCeDataReader = Nothing

        lvwList.BeginUpdate()
        Try
            lvwList.Items.Clear()
            cmdList = New SqlCeCommand("", Database.dbConnection)
            cmdList.CommandText = SelectList() & WhereClause(cmdList) & " order by " & _SortColumn & SortDirection()
            rdrList = cmdList.ExecuteReader()
            While rdrList.Read()
                AddRow(rdrList)
            End While
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Lookup")
        Finally
            If Not rdrList Is Nothing Then
                rdrList.Close()
            End If
            If Not cmdList Is Nothing Then
                cmdList.Dispose()
            End If
            lvwList.EndUpdate()
        End Try
        SelectFirstRow()
    End Sub

    Protected Sub SelectFirstRow()
        If lvwList.Items.Count > 0 Then
            lvwList.Items(0).Selected = True
            lvwList.Items(0).Focused = True
        End If
    End Sub

    Private Sub txtSearch_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearch.TextChanged
        If Not _Loading Then
            FillList()
        End If
    End Sub

    Private Sub cboSortBy_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSortBy.SelectedIndexChanged
        If Not _Loading And cboSortBy.SelectedIndex >= 0 Then
            _SortColumn = _SortColumns(cboSortBy.SelectedIndex)
            FillList()
        End If
    End Sub

    ''' <summary>
    ''' Sets SelectedRecID, hides the list and writes the ID into the caller's text box.
    ''' </summary>
    Private Sub PickRow()
        If lvwList.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        SelectedRecID = CStr(lvwList.SelectedItems(0).Tag)
        Me.Hide()
        If Not TextBoxControl Is Nothing Then
            TextBoxControl.Text = SelectedRecID
        End If
    End Sub

    Private Sub lvwList_ItemActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwList.ItemActivate
        PickRow()
    End Sub

    Private Sub btnSelect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        PickRow()
    End Sub

    Private Sub txtSearch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSearch.KeyDown
        If e.KeyCode = Keys.Enter Then
            PickRow()
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Hide()
    End Sub

    Private Sub Lookup_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Only the user's close is turned into a hide; the program's exit still closes it.
        If e.CloseReason = System.Windows.Forms.CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        End If
    End Sub

End Class

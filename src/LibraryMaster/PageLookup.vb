Option Explicit On

Imports System.Data.SqlServerCe

''' <summary>
''' The Lookup for large tables: the same settings and pick, but it lists one page of rows at a
''' time, with &lt; and &gt; for the previous and next page. A page starts after the last row of the
''' one before it in the order of the sort column and then the ID column.
''' </summary>
Public Class PageLookup
    Inherits Lookup

    Public Const PAGE_SIZE As Integer = 50

    Private WithEvents btnPrevPage As System.Windows.Forms.Button
    Private WithEvents btnNextPage As System.Windows.Forms.Button

    ''' <summary>
    ''' The sort and ID values of each page's first row, from the first page (Nothing) on.
    ''' </summary>
    Private _PageStarts As New List(Of Object())
    Private _Page As Integer

    Public Sub New()
        MyBase.New()
        Me.btnPrevPage = New System.Windows.Forms.Button
        Me.btnNextPage = New System.Windows.Forms.Button
        '
        'btnPrevPage
        '
        Me.btnPrevPage.Location = New System.Drawing.Point(181, 245)
        Me.btnPrevPage.Name = "btnPrevPage"
        Me.btnPrevPage.Size = New System.Drawing.Size(27, 20)
        Me.btnPrevPage.TabIndex = 5
        Me.btnPrevPage.Text = "<"
        '
        'btnNextPage
        '
        Me.btnNextPage.Location = New System.Drawing.Point(210, 245)
        Me.btnNextPage.Name = "btnNextPage"
        Me.btnNextPage.Size = New System.Drawing.Size(27, 20)
        Me.btnNextPage.TabIndex = 6
        Me.btnNextPage.Text = ">"
        Me.Controls.Add(Me.btnPrevPage)
        Me.Controls.Add(Me.btnNextPage)
    End Sub

    ''' <summary>
    ''' A new search or order starts again at the first page.
    ''' </summary>
    Protected Overrides Sub FillList()
        _PageStarts.Clear()
        _PageStarts.Add(Nothing)
        _Page = 0
        FillPage()
    End Sub

    Private Sub FillPage()
        Dim cmdList As SqlCeCommand = Nothing
        Dim rdrList As SqlCeDataReader = Nothing
        Dim strIDColumn As String = _Columns(CInt(GrdIDColumn))
        Dim strWhere As String
        Dim strCompare As String = IIf(SortDirection() = " desc", "<", ">")
        Dim intRows As Integer = 0

        lvwList.BeginUpdate()
        Try
            lvwList.Items.Clear()
            If _PageStarts.Count > _Page + 1 Then
                _PageStarts.RemoveRange(_Page + 1, _PageStarts.Count - _Page - 1)
            End If
            cmdList = New SqlCeCommand("", Database.dbConnection)
            strWhere = WhereClause(cmdList)
            If Not _PageStarts(_Page) Is Nothing Then
                strWhere = AddCondition(strWhere, "(" & _SortColumn & " " & strCompare & " @PageSort or (" & _SortColumn & " = @PageSort and " & strIDColumn & " " & strCompare & "= @PageID))")
                cmdList.Parameters.AddWithValue("@PageSort", _PageStarts(_Page)(0))
                cmdList.Parameters.AddWithValue("@PageID", _PageStarts(_Page)(1))
            End If
            ' The sort and ID values follow the columns shown, to mark where the next page starts.
            cmdList.CommandText = SelectList().Replace(" from ", ", " & _SortColumn & ", " & strIDColumn & " from ") & strWhere & _
                                  " order by " & _SortColumn & SortDirection() & ", " & strIDColumn & SortDirection()
            rdrList = cmdList.ExecuteReader()
            While rdrList.Read()
                If intRows = PAGE_SIZE Then
                    _PageStarts.Add(New Object() {rdrList(_Columns.Count), rdrList(_Columns.Count + 1)})
                    Exit While
                End If
                AddRow(rdrList)
                intRows = intRows + 1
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
        btnPrevPage.Enabled = _Page > 0
        btnNextPage.Enabled = _PageStarts.Count > _Page + 1
        SelectFirstRow()
    End Sub

    Private Sub btnPrevPage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrevPage.Click
        If _Page > 0 Then
            _Page = _Page - 1
            FillPage()
        End If
    End Sub

    Private Sub btnNextPage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNextPage.Click
        If _PageStarts.Count > _Page + 1 Then
            _Page = _Page + 1
            FillPage()
        End If
    End Sub

End Class

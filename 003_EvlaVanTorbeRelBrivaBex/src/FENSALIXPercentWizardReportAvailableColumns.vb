' Hosts the wizard panel that decides what a percent column is calculated from. In count mode, the
' source is either non-null values of a column picked in the combo or no column. Otherwise it is
' either a picked column or a typed expression. Initialise must be called first: it stores the
' report, builds the column list from an exported view and prepares the expression editor.
' UpdateDisplay then shows or hides controls from IsCount and the radio buttons, and Expression
' and SelectedColumnCodeDataType read the same state to produce their results.
Imports EvlaVan.TorbeRel.VallaDor

Partial Public Class FENSALIXPercentWizardReportAvailableColumns

#Region " Private Constants "


#End Region
#Region " Private Members "

    ''' <summary>
    ''' Chooses between the count group and the pick group; set through IsCount so the display is
    ''' redrawn.
    ''' </summary>
    Private m_blnIsCount As Boolean = False
    ''' <summary>
    ''' Fixed by Initialise; decides whether a picked column becomes "[Col]" or "[Source].[Col]".
    ''' </summary>
    Private m_blnGenerateRDL As Boolean = False
    ''' <summary>
    ''' Stays Nothing until Initialise; while unset, Expression and SelectedColumnCodeDataType
    ''' return Nothing and SetupColumnsGrid disables the combo.
    ''' </summary>
    Private m_ReportDefinition As FENSALIXReportDataSet = Nothing
    ''' <summary>
    ''' Columns of the exported view; SelectedColumn resolves combo values against this list by
    ''' name.
    ''' </summary>
    Private m_AvailableColumns As ICCCAvailableColumnList = Nothing

#End Region

#Region " Constructor "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.		
        UpdateDisplay(True)

    End Sub

#End Region

#Region " Public Properties "

    Public Property IsCount() As Boolean
        Get
            Return Me.m_blnIsCount
        End Get
        Set(ByVal blnIsCount As Boolean)
            Me.m_blnIsCount = blnIsCount
            ' Passes False so a column already chosen in the combo survives the switch between
            ' count and pick modes.
            Me.UpdateDisplay(False)
        End Set
    End Property

    Public ReadOnly Property OnlyCountWhereNotNull() As Boolean
        Get
            ' False whenever IsCount is False, whatever the radio button shows.
            Return Me.m_blnIsCount AndAlso Me.optCountNonNull.Checked
        End Get
    End Property


#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Shows one group box per mode, then chooses between the column combo and the expression box;
    ''' ClearSelectedColumn resets the combo selection after it is reloaded, while False keeps it.
    ''' </summary>
    Private Sub UpdateDisplay(ByVal ClearSelectedColumn As Boolean)

        Me.grpCount.Visible = Me.m_blnIsCount
        Me.grpPick.Visible = Not Me.m_blnIsCount

        If Me.m_blnIsCount Then

            Me.txtExpression.Visible = False

            If Me.optCountNonNull.Checked Then
                Me.cboAvailableColumns.Visible = True

                ' Reloads the combo so it reflects the current column list before it is shown.
                SetupColumnsGrid()
                If ClearSelectedColumn Then
                    Me.cboAvailableColumns.SelectedValue = Nothing
                End If
            Else
                Me.cboAvailableColumns.Visible = False
            End If

        Else

            If Me.optPickColumn.Checked Then
                SetupColumnsGrid()
                If ClearSelectedColumn Then
                    Me.cboAvailableColumns.SelectedValue = Nothing
                End If
                Me.cboAvailableColumns.Visible = True
                Me.txtExpression.Visible = False
            Else
                ' Seeds the expression box from the column still selected in the combo: picking
                ' Amount gives "[Amount]"; text already typed is never overwritten.
                Dim SelectedColumn As ICCCAvailableColumn = Me.SelectedColumn
                If SelectedColumn IsNot Nothing Then

                    If Len(txtExpression.Text) = 0 Then
                        Me.txtExpression.Text = String.Format("[{0}]", SelectedColumn.ColumnName)
                    End If
                End If
                Me.cboAvailableColumns.Visible = False
                Me.txtExpression.Visible = True

            End If
        End If

    End Sub

    ''' <summary>
    ''' Precondition: Report must not be Nothing, or CheckNotNothing rejects it before any state
    ''' changes.
    ''' </summary>
    Public Sub Initialise( _
        ByVal Report As FENSALIXReportDataSet, _
        ByVal GenerateRDL As Boolean)


        FENSALIXCheck.CheckNotNothing(Report, "Report")

        Me.m_ReportDefinition = Report
        Me.m_blnGenerateRDL = GenerateRDL

        Dim dvReportView As FENSALIXDataViewDataSet
        With Report
            If GenerateRDL Then
                ' The RDL path takes its columns from the report view, the SQL path from the data
                ' source view.
                dvReportView = .ExportViewForReport(False, False, False, False, False)
            Else
                dvReportView = .ExportViewForReportDataSource(False, False, False)
            End If
            Me.m_AvailableColumns = dvReportView.GetAvailableColumnList()
        End With


        SetupColumnsGrid()

        Dim tblExpressionType As ColumnType = ColumnType.Unspecified
        If GenerateRDL Then
            tblExpressionType = ColumnType.Unspecified
        End If

        ' The expression editor shares the same column list and RDL flag, with Decimal as the
        ' expected result type.
        Me.txtExpression.Initialise(Me.m_AvailableColumns, tblExpressionType, GetType(Decimal), Report.GetDataSourceDefinition().DataSourceRow.DataSourceName, GenerateRDL)

    End Sub

    ''' <summary>
    ''' Reloads the combo from m_AvailableColumns, enabling the combo and pick group only when a
    ''' report is loaded.
    ''' </summary>
    Private Sub SetupColumnsGrid()

        Dim SelectedColumns As List(Of String)

        Try
            If Me.m_ReportDefinition IsNot Nothing Then

                With Me.m_ReportDefinition

                    SelectedColumns = FENSALIXDataSetLibrary.GetListFromColumn(.Criteria.Expression1Column, True, False).Split(","c).ToList()

                    Me.cboAvailableColumns.Initialise(Me.m_AvailableColumns, Nothing, AvailableColumnPermissionMode.None, False)

                    With .Criteria

                        .HasLoadedData = True

                        Dim dvCriteria As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(Me.m_ReportDefinition.Criteria)
                        dvCriteria.Columns.AddPKColumns()
                        dvCriteria.Columns.EnsureColumnsAreSelected(True, True, .CriteriaNameColumn, .IsRequiredColumn)

                        dvCriteria.SortOrders.SetColumnSortOrder(SortDirection.Ascending, .CriteriaNameColumn)

                    End With

                End With

                Me.cboAvailableColumns.Enabled = True
                Me.grpPick.Enabled = True

            Else
                Me.cboAvailableColumns.Lookup = Nothing
                Me.cboAvailableColumns.Enabled = False
                Me.grpPick.Enabled = False
            End If

        Catch ex As Exception
            ' Disables picking before rethrowing, so the user cannot choose from a half-loaded
            ' combo.
            Me.cboAvailableColumns.Lookup = Nothing
            Me.cboAvailableColumns.Enabled = False
            Me.grpPick.Enabled = False
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Converts the combo value to a column name and looks it up; no list, an empty name or any
    ''' exception gives Nothing, so callers need only a Nothing check.
    ''' </summary>
    Private ReadOnly Property SelectedColumn() As ICCCAvailableColumn
        Get
            Try
                If Me.m_AvailableColumns IsNot Nothing Then

                    Dim strColumnName As String = FENSALIXDataTypeConverter.Convert(Of String)(Me.cboAvailableColumns.SelectedValue)

                    If Len(strColumnName) > 0 Then
                        Return m_AvailableColumns.FindByColumnName(strColumnName)
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    ''' <summary>
    ''' For column Amount in data source Sales this returns "[Amount]" for RDL and
    ''' "[Sales].[Amount]" for SQL; with no selection it returns Nothing.
    ''' </summary>
    Private Function GetSelectedColumnFormattedForSQLOrRDL() As String

        Dim selectedColumn As ICCCAvailableColumn = Me.SelectedColumn

        If selectedColumn IsNot Nothing Then

            If Me.m_blnGenerateRDL Then
                Return String.Format( _
                    "[{0}]", _
                    selectedColumn.ColumnName)
            Else
                Return String.Format( _
                    "[{0}].[{1}]", _
                    Me.m_ReportDefinition.GetDataSourceDefinition().DataSourceRow.DataSourceName, _
                    selectedColumn.ColumnName)
            End If
        Else
            Return Nothing
        End If

    End Function

#End Region

#Region " Public Properties "

    ''' <summary>
    ''' Nothing before Initialise. A count without a column also gives Nothing. Picked columns are
    ''' formatted by GetSelectedColumnFormattedForSQLOrRDL, and typed expressions are returned as
    ''' entered.
    ''' </summary>
    Public ReadOnly Property Expression() As String
        Get

            If Me.m_ReportDefinition Is Nothing Then
                Return Nothing
            End If

            If Me.m_blnIsCount Then
                If Me.optCountNonNull.Checked Then
                    Return Me.GetSelectedColumnFormattedForSQLOrRDL()
                Else
                    Return Nothing
                End If
            Else
                If Me.optPickColumn.Checked Then
                    Return Me.GetSelectedColumnFormattedForSQLOrRDL()
                Else
                    Return Me.txtExpression.Text
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Gives a data type only when a combo column drives the result; typed expressions and counts
    ''' without a column give Nothing.
    ''' </summary>
    Public ReadOnly Property SelectedColumnCodeDataType() As String
        Get

            If Me.m_ReportDefinition Is Nothing Then
                Return Nothing
            End If

            If Me.m_blnIsCount Then
                If Me.optCountNonNull.Checked Then

                    Dim rColumn As ICCCAvailableColumn = Me.SelectedColumn

                    If rColumn IsNot Nothing Then

                        Return rColumn.CodeDataType
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            Else
                If Me.optPickColumn.Checked Then

                    Dim rColumn As ICCCAvailableColumn = Me.SelectedColumn

                    If rColumn IsNot Nothing Then

                        Return rColumn.CodeDataType
                    Else
                        Return Nothing
                    End If

                Else
                    Return Nothing
                End If
            End If


        End Get
    End Property

#End Region

#Region " Events "

    Private Sub optPickExpression_CheckedChanged( _
        ByVal sender As Object, _
        ByVal e As EventArgs) _
        Handles optPickExpression.CheckedChanged, optCountNonNull.CheckedChanged

        ' Skips events raised while the designer sets initial Checked values, before the form is
        ' created.
        If Me.Created Then
            UpdateDisplay(True)
        End If

    End Sub
#End Region

End Class

' A user control that previews a report's columns in a Janus GridEX grid filled with generated
' sample data. Initialise must run first: it stores the report definition, builds the data view
' dataset from it, styles the grid and clears it. After that, AddColumnsForDetails or
' AddColumnsForHeadings lays out the columns, and PreviewColumns binds the sample rows. Grid
' columns are matched back to report column rows by caption, so resizing writes FieldWidth and
' moving writes ReportColumnOrder into the shared report dataset. Double-clicking a column header
' raises ColumnDoubleClick with the matching report column row.
Imports EvlaVan.TorbeRel.VallaDor
Imports Janus.Windows.GridEX

<System.ComponentModel.ToolboxItem(False)> _
Public Class FENSALIXReportBuilderColumnPreview

    Private m_dstReport As FENSALIXReportDataSet
    Private m_dstView As FENSALIXDataViewDataSet
    ''' <summary>
    ''' Read by Initialise to choose which view columns exist, and passed to the sample data
    ''' generator, so it must be set before Initialise to change the view.
    ''' </summary>
    Private m_blnShowHiddenColumns As Boolean

    Sub New()

        Me.InitializeComponent()

    End Sub

    ''' <summary>
    ''' Carries the report column row for both ColumnDoubleClick and ColumnSettingsUpdated.
    ''' </summary>
    Public Class FENSALIXReportColumnEventArgs
        Inherits EventArgs

        Public ReadOnly ReportColumn As FENSALIX_Report_ColumnRow
        Public Sub New(ByVal ReportColumn As FENSALIX_Report_ColumnRow)
            Me.ReportColumn = ReportColumn
        End Sub
    End Class

    Public Property ShowHiddenColumns() As Boolean
        Get
            Return Me.m_blnShowHiddenColumns
        End Get
        Set(ByVal Value As Boolean)
            Me.m_blnShowHiddenColumns = Value
        End Set
    End Property

    ''' <summary>
    ''' ReportDefinition must not be Nothing and must have at least one Report row, because
    ''' Report(0) is read below.
    ''' </summary>
    Public Sub Initialise(ByVal ReportDefinition As FENSALIXReportDataSet)

        FENSALIXCheck.CheckNotNothing(ReportDefinition, "ReportDefinition")

        Me.m_dstReport = ReportDefinition
        Me.m_dstView = FENSALIXDataViewDataSet.CreateDataView(Me.m_dstReport)

        ' Showing hidden columns adds every view column. Otherwise only the default columns are
        ' added, and report columns marked hidden are then set as not visible in the view.
        If m_blnShowHiddenColumns Then
            Me.m_dstView.Columns.AddAllColumns(True)
        Else
            Me.m_dstView.Columns.AddDefaultColumns()
            m_dstView.MarkAnyHiddenReportColumnsAsNotVisible(m_dstReport)
        End If

        ' SetStandardGridProperties runs after these settings, so anything it sets for the same
        ' styles takes precedence.
        Me.grdPreview.SelectedFormatStyle.BackColor = Color.Empty
        Me.grdPreview.SelectedFormatStyle.ForeColor = Color.Empty
        Me.grdPreview.SelectedInactiveFormatStyle.BackColor = Color.Empty
        Me.grdPreview.SelectedInactiveFormatStyle.ForeColor = Color.Empty
        Me.grdPreview.FocusCellFormatStyle.BackColor = Color.Empty
        Me.grdPreview.FocusCellFormatStyle.ForeColor = Color.Empty

        ' HeaderLines changes only when the report gives a label field height; otherwise the grid
        ' keeps its current value.
        If Me.m_dstReport.Report(0).LabelFieldHeight.HasValue Then
            Me.grdPreview.RootTable.HeaderLines = Me.m_dstReport.Report(0).LabelFieldHeight.Value
        End If

        Me.grdPreview.RootTable.HeaderFormatStyle.LineAlignment = TextAlignment.Near
        ' Leaves the grid empty, so a column-adding method has to be called before the preview
        ' shows any columns.
        RemoveAllColumns()

        BrivaBexStandardAppearanceLibrary.SetStandardGridProperties(Me.grdPreview)

    End Sub

    ''' <summary>
    ''' Custom groups and groups refer to columns, so they are cleared before the columns they use.
    ''' </summary>
    Public Sub RemoveAllColumns()

        Me.grdPreview.RootTable.CustomGroups.Clear()
        Me.grdPreview.RootTable.Groups.Clear()
        Me.grdPreview.RootTable.Columns.Clear()

    End Sub

    ''' <summary>
    ''' The report column is matched to a view column by caption. If no caption matches, the lookup
    ''' gives Nothing and the call returns Nothing.
    ''' </summary>
    Public Function AddColumn(ByVal Column As FENSALIX_Report_ColumnRow) As GridEXColumn

        FENSALIXCheck.CheckNotNothing(Column, "Column")

        Dim drvc As FENSALIX_DataView_ColumnRow = Me.m_dstView.Columns.FindByCaption(Column.Caption)
        Return AddColumn(drvc)

    End Function
    ''' <summary>
    ''' The name is not checked. An unknown name gives Nothing and adds no column.
    ''' </summary>
    Public Function AddColumn(ByVal ColumnName As String) As GridEXColumn

        Dim drvc As FENSALIX_DataView_ColumnRow = Me.m_dstView.Columns.FindByDataViewColumnName(ColumnName)
        Return AddColumn(drvc)

    End Function
    ''' <summary>
    ''' Sorting and removal are turned off, but sizing stays on so width changes reach
    ''' GridEXPreview_SizingColumn. Returns Nothing when viewcol is Nothing or when the library adds
    ''' no column.
    ''' </summary>
    Public Function AddColumn(ByVal viewcol As FENSALIX_DataView_ColumnRow) As GridEXColumn

        If viewcol IsNot Nothing Then

            Dim gexc As GridEXColumn = FENSALIXDataViewJanusGridExLibrary.AddColumn(Me.grdPreview.RootTable, viewcol, False)

            If gexc IsNot Nothing Then
                gexc.AllowSort = False
                gexc.AllowRemove = Janus.Windows.GridEX.InheritableBoolean.[False]
                gexc.AllowSize = True
            End If

            Return gexc
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' Adds every data view column, in the order SelectOrdered returns them, with no grouping.
    ''' </summary>
    Public Sub AddColumnsForDetails()

        RemoveAllColumns()

        For Each rptcol As FENSALIX_DataView_ColumnRow In Me.m_dstView.Columns.SelectOrdered()
            AddColumn(rptcol)
        Next
    End Sub

    ''' <summary>
    ''' Builds a grouped layout. Each heading level becomes one composed-columns custom group.
    ''' Columns with no level are then added as plain columns that cannot be grouped.
    ''' </summary>
    Public Sub AddColumnsForHeadings()

        RemoveAllColumns()

        Me.grdPreview.GroupByBoxVisible = False
        Me.grdPreview.RootTable.AllowGroup = True
        Me.grdPreview.RootTable.HideColumnsWhenGrouped = InheritableBoolean.[True]
        Me.grdPreview.GroupIndent = 25

        Me.grdPreview.RootTable.CustomGroups.Clear()
        ' Only columns with a heading level. The highest level among them is the upper bound below.
        Dim rows() As FENSALIX_Report_ColumnRow = Me.m_dstReport.Columns.SelectOrdered("NOT " & Me.m_dstReport.Columns.ReportHeadingLevelColumn.ColumnName & " Is Null")
        If rows.Length > 0 Then
            ' The filter above means every row has a level, so .Value cannot fail here. Example:
            ' ordered levels 1, 3, 2 start l at 2, raise it to 3, and the loop runs i = 1 to 3.
            Dim l As Byte? = rows(rows.Length - 1).ReportHeadingLevel
            For Each r As FENSALIX_Report_ColumnRow In rows
                If r.ReportHeadingLevel.Value > l.Value Then l = r.ReportHeadingLevel
            Next
            If l.HasValue Then
                ' Levels run from 1 up to the highest level. A level of 0 adds no groups.
                For i As Byte = 1 To l.Value
                    Dim cols As New List(Of Janus.Windows.GridEX.GridEXColumn)
                    For Each drc As FENSALIX_Report_ColumnRow In rows
                        If drc.ReportHeadingLevel.Value = i Then
                            Dim gexc As GridEXColumn = AddColumn(drc)
                            If gexc IsNot Nothing Then
                                ' Kept hidden as grid columns; they appear through the composed
                                ' group built from them.
                                gexc.Visible = False
                                cols.Add(gexc)
                            End If
                        End If
                    Next
                    ' A level that no column uses, such as 2 when only levels 1 and 3 exist,
                    ' creates no group.
                    If cols.Count > 0 Then
                        Dim gexcg As New GridEXCustomGroup()
                        gexcg.CustomGroupType = Janus.Windows.GridEX.CustomGroupType.ComposedColumns
                        gexcg.CompositeColumns = cols.ToArray()
                        Me.grdPreview.RootTable.CustomGroups.Add(gexcg)

                        ' The GridEXGroup wrapping the custom group is what groups the rows.
                        ' Groups are added in ascending level order.
                        Dim gexg As New GridEXGroup(gexcg)
                        Me.grdPreview.RootTable.Groups.Add(gexg)
                    End If

                Next
            End If
        End If

        'Now add all the valid columns with no heading level
        For Each drc As FENSALIX_Report_ColumnRow In Me.m_dstReport.Columns.SelectOrdered(Me.m_dstReport.Columns.ReportHeadingLevelColumn.ColumnName & " Is Null")
            ' Columns without a heading level cannot be grouped.
            Dim gecx As GridEXColumn = AddColumn(drc)
            If gecx IsNot Nothing Then
                gecx.AllowGroup = False
            End If
        Next

    End Sub

    ''' <summary>
    ''' Creates and binds a new sample table on each call, replacing any earlier binding.
    ''' </summary>
    Public Sub PreviewColumns()

        Dim tbl As DataTable = Me.CreatePreviewDataTable
        Me.grdPreview.SetDataBinding(tbl, "")

    End Sub

    ''' <summary>
    ''' The match uses Is, so only the same row instance counts. Every grid column whose caption
    ''' resolves to that row is scrolled into view at row 0.
    ''' </summary>
    Public Sub ColumnSelected(ByVal ReportColumn As FENSALIX_Report_ColumnRow)

        FENSALIXCheck.CheckNotNothing(ReportColumn, "ReportColumn")

        Dim gexc As GridEXColumn
        For Each gexc In Me.grdPreview.RootTable.Columns
            If Me.m_dstReport.Columns.FindByCaption(gexc.Caption) Is ReportColumn Then
                Me.grdPreview.EnsureVisible(0, gexc)
            End If
        Next

    End Sub

    Private Function CreatePreviewDataTable() As DataTable

        ' Runs on the report dataset before the sample table is generated. ShowHiddenColumns goes
        ' to the generator so that the data agrees with the columns chosen in Initialise.
        Me.m_dstReport.SetupColumnToCopyFrom()

        Return FENSALIXSampleDataGenerator.CreateSampleDataTable _
                                    (Me.m_dstReport, 1, Me.ShowHiddenColumns, False)

    End Function
    ''' <summary>
    ''' The proposed width is stored only when the caption matches a report column. The event is
    ''' raised either way, with the column's Tag as its argument.
    ''' </summary>
    Private Sub GridEXPreview_SizingColumn(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.SizingColumnEventArgs) Handles grdPreview.SizingColumn
        Dim drc As FENSALIX_Report_ColumnRow = Me.m_dstReport.Columns.FindByCaption(e.Column.Caption)
        If drc IsNot Nothing Then
            drc.FieldWidth = e.ProposedWidth
        End If
        RaiseEvent ColumnSettingsUpdated(Me, New FENSALIXReportColumnEventArgs(e.Column.Tag))

    End Sub
    ''' <summary>
    ''' Writes every grid column's position back to its matching report row, not only the moved one.
    ''' CByte throws OverflowException for a position above 255.
    ''' </summary>
    Private Sub GridEXPreview_ColumnMoved(ByVal sender As Object, ByVal e As ColumnActionEventArgs) Handles grdPreview.ColumnMoved

        Dim gexc As GridEXColumn
        For Each gexc In Me.grdPreview.RootTable.Columns
            Dim drc As FENSALIX_Report_ColumnRow = Me.m_dstReport.Columns.FindByCaption(gexc.Caption)
            If drc IsNot Nothing Then
                drc.ReportColumnOrder = CByte(gexc.Position)
            End If
        Next

    End Sub

    Public Event ColumnDoubleClick(ByVal sender As Object, ByVal e As FENSALIXReportColumnEventArgs)
    Public Event ColumnSettingsUpdated(ByVal sender As Object, ByVal e As FENSALIXReportColumnEventArgs)

    ''' <summary>
    ''' HitTest and ColumnFromPoint read the current mouse position. A NullReferenceException is
    ''' swallowed, so a double-click away from a column raises nothing. An unmatched caption still
    ''' raises the event, with ReportColumn set to Nothing.
    ''' </summary>
    Private Sub GridEXPreview_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdPreview.DoubleClick

        Dim cccea As FENSALIXReportColumnEventArgs = Nothing
        Try

            If Me.grdPreview.HitTest() = GridArea.ColumnHeader AndAlso Not Me.grdPreview.ColumnFromPoint() Is Nothing Then
                Dim drc As FENSALIX_Report_ColumnRow = Me.m_dstReport.Columns.FindByCaption(Me.grdPreview.ColumnFromPoint.Caption)
                cccea = New FENSALIXReportColumnEventArgs(drc)
            End If
        Catch NotReallyAnError As NullReferenceException
            'Just wasn't over a column... no big deal
        End Try
        If cccea IsNot Nothing Then
            RaiseEvent ColumnDoubleClick(Me, cccea)
        End If

    End Sub
End Class

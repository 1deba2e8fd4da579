' Drives one step of the statistic column wizard, where the user picks a data source linked to the
' report's main data source, an aggregate function and a column, and writes those choices into the
' hosting wizard's ColumnDataSourceLink, AggregateFunction and Column properties. Arriving forward
' rebuilds the data source picker and the function list. A change in the picker reloads the
' available columns grid, which the search box then filters. Selection and value changes push the
' current choices into the wizard and refresh the summary labels. Validation checks the choices
' before the wizard moves on, and leaving the step stores them once more.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXStatColumnWizard_DataSource
    Inherits BrivaBex.FENSALIXBaseWizardStep

#Region " Constructor "

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

#End Region

#Region " Properites "
    ''' <summary>
    ''' CType throws InvalidCastException if this step is hosted by any wizard other than a
    ''' FENSALIXStatColumnWizard.
    ''' </summary>
    Public Shadows ReadOnly Property MyWizard() As FENSALIXStatColumnWizard
        Get
            ' Every other member reaches the wizard through this property, so the cast runs on
            ' each access.
            Return CType(MyBase.MyWizard, FENSALIXStatColumnWizard)
        End Get
    End Property

    Private ReadOnly Property MainDataSource() As FENSALIXDataSourceDataSet
        Get
            ' Re-read from the wizard's report definition on every access rather than cached, so
            ' each caller sees the definition's current data source.
            Return Me.MyWizard.ReportDefinition.GetDataSourceDefinition
        End Get
    End Property
#End Region

#Region " Wizard Events "

    Protected Overrides Sub OnWizardArriveAtStep(ByVal sender As Object, ByVal e As WizardArgs)
        MyBase.OnWizardArriveAtStep(sender, e)

        ' A forward arrival rebuilds both lists, and InitialiseDataSourcePicker clears the
        ' picker's value, so earlier picks are reset. A backward arrival keeps the lists and only
        ' re-selects the grid row whose ColumnName matches the column already stored on the
        ' wizard.
        If e.Direction = NavigationDirection.Forward Then
            Me.InitialiseDataSourcePicker(Me.MainDataSource)
            Me.InitialiseAggregateFunctions()
        ElseIf Me.MyWizard.Column IsNot Nothing Then
            'retriveing back to the step
            Me.GridAvailableColumns.Find(Me.GridAvailableColumns.RootTable.Columns("ColumnName"), Janus.Windows.GridEX.ConditionOperator.Equal, Me.MyWizard.Column.ColumnName, 0, 1)
        End If

        'style
        Me.lblSelectedColumnDescription.ForeColor = BrivaBexStandardAppearanceLibrary.InfoTextColour
        ' The hint names the main data source because GetDataSourceLinks only offers links whose
        ' parent is that data source.
        Me.lblDataSourceHint.Text = "This list only contains data sources that are linked to the report's data source (" & Me.MainDataSource.DataSourceRow.Caption & ")"
    End Sub

    Protected Overrides Sub OnWizardValidateStep(ByVal sender As Object, ByVal e As WizardArgs)
        MyBase.OnWizardValidateStep(sender, e)

        ' Only a blank data source stops the later checks, so at most one rule about the function
        ' or column is added on top of it.
        If FENSALIXBlankLibrary.IsBlank(Me.cboDataSourcePicker.Value) Then
            e.BrokenRules.Add("You must pick a data source that the statistic column will come from")
        Else
            ' A converted value without HasValue is treated as no function chosen.
            Dim aggregateFunc As AggregateFunction? = FENSALIXDataTypeConverter.Convert(Of AggregateFunction?)(Me.cboColumnAggregationType.Value)

            If Not aggregateFunc.HasValue Then
                e.BrokenRules.Add("You must pick an Aggregate Function")
            ElseIf aggregateFunc.Value <> AggregateFunction.CountDistinct AndAlso Me.GridAvailableColumns.SelectedItems.Count < 1 Then
                e.BrokenRules.Add("You must pick a column from the data source")
            Else
                ' The datatype check runs only when the selected row's item is a
                ' FENSALIXDataSourceLinkedAvailableColumn. Any other row passes without it.
                Dim datasourceCol As FENSALIXDataSourceLinkedAvailableColumn = Nothing
                ' The datatype check is made against the grid's current row, not against
                ' SelectedItems.
                If Me.GridAvailableColumns.GetRow IsNot Nothing Then
                    datasourceCol = TryCast(Me.GridAvailableColumns.GetRow.DataRow, FENSALIXDataSourceLinkedAvailableColumn)
                End If
                If datasourceCol IsNot Nothing AndAlso Not FENSALIXFieldLibrary.IsAggregateFunctionValidForDataType(aggregateFunc.Value, datasourceCol.CodeDataType) Then
                    e.BrokenRules.Add("The Aggregate Function (" & aggregateFunc.GetValueOrDefault.ToString & ") is not valid for the selected column's datatype.")
                End If
            End If

        End If
    End Sub
#End Region

#Region " Column Editing "

#Region " Data Source Population "

    Private Sub InitialiseDataSourcePicker(ByVal MainDataSource As FENSALIXDataSourceDataSet)

        Dim dtDataSourceLinks As FENSALIX_DataSource_LinkDataTable

        ' Complete is reached only if GetDataSourceLinks returns normally; an exception leaves the
        ' Using block without it.
        Using scope As FENSALIXTransactionScope = Me.MyWizard.ReportDefinition.CreateTransactionScope

            dtDataSourceLinks = FENSALIXStatColumnWizard_DataSource.GetDataSourceLinks(MainDataSource)

            scope.Complete()
        End Using

        ' The drop-down columns are set up only while none exist, so repeated forward arrivals
        ' rebind the data without adding duplicate columns.
        If Me.cboDataSourcePicker.DropDownList.Columns.Count = 0 Then
            Me.cboDataSourcePicker.ValueMember = "DataSourceLinkID"
            Me.cboDataSourcePicker.DisplayMember = "ChildDataSourceLinkCaption"


            Me.cboDataSourcePicker.DropDownList.Columns.Add("DataSourceLinkID", Janus.Windows.GridEX.ColumnType.Text, Janus.Windows.GridEX.EditType.NoEdit).Visible = False

            Dim colCaption As Janus.Windows.GridEX.GridEXColumn = Me.cboDataSourcePicker.DropDownList.Columns.Add("ChildDataSourceLinkCaption", Janus.Windows.GridEX.ColumnType.Text, Janus.Windows.GridEX.EditType.NoEdit)
            colCaption.Caption = "Data Source"

            ' Description is hidden but grouped on. GetDataSourceLinks gives every row the same
            ' Description, so all links appear under a single group header.
            Dim colDescription As Janus.Windows.GridEX.GridEXColumn = Me.cboDataSourcePicker.DropDownList.Columns.Add("Description", Janus.Windows.GridEX.ColumnType.Text, Janus.Windows.GridEX.EditType.NoEdit)
            colDescription.Caption = Nothing
            colDescription.Visible = False

            Dim grpDescription As Janus.Windows.GridEX.GridEXGroup = Me.cboDataSourcePicker.DropDownList.Groups.Add(colDescription)
            Me.cboDataSourcePicker.DropDownList.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.True
            Me.cboDataSourcePicker.DropDownList.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True
            Me.cboDataSourcePicker.DropDownList.RowHeight = 19
            Me.cboDataSourcePicker.DropDownList.SortKeys.Add(colCaption)
            ' An empty prefix keeps only the group value in the header text.
            grpDescription.GroupPrefix = ""
        End If

        Me.cboDataSourcePicker.SetDataBinding(dtDataSourceLinks, "")
        ' Cleared after binding so no data source is preselected and the user must choose one,
        ' which the validation enforces.
        Me.cboDataSourcePicker.Value = Nothing

    End Sub

#End Region

#Region " Aggregate Function Population "

    Private Sub InitialiseAggregateFunctions()

        Dim dtAggregateFunctions As New DataTable
        dtAggregateFunctions.Columns.Add("ColumnAggregationTypeID", GetType(Byte))
        dtAggregateFunctions.Columns.Add("Description", GetType(String))

        ' The old binding is removed before the table is rebuilt, so the combo never shows a
        ' partly filled list.
        Me.cboColumnAggregationType.SetDataBinding(Nothing, "") 'reset datasource first

        With dtAggregateFunctions.Rows
            For Each e As AggregateFunction In [Enum].GetValues(GetType(AggregateFunction))

                Select Case e
                    ' These three members are never offered to the user; every other enum member
                    ' becomes a row.
                    Case AggregateFunction.NotSet, AggregateFunction.CustomSQL, AggregateFunction.DistinctListToClient
                        'not used

                    Case Else
                        ' CByte throws an OverflowException if a member's value falls outside 0 to
                        ' 255, which matches the Byte ID column.
                        .Add(CByte(e), [Enum].GetName(GetType(AggregateFunction), e))

                End Select
            Next
        End With

        Me.cboColumnAggregationType.SetDataBinding(dtAggregateFunctions, "")
        ' Re-selects the function already stored on the wizard, so the prior choice shows again
        ' after the list is rebuilt.
        Me.cboColumnAggregationType.Value = MyWizard.AggregateFunction
    End Sub

#End Region

#Region "GetDataSourceLinks"
    Public Shared Function GetDataSourceLinks(ByVal MainDataSource As FENSALIXDataSourceDataSet) As FENSALIX_DataSource_LinkDataTable

        Dim links As FENSALIX_DataSource_LinkDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataSource_LinkDataTable)()

        Dim formatter As New DataAccess.CCCSQLLanguageFormatterADONET

        ' The filter keeps only links whose parent is the main data source, with the Guid
        ' formatted for a DataTable filter expression.
        Dim DefinitionsLinks() As FENSALIX_DataSource_LinkRow = MainDataSource.Links.Select(String.Format("ParentDataSourceID = {0}", formatter.FormatFilterValue(GetType(Guid), MainDataSource.DataSourceRow.DataSourceID, FilterOperator.OperatorEquals, True)))

        ' With no matching links an empty table is returned, and the data source list is never
        ' fetched.
        If DefinitionsLinks.Count > 0 Then

            Dim dtDefinitions As FENSALIX_DataSourceDataTable = FENSALIXMetaData.GetDataSourceList()

            For Each DefinitionsLinkRow As FENSALIX_DataSource_LinkRow In DefinitionsLinks

                'copy data nto reporting date source row
                Dim linkRow As FENSALIX_DataSource_LinkRow = links.NewRow()
                ' Rows are copied into a new table so that setting Description and captions below
                ' leaves the report definition's own link rows unchanged.
                FENSALIXDataSetLibrary.CopyRowData(DefinitionsLinkRow, linkRow)

                linkRow.Description = "Related Data Sources"

                'find linked data source
                Dim dsRow As FENSALIXDataSourceDataSet = FENSALIXMetaData.FindDataSource(linkRow.ChildDataSourceID.GetValueOrDefault)
                ' A link whose child data source cannot be found is dropped and never reaches the
                ' picker.
                If dsRow IsNot Nothing Then

                    ' If either the caption or the name is empty, both are regenerated. The two
                    ' GetLinkDescription calls differ only in the last boolean argument.
                    If Len(linkRow.ChildDataSourceLinkCaption) = 0 OrElse Len(linkRow.ChildDataSourceLinkName) = 0 Then
                        'the definition table does not have a caption as it relys on the FENSALIX_DataSource value that is configured at the connection level.

                        If dsRow IsNot Nothing Then
                            linkRow.ChildDataSourceLinkCaption = FENSALIXMetaData.GetLinkDescription(DefinitionsLinkRow.ParentDataSourceID, DefinitionsLinkRow.ChildDataSourceID, DefinitionsLinkRow.ParentKeyFields, DefinitionsLinkRow.ChildKeyFields, True, True, dtDefinitions)
                            linkRow.ChildDataSourceLinkName = FENSALIXMetaData.GetLinkDescription(DefinitionsLinkRow.ParentDataSourceID, DefinitionsLinkRow.ChildDataSourceID, DefinitionsLinkRow.ParentKeyFields, DefinitionsLinkRow.ChildKeyFields, True, False, dtDefinitions)

                            links.AddRow(linkRow)
                        End If

                    Else
                        'already has caption - added from the report
                        links.AddRow(linkRow)

                    End If

                End If
            Next
        End If

        Return links
    End Function
#End Region

#Region " Datasource/Column Filter & Select "

    Private Sub RefreshList_ReloadAvailableColumns()

        Dim listColumns As New List(Of ICCCAvailableColumn)

        ' An empty Guid picker value selects the main data source's own columns, added unwrapped.
        ' Any other value is resolved to a link row, and the child's columns are wrapped as
        ' FENSALIXDataSourceLinkedAvailableColumn with the main data source ID and that link.
        If Object.Equals(Me.cboDataSourcePicker.Value, Guid.Empty) Then
            'get main ones
            For Each MainColumn As ICCCAvailableColumn In MainDataSource.GetAllColumns()
                listColumns.Add(MainColumn)
            Next
            'get linked ones   
        Else
            Dim dtDataSourceLinks As FENSALIX_DataSource_LinkRow = TryCast(FENSALIXDataSetLibrary.FindDataRow(Me.cboDataSourcePicker.SelectedItem), FENSALIX_DataSource_LinkRow)
            ' If no link row or child data source is found, the grid is bound to an empty list.
            If dtDataSourceLinks IsNot Nothing Then
                Dim ChildDataSourceDataSet = FENSALIXMetaData.FindDataSource(dtDataSourceLinks.ChildDataSourceID.GetValueOrDefault)

                If ChildDataSourceDataSet IsNot Nothing Then
                    For Each JoinedColumn As ICCCAvailableColumn In ChildDataSourceDataSet.GetAllColumns()
                        Dim additionalCol As ICCCAvailableColumn = New FENSALIXDataSourceLinkedAvailableColumn(MainDataSource.DataSourceRow.DataSourceID, dtDataSourceLinks, JoinedColumn)
                        listColumns.Add(additionalCol)
                    Next
                End If
            End If
        End If

        ' The search filter is applied again after rebinding, so it stays in force across data
        ' source changes.
        FENSALIXJanusGridExLibrary.SetDataBindingKeepRowPosition(Me.GridAvailableColumns, listColumns, "")
        ApplySearchFilter()
    End Sub

    Private Sub txtSearch_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearch.TextChanged
        ' The Created check keeps text set during form construction from touching the button or
        ' the filter.
        If Me.Created Then
            If Len(Me.txtSearch.Text) > 0 Then
                Me.txtSearch.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.Custom
            Else
                Me.txtSearch.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.NoButton
            End If

            ApplySearchFilter()
        End If
    End Sub

    Private Sub txtSearch_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearch.ButtonClick
        ' Clearing the text raises TextChanged, which hides the button and removes the filter.
        Me.txtSearch.Text = ""
        Me.txtSearch.SelectionStart = 0
    End Sub

    Private Sub ApplySearchFilter()

        ' Does nothing until the grid has been bound by RefreshList_ReloadAvailableColumns.
        If Me.GridAvailableColumns.DataSource IsNot Nothing Then

            If Len(Me.txtSearch.Text) > 0 Then

                Dim colClause As Janus.Windows.GridEX.GridEXColumn = Me.GridAvailableColumns.RootTable.Columns("Caption")
                ' This is a substring match on the Caption column. For example, typing "date"
                ' keeps any column whose caption contains it.
                Me.GridAvailableColumns.RootTable.ApplyFilter(New Janus.Windows.GridEX.GridEXFilterCondition(colClause, Janus.Windows.GridEX.ConditionOperator.Contains, Me.txtSearch.Text))

            Else
                Me.GridAvailableColumns.RootTable.RemoveFilter()

            End If
        End If
    End Sub

#End Region

#Region " Value Changed "

    Private Sub cboDataSourcePicker_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDataSourcePicker.ValueChanged
        ' Guarded so that binding or clearing the picker while the step is not current, or before
        ' the form exists, does not reload columns or change the wizard.
        If Me.Created AndAlso MyWizard.CurrentStep Is Me Then

            RefreshList_ReloadAvailableColumns()
            ' The columns are reloaded first, so the grid reflects the new link before the wizard
            ' is updated. If no link row matches, ColumnDataSourceLink becomes Nothing.
            MyWizard.ColumnDataSourceLink = TryCast(FENSALIXDataSetLibrary.FindDataRow(Me.cboDataSourcePicker.SelectedItem), FENSALIX_DataSource_LinkRow)

            UpdateSummary()
        End If
    End Sub

    Private Sub cboColumnAggregationType_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboColumnAggregationType.ValueChanged
        If MyWizard.CurrentStep Is Me Then

            Dim aggreFunc As AggregateFunction? = FENSALIXDataTypeConverter.Convert(Of AggregateFunction?)(Me.cboColumnAggregationType.Value)

            If aggreFunc.HasValue AndAlso aggreFunc.Value = AggregateFunction.CountDistinct Then
                Me.pnlColumnPicker.Visible = False
            Else
                Me.pnlColumnPicker.Visible = True
            End If

            ' If the combo value is Nothing, CType yields the enum's zero value instead of
            ' throwing.
            Me.MyWizard.AggregateFunction = CType(Me.cboColumnAggregationType.Value, AggregateFunction)

            UpdateSummary()
        End If
    End Sub

    Private Sub GridAvailableColumns_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridAvailableColumns.SelectionChanged
        If MyWizard.CurrentStep Is Me Then
            If Me.GridAvailableColumns.GetRow IsNot Nothing Then
                ' Main data source columns are not FENSALIXDataSourceLinkedAvailableColumn, so
                ' selecting one stores Nothing. With no current row, the previous Column is kept.
                Me.MyWizard.Column = TryCast(Me.GridAvailableColumns.GetRow.DataRow, FENSALIXDataSourceLinkedAvailableColumn)
            End If
            UpdateSummary()
        End If
    End Sub

    Protected Overrides Sub OnWizardLeaveStep(ByVal sender As Object, ByVal e As CancelWizardArgs)
        MyBase.OnWizardLeaveStep(sender, e)
        ' Unlike the selection handler, this clears Column when no row is current, so the wizard
        ' never keeps a column that is no longer selected.
        If Me.GridAvailableColumns.GetRow IsNot Nothing Then
            Me.MyWizard.Column = TryCast(Me.GridAvailableColumns.GetRow.DataRow, FENSALIXDataSourceLinkedAvailableColumn)
        Else
            Me.MyWizard.Column = Nothing
        End If
        Me.MyWizard.AggregateFunction = CType(Me.cboColumnAggregationType.Value, AggregateFunction)
    End Sub

    Private Sub UpdateSummary()
        Me.lblSummary.Text = Me.MyWizard.GetSummary()

        ' The label is cleared first, so it stays empty unless the current row is a linked column.
        Me.lblSelectedColumnDescription.Text = ""
        If Me.GridAvailableColumns.GetRow IsNot Nothing Then
            Dim dataRow = TryCast(Me.GridAvailableColumns.GetRow.DataRow, FENSALIXDataSourceLinkedAvailableColumn)
            If (dataRow IsNot Nothing) Then
                Me.lblSelectedColumnDescription.Text = dataRow.DescriptiveText
            End If
        End If
    End Sub

#End Region

#End Region

End Class

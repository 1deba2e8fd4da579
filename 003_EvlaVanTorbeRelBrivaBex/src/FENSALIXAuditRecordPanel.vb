' Shows audit information for the item its context has selected: labels for who created and last
' modified the selected row, and a grid of audit-trail records filtered to that row, its related
' rows or the additional rows. LoadContextItemsIfRequired clears the panel, then
' LoadAuditTrailGrid configures the grid view and applies filters through
' LoadAuditTrailGrid_Filter, then SetupBasicAuditFields fills the labels and lays out the two
' panels. OnLoad must record the basic panel's designed height before any layout runs, because
' SetupBasicAuditFields restores that height. Changing the current-context option reloads the
' grid, and the button opens a new audit manager form or reuses one that is already open.
Imports EvlaVan.TorbeRel.VallaDor
Public Class FENSALIXAuditRecordPanel
    Inherits CCCbaseContextPanel


    Public Sub New()
        ' Designer controls must exist before the button image and grid command below are
        ' assigned.
        Call Me.InitializeComponent()

        SetProperties("Audit Records", BrivaBexResourcesLibrary.AuditRecordsExplorer, BrivaBexResourcesLibrary.AuditRecordsExplorer)
        btnOpenAuditManager.Image = BrivaBexResourcesLibrary.AuditRecordsExplorer
        ' Gives the audit grid a view-details command built by the object factory.
        Me.grdAuditList.ViewDetailsCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXAuditTrailGridDetailsCommand)()

    End Sub

    Private Sub FENSALIXReportContextPanel_IsSelectedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.IsSelectedChanged

        '-- enable/disable the grid selection commands if the context panel is selected/deselected.
        Dim objCommands As FENSALIXCommandList = Me.grdAuditList.GetCommands(False)
        ' The commands need changing only when their disabled flag equals IsSelected: selected
        ' with commands disabled (True = True) means enable them; deselected with commands enabled
        ' (False = False) means disable them. Otherwise nothing is traced or written.
        If objCommands.TemporarilyDisableAllCommands = Me.IsSelected Then
            FENSALIXTrace.TraceMessage("{0} grid commands on Context Panel: {1}", IIf(Me.IsSelected, "Enabling", "Disabling"), Me.Name)
            objCommands.TemporarilyDisableAllCommands = Not Me.IsSelected
        End If
        objCommands = Nothing

    End Sub
    ''' <summary>
    ''' Returns the name of the table for which the context item was selected
    ''' </summary>
    Private ReadOnly Property MyContextDataTableName() As String
        Get
            ' Returns Nothing when there is no selected item or it has no table; callers test this
            ' with Len, which gives 0 for Nothing.
            If MyContext.GetSelectedItem IsNot Nothing AndAlso MyContext.GetSelectedItem.Table IsNot Nothing Then
                Return MyContext.GetSelectedItem.Table.TableName
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Both branches clear first, so audit-trail rows show an empty panel instead of stale data
    ''' from the previous selection.
    ''' </summary>
    Protected Overrides Sub LoadContextItemsIfRequired()
        '-- Do this check to ensure we don't try to reload the trail for the audittrail itself
        If MyContextDataTableName = "FENSALIX_AuditTrail" Then
            Call Me.ClearContextItems()
        Else
            Call Me.ClearContextItems()
            '-- Load the Audit Trail grid
            Call LoadAuditTrailGrid()

            '-- Load extra "Created/Modified" info
            Call Me.SetupBasicAuditFields()
        End If
    End Sub


    Protected Overrides Sub ClearContextItems()
        MyBase.ClearContextItems()
        ' Labels are reset to empty strings; SetupBasicAuditFields treats an empty label as having
        ' no audit information.
        Me.grdAuditList.ClearGrid()
        Me.panelFullAuditTrail.Visible = False
        Me.panelBasicAudit.Visible = False
        Me.lblCreated.Text = ""
        Me.lblLastModified.Text = ""
        Me.lblCreatedContext.Text = ""
        Me.lblCreatedProductName.Text = ""
    End Sub

    Protected Overridable ReadOnly Property Row() As FENSALIXDataRow
        Get
            Return m_row
        End Get
    End Property

    ''' <summary>
    ''' When this list has rows, LoadAuditTrailGrid_Filter adds one filter bracket per row in
    ''' addition to the context's own bracket.
    ''' </summary>
    Protected ReadOnly Property AdditionalRows() As List(Of FENSALIXDataRow)
        Get
            Return m_AdditionalRows
        End Get
    End Property

    Private m_row As FENSALIXDataRow = Nothing
    ''' <summary>
    ''' Starts as an empty list, so the Count test in the filter code is valid without extra setup.
    ''' </summary>
    Private m_AdditionalRows As New List(Of FENSALIXDataRow)
    ''' <summary>
    ''' Recorded in OnLoad from the designed layout and reused whenever the basic audit panel is
    ''' shown again.
    ''' </summary>
    Private intInitialHeightOfBasicAuditPanel As Integer

    ''' <summary>
    ''' Shared, so it applies to every instance; when False, grid contexts hide the full audit-trail
    ''' panel.
    ''' </summary>
    Public Shared Property ShowAuditRecordsForGrids() As Boolean = True

    Protected Overridable ReadOnly Property ContextToFilterFor() As String
        Get
            ' A context name is returned only when the current-context option is checked and the
            ' context is an ICCCDataEntryForm; otherwise Nothing, which the filter code reads as
            ' no context filter.
            If optContextCurrentOnly.Checked Then
                Dim strContext As String = Nothing
                Dim objef As ICCCDataEntryForm = TryCast(MyContext, ICCCDataEntryForm)
                If objef IsNot Nothing Then
                    strContext = objef.GetContextName
                End If
                Return strContext
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Fills the created/modified labels from the selected row's audit columns, then decides which
    ''' audit panels show and sizes the trail panel to fit beside them.
    ''' </summary>
    Protected Overridable Sub SetupBasicAuditFields()
        Dim blnShowFullAuditTrailPanel As Boolean = False
        If MyContext IsNot Nothing Then

            ' Made visible here only for the duration of the method; its final visibility is
            ' assigned at the end.
            panelFullAuditTrail.Visible = True
            Dim objSelectedRow As FENSALIXDataRow = MyContext.GetSelectedItem

            ' Label values are read only for a single-item context that is not a grid.
            If MyContext.GetContextType = ContextType.HasContext AndAlso Not MyContext.IsGrid Then
                ' Any exception stops filling the remaining labels, leaving whatever has been set
                ' so far.
                Try
                    '-- Populate the Basic Audit Info text boxes from the current row 
                    Dim objModifiedByColumn As FENSALIXDataColumn = objSelectedRow.Table.FindModifiedByAuditColumn
                    If objModifiedByColumn IsNot Nothing Then
                        ' The modified and created labels are built as "by, date"; when both parts
                        ' come back as "-" the label reads "-, -", which the visibility check
                        ' below treats as no information.
                        Me.lblLastModified.Text = CStr(FENSALIXBlankLibrary.NoBlank(objSelectedRow.Item(objModifiedByColumn), "-"))
                    End If

                    Dim objModifiedDateColumn As FENSALIXDataColumn = objSelectedRow.Table.FindModifiedDateAuditColumn
                    If objModifiedDateColumn IsNot Nothing Then
                        Me.lblLastModified.Text &= ", " & CStr(FENSALIXBlankLibrary.NoBlank(objSelectedRow.Item(objModifiedDateColumn), "-"))
                    End If
                    '-- Created Audit info
                    Dim objCreatedByColumn As FENSALIXDataColumn = objSelectedRow.Table.FindCreatedByAuditColumn
                    If objCreatedByColumn IsNot Nothing Then
                        Me.lblCreated.Text = CStr(FENSALIXBlankLibrary.NoBlank(objSelectedRow.Item(objCreatedByColumn), "-"))
                    End If

                    Dim objCreatedDateColumn As FENSALIXDataColumn = objSelectedRow.Table.FindCreatedDateAuditColumn
                    If objCreatedDateColumn IsNot Nothing Then
                        Me.lblCreated.Text &= ", " & CStr(FENSALIXBlankLibrary.NoBlank(objSelectedRow.Item(objCreatedDateColumn), "-"))
                    End If

                    '-- Created Context
                    Dim objCreatedContextColumn As FENSALIXDataColumn = objSelectedRow.Table.FindCreatedContextAuditColumn
                    If objCreatedContextColumn IsNot Nothing Then
                        Me.lblCreatedContext.Text = CStr(FENSALIXBlankLibrary.NoBlank(objSelectedRow.Item(objCreatedContextColumn), "-"))
                    Else
                        ' A table without this audit column still shows "-" rather than an empty
                        ' label.
                        Me.lblCreatedContext.Text = "-"
                    End If

                    '-- Created Product Name
                    Dim objCreatedProductNameColumn As FENSALIXDataColumn = objSelectedRow.Table.FindCreatedProductNameAuditColumn
                    If objCreatedProductNameColumn IsNot Nothing Then
                        Me.lblCreatedProductName.Text = CStr(FENSALIXBlankLibrary.NoBlank(objSelectedRow.Item(objCreatedProductNameColumn), "-"))
                    Else
                        Me.lblCreatedProductName.Text = "-"
                    End If

                Catch ex As Exception
                    'Ignore if columns aren't recognised
                End Try
            End If

            ' Grid contexts show the trail only when ShowAuditRecordsForGrids is True; every other
            ' context shows it. With no context the flag stays False.
            If MyContext.IsGrid AndAlso Not ShowAuditRecordsForGrids Then
                blnShowFullAuditTrailPanel = False
            Else
                blnShowFullAuditTrailPanel = True
            End If
        End If
        Me.panelBasicAudit.Visible = True
        ' The created and last-modified sub-panels show or hide together: both hide only when both
        ' labels are empty or "-, -". If only the created label holds a real value, both are
        ' shown.
        If Len(Me.lblLastModified.Text) = 0 OrElse Me.lblLastModified.Text = "-, -" Then
            If Len(Me.lblCreated.Text) = 0 OrElse Me.lblCreated.Text = "-, -" Then
                pnlLastModifiedInfo.Visible = False
                pnlCreatedInfo.Visible = False
            Else
                pnlCreatedInfo.Visible = True
                pnlLastModifiedInfo.Visible = True
            End If
        Else
            pnlCreatedInfo.Visible = True
            pnlLastModifiedInfo.Visible = True

        End If
        If Not pnlLastModifiedInfo.Visible AndAlso Not pnlCreatedInfo.Visible Then
            '-- hide Audit Info and resize Audit Trail Grid
            panelBasicAudit.Visible = False
            ' With the basic panel hidden, the trail panel moves up to the basic panel's position
            ' and takes the height down to the button panel.
            Me.panelFullAuditTrail.Height = Me.panelButton.Top
            Me.panelFullAuditTrail.Top = panelBasicAudit.Top
        Else
            '-- Show Audit Info 
            panelBasicAudit.Visible = True
            ' Example: with the button panel at Top 400 and a recorded height of 120, the trail
            ' panel gets height 280 and starts at the basic panel's bottom edge.
            Me.panelBasicAudit.Height = intInitialHeightOfBasicAuditPanel
            Me.panelFullAuditTrail.Height = Me.panelButton.Top - intInitialHeightOfBasicAuditPanel
            Me.panelFullAuditTrail.Top = panelBasicAudit.Bottom
        End If

        ' Applied after the layout so that resizing does not depend on the trail panel's
        ' visibility.
        panelFullAuditTrail.Visible = blnShowFullAuditTrailPanel


    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' Must be read before SetupBasicAuditFields, which sets the panel to this recorded height.
        intInitialHeightOfBasicAuditPanel = Me.panelBasicAudit.Height
        Call Me.SetupBasicAuditFields()
        '-- Hide Audit panels initially
        panelBasicAudit.Visible = False
        panelFullAuditTrail.Visible = False

        MyBase.OnLoad(e)
    End Sub

    ''' <summary>
    ''' Column setup and sort order are applied only while the grid reports that this table needs
    ''' initialising; filters and the data source are applied on every call.
    ''' </summary>
    Protected Overridable Sub LoadAuditTrailGrid()
        Dim t As FENSALIX_AuditTrailDataTable = Me.grdAuditList.GetTable(Of FENSALIX_AuditTrailDataTable)()
        Dim v As FENSALIXDataViewDataSet = Me.grdAuditList.GetView(t)

        '-- Does the Grid require initialisation?
        If Me.grdAuditList.GetNeedsToBeInitialised(t) Then
            '-- Initialise view variables we know can't change for the life of this application
            '-- Add columns that should be visible in the grid
            With v.Columns.EnsureColumnIsSelected(True, False, t.ModifiedOnColumn)
                ' The same width and auto-adjust settings are applied to each visible column.
                .ColumnWidth = 100
                .AutoAdjustFieldWidth = True
            End With

            With v.Columns.EnsureColumnIsSelected(True, False, t.ModifiedByColumn)
                .ColumnWidth = 100
                .AutoAdjustFieldWidth = True
            End With
            With v.Columns.EnsureColumnIsSelected(True, False, t.TableNameColumn)
                .ColumnWidth = 100
                .AutoAdjustFieldWidth = True
            End With

            '-- Add columns and  make invisible
            v.Columns.EnsureColumnsAreSelected(False, False, t.WhereClauseColumn, t.TableNameColumn)

            '-- Add sort orders
            v.SortOrders.SetColumnSortOrder(SortDirection.Descending, t.ModifiedOnColumn, False)

            Me.grdAuditList.SizeColumnstoFitGrid = False
        End If

        ' Without a context no filters are added, so the data source is set on an unfiltered view.
        If MyContext IsNot Nothing Then
            LoadAuditTrailGrid_Filter(v, t)
        End If
        ' Set after the filters so the grid loads with them in place.
        Me.grdAuditList.SetDataSource(t, v)

    End Sub

    Private Sub optContextCurrentOnly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optContextCurrentOnly.CheckedChanged
        '-- Reload data only when data has not been previously loaded. 
        '-- (This prevents data being loaded when the screen is initialised.
        If Me.Created Then
            ' Rebuilds the grid so the context filter follows the new option state.
            LoadAuditTrailGrid()
        End If
    End Sub


    ''' <summary>
    ''' Sets the filters for this context
    ''' </summary>
    ''' <param name="v"></param>
    ''' <param name="t"></param>
    Protected Overridable Sub LoadAuditTrailGrid_Filter(ByVal v As FENSALIXDataViewDataSet, ByVal t As FENSALIX_AuditTrailDataTable)

        ' Read once so every filter branch below uses the same context name.
        Dim strContextOption As String = ContextToFilterFor
        Dim selectedRow As FENSALIXDataRow
        If MyContext IsNot Nothing Then
            selectedRow = MyContext.GetSelectedItem

            With v.Filters

                ' Three filter shapes: a plain set of column filters when there are neither
                ' additional nor related rows, Or-joined brackets for the selected row and each
                ' related row, or a context bracket followed by one Or-joined bracket per
                ' additional row.
                If m_AdditionalRows Is Nothing OrElse m_AdditionalRows.Count = 0 Then

                    '-- No related items 
                    If MyContext.GetRelatedItems Is Nothing OrElse MyContext.GetRelatedItems.Count = 0 Then

                        '-- If we have an item selected, then filter only for this row in the trail.
                        If MyContext.IsDetailsForm AndAlso selectedRow IsNot Nothing Then
                            '-- If our details form has an item selected, filter the audit trail on that item's WHERE clause.
                            .SetColumnFilter(t.WhereClauseColumn, FENSALIXDataSetLibrary.GetRowSQLWhereClause(selectedRow))
                        End If

                        '-- Filter output for the current table name

                        If Len(Me.MyContextDataTableName) > 0 Then
                            ' Without a known table name, the filter instead matches every audit
                            ' record whose table name is not empty.
                            .SetColumnFilter(t.TableNameColumn, Me.MyContextDataTableName)
                        Else
                            .SetColumnFilter(t.TableNameColumn, "", FilterOperator.OperatorNotEquals)
                        End If

                        '-- Filter output if "current context" option is set
                        If Len(strContextOption) > 0 Then
                            .SetColumnFilter(t.ContextColumn, strContextOption)
                        End If


                    Else
                        ' Each bracket matches one row by its SQL where clause and its table name;
                        ' joining brackets with Or lists the selected row's trail and each related
                        ' row's trail together.
                        .StartBracketBlock()
                        .AddRow(LogicAndOr.Or, t.WhereClauseColumn, FilterOperator.OperatorEquals, FENSALIXDataSetLibrary.GetRowSQLWhereClause(selectedRow), False)
                        .AddRow(LogicAndOr.And, t.TableNameColumn, FilterOperator.OperatorEquals, Me.MyContextDataTableName, False)
                        .EndBracketBlock()

                        For Each objRelatedRow As FENSALIXDataRow In MyContext.GetRelatedItems
                            .StartBracketBlock()
                            .AddRow(LogicAndOr.Or, t.WhereClauseColumn, FilterOperator.OperatorEquals, FENSALIXDataSetLibrary.GetRowSQLWhereClause(objRelatedRow), False)
                            .AddRow(LogicAndOr.And, t.TableNameColumn, FilterOperator.OperatorEquals, objRelatedRow.Table.TableName, False)
                            .EndBracketBlock()
                        Next

                        '-- Filter output if "current context" option is set
                        If Len(strContextOption) > 0 Then
                            ' Here the context filter is added once after all brackets rather than
                            ' inside each one.
                            .SetColumnFilter(t.ContextColumn, strContextOption)
                        End If

                    End If
                Else
                    '-- The details form for each of the related items contains the parent table
                    .StartBracketBlock()
                    ' This first bracket mirrors the single-row rules above but is built from And
                    ' rows so it sits as one block before the additional-row brackets.
                    If MyContext.IsDetailsForm AndAlso selectedRow IsNot Nothing Then
                        .AddRow(LogicAndOr.And, t.WhereClauseColumn, FilterOperator.OperatorEquals, FENSALIXDataSetLibrary.GetRowSQLWhereClause(selectedRow), False)
                    End If
                    If Len(Me.MyContextDataTableName) > 0 Then
                        .AddRow(LogicAndOr.And, t.TableNameColumn, FilterOperator.OperatorEquals, Me.MyContextDataTableName, False)
                    Else
                        .AddRow(LogicAndOr.And, t.TableNameColumn, FilterOperator.OperatorNotEquals, "", False)
                    End If
                    '-- Filter output if "current context" option is set
                    If Len(strContextOption) > 0 Then
                        .AddRow(LogicAndOr.And, t.ContextColumn, FilterOperator.OperatorEquals, strContextOption, False)
                    End If
                    .EndBracketBlock()
                    ' Example: two additional rows give three brackets in total, the context's own
                    ' and one per row, each repeating the context filter when it is set.
                    For Each objAdditionalRow As FENSALIXDataRow In m_AdditionalRows
                        .StartBracketBlock()
                        .AddRow(LogicAndOr.Or, t.WhereClauseColumn, FilterOperator.OperatorEquals, FENSALIXDataSetLibrary.GetRowSQLWhereClause(objAdditionalRow), False)
                        .AddRow(LogicAndOr.And, t.TableNameColumn, FilterOperator.OperatorEquals, objAdditionalRow.Table.TableName, False)
                        '-- Filter audit trail output if "current context" option is set
                        If Len(strContextOption) > 0 Then
                            .AddRow(LogicAndOr.And, t.ContextColumn, FilterOperator.OperatorEquals, strContextOption, False)
                        End If
                        .EndBracketBlock()
                    Next
                End If
            End With

        End If

    End Sub


    Private Sub btnOpenAuditManager_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenAuditManager.Click
        Dim objAuditManager As FENSALIXAuditList
        '-- if current context, set it correctly
        objAuditManager = FENSALIXObjectFactory.CreateObject(Of FENSALIXAuditList)(Me)

        Dim objCurrentContext As ICCCApplicationContext = FENSALIXApplicationContext.GetCurrentContext
        If objCurrentContext IsNot Nothing Then
            ' The freshly created form is used as the template when searching; if a matching form
            ' is already open, the new one is disposed and the open one is reused.
            Dim objAuditManagerAlreadyOpen As FENSALIXAuditList = TryCast(FENSALIXFormOpener.FindAnotherFormAlreadyOpen(objAuditManager), FENSALIXAuditList)
            If objAuditManagerAlreadyOpen IsNot Nothing Then
                objAuditManager.Dispose()
                objAuditManager = objAuditManagerAlreadyOpen
            End If
            ' The data source is preselected only when a current application context exists;
            ' otherwise the form opens without one.
            objAuditManager.cboDataSource.SelectedValue = objCurrentContext.DataSourceID
        End If
        ' Opens the form as an MDI child, whether it was newly created or reused.
        FENSALIXFormOpener.OpenFormMDI(objAuditManager)
    End Sub

End Class

' Implements a reports context panel that lists the printable reports for the current application
' context in a grid and drives a linked report toolbar. It also defines a grid command that opens
' the message history for the selected record. When the panel loads, it points the toolbar at the
' context and collects the context's printable items, plus a default report when one applies, into
' a shared list. It then prepares the table and its data view and binds the grid. The grid's
' GridLoaded handler turns that list into rows. Row selection and the all/selected radio buttons
' both feed SelectedReportChanged, which reconfigures the toolbar, and ClearContextItems undoes
' this state.
Imports EvlaVan.TorbeRel.VallaDor

<System.ComponentModel.ToolboxItem(True)> _
Public Class CCCReportContextPanel


    ''' <summary>
    ''' Chains to the three-argument constructor with the default caption and report images, so a
    ''' panel created without arguments is set up the same way.
    ''' </summary>
    Public Sub New()
        Me.New(Caption:="Reports", Image:=BrivaBexResourcesLibrary.ReportSmall, LargeImage:=BrivaBexResourcesLibrary.ReportLarge)
    End Sub

    ''' <summary>
    ''' The toolbar is created after InitializeComponent so it is added on top of the designer's
    ''' controls, and SetProperties runs last once every control exists.
    ''' </summary>
    Public Sub New(ByVal Caption As String, ByVal Image As Image, ByVal LargeImage As Image)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        CreateReportToolbar()

        SetProperties(Caption, Image, LargeImage)
    End Sub

    ''' <summary>
    ''' The table is only reset when the grid already has one. Emptying the printable-item list
    ''' matters because the GridLoaded handler adds rows only when that list has entries, so a
    ''' cleared panel produces no rows.
    ''' </summary>
    Protected Overrides Sub ClearContextItems()
        If Me.grdContextItem.DataTable IsNot Nothing Then
            With Me.grdContextItem.GetTable(Of CCC_vReportsWithDataSourceLinksDataTable)
                .IgnoreReportScreenContextWhenLoading = False
                .Clear()
                .HasLoadedData = True
            End With
            Me.grdContextItem.DataGrid.SetDataBinding(Nothing, String.Empty)
        End If
        Me.grdContextItem.Enabled = False
        m_uidCurrentDatasource = Nothing
        Me.ReportToolbar.ClearToolbar()
        Me.grpRowsToUse.Enabled = False
        m_CurrentPrintableItems.Clear()
    End Sub
    Protected Overrides Sub SetupCommands()
        Me.btnCentral.Image = BrivaBexResourcesLibrary.ReportSmall
    End Sub
    ''' <summary>
    ''' The toolbar's context is refreshed on every load, so reports run against the context that is
    ''' current now rather than the one from an earlier load.
    ''' </summary>
    Protected Overrides Sub LoadContextItemsIfRequired()
        '*** 14/4/11 Set datasource in ReportToolbar to current context   
        Me.ReportToolbar.MyContext = Me.MyContext
        Dim PrintableItems() As ICCCPrintableItem = MyContext.GetPrintableItems
        LoadContextItems(PrintableItems)
    End Sub
    Public Overridable ReadOnly Property IsForMessages() As Boolean
        Get
            Return False
        End Get
    End Property
    Protected Overridable Function GetPanelContextName() As String
        Return "Reports Context Panel"
    End Function
    ''' <summary>
    ''' The list is cleared before being refilled, so repeated loads do not duplicate items. A null
    ''' or empty array leaves only the default report, if AddDefaultReport adds one. The data source
    ''' ID is captured first because UpdateContextTableDataView filters with it. Rows are not added
    ''' here; the GridLoaded handler builds them from the list.
    ''' </summary>
    Protected Overridable Sub LoadContextItems(ByVal items() As VallaDor.ICCCPrintableItem)
        m_uidCurrentDatasource = MyContext.DataSourceID
        Me.grpRowsToUse.Enabled = AllowUseSelectedReportOption

        'get and combine the sources of available report
        m_CurrentPrintableItems.Clear()
        If items IsNot Nothing AndAlso items.Length > 0 Then
            m_CurrentPrintableItems.AddRange(items)
        End If
        AddDefaultReport()

        Dim tbl As CCC_vReportsWithDataSourceLinksDataTable = GetContextTable()
        Dim dstView As CCCDataViewDataSet = GetContextTableDataView(tbl, Me.grdContextItem)
        ' Column layout and sort order are applied only while the grid reports it has not been
        ' initialised, so they are set up once per grid rather than on every load.
        InitialiseContextTableDataView(tbl, dstView, Me.grdContextItem.GetHasBeenInitialised())
        UpdateContextTableDataView(tbl, dstView)
        SetCustomContextName()
        EnableContextGrid()
        ' Binding happens last, after the view has been filtered and the custom context name set.
        Me.grdContextItem.SetDataSource(tbl, dstView)
    End Sub

    Protected Overridable Sub EnableContextGrid()
        Me.grdContextItem.Enabled = True
    End Sub

    ''' <summary>
    ''' The result has the form "Reports Context Panel,&lt;context name&gt;", and overriding
    ''' GetPanelContextName changes the first part.
    ''' </summary>
    Protected Overridable Sub SetCustomContextName()
        '20/01/2011 - put the tablename in the custom context otherwise couldn't disinguish between 
        '             the different dataviews
        Me.grdContextItem.CustomContextName = GetPanelContextName() & "," & MyContext.ContextName
    End Sub

    Protected Overridable Sub UpdateContextTableDataView(ByVal tblContext As CCC_vReportsWithDataSourceLinksDataTable, ByVal dstView As CCCDataViewDataSet)
        ' Filtering uses whether the panel is for messages (False here unless overridden) and the
        ' data source ID stored by LoadContextItems.
        tblContext.UpdateDataViewForContextPanel(dstView, Me.IsForMessages, m_uidCurrentDatasource)
    End Sub

    Protected Overridable Function GetContextTableDataView(ByVal tblContext As CCC_vReportsWithDataSourceLinksDataTable, _
                                                            ByVal grdContext As CCCWinDataGrid) As CCCDataViewDataSet
        Return grdContext.GetView(tblContext)
    End Function

    Protected Overridable Sub InitialiseContextTableDataView(ByVal tblContext As CCC_vReportsWithDataSourceLinksDataTable, _
                                                                                    ByVal dstView As CCCDataViewDataSet, _
                                                                                    ByVal HasBeenInitialised As Boolean)
        If Not HasBeenInitialised Then
            InitialiseContextTableDataViewAddCcolumns(dstView, tblContext)
            InitialiseContextTableDataViewSetColumnSortOrder(dstView, tblContext)
        End If
    End Sub

    Protected Overridable Sub InitialiseContextTableDataViewSetColumnSortOrder(ByVal dstView As CCCDataViewDataSet, ByVal tblContext As CCC_vReportsWithDataSourceLinksDataTable)
        dstView.SortOrders.SetColumnSortOrder(SortDirection.Ascending, tblContext.ReportNameColumn)
    End Sub

    ''' <summary>
    ''' Report name and screen context are forced into the view. The tooltip column is shown as a
    ''' 30-wide indicator icon rather than as text.
    ''' </summary>
    Protected Overridable Sub InitialiseContextTableDataViewAddCcolumns(ByVal dstView As CCCDataViewDataSet, ByVal tblContext As CCC_vReportsWithDataSourceLinksDataTable)
        dstView.Columns.AddAllColumns(False, False)
        dstView.Columns.EnsureColumnsAreSelected(True, False, tblContext.ReportNameColumn)
        dstView.Columns.EnsureColumnsAreSelected(False, False, tblContext.ScreenContextColumn)

        Dim ColumnRow As CCC_DataView_ColumnRow = dstView.Columns.EnsureColumnIsSelected(True, False, tblContext.TooltipColumn)
        ColumnRow.UseIndicatorIcon = True
        ColumnRow.ColumnWidth = 30
    End Sub

    ''' <summary>
    ''' Metadata is inferred before the CountOfMessages definition is changed, so the column lookup
    ''' in GetContextTableAddCountOfMessageColumn can find it. Its expression is rewritten on each
    ''' load to match the current context.
    ''' </summary>
    Protected Overridable Function GetContextTable() As CCC_vReportsWithDataSourceLinksDataTable
        Dim tblContext As CCC_vReportsWithDataSourceLinksDataTable = Me.grdContextItem.GetTable(Of CCC_vReportsWithDataSourceLinksDataTable)
        tblContext.InferMissingMetaData()
        GetContextTableAddCountOfMessageColumn(tblContext.DataSourceDefinition)
        tblContext.IgnoreReportScreenContextWhenLoading = False
        Return tblContext
    End Function

    ''' <summary>
    ''' Nothing changes when the definition has no CountOfMessages column. The expression adds
    ''' email, document and SMS counts for each report, and ISNULL turns a missing count into 0.
    ''' </summary>
    Protected Overridable Sub GetContextTableAddCountOfMessageColumn(ByVal dsDefinition As CCCDataSourceDataSet)
        Dim CountOfMessagesColumnRow As CCC_DataSource_ColumnRow = dsDefinition.Columns.FindByDataSourceColumnName("CountOfMessages")
        If CountOfMessagesColumnRow IsNot Nothing Then


            ' On a details form the counts are limited to the selected row's primary key. Single
            ' quotes are doubled so the key fits inside the SQL string literal; for example, A'1
            ' becomes A''1.
            If MyContext.IsDetailsForm Then
                CountOfMessagesColumnRow.ColumnExpressionText = "ISNULL((SELECT COUNT(*) FROM <systemvalue:MessageStoreDatabase>.[dbo].[_CCC_Email] E WHERE E.ReportID = [_CCC_vReportsWithDataSourceLinks].[ReportID] AND RowPrimaryKeyValue = '" + MyContext.GetSelectedItem.RowPrimaryKey.ToString.Replace("'", "''") + "') ,0)" + vbLf + _
                "                + ISNULL((SELECT COUNT(*) FROM <systemvalue:MessageStoreDatabase>.[dbo].[_CCC_Document] D WHERE D.ReportID = [_CCC_vReportsWithDataSourceLinks].[ReportID] AND RowPrimaryKeyValue = '" + MyContext.GetSelectedItem.RowPrimaryKey.ToString.Replace("'", "''") + "'),0)" + vbLf + _
                "                + ISNULL((SELECT COUNT(*) FROM <systemvalue:MessageStoreDatabase>.[dbo].[_CCC_SMS] S WHERE S.ReportID = [_CCC_vReportsWithDataSourceLinks].[ReportID] AND RowPrimaryKeyValue = '" + MyContext.GetSelectedItem.RowPrimaryKey.ToString.Replace("'", "''") + "'),0)"
            Else
                ' Outside a details form the counts cover every message for the report, whatever
                ' the row.
                CountOfMessagesColumnRow.ColumnExpressionText = "ISNULL((SELECT COUNT(*) FROM <systemvalue:MessageStoreDatabase>.[dbo].[_CCC_Email] E WHERE E.ReportID = [_CCC_vReportsWithDataSourceLinks].[ReportID]) ,0)" + vbLf + _
            "            + ISNULL((SELECT COUNT(*) FROM <systemvalue:MessageStoreDatabase>.[dbo].[_CCC_Document] D WHERE D.ReportID = [_CCC_vReportsWithDataSourceLinks].[ReportID]),0)" + vbLf + _
            "            + ISNULL((SELECT COUNT(*) FROM <systemvalue:MessageStoreDatabase>.[dbo].[_CCC_SMS] S WHERE S.ReportID = [_CCC_vReportsWithDataSourceLinks].[ReportID]),0)"
            End If
        End If

    End Sub
    ''' <summary>
    ''' The default report is added only for a grid context whose data table exists, allows
    ''' reloading, and has IsAvailableForReports set. A null flag counts as False through
    ''' GetValueOrDefault. Because it runs after the context items are added, it ends up last in the
    ''' list.
    ''' </summary>
    Protected Overridable Sub AddDefaultReport()
        'Add in the default message for the given datasource
        If MyContext IsNot Nothing AndAlso MyContext.IsGrid Then

            Dim dt As CCCDataTable = MyContext.GetDataTable
            If dt IsNot Nothing AndAlso dt.AllowReloadData Then
                If dt.DataSourceDefinitionRow.IsAvailableForReports.GetValueOrDefault Then
                    Dim r As CCCDefaultReportPrintableItem = CreateCCCDefaultReportPrintableItemCommand(MyContext)
                    r.Initialise(MyContext, Me)
                    m_CurrentPrintableItems.Add(r)
                End If
            End If
        End If
    End Sub

    Protected Overridable Function CreateCCCDefaultReportPrintableItemCommand(ByVal Context As EvlaVan.TorbeRel.BrivaBex.ICCCApplicationContext) As CCCDefaultReportPrintableItem
        ' The item is created through the object factory with the panel passed in, and the caller
        ' then initialises it with the context and panel.
        Return CCCObjectFactory.CreateObject(Of CCCDefaultReportPrintableItem)(Me)
    End Function


    ''' <summary>
    ''' The panel is accessible only while the reporting feature is enabled.
    ''' </summary>
    Public Overrides Function GetIsPanelAccessible() As Boolean
        Return CCCFeatures.IsReportingEnabled
    End Function

    Private Sub CCCReportContextPanel_IsSelectedChanged(sender As Object, e As EventArgs) Handles Me.IsSelectedChanged

        Dim cmlst As CCCCommandList = Me.grdContextItem.GetCommands(False)

        ' A selected panel enables the grid commands and a deselected one disables them. The
        ' comparison skips the assignment and the trace when the value would not change.
        If cmlst.TemporarilyDisableAllCommands <> Not IsSelected Then

            'as the contextpanel starts off as deselected, don't write a message until its actually means disabling has occured
            CCCTrace.TraceMessage("{0} grid commands on Context Panel: {1}", IIf(IsSelected, "Enabling", "Disabling"), Me.Name)
            cmlst.TemporarilyDisableAllCommands = Not IsSelected
        End If
    End Sub


    Private Sub grdContextItem_GridRefreshed(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdContextItem.GridLoaded
        If m_CurrentPrintableItems.Count > 0 Then
            ' One GUID is generated per pass and shared by every row added in it.
            Dim PrintableUID As Guid = Guid.NewGuid
            For Each pritem As ICCCPrintableItem In m_CurrentPrintableItems
                ' Each row carries the printable item and its description, and the tooltip is
                ' copied afterwards.
                Dim ReportRow As EvlaVan.TorbeRel.VallaDor.FENSALIX_vReportsWithDataSourceLinksRow = DirectCast(Me.grdContextItem.DataTable, EvlaVan.TorbeRel.VallaDor.FENSALIX_vReportsWithDataSourceLinksDataTable).AddRow(PrintableUID, pritem, pritem.ItemDescription)
                ReportRow.Tooltip = pritem.ItemTooltip
            Next
        End If
    End Sub

    ''' <summary>
    ''' These hold the data source ID from the last load (Nothing after clearing) and the printable
    ''' items that the next GridLoaded turns into rows.
    ''' </summary>
    Private m_uidCurrentDatasource As Guid
    Private m_CurrentPrintableItems As New List(Of EvlaVan.TorbeRel.VallaDor.ICCCPrintableItem)
    Private Sub grdContextItem_SelectedRowChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdContextItem.SelectedRowChanged
        SelectedReportChanged(sender, e)
    End Sub

    ''' <summary>
    ''' This is True only for a grid context whose data table has a single-column primary key. A
    ''' composite two-column key gives False, which disables the rows group and forces all rows in
    ''' SelectedReportChanged.
    ''' </summary>
    Private ReadOnly Property AllowUseSelectedReportOption() As Boolean
        Get
            Dim blnAllowSelect As Boolean
            If MyContext IsNot Nothing Then
                Dim dt As CCCDataTable = MyContext.GetDataTable
                If MyContext.IsGrid AndAlso dt IsNot Nothing AndAlso dt.PrimaryKey.Length = 1 Then
                    blnAllowSelect = True
                Else
                    blnAllowSelect = False
                End If
            Else
                blnAllowSelect = False
            End If
            Return blnAllowSelect
        End Get
    End Property


    ''' <summary>
    ''' The toolbar is hooked to the context lazily here in case it was not set during loading.
    ''' </summary>
    Protected Overridable Sub SelectedReportChanged(ByVal sender As Object, ByVal e As EventArgs)
        If Me.ReportToolbar.MyContext Is Nothing AndAlso MyContext IsNot Nothing Then
            'hook the report toolbar up to the current context (which is in MdiParent) so that the report can
            'get to it.
            Me.ReportToolbar.MyContext = Me.MyContext
        End If
        ' "Selected rows only" applies only when the option is both allowed and chosen, so a stale
        ' radio selection is ignored once the context stops allowing it.
        Dim SelectedOnly As Boolean = AllowUseSelectedReportOption AndAlso Me.optSelectedRows.Checked
        CCCReportLibrary.SetReportToolbar(Me.grdContextItem, Me.ReportToolbar, False, SelectedOnly)
    End Sub

    Private Sub btnCentral_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCentral.Click
        OpenCentralScreen()
    End Sub
    Protected Overridable Sub OpenCentralScreen()

        CCCFormOpener.OpenFormMDI(CCCObjectFactory.CreateObject(Of CCCReportSelectionForm)(Me))
    End Sub

    ''' <summary>
    ''' Both radio buttons share this handler. Changes before the panel is created are ignored. Only
    ''' the newly checked button acts, because the button being unchecked also raises the event, so
    ''' the toolbar refreshes once per switch.
    ''' </summary>
    Private Sub optAllRows_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAllRows.CheckedChanged, optSelectedRows.CheckedChanged
        If Me.Created Then
            Dim RadioButton As CCCRadioButton = TryCast(sender, CCCRadioButton)
            If RadioButton IsNot Nothing Then
                If RadioButton.Checked Then
                    SelectedReportChanged(sender, e)
                End If
            End If
        End If
    End Sub

    Public WithEvents ReportToolbar As CCCReportToolbar
    ''' <summary>
    ''' The toolbar is built in code through the object factory rather than by the designer. It is
    ''' marked as a linked report with its SSRS and URL preview commands hidden, and anchored
    ''' bottom-right.
    ''' </summary>
    Private Sub CreateReportToolbar()

        Me.ReportToolbar = CCCObjectFactory.CreateObject(Of CCCReportToolbar)()
        With Me.ReportToolbar
            .Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            .AutoSize = True
            .AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
            .BackColor = System.Drawing.Color.Transparent
            .Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            .IsLinkedReport = True
            .Location = New System.Drawing.Point(-207, 363)
            .MyContext = Nothing
            .Name = "ReportToolbar"
            .PreviewSSRSCommand.IsVisible = False
            .PreviewURLCommand.IsVisible = False
            .Size = New System.Drawing.Size(424, 32)
            .TabIndex = 3
        End With
        Me.Controls.Add(Me.ReportToolbar)
        ' BringToFront keeps the toolbar drawn above the designer's controls that overlap it.
        Me.ReportToolbar.BringToFront()

    End Sub
End Class

''' <summary>
''' A grid command, bound to Ctrl+Alt+H, that opens the message explorer for the record selected in
''' the current context.
''' </summary>
Public Class CCCMessageHistoryCommand
    Inherits CCCbaseGridCommand

    Public Sub New()
        SetProperties("History...",
                      "View history of all messages for the current record",
                      BrivaBexResourcesLibrary.MessageHistory,
                      New Keys() {Keys.H Or Keys.Control Or Keys.Alt}
                      )
    End Sub

    ''' <summary>
    ''' The context is read when the command runs, and nothing opens when there is no context or no
    ''' selected row.
    ''' </summary>
    Protected Overrides Sub ExecuteCore(ctl As Control)
        Dim Context As ICCCApplicationContext = CCCApplicationContext.GetCurrentContext
        If Context IsNot Nothing Then
            Dim Row As CCCDataRow = Context.GetSelectedItem
            If Row IsNot Nothing Then
                Dim MessageExplorer As CCCMessageExplorer = CCCObjectFactory.CreateObject(Of CCCMessageExplorer)(Me)
                MessageExplorer.InitialiseFormForDataRow(Row)
                CCCFormOpener.OpenFormMDI(MessageExplorer, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The command is visible only when the base allows it and the current context exists and is
    ''' not a grid, which limits it to single-record screens.
    ''' </summary>
    Public Overrides Function GetIsVisible() As Boolean
        Dim blnVisible As Boolean = MyBase.GetIsVisible
        If blnVisible Then
            blnVisible = blnVisible AndAlso MyContext IsNot Nothing AndAlso Not MyContext.IsGrid
        Else
            blnVisible = False
        End If
        Return blnVisible
    End Function
    ''' <summary>
    ''' The context is looked up again on each access rather than stored, so it follows whichever
    ''' context is current.
    ''' </summary>
    Protected ReadOnly Property MyContext() As EvlaVan.TorbeRel.BrivaBex.ICCCApplicationContext
        Get
            Return BrivaBex.FENSALIXApplicationContext.GetCurrentContext
        End Get
    End Property
End Class

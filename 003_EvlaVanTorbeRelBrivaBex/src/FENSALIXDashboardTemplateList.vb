' A list form that shows dashboard tab templates in a grid with an extra copy button. The
' constructor creates the copy command, registers it once in the grid's command list, binds it to
' the button and hides bulk updates. On load it builds a data view over the Tab table. The view
' selects the key and name columns, keeps only template rows, sorts them by name and binds them to
' the grid.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXDashboardTemplateList

    Public Sub New()
        InitializeComponent()
        Dim CommandList As FENSALIXCommandList = grdTemplate.GetCommands(True)
        Dim CopyTabTemplateCommand As FENSALIXCopyTabTemplateCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXCopyTabTemplateCommand)()
        ' EnsureCommandIsAdded keeps the copy command from being registered twice in the grid's
        ' command list.
        CommandList.EnsureCommandIsAdded(CopyTabTemplateCommand)
        cbtnCopy.Command = CopyTabTemplateCommand
        grdTemplate.AddCustomButtons(cbtnCopy)
        grdTemplate.BulkUpdatesCommand.IsVisible = False
    End Sub

    Private Sub FENSALIXDashboardTemplateList_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Dim TabTemplateDataSet As FENSALIXDashboardTabTemplateDataSet = FENSALIXObjectFactory.CreateObject(Of FENSALIXDashboardTabTemplateDataSet)()
        Dim TemplateDataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(TabTemplateDataSet.Tab)
        'In the templated dashboard the tabid == tabtemplateid
        TemplateDataView.Columns.EnsureColumnsAreSelected(False, False, TabTemplateDataSet.Tab.TabIDColumn, TabTemplateDataSet.Tab.TabTemplateIDColumn)
        TemplateDataView.Columns.EnsureColumnsAreSelected(True, False, TabTemplateDataSet.Tab.TemplateNameColumn)
        ' Only rows with IsTabTemplate True are listed, the same flag the details form sets on new
        ' rows.
        TemplateDataView.Filters.SetColumnFilter(TabTemplateDataSet.Tab.IsTabTemplateColumn, True)
        TemplateDataView.SortOrders.SetColumnSortOrder(VallaDor.SortDirection.Ascending, TabTemplateDataSet.Tab.TemplateNameColumn)

        grdTemplate.SetDataSource(TabTemplateDataSet.Tab, TemplateDataView)
    End Sub
End Class

' Shows a form that manages the default views of one data source in a grid. MyDataSourceID must be
' set before the form loads. On load, the data source metadata is looked up, its caption goes into
' the title, and the grid is built. New grid rows are stamped with the same ID, and the details
' form is given that ID and ScreenContext.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXDefaultViewManager
    Private _MyDataSourceID As Guid
    Property MyDataSourceID() As Guid
        Get
            Return _MyDataSourceID
        End Get
        Set(ByVal value As Guid)
            _MyDataSourceID = value
        End Set
    End Property

    Private _ScreenContext As String = Nothing
    Property ScreenContext() As String
        Get
            Return _ScreenContext
        End Get
        Set(ByVal value As String)
            _ScreenContext = value
        End Set
    End Property

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Runs the base load first, then resolves the data source. For a caption "Orders", the title
    ''' becomes "Default View Manager (Orders)".
    ''' </summary>
    Protected Overrides Sub OnLoadSafe(ByVal e As System.EventArgs)
        MyBase.OnLoadSafe(e)

        ' Perform other initialisation here 
        Dim dsDataSource As FENSALIXDataSourceDataSet

        'get the matching record using the current record's data source id
        dsDataSource = FENSALIXMetaData.FindDataSource(MyDataSourceID)

        ' If MyDataSourceID matches no data source, loading stops with this exception before the
        ' grid is filled.
        If dsDataSource Is Nothing Then
            Throw New FENSALIXTechnicalException("No data source found for MyDataSourceID:" & MyDataSourceID.ToString)
        End If

        Me.Text = "Default View Manager" & " (" & dsDataSource.DataSourceRow.Caption & ")"

        LoadDefaultViewsGrid()
    End Sub

    Private Sub LoadDefaultViewsGrid()
        Dim dtDefaultViews As FENSALIX_DataView_DefaultViewDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataView_DefaultViewDataTable)(Me)

        Dim dvOur As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(dtDefaultViews)

        ' Rows are grouped by whether the default view is shared, and the name, applies-to,
        ' context and fixed columns are shown.
        dvOur.Columns.EnsureColumnIsSelected(True, False, dtDefaultViews.IsSharedDefaultViewColumn).IsGroupingColumn = True
        dvOur.Columns.EnsureColumnsAreSelected(True, False, dtDefaultViews.DataViewNameColumn, dtDefaultViews.AppliesToColumn, dtDefaultViews.ViewContextColumn, dtDefaultViews.IsFixedColumn)

        ' Now do Filtering
        Dim DataSourceID As Guid = MyDataSourceID
        ' Only rows for this data source that have a blank report ID are listed, sorted by view
        ' name in ascending order.
        dvOur.Filters.SetColumnFilter(dtDefaultViews.DataSourceIDColumn, DataSourceID)
        dvOur.Filters.SetColumnFilter(dtDefaultViews.ReportIDColumn, Nothing, FilterOperator.OperatorIsBlank)
        dvOur.SortOrders.SetColumnSortOrder(SortDirection.Ascending, dtDefaultViews.DataViewNameColumn)

        ' Associate the DataView with a grid on your form
        grdDefaultViews.SetDataSource(dtDefaultViews, dvOur)
    End Sub

    ''' <summary>
    ''' New rows are stamped with this form's data source ID, so they match the grid's data source
    ''' filter.
    ''' </summary>
    Private Sub grdDefaultViews_CustomDefaultValues(ByVal sender As Object, ByVal e As FENSALIXDataRowEventArgs) Handles grdDefaultViews.CustomDefaultValues
        Dim DataSourceID As Guid = MyDataSourceID
        DirectCast(e.Row, FENSALIX_DataView_DefaultViewRow).DataSourceID = DataSourceID
    End Sub

    Private Sub grdDefaultViews_CreateDetailsForm(ByVal sender As Object, ByVal e As BrivaBexDetailsFormEventArgs) Handles grdDefaultViews.CreateDetailsForm
        Dim frmDefaultViewsDetails As FENSALIXDataSourceColumnOptionsDefaultViewsDetails = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataSourceColumnOptionsDefaultViewsDetails)(Me)
        ' The details form is given the same data source ID and the screen context, which may
        ' still be Nothing if it was never set.
        frmDefaultViewsDetails.Initialise(MyDataSourceID, ScreenContext)
        e.DetailsForm = frmDefaultViewsDetails
    End Sub

End Class

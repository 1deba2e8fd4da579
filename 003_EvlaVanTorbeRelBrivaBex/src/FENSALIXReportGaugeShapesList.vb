' List form for report gauge shapes, set up when the form loads. Delete goes through
' FENSALIXGridDeleteNoneFixedDataCommand. The gauge shape table is bound with its default view,
' and the fixed-flag column is made sure to be selected. Columns are sized to fit the grid.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXReportGaugeShapesList
    Inherits FENSALIXBaseSearchForm

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Protected Overrides Sub OnLoadSafe(ByVal e As System.EventArgs)
        MyBase.OnLoadSafe(e)

        grdGaugeShapes.DeleteCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXGridDeleteNoneFixedDataCommand)(Me)

        'table
        Dim GaugeGaugeShapesTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Report_GaugeShapeDataTable)(Me)

        Dim GaugeShapeDataView = FENSALIXDataViewDataSet.CreateDataViewDefault(GaugeGaugeShapesTable)
        Dim GaugeShapesColumns = GaugeShapeDataView.Columns
        GaugeShapesColumns.EnsureColumnsAreSelected(False, False, GaugeGaugeShapesTable.IsFixedColumn)

        ' Set before the data source is assigned, so the columns are sized when they are first
        ' shown.
        grdGaugeShapes.SizeColumnstoFitGrid = True
        grdGaugeShapes.SetDataSource(GaugeGaugeShapesTable, GaugeShapeDataView)
    End Sub
End Class

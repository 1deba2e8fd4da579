Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Details screen of one data source: the data source row, and in grdColumns the columns it holds.
''' </summary>
Public Class FENSALIXDataSourceManagerDetails
    Inherits FENSALIXDataSourceManagerDetailsInner

    Friend WithEvents grdColumns As FENSALIXWinDataGrid
    ' The form's components, where the data binding adds the binding source of the data source row.
    Private components As System.ComponentModel.IContainer

    Public Sub New()
        MyBase.New()
        grdColumns = New FENSALIXWinDataGrid()
        grdColumns.Name = "grdColumns"
        grdColumns.Dock = DockStyle.Fill
        Me.Controls.Add(grdColumns)
    End Sub

    Public Property ScreenContext As String

    Public Property OpenedFromScreenID As Guid?

    ''' <summary>The control of the calling screen that had focus when this screen was opened.</summary>
    Public Property FocusedControl As Control

    Public ReadOnly Property DataSourceObjectType As DataSourceObjectType
        Get
            Return DataRow.DataSourceObjectTypeForRow
        End Get
    End Property

    Public ReadOnly Property IsOLEDB As Boolean
        Get
            Return DataSourceObjectType = VallaDor.DataSourceObjectType.Access OrElse DataSourceObjectType = VallaDor.DataSourceObjectType.Excel
        End Get
    End Property

    Public ReadOnly Property HasChanges As Boolean
        Get
            Return HasUserEditedData
        End Get
    End Property

    Public Overrides Sub InitialiseFormForDataRowCore(ByVal Row As Object, ByVal MakeFieldsReadOnly As Boolean)
        MyBase.InitialiseFormForDataRowCore(Row, MakeFieldsReadOnly)
        ' The grid lists this data source's columns only (the data set holds just its row).
        Dim ColumnsView = FENSALIXDataViewDataSet.CreateDataViewDefault(DataSet.Columns)
        ColumnsView.Filters.SetColumnFilter(DataSet.Columns.DataSourceIDColumn, DataRow.DataSourceID).IsUserEditable = False
        grdColumns.SetDataSource(DataSet.Columns, ColumnsView)
    End Sub

End Class

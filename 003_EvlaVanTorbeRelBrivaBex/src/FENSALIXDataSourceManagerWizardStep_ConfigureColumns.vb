' Rebuilds the wizard row's column metadata from a schema and shows the resulting column table in
' a grid. This happens only when the wizard arrives at the step moving forward. The schema comes
' from a different source depending on the row's object type. When the wizard moves forward,
' validation requires the grid to hold at least one row. Both properties cast objects held by the
' wizard, so the wizard must be a data source manager wizard and its data set must be editable.
Imports EvlaVan.TorbeRel.VallaDor
Imports System.Windows.Forms

''' <summary>
''' Wizard Step for configuring the columns of a data source.
''' </summary>
Public Class FENSALIXDataSourceManagerWizardStep_ConfigureColumns
  Inherits FENSALIXBaseWizardStep


  Public Sub New()
    Me.InitializeComponent()
  End Sub

  Public Shadows ReadOnly Property MyWizard() As FENSALIXDataSourceManagerWizard
    Get
      Return DirectCast(MyBase.MyWizard, FENSALIXDataSourceManagerWizard)
    End Get
  End Property

  Public ReadOnly Property MyDataSet() As FENSALIXDataSourceDataSetEditable
    Get
      Return DirectCast(Me.MyWizard.DataSet, FENSALIXDataSourceDataSetEditable)
    End Get
  End Property

  Protected Overrides Sub OnWizardArriveAtStep(ByVal sender As Object, ByVal e As WizardArgs)
    MyBase.OnWizardArriveAtStep(sender, e)
    ' Only forward arrival reloads the columns, so coming back from a later step keeps the grid as
    ' the user left it.
    If e.Direction = NavigationDirection.Forward Then
      Me.RefreshColumns()

      Dim cols As FENSALIX_DataSource_ColumnDataTable = Me.MyDataSet.Columns
      cols.HasLoadedData = True
      Dim v As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(cols)
      ' Adds every table column to the view with both flags off. The calls below then select the
      ' columns to show and sort them by source column name.
      v.Columns.AddAllColumns(False, False)
      v.Columns.EnsureColumnsAreSelected(True, False, cols.DataSourceColumnNameColumn, cols.CodeDataTypeColumn)
      v.Columns.EnsureColumnsAreSelected(True, True, cols.CaptionColumn)
      v.Columns.EnsureColumnsAreSelected(True, False, cols.LookupDataSourceNameColumn)
      v.SortOrders.SetColumnSortOrder(SortDirection.Ascending, cols.DataSourceColumnNameColumn)
      Me.grdColumns.SetDataSource(cols, v)
    End If
  End Sub

  Protected Overrides Sub OnWizardValidateStep(ByVal sender As Object, ByVal e As WizardArgs)
    If e.Direction = NavigationDirection.Forward Then
      ' Counts rows in the grid's table, which is the editable data set's column table set on
      ' arrival.
      If Me.grdColumns.DataTable.Rows.Count = 0 Then
        e.BrokenRules.Add("At least one column of the data source must be selected.")
      End If
    End If
    MyBase.OnWizardValidateStep(sender, e)
  End Sub

  Private Sub RefreshColumns()
    Dim row As FENSALIX_DataSourceRow = DirectCast(Me.MyWizard.DataRow, FENSALIX_DataSourceRow)
    ' Fails early, because every branch below reads the object type's value.
    FENSALIXCheck.CheckCondition(row.DataSourceObjectType.HasValue, "DataSourceObjectType cannot be null")

    Dim schema As FENSALIXDatabaseSchemaDataSet = Nothing
    ' Each object type takes its schema from its own source. A type matching no branch leaves the
    ' schema as Nothing and the columns unchanged.
    If row.DataSourceObjectType.Value = DataSourceObjectType.StoredProcedure Then
      Dim info As FENSALIXDatabaseConnectInfo = FENSALIX_DatabaseDataTable.GetDBInfo(row.DatabaseName)
      schema = FENSALIXDatabaseSchemaLibrary.GetInstance().GetSchema(info, row.DataSourceName, False)
    ElseIf row.DataSourceObjectType.Value = DataSourceObjectType.SQLText Then
      schema = FENSALIXDatabaseSchemaLibrary.GetInstance().GetSchemaFromSQLText(row.SQLText, row.DataSourceName)
    ElseIf row.DataSourceObjectType.Value = DataSourceObjectType.Access OrElse row.DataSourceObjectType.Value = DataSourceObjectType.Excel Then
      ' When OLEDB sources are disabled, the step exits and leaves the existing columns as they
      ' are.
      If Not FENSALIXFeatures.AllowOLEDBDataSources Then Exit Sub
      schema = FENSALIXDataSourceDataSet.GetSchemaForOLEDBDataSource(FENSALIXDataSourceDataSet.CreateOLEDBConnectionType(row.DataSourceObjectType.Value, row.OLEDBFilePath, row.OLEDBPassword), row)
    ElseIf row.DataSourceObjectType.Value = DataSourceObjectType.Standard Then
      schema = FENSALIXDatabaseSchemaLibrary.GetInstance().GetSchemaFromStoredProcedure(row.DataSourceName, row.DatabaseName)
    End If

    If schema IsNot Nothing Then
      FENSALIXMetaDataLibrary.UpdateDataSourceColumns(row, schema)
    End If
  End Sub

End Class

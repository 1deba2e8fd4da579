' A user control that edits the lookup settings of a data source column row: lookup type, lookup
' database, lookup data source and lookup column. The three combos cascade. The database list
' feeds the data source list, and the chosen data source feeds the column list. InitialiseControl
' builds all three in that order, and the ValueChanged handlers rebuild only the lists further
' down. EnsureDataBindingsAreWritten copies the combo values back into the row, and
' InitialiseFormForDataRow fills in an empty lookup database.
Imports System.ComponentModel
Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCColumnLookupControls
    Inherits CCCbaseDetailsFormUserControl(Of EvlaVan.TorbeRel.VallaDor.CCC_DataSource_ColumnRow, Global.EvlaVan.TorbeRel.VallaDor.FENSALIXDataSourceDataSetEditable)

    ''' <summary>
    ''' Runs the base setup and SetupControls first. If LookupDatabaseLogicalName is empty, it takes
    ''' the DatabaseName of the first DataSource row in DataSet. Len returns 0 for Nothing, so both
    ''' null and empty names get this default. Nothing is changed when DataSet is Nothing.
    ''' </summary>
    Protected Overrides Sub InitialiseFormForDataRow(Row As CCC_DataSource_ColumnRow, MakeFieldsReadOnly As Boolean)
        MyBase.InitialiseFormForDataRow(Row, MakeFieldsReadOnly)
        SetupControls()
        If Len(Row.LookupDatabaseLogicalName) = 0 AndAlso Not DataSet Is Nothing Then
            Dim strFirstDatabaseName = DataSet.DataSource(0).DatabaseName
            Row.LookupDatabaseLogicalName = strFirstDatabaseName
        End If

    End Sub

    ''' <summary>
    ''' Runs the base write first, then pushes each lookup combo value into its row column.
    ''' SetItemDataIfChanged only updates a column whose value differs. The two data source combo
    ''' values are converted to String before they are written.
    ''' </summary>
    Public Overrides Function EnsureDataBindingsAreWritten() As CCCBrokenRulesList
        Dim res = MyBase.EnsureDataBindingsAreWritten()
        With DataRow.Table
            DataRow.SetItemDataIfChanged(.LookupTypeColumn, LookupTypeCccField.Value)
            DataRow.SetItemDataIfChanged(.LookupDatabaseLogicalNameColumn, cboDatabase.Value)
            DataRow.SetItemDataIfChanged(.LookupDataSourceNameColumn, CCCDataTypeConverter.Convert(Of String)(cboLookupDataSourceName.Value), True, True)
            DataRow.SetItemDataIfChanged(.LookupDataSourceColumnNameColumn, CCCDataTypeConverter.Convert(Of String)(cboLookupDataSourceColumnName.Value), True, True)
        End With
        Return res
    End Function

    Private Sub cboDatabase_ValueChanged(sender As Object, e As EventArgs) Handles cboDatabase.ValueChanged
        ' The Created check ignores value changes that fire before the control exists. Any error
        ' is shown on the owning form, so it does not escape the event.
        If Created Then
            Try
                SetupLookupDataSources()
            Catch ex As Exception
                CCCMessagePresentation.ShowExceptionMessage(ex, FindForm, Nothing)
            End Try
        End If
    End Sub

    Private Sub cboLookupDataSourceName_ValueChanged(sender As Object, e As EventArgs) Handles cboLookupDataSourceName.ValueChanged
        If Created Then
            Try
                SetupLookupColumns()
            Catch ex As Exception
                CCCMessagePresentation.ShowExceptionMessage(ex, FindForm, Nothing)
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Hidden from the designer's property grid and never written into designer code. It only shows
    ''' or hides the lookup type field.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ShowLookupType() As Boolean
        Get
            Return LookupTypeCccField.Visible
        End Get
        Set(ByVal value As Boolean)
            LookupTypeCccField.Visible = value
        End Set
    End Property

    ''' <summary>
    ''' The order matters. The data source step reads cboDatabase.Value, and the column step reads
    ''' cboLookupDataSourceName.Value, so each list must be filled before the next one.
    ''' </summary>
    Public Sub InitialiseControl()
        SetupLookupColumnsDatabaseList()
        SetupLookupDataSources()
        SetupLookupColumns()
    End Sub

    Private Sub SetupLookupColumnsDatabaseList()
        Dim lstDatabases() As CCCDatabaseConnectInfo = CCCDatabaseConnectInfoList.GetDatabaseConnectInfos(True, True)
        cboDatabase.DataSource = lstDatabases
    End Sub

    ''' <summary>
    ''' Picks the database in three steps: the combo value, then the row's
    ''' LookupDatabaseLogicalName, then DefaultDatabaseDBInfo. For example, a DBNull combo and an
    ''' empty row value both fall through to the default.
    ''' </summary>
    Private Sub SetupLookupDataSources()
        Dim strLogicalDatabaseName As String = Nothing
        If (cboDatabase.Value IsNot Nothing AndAlso cboDatabase.Value IsNot System.DBNull.Value) Then
            strLogicalDatabaseName = CType(cboDatabase.Value, String)
        End If
        Dim objDatabaseInfo As CCCDatabaseConnectInfo = Nothing
        If Len(strLogicalDatabaseName) > 0 Then
            objDatabaseInfo = CCCDatabaseConnectInfoList.FindDatabaseConnectInfo(strLogicalDatabaseName)
        Else
            Dim strTmpLogicalDatabaseName As String = DataRow.LookupDatabaseLogicalName
            If Len(strTmpLogicalDatabaseName) > 0 Then
                objDatabaseInfo = CCCDatabaseConnectInfoList.FindDatabaseConnectInfo(strTmpLogicalDatabaseName)
            Else
                objDatabaseInfo = CCCDatabaseConnectInfo.DefaultDatabaseDBInfo
            End If
        End If

        If Not objDatabaseInfo Is Nothing Then
            ' On the main database at design time, the list comes from metadata. It keeps fixed
            ' data sources whose DatabaseName matches, ignoring case, or is empty.
            If objDatabaseInfo.IsCAFMainDataBase() Then

                Dim objTable = CCCObjectFactory.CreateObject(Of CCC_DataSourceDataTable)()
                If CCCEnvironmentLibrary.IsDesignTime Then
                    cboLookupDataSourceName.DataSource = CCCMetaData.GetDataSourceList.Where(Function(row) row.IsFixed.GetValueOrDefault AndAlso (String.Equals(row.DatabaseName, objDatabaseInfo.LogicalDatabaseName, StringComparison.OrdinalIgnoreCase) OrElse Len(row.DatabaseName) = 0)).ToArray
                Else
                    Try
                        ' The view selects the primary key, caption and data source name columns,
                        ' sorted by caption ascending. It is loaded from the chosen database.
                        Dim objTableView As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(objTable)
                        objTableView.Columns.AddPKColumns()
                        objTableView.Columns.EnsureColumnsAreSelected(False, False, objTable.CaptionColumn, objTable.DataSourceNameColumn)
                        objTableView.SortOrders.SetColumnSortOrder(SortDirection.Ascending, objTable.CaptionColumn)
                        objTable.TableAdapter.LoadFromOtherDatabase(objTable, objTableView, objDatabaseInfo)
                        cboLookupDataSourceName.DataSource = objTable
                    Catch ex As Exception
                        ' If the load fails, the list falls back to metadata data sources whose
                        ' DatabaseName matches, ignoring case.
                        cboLookupDataSourceName.DataSource = CCCMetaData.GetDataSourceList.Where(Function(row) String.Equals(row.DatabaseName, objDatabaseInfo.LogicalDatabaseName, StringComparison.OrdinalIgnoreCase)).ToArray
                    End Try
                End If
            Else
                ' Other databases only use the metadata list, filtered by DatabaseName, ignoring
                ' case.
                cboLookupDataSourceName.DataSource = CCCMetaData.GetDataSourceList.Where(Function(row) String.Equals(row.DatabaseName, objDatabaseInfo.LogicalDatabaseName, StringComparison.OrdinalIgnoreCase)).ToArray
            End If
        Else
            ' With no database resolved, the data source list is cleared.
            cboLookupDataSourceName.DataSource = Nothing
        End If


    End Sub

    ''' <summary>
    ''' Returns the Columns table of the matching metadata data source, or Nothing when none is
    ''' found.
    ''' </summary>
    Private Function FindDataSourceColumnTable(strDataSourceName As String, strLogicalDatabaseName As String) As CCC_DataSource_ColumnDataTable
        Dim objDataSet = CCCMetaData.FindDataSource(strDataSourceName, strLogicalDatabaseName, Nothing, Nothing)
        If Not objDataSet Is Nothing Then
            Return objDataSet.Columns
        Else
            Return Nothing
        End If
    End Function


    ''' <summary>
    ''' Unlike SetupLookupDataSources, a blank database combo goes straight to DefaultDatabaseDBInfo
    ''' without reading the row. strLogicalDatabaseName then stays Nothing.
    ''' </summary>
    Private Sub SetupLookupColumns()
        Dim strLogicalDatabaseName As String = Nothing
        If (cboDatabase.Value IsNot Nothing AndAlso cboDatabase.Value IsNot System.DBNull.Value) Then
            strLogicalDatabaseName = CType(cboDatabase.Value, String)
        End If
        Dim objDatabaseInfo As CCCDatabaseConnectInfo = Nothing


        If Len(strLogicalDatabaseName) > 0 Then
            objDatabaseInfo = CCCDatabaseConnectInfoList.FindDatabaseConnectInfo(strLogicalDatabaseName)
        Else
            objDatabaseInfo = CCCDatabaseConnectInfo.DefaultDatabaseDBInfo
        End If


        If Not objDatabaseInfo Is Nothing Then
            Dim strDataSourceName As String = Nothing
            ' A data source name is used only when an item is selected and its value is not blank.
            If cboLookupDataSourceName.SelectedIndex >= 0 AndAlso CCCBlankLibrary.IsBlank(cboLookupDataSourceName.Value) = False Then
                strDataSourceName = CStr(cboLookupDataSourceName.Value)
            End If
            If Len(strDataSourceName) > 0 Then
                Dim objTable As CCC_DataSource_ColumnDataTable
                ' On the main database, the lookup is first done with the logical name. If that
                ' finds nothing or throws, it is retried without a database name.
                If objDatabaseInfo.IsCAFMainDataBase Then
                    Try
                        objTable = FindDataSourceColumnTable(strDataSourceName, strLogicalDatabaseName)
                        If objTable Is Nothing Then
                            objTable = FindDataSourceColumnTable(strDataSourceName, Nothing)
                        End If
                    Catch ex As Exception
                        objTable = FindDataSourceColumnTable(strDataSourceName, Nothing)
                    End Try
                Else
                    objTable = FindDataSourceColumnTable(strDataSourceName, Nothing)
                End If
                ' objTable can be Nothing here, which empties the column list.
                cboLookupDataSourceColumnName.DataSource = objTable

            Else
                cboLookupDataSourceColumnName.DataSource = Nothing
            End If
        Else
            cboLookupDataSourceColumnName.DataSource = Nothing
        End If
    End Sub

End Class

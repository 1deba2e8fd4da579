' Collects user choices for adding one or more field rows to an import definition's Fields table
' for a single line format. Initialise must run before the form loads: it stores the line format
' and import definition, sets the OLEDB or XML mode flags and labels the Source and Destination
' options. OnLoad uses those flags to show either the add-field options group or the
' pick-columns-from group. It then fills a grid with candidate columns, filtered to leave out
' names already used by fields of this line format. StoreChangesIfValid adds a blank row or one
' row per selected column, filling the opposite column name through an auto-guess list when one is
' created.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXImportDefinitionBuilder_AddField
    Inherits CCCbaseDetailsForm(Of FENSALIXDataRow, FENSALIXFileImportDefinitionDataSet)

    ''' <summary>
    ''' Lazily loaded by MyDataSourceDefinition and then reused.
    ''' </summary>
    Private m_DataSourceDefinition As FENSALIXDataSourceDataSet
    Private m_rowLineFormat As FENSALIX_FileImportDefinition_LineFormatRow
    Private m_dstImportDefinition As FENSALIXFileImportDefinitionDataSet
    ''' <summary>
    ''' Set only by Initialise; when True, columns can be picked from the external source or the
    ''' destination data source, and the blank and data source options are disabled.
    ''' </summary>
    Private m_blnOpenInOLEDBMode As Boolean = False
    ''' <summary>
    ''' Only derived outside OLEDB mode; when True, OnLoad disables the Blank option.
    ''' </summary>
    Private m_blnOpenInXMLMode As Boolean = False
    ''' <summary>
    ''' Required in OLEDB mode; supplies the Source label text, the source column grid and the OLEDB
    ''' column guesser.
    ''' </summary>
    Private m_OLEDBConLib As CCCOLEDBConnectionLibrary = Nothing

#Region " Public Interface "

    Public ReadOnly Property MyDataSourceDefinition As FENSALIXDataSourceDataSet
        Get
            ' If the line format has no DataSourceID the field stays Nothing, so every later
            ' access repeats the check and returns Nothing.
            If m_DataSourceDefinition Is Nothing Then
                If LineFormatRow.DataSourceID.HasValue Then
                    m_DataSourceDefinition = FENSALIXMetaData.GetDataSource(LineFormatRow.DataSourceID.Value)
                End If
            End If
            Return m_DataSourceDefinition
        End Get
    End Property

    Public ReadOnly Property LineFormatRow As FENSALIX_FileImportDefinition_LineFormatRow
        Get
            Return m_rowLineFormat
        End Get
    End Property

    Public ReadOnly Property MyImportDefinition As FENSALIXFileImportDefinitionDataSet
        Get
            Return m_dstImportDefinition
        End Get
    End Property

    ''' <summary>
    ''' Must be called before the form is shown, because OnLoad and the grids read the fields set
    ''' here.
    ''' </summary>
    Public Overloads Sub Initialise(LineFormat As FENSALIX_FileImportDefinition_LineFormatRow,
                                    ImportDefinition As FENSALIXFileImportDefinitionDataSet,
                                    blnOpenInOLEDBMode As Boolean,
                                    OLEDBConLib As CCCOLEDBConnectionLibrary)


        Me.m_rowLineFormat = LineFormat
        Me.m_dstImportDefinition = ImportDefinition
        Me.m_blnOpenInOLEDBMode = blnOpenInOLEDBMode
        If blnOpenInOLEDBMode Then
            ' In OLEDB mode the connection library is mandatory, since the source grid and OLEDB
            ' guesser are built from it.
            FENSALIXCheck.CheckCondition(OLEDBConLib IsNot Nothing, "OLEDBConLib cannot be nothing if blnOpenInOLEDBMode is True")
        Else
            ' XML mode is only worked out when there is exactly one ImportDefinition row; with
            ' zero or several rows it stays False. A null ImportSourceType is passed as the type's
            ' default value.
            If ImportDefinition IsNot Nothing AndAlso ImportDefinition.ImportDefinition.Count = 1 Then
                Me.m_blnOpenInXMLMode = FENSALIXImportSession.CheckIsImportSourceTypeXmlType(ImportDefinition.ImportDefinition.Item(0).ImportSourceType.GetValueOrDefault)
            End If
        End If
        Me.m_OLEDBConLib = OLEDBConLib
        ' The description is shown in brackets only when non-empty, e.g. "Source (Orders)";
        ' otherwise the plain label and an empty tooltip are used.
        If Not m_OLEDBConLib Is Nothing Then
            Dim strSourceDescription As String = m_OLEDBConLib.SourceDescription
            If Len(strSourceDescription) > 0 Then
                optSource.Text = String.Format("Source ({0})", strSourceDescription)
                optSource.ToolTipText = optSource.Text
            Else
                optSource.Text = "Source"
                optSource.ToolTipText = ""
            End If
        Else
            optSource.Text = "Source"
            optSource.ToolTipText = ""
        End If
        If LineFormat IsNot Nothing Then
            Dim strDestinationDescription As String = ""
            If LineFormat.DataSourceID.HasValue Then
                ' Any failure loading the data source falls back to the plain "Destination" label
                ' instead of stopping Initialise.
                Try
                    Dim dstDataSourceDefinition As FENSALIXDataSourceDataSet = FENSALIXMetaData.GetDataSource(LineFormat.DataSourceID.Value)
                    If dstDataSourceDefinition.DataSource.Count > 0 Then
                        strDestinationDescription = dstDataSourceDefinition.DataSourceRow.DataSourceName
                    End If
                Catch ex As Exception
                    strDestinationDescription = ""
                End Try
            End If
            If Len(strDestinationDescription) > 0 Then
                optDestination.Text = String.Format("Destination ({0})", strDestinationDescription)
                optDestination.ToolTipText = optDestination.Text
            Else
                optDestination.Text = "Destination"
                optDestination.ToolTipText = ""
            End If
        Else
            optDestination.Text = "Destination"
            optDestination.ToolTipText = ""
        End If

    End Sub

    ''' <summary>
    ''' Non-OLEDB overload; XML mode is still derived from the import definition.
    ''' </summary>
    Public Overloads Sub Initialise(LineFormat As FENSALIX_FileImportDefinition_LineFormatRow,
                                    ImportDefinition As FENSALIXFileImportDefinitionDataSet)
        Initialise(LineFormat, ImportDefinition, False, Nothing)
    End Sub

#End Region

#Region " OnLoad "

    Protected Overrides Sub OnLoad(e As System.EventArgs)

        ' Blank is offered only in plain mode, while Source and Destination are offered only in
        ' OLEDB mode.
        optDataSource.Enabled = Not m_blnOpenInOLEDBMode
        optBlank.Enabled = Not m_blnOpenInOLEDBMode AndAlso Not m_blnOpenInXMLMode
        optDestination.Enabled = m_blnOpenInOLEDBMode
        optSource.Enabled = m_blnOpenInOLEDBMode
        If m_blnOpenInOLEDBMode Then
            ' Row 0 holds the add-field options and row 1 the pick-columns group; giving one a
            ' height of 100 and the other 0 shows just one of them.
            TableLayoutPanel1.RowStyles(0).Height = 0
            grpAddFieldOptions.Visible = False
            TableLayoutPanel1.RowStyles(1).Height = 100
            grpPickColumnsFrom.Visible = True
            ' The default option is checked before the handlers are attached below, so SetupGrid
            ' is called directly once instead of through an event.
            optDestination.Checked = True
        Else
            TableLayoutPanel1.RowStyles(0).Height = 100
            grpAddFieldOptions.Visible = True
            TableLayoutPanel1.RowStyles(1).Height = 0
            grpPickColumnsFrom.Visible = False
            optDataSource.Checked = True
        End If
        SetupGrid()
        ' Removing first keeps a second OnLoad from attaching the same handler twice.
        RemoveHandler optDataSource.CheckedChanged, AddressOf AddFieldOption_CheckChanged
        AddHandler optDataSource.CheckedChanged, AddressOf AddFieldOption_CheckChanged
        RemoveHandler optSource.CheckedChanged, AddressOf optSourceDestination_CheckedChanged
        AddHandler optSource.CheckedChanged, AddressOf optSourceDestination_CheckedChanged

        MyBase.OnLoad(e)

        Me.Text = "Import Builder - Add Import Destination Field(s)"

    End Sub

#End Region

#Region " Handle Selecting Columns From Destination "

    ''' <summary>
    ''' Returns the DataSourceColumnName values already used by fields on this line format, quoted
    ''' and comma-separated for an IN filter; fields mapped to Name and Code give 'Name','Code'.
    ''' </summary>
    Private Function GetFilterColumns_FromDestination() As String
        Dim sbFilter As New System.Text.StringBuilder
        Dim dstDataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(MyImportDefinition.Fields)
        Call dstDataView.Columns.AddPKColumns()
        Call dstDataView.Columns.EnsureColumnIsSelected(True, False, MyImportDefinition.Fields.DataSourceColumnNameColumn)
        Call dstDataView.Filters.SetColumnFilter(MyImportDefinition.Fields.FileImportDefinitionLineFormatIDColumn, LineFormatRow.FileImportDefinitionLineFormatID, FilterOperator.OperatorEquals)

        For Each rowField As FENSALIX_FileImportDefinition_FieldRow In MyImportDefinition.Fields.Select(dstDataView)
            ' Fields with an empty column name are skipped, so they add nothing to the list.
            If Len(rowField.DataSourceColumnName) > 0 Then
                If sbFilter.Length > 0 Then
                    sbFilter.Append(",")
                End If
                sbFilter.AppendFormat("'{0}'", rowField.DataSourceColumnName)
            End If
        Next
        Return sbFilter.ToString

    End Function

    ''' <summary>
    ''' Shows data source columns not yet used on this line format; without a DataSourceID the grid
    ''' is made visible but not initialised.
    ''' </summary>
    Private Sub SetupGrid_FromDestination()

        grdOLEDBColumns.Visible = False
        grdDataSourceColumns.Visible = True

        If LineFormatRow.DataSourceID.HasValue Then
            Dim strFilterColumns As String = GetFilterColumns_FromDestination()
            Dim strRowFilter As String = ""
            ' An empty list leaves the filter empty rather than building "IN ()", which a row
            ' filter cannot parse.
            If Len(strFilterColumns) > 0 Then
                strRowFilter = "NOT [DataViewColumnName] IN (" & strFilterColumns & ")"
            End If
            Dim dtblDefinedDataSourceColumns As FENSALIX_DataView_ColumnDataTable = FENSALIXDataSourceDataSet.GetAvailableColumnsFromDataSource(MyDataSourceDefinition.Columns.GetDBColumns(), True, Nothing)
            ' Expression columns are appended to the DB column table so both kinds appear in one
            ' grid.
            For Each rowCalculatedColumn As FENSALIX_DataView_ColumnRow In FENSALIXDataSourceDataSet.GetAvailableColumnsFromDataSource(MyDataSourceDefinition.Columns.GetColumnsByColumnType(ColumnType.ExpressionColumn, True), True, Nothing).Select()
                dtblDefinedDataSourceColumns.AddColumn(False, False, rowCalculatedColumn)
            Next
            grdDataSourceColumns.Initialise(dtblDefinedDataSourceColumns, strRowFilter, True, grdDataSourceColumns.ChooseByCategory)
            ' Multiple selection lets several fields be added in one save.
            grdDataSourceColumns.DataGrid.SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelection
        End If

    End Sub

#End Region

#Region " Handle Selecting Columns From Source "

    ''' <summary>
    ''' Same as the destination version but over OLEDBColumnName, doubling single quotes so O'Brien
    ''' becomes 'O''Brien' inside the row filter string.
    ''' </summary>
    Private Function GetFilterColumns_FromSource() As String
        Dim sbFilter As New System.Text.StringBuilder
        Dim dstDataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(MyImportDefinition.Fields)
        Call dstDataView.Columns.AddPKColumns()
        Call dstDataView.Columns.EnsureColumnIsSelected(True, False, MyImportDefinition.Fields.OLEDBColumnNameColumn)
        Call dstDataView.Filters.SetColumnFilter(MyImportDefinition.Fields.FileImportDefinitionLineFormatIDColumn, LineFormatRow.FileImportDefinitionLineFormatID, FilterOperator.OperatorEquals)

        For Each rowField As FENSALIX_FileImportDefinition_FieldRow In MyImportDefinition.Fields.Select(dstDataView)
            If Len(rowField.OLEDBColumnName) > 0 Then
                If sbFilter.Length > 0 Then
                    sbFilter.Append(",")
                End If
                sbFilter.AppendFormat("'{0}'", rowField.OLEDBColumnName.Replace("'", "''"))
            End If
        Next
        Return sbFilter.ToString

    End Function

    ''' <summary>
    ''' Shows the connection's columns that no field on this line format already maps.
    ''' </summary>
    Private Sub SetupGrid_FromSource()

        grdOLEDBColumns.Visible = True
        grdDataSourceColumns.Visible = False

        Dim strFilterColumns As String = GetFilterColumns_FromSource()
        Dim strRowFilter As String = ""
        If Len(strFilterColumns) > 0 Then
            strRowFilter = "NOT [ColumnName] IN (" & strFilterColumns & ")"
        End If
        Me.grdOLEDBColumns.Initialise(m_OLEDBConLib, strRowFilter, True)

    End Sub

#End Region

#Region " Column Selection Mode "

    ''' <summary>
    ''' Outside OLEDB mode this is always False, so plain mode always picks from the destination
    ''' data source.
    ''' </summary>
    Private ReadOnly Property SelectColumnsFromSource As Boolean
        Get
            Return m_blnOpenInOLEDBMode AndAlso optSource.Checked
        End Get
    End Property

    Private Sub SetupGrid()

        If SelectColumnsFromSource Then
            Call SetupGrid_FromSource()
        Else
            Call SetupGrid_FromDestination()
        End If

    End Sub

#End Region

#Region " Control Event Handlers "

    Private Sub AddFieldOption_CheckChanged(sender As Object, e As System.EventArgs)
        ' Events raised before the form's handle exists are ignored; OnLoad sets up the initial
        ' state itself.
        If Created Then
            ' This is the only place the panel's Enabled state changes, which the blank-row test
            ' in StoreChangesIfValid relies on.
            pnlDataSourceColumns.Enabled = optDataSource.Checked
            pnlDataSourceColumns.Visible = optDataSource.Checked
        End If
    End Sub

    Private Sub optSourceDestination_CheckedChanged(sender As Object, e As System.EventArgs)
        ' Rebuilds the grid whenever the Source option changes, switching between source and
        ' destination columns.
        If Created Then
            SetupGrid()
        End If
    End Sub

#End Region

#Region " Overrides "

    ''' <summary>
    ''' No separate validation; StoreChangesIfValid reports problems through the list it returns.
    ''' </summary>
    Protected Friend Overrides Function ValidateForm() As FENSALIXBrokenRulesList
        Return Nothing
    End Function

    ''' <summary>
    ''' Both branches add a blank field row when the panel is disabled and Blank is checked;
    ''' otherwise they add one row per selected grid item, or return a strict broken rule when
    ''' nothing is selected.
    ''' </summary>
    Protected Friend Overrides Function StoreChangesIfValid(IgnoreDataConflicts As Boolean) As FENSALIXBrokenRulesList

        If Me.SelectColumnsFromSource Then

            Dim lstBrokenRules As New FENSALIXBrokenRulesList

            If Not pnlDataSourceColumns.Enabled AndAlso optBlank.Checked Then
                ' The line format ID is read with .Value, so it must already be assigned.
                MyImportDefinition.Fields.AddFENSALIX_FileImportDefinition_FieldRow(LineFormatRow.FileImportDefinitionLineFormatID.Value)
            Else
                Dim strSelectedOLEDBColumns() As String = grdOLEDBColumns.GetSelectedItems
                If strSelectedOLEDBColumns.Length > 0 Then
                    ' The guesser gets the data source ID only when the line format has one; each
                    ' selected source column is passed to the same instance in turn to choose its
                    ' destination column.
                    Dim objColumnGuesser As FENSALIXAutoGuessColumnList = FENSALIXObjectFactory.CreateObject(Of FENSALIXAutoGuessColumnList)(Me)
                    If Me.LineFormatRow.DataSourceID.HasValue Then
                        objColumnGuesser.Initialise(Me.LineFormatRow.DataSourceID.Value)
                    End If
                    For Each strOLEDBColumn As String In strSelectedOLEDBColumns
                        Dim rowNewField As FENSALIX_FileImportDefinition_FieldRow = MyImportDefinition.Fields.NewRow
                        rowNewField.DataSourceColumnName = objColumnGuesser.FindBestMatchingColumnAndRemoveFromList(strOLEDBColumn)
                        rowNewField.FileImportDefinitionLineFormatID = LineFormatRow.FileImportDefinitionLineFormatID
                        ' New fields start as neither unique nor required.
                        rowNewField.IsOneOfUniqueFields = False
                        rowNewField.IsRequiredField = False
                        rowNewField.OLEDBColumnName = strOLEDBColumn
                        MyImportDefinition.Fields.Rows.Add(rowNewField)
                    Next
                Else
                    ' A strict rule returns to the caller and no rows are added.
                    lstBrokenRules.Add("No column from the data source has been selected", EnforcementLevel.StrictEnforcement)
                End If
            End If

            Return lstBrokenRules

        Else

            Dim lstBrokenRules As New FENSALIXBrokenRulesList

            If Not pnlDataSourceColumns.Enabled AndAlso optBlank.Checked Then
                MyImportDefinition.Fields.AddFENSALIX_FileImportDefinition_FieldRow(LineFormatRow.FileImportDefinitionLineFormatID.Value)
            Else
                Dim rowsSelectedColumns() As ICCCAvailableColumn = grdDataSourceColumns.GetSelectedItems()
                If rowsSelectedColumns.Length > 0 Then
                    Dim objOLEDBColumnGuesser As FENSALIXAutoGuessOLEDBColumnList = Nothing
                    ' The OLEDB guesser exists only in OLEDB mode; in plain mode OLEDBColumnName
                    ' is left as the add method sets it.
                    If m_blnOpenInOLEDBMode Then
                        objOLEDBColumnGuesser = FENSALIXObjectFactory.CreateObject(Of FENSALIXAutoGuessOLEDBColumnList)(Me)
                        If m_OLEDBConLib IsNot Nothing Then
                            objOLEDBColumnGuesser.Initialise(m_OLEDBConLib)
                        End If
                    End If
                    For Each rowColumn As ICCCAvailableColumn In rowsSelectedColumns
                        ' Maps the grid item back to its data source column row, which the add
                        ' overload uses to build the field.
                        Dim rowDataSourceColumn As FENSALIX_DataSource_ColumnRow = FENSALIXDataSourceDataSet.FindDataSourceColumn(rowColumn)
                        Dim rowNewField As FENSALIX_FileImportDefinition_FieldRow = MyImportDefinition.Fields.AddFENSALIX_FileImportDefinition_FieldRow(LineFormatRow.FileImportDefinitionLineFormatID.Value, rowDataSourceColumn)
                        If objOLEDBColumnGuesser IsNot Nothing Then
                            ' Each destination column name is passed to the same guesser in turn
                            ' to fill its source column.
                            rowNewField.OLEDBColumnName = objOLEDBColumnGuesser.FindBestMatchingColumnAndRemoveFromList(rowNewField.DataSourceColumnName)
                        End If
                    Next
                Else
                    ' An empty selection adds nothing and returns this strict rule.
                    lstBrokenRules.Add("No column from the data source has been selected", EnforcementLevel.StrictEnforcement)
                End If
            End If

            Return lstBrokenRules

        End If
    End Function

#End Region

End Class

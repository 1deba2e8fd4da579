Imports EvlaVan.TorbeRel.VallaDor
Imports System.Windows.Forms
Imports Janus.Windows.GridEX

''' <summary>
''' Calculates and allows the setting of the default value for a column in the grid.
''' </summary>
Public Class CCCGridColumnCustomEditorDefaultValueLookup
	Inherits CCCGridColumnCustomEditor


#Region " Private Properties "

	Private m_dstDataSource As CCCDataSourceDataSetEditable
	''' <summary>
	''' Cached column row for m_rowColumnOptions, cleared by GetColumnInfo whenever a different
	''' options row arrives.
	''' </summary>
	Private m_rowColumn As CCC_DataSource_ColumnRow
	Private m_rowColumnOptions As CCC_DataSource_Column_OptionsRow

#End Region

#Region " Properties "
	Public Property DataSourceDefinition() As CCCDataSourceDataSetEditable
		Get
			Return m_dstDataSource
		End Get
		Set(ByVal value As CCCDataSourceDataSetEditable)
			m_dstDataSource = value

		End Set
	End Property

    ''' <summary>
    ''' Needs DataSourceDefinition and the options row from GetColumnInfo. It looks the column up
    ''' once per options row and throws CCCBusinessException rather than returning Nothing.
    ''' </summary>
    Protected Overridable ReadOnly Property DataSourceColumnColumnInfo() As CCC_DataSource_ColumnRow
        Get
            CCCCheck.CheckNotNothing(DataSourceDefinition, "Property DataSourceDefinition must be set when initialising CCCGridColumnCustomEditorDefaultValueLookup")
            If m_rowColumn Is Nothing Then
                m_rowColumn = DataSourceDefinition.Columns.FindByDataSourceColumnName(m_rowColumnOptions.DataSourceColumnName)
            End If
            If m_rowColumn Is Nothing Then
                Throw New CCCBusinessException(String.Format("The column '{0}' was not found in the '{1}' datasource.", m_rowColumnOptions.DataSourceColumnName, DataSourceDefinition.DataSource(0).DataSourceName))
            End If
            Return m_rowColumn
        End Get
    End Property

    Protected Overridable ReadOnly Property ColumnOptionsDataRow() As CCC_DataSource_Column_OptionsRow
        Get
            Return m_rowColumnOptions
        End Get
    End Property

    ''' <summary>
    ''' True only for a user-defined field whose options row has IsListOfVals set. The lookup
    ''' overrides below then switch to the user-defined lookup values table.
    ''' </summary>
    Protected Overridable ReadOnly Property IsUserDefinedFieldWithLookup() As Boolean
        Get
            If ColumnOptionsDataRow IsNot Nothing AndAlso CCCFieldLibrary.IsUserDefinedField(ColumnOptionsDataRow.DataSourceColumnName) Then
                If ColumnOptionsDataRow.IsListOfVals Then
                    Return True
                End If
            End If
            Return False
        End Get
    End Property
#End Region

    Protected Overrides Function GetColumnInfo(ByVal row As System.Data.DataRow) As ICCCAvailableColumn
		' DataRow does not override Equals, so this is a reference check: a different row object
		' resets the cached column so it is looked up again.
		If Not row.Equals(m_rowColumnOptions) Then
			m_rowColumnOptions = CType(row, CCC_DataSource_Column_OptionsRow)
			m_rowColumn = Nothing
		End If
		Return Me.DataSourceColumnColumnInfo
	End Function

    ''' <summary>
    ''' The default value is always edited as text, whatever the column's own type.
    ''' </summary>
    Protected Overrides Function GetColumnDataType(ByVal ColumnInfo As ICCCAvailableColumn, ByVal row As System.Data.DataRow) As System.Type
        Return GetType(String)
    End Function

    Public Overrides Function CreateEditControl(ByVal row As System.Data.DataRow, ByVal AvailableWidth As Integer) As Control
        Dim ctl As Control = MyBase.CreateEditControl(row, AvailableWidth)

        ' Each early return hands back the base control without filtering, when it is not a combo
        ' over lookup values or the definition is missing.
        Dim cboCtl As CCCMultiColumnCombo = TryCast(ctl, CCCMultiColumnCombo)
        If cboCtl Is Nothing Then Return ctl

        Dim dtLookupValues As CCC_UserDefinedFieldLookupValuesDataTable = TryCast(cboCtl.Lookup.DataTable, CCC_UserDefinedFieldLookupValuesDataTable)
        If dtLookupValues Is Nothing Then Return ctl
        If DataSourceDefinition Is Nothing Then Return ctl

        If DataSourceColumnColumnInfo Is Nothing Then Return ctl

        Dim strDefaultValue As String = DataSourceColumnColumnInfo.DefaultValue

        ' The resulting filter is DataSourceID AND column name AND (IsEnabled OR Value = current
        ' default). A disabled value that is still the default stays selectable.
        With cboCtl.Lookup.DataView.Filters
            'Filter on the DataSourceID
            .SetColumnFilter(dtLookupValues.DataSourceIDColumn, DataSourceDefinition.DataSource(0).DataSourceID)
            'filter on the column name
            .SetColumnFilter(dtLookupValues.DataSourceColumnNameColumn, DataSourceColumnColumnInfo.DataSourceColumnName)

            'Filter on the rows that are NOT disabled.
            .StartBracketBlock()
            .AddRow(LogicAndOr.And, dtLookupValues.IsEnabledColumn, FilterOperator.OperatorEquals, True, False)
            ' Len of Nothing is 0, so an empty or missing default adds no Or clause and only
            ' enabled values remain.
            If Len(strDefaultValue) > 0 Then
                .AddRow(LogicAndOr.Or, dtLookupValues.ValueColumn, FilterOperator.OperatorEquals, strDefaultValue, False)
            End If
            .EndBracketBlock()
        End With
        'Set the column sort.
        cboCtl.Lookup.DataView.SortOrders.SetColumnSortOrder(SortDirection.Ascending, dtLookupValues.DescriptionColumn)

        'Now what we'll do is limit the available values to only the enabled ones - OR the ones that are in the data already.
        'This is an issue if the system administrator decides to disable a value for a user defined field.
        'The value needs to be removed from the given value, but it also should allow the user to continue to use that value for records they're already using it for.

        'Set the Lookup to include all the information we need.  This should force the combo box to retain this information.


        'Now, check to see if we can retrieve the DataSource used in the datagrid.
        'If we can, use this to perform a database lookup.  Retrieve the database lookup dataset.
        Dim rowDataSourceColumnOptions As CCC_DataSource_Column_OptionsRow = TryCast(row, CCC_DataSource_Column_OptionsRow)
        If rowDataSourceColumnOptions IsNot Nothing Then
            If rowDataSourceColumnOptions.Table IsNot Nothing Then
                If rowDataSourceColumnOptions.Table.DataSet IsNot Nothing Then
                    Dim dsDataSource As CCCDataSourceDataSetEditable = TryCast(rowDataSourceColumnOptions.Table.DataSet, CCCDataSourceDataSetEditable)
                    If dsDataSource IsNot Nothing Then
                        'This is a CCCDataSourceDataSetEditable database.
                        'Retrieve the lookup value table.
                        'Only retrieve the values that are enabled that are not the current default value.

                        Dim dctLookupValues As New Dictionary(Of Object, String)

                        ' Rows from the edited row's own dataset that pass the filter set above.
                        Dim rowsLookupValues() As CCC_UserDefinedFieldLookupValuesRow = dsDataSource.UserDefinedFieldLookupValues.Select(cboCtl.Lookup.DataView)
                        For Each rowLookupValues As CCC_UserDefinedFieldLookupValuesRow In rowsLookupValues
                            ' Dictionary.Add throws ArgumentException if two matching rows share
                            ' the same Value.
                            dctLookupValues.Add(rowLookupValues.Value, rowLookupValues.Description)
                        Next
                        If dctLookupValues.Count = 0 Then
                            ' A single blank entry keeps the rebuilt lookup from having no rows
                            ' when nothing matches.
                            dctLookupValues.Add("", "")
                        End If

                        'Reset the lookup on the datagrid combo.
                        'set the available definitions for the column.
                        cboCtl.Lookup = CCCLookupFactory.GetSimpleLookup(cboCtl.Lookup.LookupValueMember, "Description", dctLookupValues, True, "User Defined Field Lookup Values")
                    End If
                End If
            End If
        End If

        Return ctl
    End Function
    ''' <summary>
    ''' For user-defined fields with a value list, the lookup key is the Value column.
    ''' </summary>
    Protected Overrides Function GetLookupDataSourceColumnName(ByVal ColumnInfo As ICCCAvailableColumn) As String
        If IsUserDefinedFieldWithLookup Then
            Return "Value"
        End If
        Return MyBase.GetLookupDataSourceColumnName(ColumnInfo)
    End Function

    ''' <summary>
    ''' These overrides work together: name, column, field type and lookup type all switch to the
    ''' user-defined lookup values source under the same condition.
    ''' </summary>
    Protected Overrides Function GetLookupDataSourceName(ByVal ColumnInfo As ICCCAvailableColumn) As String
        If IsUserDefinedFieldWithLookup Then
            Return "_CCC_UserDefinedFieldLookupValues"
        End If
        Return MyBase.GetLookupDataSourceName(ColumnInfo)
    End Function


    ''' <summary>
    ''' Columns with no lookup of their own get ComboLookupBlank rather than ComboLookup.
    ''' </summary>
    Protected Overrides Function GetFieldType(ByVal ColumnInfo As ICCCAvailableColumn, ByVal DataType As System.Type) As CCCFieldType
        If IsUserDefinedFieldWithLookup Then
            Return CCCFieldType.ComboLookup
        End If
        'Only enable the combo if the data column is a lookup.
        If Not ColumnInfo Is Nothing AndAlso ColumnInfo.LookupType IsNot Nothing Then
            Return CCCFieldType.ComboLookup
        End If
        'Defaults
        Return CCCFieldType.ComboLookupBlank
    End Function

    Protected Overrides Function GetLookupType(ByVal ColumnInfo As ICCCAvailableColumn) As System.Nullable(Of LookupType)
        If IsUserDefinedFieldWithLookup Then
            Return LookupType.UseEnum
        End If
        Return MyBase.GetLookupType(ColumnInfo)
    End Function
End Class

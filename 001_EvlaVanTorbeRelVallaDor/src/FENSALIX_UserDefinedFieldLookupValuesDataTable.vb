Imports System.Collections.Generic
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Partial Public Class FENSALIX_UserDefinedFieldLookupValuesDataTable
    Inherits baseFENSALIX_UserDefinedFieldLookupValuesDataTable

    ''' <summary>
    ''' Kept public but marked obsolete so that direct construction gives a warning. The body does
    ''' nothing.
    ''' </summary>
    <System.Obsolete("Use FENSALIXObjectFactory to create this DataTable")> _
    Public Sub New()
    End Sub

    ''' <summary>
    ''' The Boolean is never read. This overload lets subclasses construct without the obsolete
    ''' warning.
    ''' </summary>
    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
    End Sub

#Region "Properties "


#End Region

#Region "Methods"

    Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
        ' Call the base class function.
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub

    ''' <summary>
    ''' Gets a view of User Defined Field Lookup Values for the given DataSource GUID.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetDataViewForDataSource(ByVal DataSourceID As System.Guid, ByVal UserDefinedColumnName As String) As Global.EvlaVan.TorbeRel.VallaDor.FENSALIXDataViewDataSet

        ' Create a new DataView.
        Dim defaultDVDS As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(Me)
        With defaultDVDS
            ' IsEnabled must stay selected because the grey-out criteria below filter on it.
            .Columns.EnsureColumnsAreSelected(True, False, Me.ValueColumn, Me.DescriptionColumn, Me.IsEnabledColumn)
            ' Together with the next filter, this limits the view to one user-defined column of
            ' one data source.
            .Filters.SetColumnFilter(Me.DataSourceIDColumn, DataSourceID)
            .Filters.SetColumnFilter(Me.DataSourceColumnNameColumn, UserDefinedColumnName)
            .SortOrders.SetColumnSortOrder(SortDirection.Ascending, Me.DescriptionColumn)
        End With

        ' Conditional formats to make dis/allowed values gray out.
        Dim criteriaDVDS As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(Me)
        ' Matches rows whose IsEnabled is False. Only those rows get the Gray colour in the format
        ' below.
        criteriaDVDS.Filters.AddRow(LogicAndOr.And, Me.IsEnabledColumn, FilterOperator.OperatorEquals, False, False)
        defaultDVDS.Formats.AddRow(System.Drawing.Color.Empty, System.Drawing.Color.Gray, False, False, False, criteriaDVDS, String.Empty)

        ' Return the DataView.
        Return defaultDVDS

    End Function

    ''' <summary>
    ''' Validates business rules specific to this row.
    ''' </summary>
    ''' <param name="Row"></param>
    ''' <remarks>This subroutine should use the BrokenRules property
    ''' to keep a list of broken business rules.</remarks>
    Public Overrides Sub CustomValidateRow(ByVal Row As FENSALIX_UserDefinedFieldLookupValuesRow)

        ' Value cannot contain commas
        If Not FENSALIXBlankLibrary.IsBlank(Row.Value) Then
            ' Blank values skip this check, so an empty Value passes.
            If Row.Value.Contains(",") Then
                Row.BrokenRules.Add("'Value' cannot contain any comma characters ','.", EnforcementLevel.StrictEnforcement)
            End If
        End If

        ' Value and Description should be unique for a given UDF column.
        If Row.BrokenRules.IsAllValid AndAlso Row.Table IsNot Nothing AndAlso Row.Table.DataSet IsNot Nothing Then
            ' this function operates against the original dataset
            Dim ds As FENSALIXDataSet = Row.Table.DataSet.OriginalDataSet
            ' pointless to run if it's world's (FENSALIXApplication.EditDS is world's)
            If ds IsNot Nothing Then
                ' get the datasource dataset 
                Dim originalDS As FENSALIXDataSourceDataSetEditable = TryCast(Row.Table.DataSet.OriginalDataSet, FENSALIXDataSourceDataSetEditable)
                ' only run in the datasource-environment; if there's none, ds and originalDS will be nothing
                If originalDS IsNot Nothing Then

                    ' VALUE
                    Dim valueRow As FENSALIX_UserDefinedFieldLookupValuesRow = originalDS.UserDefinedFieldLookupValues.FindByValue(Row.Value, Row)
                    ' Uniqueness runs only when IsAllValid holds and the original dataset is an
                    ' editable data source dataset. Both lookups search that dataset's table, not
                    ' the row's own table.
                    If valueRow IsNot Nothing Then
                        Row.BrokenRules.Add("The value '" & Row.Value & "' already exists for this User Defined Field.")
                    End If

                    ' DESCRIPTION
                    Dim descriptionRow As FENSALIX_UserDefinedFieldLookupValuesRow = originalDS.UserDefinedFieldLookupValues.FindByDescription(Row.Description, Row)
                    ' Checked even when the value check has already added a rule, so both messages
                    ' can appear together.
                    If descriptionRow IsNot Nothing Then
                        Row.BrokenRules.Add("The description '" & Row.Description & "' already exists for this User Defined Field.")
                    End If

                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns the first row with the same DataSourceColumnName whose Value matches ignoring case,
    ''' or Nothing. Only the column name narrows the rows, not DataSourceID. RowToIgnore must not be
    ''' Nothing because its table and column name are read.
    ''' </summary>
    Public Function FindByValue(ByVal Value As String _
                                , ByVal RowToIgnore As FENSALIX_UserDefinedFieldLookupValuesRow) As FENSALIX_UserDefinedFieldLookupValuesRow

        ' Value is placed inside single quotes in a Select filter expression, so it goes through
        ' the formatter before being embedded.
        Dim sqlFormatter As CCCSQLLanguageFormatterADONET = FENSALIXObjectFactory.CreateObject(Of CCCSQLLanguageFormatterADONET)()
        ' if the same value exists in a deleted row and the current row is an added row - this is an undo of a remove/delete
        Dim checkDeleted As FENSALIX_UserDefinedFieldLookupValuesRow() = RowToIgnore.Table.Select(RowToIgnore.Table.ValueColumn.ColumnName + "='" + sqlFormatter.SanitiseSQLValueString(Value, True) + "' AND " + RowToIgnore.Table.DataSourceColumnNameColumn.ColumnName + "='" + sqlFormatter.SanitiseSQLValueString(RowToIgnore.DataSourceColumnName, True) + "'", "", DataViewRowState.Deleted)
        ' An added row whose value matches a deleted row counts as undoing that delete, so no
        ' duplicate is reported.
        If RowToIgnore.RowState = DataRowState.Added AndAlso checkDeleted IsNot Nothing AndAlso checkDeleted.Length > 0 Then
            Return Nothing
        End If

        Dim FoundRow As FENSALIX_UserDefinedFieldLookupValuesRow = Nothing
        Dim UsableDVDS As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(Me)
        UsableDVDS.Filters.SetColumnFilter(Me.DataSourceColumnNameColumn, RowToIgnore.DataSourceColumnName)
        Dim Rows() As FENSALIX_UserDefinedFieldLookupValuesRow = Me.Select(UsableDVDS)
        For Each Row As FENSALIX_UserDefinedFieldLookupValuesRow In Rows

            Dim Ignore As Boolean = False

            ' An added row is compared against every row in the view. Rows are excluded only when
            ' the checked row is not added and their ID matches.
            If RowToIgnore.RowState = DataRowState.Added Then
                ' we can't ignore the row if it's new, since it doesn't (yet) have an ID
                Ignore = False
            ElseIf Row.UDFLookupValuesID.Equals(RowToIgnore.UDFLookupValuesID) Then
                Ignore = True
            End If

            If Not Ignore Then
                ' Ordinal and case-insensitive, so "Red" and "RED" count as the same value.
                If String.Equals(Row.Value, Value, StringComparison.OrdinalIgnoreCase) Then
                    FoundRow = Row
                    Exit For
                End If
            End If

        Next

        Return FoundRow

    End Function

    ''' <summary>
    ''' Same search as FindByValue but on Description. There is no deleted-row check, so an added
    ''' row is not exempted when it matches a deleted description.
    ''' </summary>
    Public Function FindByDescription(ByVal Description As String, ByVal RowToIgnore As FENSALIX_UserDefinedFieldLookupValuesRow) As FENSALIX_UserDefinedFieldLookupValuesRow

        Dim FoundRow As FENSALIX_UserDefinedFieldLookupValuesRow = Nothing
        Dim UsableDVDS As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(Me)
        UsableDVDS.Filters.SetColumnFilter(Me.DataSourceColumnNameColumn, RowToIgnore.DataSourceColumnName)
        Dim Rows() As FENSALIX_UserDefinedFieldLookupValuesRow = Me.Select(UsableDVDS)
        For Each Row As FENSALIX_UserDefinedFieldLookupValuesRow In Rows

            Dim Ignore As Boolean = False

            If RowToIgnore.RowState = DataRowState.Added Then
                ' we can't ignore the row if it's new, since it doesn't (yet) have an ID
                Ignore = False
            ElseIf Row.UDFLookupValuesID.Equals(RowToIgnore.UDFLookupValuesID) Then
                Ignore = True
            End If
            If Not Ignore Then
                ' Ordinal and case-insensitive, as in FindByValue.
                If String.Equals(Row.Description, Description, StringComparison.OrdinalIgnoreCase) Then
                    FoundRow = Row
                    Exit For
                End If
            End If

        Next

        Return FoundRow

    End Function

    ''' <summary>
    ''' Override this function to set custom default values for specific columns.
    ''' </summary>
    ''' <remarks>Do not make direct calls to this function.</remarks>
    Public Overrides Sub CustomDefaultValues(ByVal Row As FENSALIX_UserDefinedFieldLookupValuesRow)

        ' Call the base class function.
        MyBase.CustomDefaultValues(Row)

        ' IsEnabled - default to True
        Row.IsEnabled = True

    End Sub

    ''' <remarks>Do not call this sub directly.  This sub is called
    ''' only from the parent table.</remarks>
    Public Overrides Sub SetLinkedColumns(ByVal Row As FENSALIXDataRow _
                                , ByVal ColumnsAlreadyLoaded() As FENSALIXDataColumn _
                                , ByVal LinkedColumnsNeeded() As FENSALIXDataColumn)
        ' currently nothing to be done at the DataLayer level.

    End Sub

#End Region

End Class

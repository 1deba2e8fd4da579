' Keeps the field definitions of file-import line formats in a DataTable, where each row is one
' field of one line format (keyed by a Guid) with an order, a start position and a length. The add
' methods and CustomDefaultValues give each new field the next order in its line format, and a
' start position equal to the previous field's start plus its length. SortByLineFormatID renumbers
' a line format's orders as 1..n, and SortFieldStartPositions then rebuilds the start positions
' from those orders and the lengths. Row validation depends on the import source type of the first
' ImportDefinition row in the owning DataSet.
Imports System.Linq
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Class FENSALIX_FileImportDefinition_FieldDataTable
    Inherits baseFENSALIX_FileImportDefinition_FieldDataTable
#Region "Constructor"

    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")> _
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The Boolean is never read; its only job is to give a distinct signature, so derived code can
    ''' construct the table without the Obsolete warning of the parameterless constructor.
    ''' </summary>
    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
        MyBase.New()
    End Sub

#End Region

#Region "Event Overrides"

    Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub
#End Region

    ''' <summary>
    ''' Casts the base DataSet to the typed import-definition DataSet. It gives Nothing when the
    ''' table belongs to no DataSet, and CType fails if the DataSet is of another type.
    ''' </summary>
    Public Shadows ReadOnly Property DataSet() As FENSALIXFileImportDefinitionDataSet
        Get
            Return CType(MyBase.DataSet, FENSALIXFileImportDefinitionDataSet)
        End Get
    End Property

#Region "Row Level Functions"
    ''' <summary>
    ''' FieldOrder is set before FieldStartPosition because the start lookup finds the predecessor
    ''' by order. For example, if a line format has order 2 starting at 11 with length 10, the new
    ''' row gets order 3 and start 21. Rows without a line format get neither value.
    ''' </summary>
    Public Overrides Sub CustomDefaultValues(ByVal Row As FENSALIX_FileImportDefinition_FieldRow)
        Row.IsOneOfUniqueFields = False
        Row.IsRequiredField = False
        If Row.FileImportDefinitionLineFormatID.HasValue Then
            Row.FieldOrder = GetNextColumnOrderForLineFormat(Row.FileImportDefinitionLineFormatID.Value)
            Row.FieldStartPosition = GetNextFieldStartPositionForLineFormat(Row.FileImportDefinitionLineFormatID.Value, Row.FieldOrder.Value)
        End If
        Row.FieldLength = 10
    End Sub

    ''' <summary>
    ''' Turning IsOneOfUniqueFields on forces IsRequiredField on, since a unique-key field must be
    ''' present. Turning it off leaves IsRequiredField as it is.
    ''' </summary>
    Protected Overrides Sub CustomAutoUpdateColumn(ByVal e As CCCDataColumnChangeEventArgs(Of FENSALIX_FileImportDefinition_FieldRow))
        If e.Column Is IsOneOfUniqueFieldsColumn AndAlso e.Row.IsOneOfUniqueFields Then
            ' Writes the column only when it is not already True.
            If Not e.Row.IsRequiredField Then
                e.Row.IsRequiredField = True
            End If
        End If
    End Sub
#End Region

#Region "Table Level Functions"

#Region "Select and Add Methods"

    ''' <summary>
    ''' Builds a DataTable filter expression on the line format's Guid and returns only its rows,
    ''' sorted by ascending FieldOrder.
    ''' </summary>
    Public Function SelectOrderedForLineFormat(ByVal LineFormatID As Guid) As FENSALIX_FileImportDefinition_FieldRow()
        Dim Formatter As New CCCSQLLanguageFormatterADONET
        Dim Filter As String = Me.FileImportDefinitionLineFormatIDColumn.ColumnName & "=" & _
            Formatter.FormatFilterValue(GetType(Guid), LineFormatID, FilterOperator.OperatorEquals, True)
        Return Me.Select(Filter, Me.FieldOrderColumn.ColumnName)
    End Function

    ''' <summary>
    ''' Order and start are computed before Rows.Add, so the new row is not yet counted by the MAX
    ''' and Select queries on the table.
    ''' </summary>
    Public Function AddFENSALIX_FileImportDefinition_FieldRow(ByVal LineFormatID As Guid) As FENSALIX_FileImportDefinition_FieldRow
        Dim NewRow As FENSALIX_FileImportDefinition_FieldRow
        NewRow = Me.NewRow
        With NewRow
            .FileImportDefinitionLineFormatID = LineFormatID
            .DataSourceColumnName = ""
            .FieldLength = 10
            .FieldOrder = GetNextColumnOrderForLineFormat(LineFormatID)
            .FieldStartPosition = GetNextFieldStartPositionForLineFormat(LineFormatID, .FieldOrder.Value)
        End With
        Me.Rows.Add(NewRow)
        Return NewRow
    End Function

    ''' <summary>
    ''' The field length comes from the source column's MaxTextLength when it has one and falls back
    ''' to 10 otherwise.
    ''' </summary>
    Public Function AddFENSALIX_FileImportDefinition_FieldRow(ByVal LineFormatID As Guid, ByVal DataSourceColumn As FENSALIX_DataSource_ColumnRow) As FENSALIX_FileImportDefinition_FieldRow
        Dim NewRow As FENSALIX_FileImportDefinition_FieldRow
        ' The argument is checked before any row is created, so a missing column adds nothing to
        ' the table.
        FENSALIXCheck.CheckNotNothing(DataSourceColumn, "DataSourceColumn")
        NewRow = Me.NewRow
        With NewRow
            .FileImportDefinitionLineFormatID = LineFormatID
            .DataSourceColumnName = DataSourceColumn.DataSourceColumnName
            If DataSourceColumn.MaxTextLength.HasValue Then
                .FieldLength = DataSourceColumn.MaxTextLength.Value
            Else
                .FieldLength = 10
            End If
            .FieldOrder = GetNextColumnOrderForLineFormat(LineFormatID)
            .FieldStartPosition = GetNextFieldStartPositionForLineFormat(LineFormatID, .FieldOrder.Value)
        End With
        Me.Rows.Add(NewRow)
        Return NewRow
    End Function

#End Region

#Region "Custom Business Methods"
    Public Function GetNextFieldStartPositionForLineFormat(ByVal LineFormatID As Guid, ByVal FieldOrder As Integer) As Short
        ' The first field always starts at column 1 and needs no lookup.
        If FieldOrder = 1 Then
            Return 1
        End If
        Dim Formatter As New CCCSQLLanguageFormatterADONET
        Dim Filter As String = Formatter.FormatFilterValue(GetType(Guid), LineFormatID, FilterOperator.OperatorEquals, True)
        Filter = Me.FileImportDefinitionLineFormatIDColumn.ColumnName & "=" & Filter
        ' The predecessor is found only by the exact order FieldOrder - 1. A gap in the orders,
        ' such as after a deleted row, therefore gives 0 until SortByLineFormatID renumbers them.
        Filter &= " AND " & Me.FieldOrderColumn.ColumnName & "=" & CStr(FieldOrder - 1)
        Dim rows() As FENSALIX_FileImportDefinition_FieldRow = Me.Select(Filter)
        ' A start position is the previous start plus the previous length. For example, start 1
        ' and length 10 give 11. If there is no single predecessor with a start and a length, the result is 0.
        If rows.Length = 1 AndAlso rows(0).FieldLength.HasValue AndAlso rows(0).FieldStartPosition.HasValue Then
            Return rows(0).FieldStartPosition.Value + rows(0).FieldLength.Value
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Rewrites every start position of one line format in order sequence. For example, lengths 5,
    ''' 8 and 3 give starts 1, 6 and 14. It expects orders numbered from 1, as SortByLineFormatID
    ''' leaves them, and each visited row needs a start and a length for the next row's sum.
    ''' </summary>
    Public Sub SortFieldStartPositions(ByVal LineFormatID As Guid)
        Dim LastFieldRow As FENSALIX_FileImportDefinition_FieldRow = Nothing
        Dim Formatter As New CCCSQLLanguageFormatterADONET
        Dim Filter As String = Formatter.FormatFilterValue(GetType(Guid), LineFormatID, FilterOperator.OperatorEquals, True)
        Filter = Me.FileImportDefinitionLineFormatIDColumn.ColumnName & "=" & Filter

        For Each CurrentRow As FENSALIX_FileImportDefinition_FieldRow In SelectOrdered(Filter)
            ' Order 1 resets the running position to 1; every later row starts where the row
            ' before it in the sorted list ended.
            If CurrentRow.FieldOrder.Value = 1 Then
                CurrentRow.FieldStartPosition = 1
                LastFieldRow = CurrentRow
            Else
                CurrentRow.FieldStartPosition = LastFieldRow.FieldStartPosition.Value + LastFieldRow.FieldLength.Value
                LastFieldRow = CurrentRow
            End If
        Next
    End Sub

    ''' <summary>
    ''' Takes the maximum order over the whole table, across all line formats. An empty table makes
    ''' Compute return DBNull, which gives 1.
    ''' </summary>
    Public Function GetNextColumnOrder() As Integer
        Dim ColMax As Object = Me.Compute("MAX(" & Me.FieldOrderColumn.ColumnName & ")", "")
        If ColMax Is System.DBNull.Value Then
            Return 1
        Else
            Return CInt(ColMax) + 1
        End If
    End Function

    ''' <summary>
    ''' Same as GetNextColumnOrder, but limited to one line format. For example, orders 1, 2 and 5
    ''' give 6, and a format with no rows gives 1.
    ''' </summary>
    Public Function GetNextColumnOrderForLineFormat(ByVal LineFormatID As Guid) As Integer
        'Compute Filter for the given LineFormat
        Dim Formatter As New CCCSQLLanguageFormatterADONET
        Dim Filter As String = Formatter.FormatFilterValue(GetType(Guid), LineFormatID, FilterOperator.OperatorEquals, True)
        Filter = Me.FileImportDefinitionLineFormatIDColumn.ColumnName & "=" & Filter
        'Get The Max Column Order
        Dim ColMax As Object = Me.Compute("MAX(" & Me.FieldOrderColumn.ColumnName & ")", Filter)
        If ColMax Is System.DBNull.Value Then
            Return 1
        Else
            Return CInt(ColMax) + 1
        End If
    End Function

    ''' <summary>
    ''' Renumbers a line format's orders to a gap-free 1..n while keeping their relative sequence,
    ''' so 1, 3, 7 become 1, 2, 3. Start positions are not touched here.
    ''' </summary>
    Public Sub SortByLineFormatID(ByVal LineFormatID As Guid)
        Dim Formatter As New CCCSQLLanguageFormatterADONET
        Dim Filter As String = Formatter.FormatFilterValue(GetType(Guid), LineFormatID, FilterOperator.OperatorEquals, True)
        Filter = Me.FileImportDefinitionLineFormatIDColumn.ColumnName & "=" & Filter
        Dim NextRowOrder As Integer = 1
        For Each Row As FENSALIX_FileImportDefinition_FieldRow In Me.SelectOrdered(Filter)
            With Row
                .FieldOrder = NextRowOrder
            End With
            NextRowOrder += 1
        Next
    End Sub

    ''' <summary>
    ''' strFilter is passed unchanged as a DataTable.Select filter expression; the result is sorted
    ''' by ascending FieldOrder.
    ''' </summary>
    Public Function SelectOrdered(ByVal strFilter As String) As FENSALIX_FileImportDefinition_FieldRow()
        Return Me.Select(strFilter, Me.FieldOrderColumn.ColumnName)
    End Function


#End Region

    ''' <summary>
    ''' Checks only run when the DataSet holds at least one import definition, and only the first
    ''' one's ImportSourceType is used. A missing type reads as the enum's default value. Without
    ''' that reference data the base validation runs instead.
    ''' </summary>
    Public Overrides Sub CustomValidateRow(ByVal Row As FENSALIX_FileImportDefinition_FieldRow)
        If Not DataSet Is Nothing AndAlso DataSet.ImportDefinition.Count > 0 Then
            Dim strDataSourceColumn As String = ""
            ' For a Nullable with no value, ToString gives an empty string, so messages then show
            ' a blank order.
            Dim strFieldOrder As String = Row.FieldOrder.ToString
            Dim ImportSourceType As ImportSourceType
            If Row.DataSourceColumnName Is Nothing OrElse Row.DataSourceColumnName.Length = 0 Then
                strDataSourceColumn = "[Blank]"
            Else
                strDataSourceColumn = Row.DataSourceColumnName
            End If
            Dim importdefinition As FENSALIX_FileImportDefinitionRow = DataSet.ImportDefinition(0)
            ImportSourceType = importdefinition.ImportSourceType.GetValueOrDefault()
            ' Fixed-width fields need a start and a length to cut text out of each line, and the
            ' first field must start above 0.
            If ImportSourceType = ImportSourceType.FixedWidth Then
                If Not Row.FieldStartPosition.HasValue Then
                    Row.BrokenRules.Add(String.Format("No Field Start Position is specified for the Data Source Column '{0}' - Order '{1}'.", _
                                                      strDataSourceColumn, strFieldOrder), EnforcementLevel.StrictEnforcement)
                End If
                If Row.FieldOrder.Value = 1 AndAlso Row.FieldStartPosition.HasValue AndAlso Not Row.FieldStartPosition.Value > 0 Then
                    Row.BrokenRules.Add("The first ordered field must have a Field Start Position greater than 0.", EnforcementLevel.StrictEnforcement)
                End If
                If Not Row.FieldLength.HasValue Then
                    Row.BrokenRules.Add(String.Format("No Field Length is specified for the Data Source Column '{0}' - Order '{1}'.", _
                                                      strDataSourceColumn, strFieldOrder), EnforcementLevel.StrictEnforcement)
                End If
            ElseIf FENSALIXImportSession.CheckIsImportSourceTypeOLEDBType(ImportSourceType) Then
                If Row.IsOneOfUniqueFields.HasValue AndAlso Row.IsRequiredField.HasValue AndAlso Row.IsOneOfUniqueFields AndAlso Not Row.IsRequiredField Then
                    Row.BrokenRules.Add(String.Format("The field '{0}' has been specified as one of the Unique fields and yet is not a required field, please ensure this has been specified correctly.", _
                                                      strDataSourceColumn), EnforcementLevel.WarningEnforcement)
                End If
            ElseIf ImportSourceType = ImportSourceType.XML Then
                ' An XML field needs at least one way to find its value: a value attribute or an
                ' XPath to a value element.
                If FENSALIXBlankLibrary.IsBlank(Row.XmlValueAttribute) AndAlso FENSALIXBlankLibrary.IsBlank(Row.XmlXpathForValueElement) Then
                    Row.BrokenRules.Add(String.Format("The field '{0}' must have '{1}' or '{2}' filled in.", _
                                                      strDataSourceColumn, _
                                                      FENSALIXDataSetLibrary.GetCaptionForColumn(XmlValueAttributeColumn), _
                                                      FENSALIXDataSetLibrary.GetCaptionForColumn(XmlXpathForValueElementColumn)), EnforcementLevel.StrictEnforcement)
                End If
            End If

        Else
            ' we don't have reference data
            MyBase.CustomValidateRow(Row)
        End If
    End Sub
#End Region

    Public Overrides Function GetRowCountForDataTableChanges(ByVal recordStates As DataViewRowState) As Integer
        ' Counts changed rows through the shared library's value-changed comparison.
        Return FENSALIXDataSetLibrary.GetRowCountForDataTableChangesBasedOnValueChanged(Me, recordStates)
    End Function
    ''' <summary>
    ''' The empty body means this table applies no values from metadata.
    ''' </summary>
    Public Overrides Sub DefaultValuesFromMetaData(ByVal Row As FENSALIXDataRow)
    End Sub

    ''' <summary>
    ''' The empty body means this table fills no linked columns.
    ''' </summary>
    Public Overrides Sub SetLinkedColumns(ByVal Row As FENSALIXDataRow, ByVal ColumnsAlreadyLoaded() As FENSALIXDataColumn, ByVal LinkedColumnsNeeded() As FENSALIXDataColumn)
    End Sub

End Class

Imports System.Reflection
Imports System.Collections.Generic
Imports System.Linq
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXDataSetLibrary
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXCallStack
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXExceptions
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXTypeConversionLibrary
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXLinqLibrary
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXDataSourceLibrary
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXLogicLibrary
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXColumnEncryptionLibrary
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXStringLibrary
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXReflectionLibrary
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXDynamicSQLLibrary
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXFileIOLibrary
Imports EvlaVan.TorbeRel.VallaDor.CCCXMLLibrary
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXGlobals
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXDataViewLibrary
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXDataBaseSchemaTypeConverter
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' List item table. The nth key value of a record is held in the column named
''' "KeyColumn{n}Value", starting at 1.
''' </summary>
Public Class FENSALIX_ListItemDataTable
	Inherits baseFENSALIX_ListItemDataTable
	''' <summary>
	''' Shared, so the setting applies to every instance in the process. The default is Auto.
	''' </summary>
	Private Shared m_blnEnableDeleteForRelatedData As AutoBoolean = AutoBoolean.Auto

	<Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
	Public Sub New()
	End Sub

	Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
	End Sub

	Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
		MyBase.JustBuiltSelectCommandText(CommandText)

	End Sub

	''' <summary>
	''' Returns the first row whose KeyColumn1Value, KeyColumn2Value and so on equal the given
	''' values compared as text, or Nothing. Values {42, "A"} compare KeyColumn1Value with "42"
	''' and KeyColumn2Value with "A". Comparison is exact and case-sensitive, and search values
	''' are not trimmed, while AddRow stores trimmed text. An empty list matches the first row.
	''' </summary>
	Public Overloads Function FindByKeyColumnValues(ListOfPrimaryKeyValues As List(Of Object)) As FENSALIX_ListItemRow

		Dim rowReturn As FENSALIX_ListItemRow = Nothing

		For Each rowXsl As FENSALIX_ListItemRow In Me.Select()
			Dim intColumnMatchCounter As Integer = 1
			Dim intMatchCounter As Integer = 0

			For Each KeyColumnValue As Object In ListOfPrimaryKeyValues

				Dim strColumnName As String = "KeyColumn" & intColumnMatchCounter.ToString & "Value"

				If String.Equals(FENSALIXDataTypeConverter.Convert(Of String)(rowXsl(strColumnName)), FENSALIXDataTypeConverter.Convert(Of String)(KeyColumnValue)) Then
					'Found Current Primary Key Match
					intMatchCounter += 1
				End If

				'Found Current Column Match
				intColumnMatchCounter += 1

			Next

			'Check Final Match Total to Value Count
			If intMatchCounter = ListOfPrimaryKeyValues.Count Then
				rowReturn = rowXsl
				Exit For
			End If

		Next

		Return rowReturn
	End Function

	''' <summary>
	''' Creates and adds an item. The description is cut to 255 characters, and each key value
	''' is stored as trimmed text in the matching numbered column. A Nothing element fails on
	''' ToString. Supplying more values than there are key columns fails at the column lookup.
	''' </summary>
	Public Overloads Function AddRow(ListID As Guid, RowDescription As String, ListOfPrimaryKeyValues As List(Of Object)) As FENSALIX_ListItemRow
		FENSALIXCheck.CheckNotNothing(ListOfPrimaryKeyValues, "ListOfPrimaryKeyValues")

		Dim rowNew As FENSALIX_ListItemRow = NewRow()

		With rowNew
			.ListID = ListID
			.RowDescription = FENSALIXStringLibrary.TruncateText(255, RowDescription, True)

			Dim intColumnMatchCounter As Integer = 1

			For Each KeyColumnValue As Object In ListOfPrimaryKeyValues
				Dim strColumnName As String = "KeyColumn" & intColumnMatchCounter.ToString & "Value"

				rowNew.Item(strColumnName) = Trim(KeyColumnValue.ToString)

				intColumnMatchCounter += 1
			Next
		End With

		AddRow(rowNew)

		Return rowNew
	End Function

	''' <summary>
	''' Load mode suspends notifications while the given rows are added.
	''' </summary>
	Public Sub AddListItems(rows As FENSALIX_ListItemRow())
		FENSALIXCheck.CheckNotNothing(rows, "rows")
		BeginLoadData()
		Try
			For Each row As FENSALIX_ListItemRow In rows
				AddRow(row)
			Next
		Finally
			EndLoadData()
		End Try
	End Sub

	''' <summary>
	''' Builds a new, unattached item copying every column whose name also exists here.
	''' ListItemID is assigned after the copy loop so a same-named source column can never
	''' supply it. Parent ID defaults are applied last.
	''' </summary>
	Public Overloads Function NewRow(rowToCopyFrom As FENSALIX_ListRow) As FENSALIX_ListItemRow
		FENSALIXCheck.CheckNotNothing(rowToCopyFrom, "rowToCopyFrom")
		Dim rowNew As FENSALIX_ListItemRow = NewRow()

		With rowNew
			For Each col As FENSALIXDataColumn In rowToCopyFrom.Table.GetCCCColumns(False)
				Dim colB As FENSALIXDataColumn = Me.FindColumn(col.ColumnName, True)
				' Source columns with no same-named column here are skipped.
				If colB IsNot Nothing Then
					rowNew(colB) = rowToCopyFrom(col)
				End If
			Next
			.ListItemID = Guid.NewGuid
		End With

		FENSALIXDataSetLibrary.DefaultIDValuesFromSingleParentRows(rowNew, False)


		Return rowNew
	End Function

	''' <summary>
	''' Changes to list items also invalidate cached _FENSALIX_List data.
	''' </summary>
	Public Overrides Function GetAdditionalDataSourcesForInvalidateCache() As String()
		Return {"_FENSALIX_List"}
	End Function

	Public Overrides Sub SetLinkedColumns(Row As FENSALIXDataRow, ColumnsAlreadyLoaded() As FENSALIXDataColumn, LinkedColumnsNeeded() As FENSALIXDataColumn)

	End Sub

	''' <summary>
	''' Gets or Sets whether the DeleteForRelatedData command will delete related data or not, when this value is set to Auto, the DeletedRelatedDataByDefault feature setting is used to determine if the DeleteForRelatedData method executes.  This property defaults to Auto.
	''' </summary>
	''' <value>Enabled/Disabled indicates true/false respectively and Auto indicates to use the feature setting.</value>
	''' <returns>Enabled/Disabled indicates true/false respectively and Auto indicates to use the feature setting.</returns>
	''' <remarks>This property exists to make it simple for tests to turn on DeleteRelatedData or to control what the behavior
	''' is, ideally tests should explicity set this value to Enabled or Disabled when it is important to delete for related data.</remarks>
	Public Shared Property EnableDeleteForRelatedData() As AutoBoolean
		Get
			Return m_blnEnableDeleteForRelatedData
		End Get
		Set(ByVal value As AutoBoolean)
			m_blnEnableDeleteForRelatedData = value
		End Set
	End Property

	''' <summary>
	''' Determines if the system should delete related data or not.
	''' </summary>
	Private Shared Function ShouldDeleteRelatedData() As Boolean
		If m_blnEnableDeleteForRelatedData = AutoBoolean.False Then
			Return False
		ElseIf m_blnEnableDeleteForRelatedData = AutoBoolean.True Then
			Return True
		Else
			Return FENSALIXFeatures.DeletedRelatedDataByDefault
		End If
	End Function

	''' <summary>
	''' Deletes the Data for Related records when listed Keys are missing from the list table. Example:  Client records related to Client file records
	''' </summary>
	Public Shared Sub DeleteForRelatedData(rows() As DataRow)
		' When the setting resolves to false, this does nothing.
		If ShouldDeleteRelatedData() Then
			FENSALIXObjectFactory.CreateObject(Of FENSALIX_ListItemDataTable)().DeleteForRelatedDataCore(rows)
		End If
	End Sub

	''' <summary>
	''' Deletes the Data for Related records when listed Keys are missing from the list table. Example:  Client records related to Client file records
	''' </summary>
	Protected Overridable Sub DeleteForRelatedDataCore(rows() As DataRow)

		Dim colListItemsToDeleteFrom As FENSALIX_ListItemDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_ListItemDataTable)(Me)
		' Only KeyColumn1Value is passed as the key column. Items are matched to records by
		' their first key value and the list's data source ID alone.
		FENSALIXRelatedDataLibrary.DeleteRelatedData(rows, colListItemsToDeleteFrom, colListItemsToDeleteFrom.KeyColumn1ValueColumn, colListItemsToDeleteFrom.ListDataSourceIDColumn, True)
	End Sub
End Class

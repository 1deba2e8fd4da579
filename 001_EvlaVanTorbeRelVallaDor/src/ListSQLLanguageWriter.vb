' Provides the SQL writer that the list adapter creates for its commands, overriding how the
' insert and update column sets are chosen. Each method takes the base writer's columns for the
' given table, copies them into a new list and returns that as an array, so the resulting column
' set matches the base writer's.
Imports System
Imports System.Collections.Generic
Imports System.Linq

Imports EvlaVan.TorbeRel.VallaDor.DataAccess
Imports EvlaVan.TorbeRel.VallaDor.DataAccess.SQLConditionBuilder
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXReflectionLibrary
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXDataSetLibrary
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXDataSourceLibrary
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXColumnEncryptionLibrary
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXCallStack
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXDataBaseSchemaTypeConverter
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXTypeConversionLibrary
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXExceptions

Friend Class ListSQLLanguageWriter
	Inherits CCCSQLLanguageWriter

	Public Overrides Function GetListOfColumnsToInsert(DataTable As FENSALIXDataTable, AllowIdentityInsert As Boolean) As FENSALIXDataColumn()
		Dim ReturnValue As New List(Of FENSALIXDataColumn)(MyBase.GetListOfColumnsToInsert(DataTable, AllowIdentityInsert))
		' This implicit narrowing assignment fails with a cast error if the table passed in is not
		' a FENSALIX_ListDataTable.
		Dim colLists As FENSALIX_ListDataTable = DataTable

		Return ReturnValue.ToArray
	End Function

	Public Overrides Function GetListOfColumnsToUpdate(DataTable As FENSALIXDataTable, OnlyColumnsThatAreMarkedAsLoaded As Boolean) As FENSALIXDataColumn()
		Dim ReturnValue As New List(Of FENSALIXDataColumn)(MyBase.GetListOfColumnsToUpdate(DataTable, OnlyColumnsThatAreMarkedAsLoaded))
		Dim colLists As FENSALIX_ListDataTable = DataTable

		Return ReturnValue.ToArray
	End Function

End Class

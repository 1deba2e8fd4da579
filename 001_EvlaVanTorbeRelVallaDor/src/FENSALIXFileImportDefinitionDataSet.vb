''' <summary>
''' Holds one import definition with its line formats, fields and import type. Save replaces the
''' whole child structure inside one transaction scope.
''' </summary>
Public Class FENSALIXFileImportDefinitionDataSet
	Inherits FENSALIXDataSet

	Private m_blnIsAdHocImport As Boolean = False

	Public Sub New()

		MyBase.New()

	End Sub

	Protected Overrides Sub InitClass()

		EnsureTableIsAdded(FENSALIXObjectFactory.CreateObject(Of FENSALIX_FileImportDefinitionDataTable)(Me))
		EnsureTableIsAdded(FENSALIXObjectFactory.CreateObject(Of FENSALIX_FileImportDefinition_LineFormatDataTable)(Me))
		EnsureTableIsAdded(FENSALIXObjectFactory.CreateObject(Of FENSALIX_FileImportDefinition_FieldDataTable)(Me))
		EnsureTableIsAdded(FENSALIXObjectFactory.CreateObject(Of FENSALIX_FileImportTypeDataTable)(Me))

		EnsureRelationIsAdded(ImportDefinition.FileImportDefinitionIDColumn, LineFormats.FileImportDefinitionIDColumn)
		EnsureRelationIsAdded(LineFormats.FileImportDefinitionLineFormatIDColumn, Fields.FileImportDefinitionLineFormatIDColumn)

		' Deleting a line format row in this dataset also removes its field rows. If this name
		' stops matching the relation added above, the lookup returns Nothing and this line
		' throws.
		Relations("FK_FENSALIX_FileImportDefinition_LineFormat_parentof_FENSALIX_FileImportDefinition_Field_FileImportDefinitionLineFormatID").ChildKeyConstraint.DeleteRule = Rule.Cascade

	End Sub

	Public ReadOnly Property ImportDefinition() As FENSALIX_FileImportDefinitionDataTable
		Get
			Return CType(Tables("FENSALIX_FileImportDefinition"), FENSALIX_FileImportDefinitionDataTable)
		End Get
	End Property
	Public ReadOnly Property LineFormats() As FENSALIX_FileImportDefinition_LineFormatDataTable
		Get
			Return CType(Tables("FENSALIX_FileImportDefinition_LineFormat"), FENSALIX_FileImportDefinition_LineFormatDataTable)
		End Get
	End Property
	Public ReadOnly Property Fields() As FENSALIX_FileImportDefinition_FieldDataTable
		Get
			Return CType(Tables("FENSALIX_FileImportDefinition_Field"), FENSALIX_FileImportDefinition_FieldDataTable)
		End Get
	End Property

	Public ReadOnly Property ImportType() As FENSALIX_FileImportTypeDataTable
		Get
			Return CType(Tables("CCC_FileImportType"), FENSALIX_FileImportTypeDataTable)
		End Get
	End Property
	''' <summary>
	''' The import type goes first so a new type row is inserted before the definition that
	''' refers to it. Fields come after their line formats.
	''' </summary>
	Public Overrides Function GetTablesInInsertOrder() As DataTable()

		'-- Needed so that we can create new import types "on the fly"
		Return New DataTable() {ImportType, ImportDefinition, LineFormats, Fields}

	End Function

	Public Property IsAdHocImport() As Boolean
		Get
			Return m_blnIsAdHocImport
		End Get
		Set(ByVal value As Boolean)
			m_blnIsAdHocImport = value
		End Set
	End Property

	''' <summary>
	''' Returns Nothing when a referenced data source is not found or when temp and non temp
	''' destinations are mixed. Also returns Nothing when no live line format has a
	''' DataSourceID.
	''' </summary>
	Public Function ShouldUseTempTables() As Boolean?
		Dim blnDestinationTempTables As Boolean?

		For Each lineformat As FENSALIX_FileImportDefinition_LineFormatRow In LineFormats
			' Fields of deleted rows cannot be read through the current version, so these rows
			' are skipped.
			If lineformat.RowState = DataRowState.Deleted Then
				Continue For
			End If

			If lineformat.DataSourceID.HasValue Then
				Dim ds = FENSALIXMetaData.FindDataSource(lineformat.DataSourceID.Value, UserProps)
				If ds Is Nothing Then
					Return Nothing
				Else
					If blnDestinationTempTables.HasValue = False Then
						'=== First row, record whether import is to temp tables
						blnDestinationTempTables = ds.DataSourceRow.IsTempTable
					Else
						'=== Second or subsequent row - error if there is a mix of temp and non temp tables
						If ((blnDestinationTempTables = ds.DataSourceRow.IsTempTable) = False) Then
							Return Nothing
						End If
					End If
				End If
			End If
		Next

		Return blnDestinationTempTables

	End Function

	'**********************************************
	'-- CODEHINT: This is real non standard code, but we need to override so we can copy this object
	'-- I do hate implementing this function in every single DataSet, but I see no other way to do this 
	'**********************************************
	Public Shadows Function Copy() As FENSALIXFileImportDefinitionDataSet
		Return DirectCast(MyBase.Copy(), FENSALIXFileImportDefinitionDataSet)
	End Function

	Public Sub SetDefaultForImportBehaviour()

		' A Nothing result throws below, with its own message for an unknown data source.
		' When no live line format has a destination, nothing is changed.
		Dim blnTempTables = ShouldUseTempTables()
		If blnTempTables.HasValue Then
			If blnTempTables Then
				'=== If you are doing a temp table import, then ImportBehaviour is always CreateAndInsertTempRows
				ImportDefinition(0).ImportBehaviour = ImportBehaviour.Insert
			End If
		Else
			Dim blnAnyDataSource = False
			For Each lineformat As FENSALIX_FileImportDefinition_LineFormatRow In LineFormats
				If lineformat.RowState <> DataRowState.Deleted AndAlso lineformat.DataSourceID.HasValue Then
					blnAnyDataSource = True
					If FENSALIXMetaData.FindDataSource(lineformat.DataSourceID.Value, UserProps) Is Nothing Then
						Throw New FENSALIXBusinessException("A destination data source used by this import could not be found")
					End If
				End If
			Next
			If blnAnyDataSource Then
				Throw New FENSALIXBusinessException("You are using Multi-Import Destination imports, however some destination tables are temp tables whilst others are not")
			End If
		End If
	End Sub

	Public Overrides Sub Save()

		Using scope As New FENSALIXTransactionScope

			' Runs before the child delete, so a failing check stops the save before anything
			' is removed.
			SetDefaultForImportBehaviour()

			'-- we always want to remove any previous child data objects. The rule ACROSS the child structure is that the save
			'-- always puts back in exactly what was asked
			ImportDefinition.TableAdapter.DeleteFileImportDefinitionChildData(ImportDefinition(0).FileImportDefinitionID.Value)

			'-- always put back the entire structure. Note that because of the cascade delete rules in the DB, simply marking
			'-- the linefomats as deleted will actually delete fields etc
			FENSALIXDataSetLibrary.MarkRowsAsAdded(Fields)
			' All child rows were just deleted in the DB, so every row here, edited or not,
			' has to go back in as an insert.
			FENSALIXDataSetLibrary.MarkRowsAsAdded(LineFormats)

			'-- Generally speaking, we should never create a child object with a GUID that is entered by some other user
			'-- This has MANY side effects (possibly including costing days of time solving the issue). Rather than disallow this
			'-- or add code to check for it, we simply change any Adds with a new GUID. Only true ADs (if FileImportDefinitionID is passed in as a particular value, it is 
			'-- then not an AD but an Add
			'-- Not Updates or Deletes, as those should have their Primary Keys respected
			FENSALIXDataSetLibrary.ChangeRowsGUIDPrimaryKey(Me.Fields)
			' Must run after MarkRowsAsAdded, because the comment above limits rekeying to
			' added rows.
			FENSALIXDataSetLibrary.ChangeRowsGUIDPrimaryKey(Me.LineFormats)


			'-- Save the GUaT if it does not exist in the DB
			If ImportDefinition(0).FileImportTypeID IsNot Nothing Then
				' An existing type is cleared so the base save does not insert it again.
				' Without a FileImportTypeID, ImportType rows are left as they are.
				If FENSALIX_FileImportTypeDataTable.DoesImportTypeExist(ImportDefinition(0).FileImportTypeID.Value) = False Then
					'-- Not in the DB so we need to insert it
					FENSALIXDataSetLibrary.MarkRowsAsAdded(ImportType)
				Else
					'-- It's in the DB so it's real simplist to remove it from this dataset
					ImportType.Clear()
				End If
			End If

			Try
				'-- Now use base save to save by passing control out
				MyBase.Save()

			Catch ex As FENSALIXDataValidationException
				'-- Need to special handle for unique name on import definition
				If ex.Rules.Count > 0 Then
					'-- "An import definition must be unique across all others for this Company in column 'FileImportDefinitionName'."
					If ex.Rules(0).Description.Contains("must be unique across") Then
						' The match is on the text of the first rule only. Changing that
						' validation wording would let the raw exception through.
						Throw New FENSALIXBusinessException("The Import Name '" + ImportDefinition(0).FileImportDefinitionName + "' already exists, please choose a different Import name.", ex)
					End If
				End If

				' Other validation failures propagate unchanged, and scope.Complete is
				' skipped.
				Throw
			Catch ex As Exception
				Throw
			End Try

			' Reached only after the base save succeeds.
			scope.Complete()

		End Using

	End Sub

End Class

' Gathers audit rows from changed data rows into one list per trail and hands that list to an
' audit trail writer. AddAuditTrailRecords filters rows by their state and by the added-record
' setting, then calls AddAuditTrailRecord to build one audit row per change. For updates, that
' audit row keeps only the columns whose text changed, with readable descriptions for enum values.
' WriteAuditTrailRecords passes the list to the writer in a fixed order: the update step, then the
' audit trail, then the action log. Records stay in the list until ClearRecords is called, and the
' shared properties hold settings for the whole process.
Imports System.DirectoryServices
Imports System.Text
Imports System.ComponentModel

Public Class FENSALIXAuditTrail

	''' <summary>
	''' The list that AppendRecordsFromAnotherAuditTrail and AddAuditTrailRecord fill, and that
	''' WriteAuditTrailRecords and ClearRecords act on.
	''' </summary>
	Private m_Records As New FENSALIXAuditRowList

	''' <summary>
	''' Friend, so code outside the assembly gets a trail only through CreateNewForTesting.
	''' </summary>
	Friend Sub New()
	End Sub

	''' <summary>
	''' A list of audit records that will be processed when the audit trails are written.
	''' </summary>
	<EditorBrowsable(EditorBrowsableState.Never)>
	Public ReadOnly Property Records As FENSALIXAuditRowList
		Get
			Return m_Records
		End Get
	End Property

	''' <summary>
	''' Creating a new audit trail is not what normally happens with the .Net Framework, so we need something to be able to 
	''' Create one for particularly testing purposes.  The best way to do that is to create a sub-class of your test code
	''' in the main source and then create a new audit trail
	''' </summary>
	<EditorBrowsable(EditorBrowsableState.Never)>
	Public Shared Function CreateNewForTesting() As FENSALIXAuditTrail
		Dim AuditTrail As New FENSALIXAuditTrail()

		Return AuditTrail
	End Function

	Public Overloads Sub AppendRecordsFromAnotherAuditTrail(ByVal AuditTrail As FENSALIXAuditTrail)

		FENSALIXCheck.CheckNotNothing(AuditTrail, "AuditTrail")
		' The other trail's private list can be read here because it is the same class; the other
		' trail's own list is left as it was.
		m_Records.AddRange(AuditTrail.m_Records)

	End Sub

	Public Overloads Sub AddAuditTrailRecords(ByVal datarows() As DataRow, ByVal AlsoRecordLog As Boolean)
		' The default mask holds the three change states, so Unchanged and Detached rows are
		' skipped.
		AddAuditTrailRecords(datarows, DataRowState.Added Or DataRowState.Deleted Or DataRowState.Modified, AlsoRecordLog)
	End Sub

	Public Overloads Sub AddAuditTrailRecords(ByVal datarows() As DataRow, ByVal rowState As DataRowState, ByVal AlsoRecordLog As Boolean)
		FENSALIXCheck.CheckNotNothing(datarows, "datarows")

		If datarows IsNot Nothing AndAlso datarows.Length > 0 Then
			' Each row is converted to FENSALIXDataRow here, so a plain DataRow in the array
			' fails the loop with a cast error.
			For Each datarow As FENSALIXDataRow In datarows
				' A row passes only when its state lies inside the mask: with a mask of Added Or
				' Modified, a Deleted row gives Deleted And mask = 0, which is not Deleted, so it
				' is skipped.
				If datarow.RowState = CType(datarow.RowState And rowState, DataRowState) Then
					Select Case datarow.RowState
						Case DataRowState.Added
							' Never drops inserts and Always records every insert. Any other
							' setting records an insert only when the table lacks the created-by
							' or the created-date audit column.
							If Not (RecordAuditTrailForAddedRecords = RecordAuditTrailForAddedRecords.Never) Then
								Dim Record As Boolean = False

								If RecordAuditTrailForAddedRecords = RecordAuditTrailForAddedRecords.Always Then
									Record = True
								Else
									Dim CreatedByColumn As DataColumn
									Dim CreatedDateColumn As DataColumn

									CreatedByColumn = FENSALIXDataSetLibrary.FindCreatedByAuditColumn(datarow.Table)
									CreatedDateColumn = FENSALIXDataSetLibrary.FindCreatedDateAuditColumn(datarow.Table)

									If CreatedByColumn Is Nothing OrElse CreatedDateColumn Is Nothing Then
										Record = True
									End If
								End If

								If Record Then
									AddAuditTrailRecord(datarow, AuditTrailChangeType.Insert, AlsoRecordLog)
								End If
							End If
						' Modified and Deleted rows are always recorded, since the added-record
						' setting applies only to Added rows.
						Case DataRowState.Modified
							AddAuditTrailRecord(datarow, AuditTrailChangeType.Update, AlsoRecordLog)
						Case DataRowState.Deleted
							AddAuditTrailRecord(datarow, AuditTrailChangeType.Delete, AlsoRecordLog)
					End Select
				End If
			Next
		End If
	End Sub

	Public Sub AddAuditTrailRecord(ByVal row As FENSALIXDataRow, ByVal ChangeType As AuditTrailChangeType, ByVal AlsoRecordLog As Boolean)
		FENSALIXCheck.CheckNotNothing(row, "row")


		Dim PrimaryKeyValue As String = ""
		' A key value is filled only for a single-column primary key; with a composite key or no
		' key it stays empty, and the where clause is what identifies the row.
		If row.Table.PrimaryKey.Length = 1 Then
			If row.RowState = DataRowState.Deleted Then
				' A deleted row has no Current version, so the key is read from its Original
				' version.
				PrimaryKeyValue = row.Item(row.Table.PrimaryKey(0), DataRowVersion.Original).ToString
			Else
				PrimaryKeyValue = row.Item(row.Table.PrimaryKey(0)).ToString
			End If
		End If
		Dim WhereClause As String = Global.EvlaVan.TorbeRel.VallaDor.CCCDataSetLibrary.GetRowSQLWhereClause(row)

		Select Case ChangeType
			' Insert and Delete records carry no column values and are added as soon as they are
			' built.
			Case AuditTrailChangeType.Insert, AuditTrailChangeType.Delete
				Dim record As New FENSALIXAuditRow(row.Table.TableName, PrimaryKeyValue, row.Table.DataSourceID, row.GetRowDescription, WhereClause, ChangeType, AlsoRecordLog, row.Table)
				record.UserProps = row.Table.UserProps
				m_Records.Add(record)
			Case AuditTrailChangeType.Update
				Dim record As New FENSALIXAuditRow(row.Table.TableName, PrimaryKeyValue, row.Table.DataSourceID, row.GetRowDescription, WhereClause, ChangeType, AlsoRecordLog, row.Table)
				record.UserProps = row.Table.UserProps
				For Each currentcolumn As DataColumn In row.Table.Columns
					' Computed expression columns and audit columns are never compared.
					If Len(currentcolumn.Expression) = 0 AndAlso Not FENSALIXDataSetLibrary.IsAuditColumn(currentcolumn) Then
						Dim changed As Boolean = False
						' Changes are judged on ToString text, so DBNull and an empty string both
						' give "" and count as unchanged.
						If Not row.Item(currentcolumn, DataRowVersion.Original).ToString = row.Item(currentcolumn, DataRowVersion.Current).ToString Then
							changed = True
						End If
						If changed Then
							Dim currentccccolumn As FENSALIXDataColumn = TryCast(currentcolumn, FENSALIXDataColumn)
							If Not currentccccolumn Is Nothing Then
								If Not currentccccolumn.DataSourceColumnInfo Is Nothing Then
									Dim currentdatasourcecolumn As ICCCAvailableColumn = currentccccolumn.DataSourceColumnInfo
									' Only FENSALIXDataColumns whose data source info marks them
									' as DBColumn get a value; other changed columns are left out
									' of the record.
									If currentdatasourcecolumn.ColumnType = ColumnType.DBColumn Then
										Dim originalvalue As String = row.Item(currentcolumn, DataRowVersion.Original).ToString
										Dim currentvalue As String = row.Item(currentcolumn, DataRowVersion.Current).ToString

										Dim originalvaluenull As Boolean = (row.Item(currentcolumn, DataRowVersion.Original) Is DBNull.Value)
										Dim currentvaluenull As Boolean = (row.Item(currentcolumn, DataRowVersion.Current) Is DBNull.Value)
										' When both versions are DBNull, no description work is
										' done and the raw text is kept.
										If Not originalvaluenull OrElse Not currentvaluenull Then
											Try
												' Lookup, custom and string columns keep their raw
												' text as the description; other columns try to map
												' the value to an enum member name.
												If currentdatasourcecolumn.LookupType = LookupType.UseLookupDataSource Then
													' Nothing to do
												ElseIf currentdatasourcecolumn.LookupType = LookupType.Custom Then
													' Nothing to do
												ElseIf FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(currentdatasourcecolumn.CodeDataType) Is FENSALIXTypeLibrary.StringType Then
													' Already have string values, so nothing to do.
												Else
													Dim valueenumtype As System.Type = Nothing
													If Len(currentdatasourcecolumn.EnumName) > 0 Then
														valueenumtype = FENSALIXObjectFactory.FindType(currentdatasourcecolumn.EnumName, GetType(System.Enum), AssemblyType.Unspecified)
													End If
													Dim enumbasetype As System.Type = Nothing
													If valueenumtype IsNot Nothing Then
														enumbasetype = System.Enum.GetUnderlyingType(valueenumtype)
													End If
													If (Not valueenumtype Is Nothing) AndAlso (Not enumbasetype Is Nothing) Then
														Dim tempvalue As Object = Nothing
														' The current value is converted only when the
														' original one converted. With original "" and
														' current "2", tempvalue stays Nothing, so both
														' descriptions keep their raw text.
														If Len(originalvalue) > 0 Then
															tempvalue = FENSALIXDataTypeConverter.Convert(originalvalue, FENSALIXTypeLibrary.StringType, enumbasetype)
														End If
														If Not tempvalue Is Nothing Then
															originalvalue = FENSALIXFieldLibrary.ChangeDBColumnNameToCaption([Enum].GetName(valueenumtype, tempvalue))
															If Len(currentvalue) > 0 Then
																tempvalue = FENSALIXDataTypeConverter.Convert(currentvalue, FENSALIXTypeLibrary.StringType, enumbasetype)
																currentvalue = FENSALIXFieldLibrary.ChangeDBColumnNameToCaption([Enum].GetName(valueenumtype, tempvalue))
															End If
														End If
													Else
														' The enum type does not exist now, so store the stored value for both
													End If
												End If
											Catch ex As Exception
												' A conversion error is logged and the raw text is
												' kept, so one bad column does not stop the record
												' being built.
												FENSALIXApplicationLoggingLibrary.WriteException(ex, "Error working out description for audit trail record")
											End Try
										End If

										' Both the raw values and the descriptions are stored, so
										' the raw text is kept even when an enum name replaced it.
										record.AddValue(currentcolumn.ColumnName, row.Item(currentcolumn, DataRowVersion.Original).ToString, row.Item(currentcolumn, DataRowVersion.Current).ToString, originalvalue, currentvalue)
									End If
								End If
							End If
						End If
					End If
				Next
				' An update in which no column was recorded adds nothing to the list.
				If record.HasRowValues Then
					m_Records.Add(record)
				End If
			' Verify builds no record.
			Case AuditTrailChangeType.Verify
		End Select
	End Sub

	Public Shared ReadOnly Property AuditTrailWriter As ICCCAuditTrailWriter
		Get
			' The writer is fetched from the factory on each call; when it is Nothing,
			' WriteAuditTrailRecords writes nothing.
			Return DataAccess.FENSALIXDataObjectFactory.AuditTrailWriter
		End Get

	End Property

	Public Sub WriteAuditTrailRecords(Context As String, ByVal DBInfo As FENSALIXDatabaseConnectInfo)
		Dim currentobj As ICCCAuditTrailWriter = AuditTrailWriter
		If Not currentobj Is Nothing Then

			' The update step runs first, and its errors are logged and not rethrown outside development, so
			' the audit trail and action log below are still written.
			If Not FENSALIXAuditTrailWriter.RecordAuditInSeparateThread Then
				' Ensure that the Last Updated By and Last Updated Date have been updated, even if there is an exception subsequently
				Try
					currentobj.WriteAuditTrailRecords_UpdateRecords(m_Records, DBInfo)
				Catch ex As Exception
					FENSALIXApplicationLoggingLibrary.WriteException(ex, "Error updating last updated fields for audit trail records")
					If FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment() Then
						Throw
					End If
				End Try
			End If

			' m_Records is not cleared here, so calling this again without ClearRecords passes the
			' same records to the writer a second time.
			currentobj.WriteAuditTrailRecords(m_Records, DBInfo)
			currentobj.WriteActionLogRecords(m_Records, Context)
		End If
	End Sub

	Public Sub ClearRecords()
		m_Records.Clear()
	End Sub

	''' <summary>
	''' A shared backing field, so the setting applies to every trail instance in the process.
	''' </summary>
	Private Shared m_blnRecordAuditTrailForCAFTables As Boolean = False

	Public Shared Property RecordAuditTrailForCAFTables() As Boolean
		Get
			Return m_blnRecordAuditTrailForCAFTables
		End Get
		Set(ByVal Value As Boolean)
			m_blnRecordAuditTrailForCAFTables = Value
		End Set
	End Property

	''' <summary>
	''' Defaults to Never, so inserts are not recorded until this setting is changed.
	''' </summary>
	Public Shared Property RecordAuditTrailForAddedRecords As RecordAuditTrailForAddedRecords = RecordAuditTrailForAddedRecords.Never

	''' <summary>
	''' A shared setting for the whole process; it defaults to True.
	''' </summary>
	Public Shared Property RecordAuditTrail As Boolean = True
End Class

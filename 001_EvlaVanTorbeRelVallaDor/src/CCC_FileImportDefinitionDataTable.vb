' Defines the typed row for file import definitions and the adapter that stores them while keeping
' related records in step. Each row property reads its column through CCCDataTypeConverter and
' writes through CCCDataSetLibrary.SetRowItemData, so the row holds no state of its own. On save,
' the adapter first gives each new or changed definition without a type ID a system import type,
' reusing a matching one or creating one. It then runs the base save and afterwards deletes system
' types that point at a definition which now links elsewhere. On delete it removes the definitions
' and then the system types tied to them, and the delete command it builds also clears fields,
' line formats and, when child data is included, import logs.
Option Explicit On

Imports System.Data.Common
Imports System.Text
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' Makes the debugger step over these accessors instead of into them; every property below maps
''' exactly one column and does nothing beyond conversion.
''' </summary>
<DebuggerStepThrough()>
Public Class CCC_FileImportDefinitionRow
  Inherits FENSALIXTypedDataRowBase(Of CCC_FileImportDefinitionDataTable)

  ''' <summary>
  ''' Rows are built from the table's DataRowBuilder, as when NewRow is called, rather than
  ''' constructed freely by outside callers.
  ''' </summary>
  Protected Friend Sub New(ByVal rb As DataRowBuilder)
    MyBase.New(rb)
  End Sub

  ''' <summary>
  ''' Each getter fetches the raw column value with GetItemData and converts it to the property type
  ''' with CCCDataTypeConverter.Convert. Each setter writes through CCCDataSetLibrary.SetRowItemData
  ''' instead of assigning the column directly.
  ''' </summary>
  Public Property AllowedImportBehaviours() As String
    Get
      Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.AllowedImportBehavioursColumn))
    End Get
    Set(ByVal value As String)
      CCCDataSetLibrary.SetRowItemData(Me, Me.Table.AllowedImportBehavioursColumn, value)
    End Set
  End Property

  ''' <summary>
  ''' Typed as nullable, so the property can hold no value as well as True or False; the same
  ''' applies to the other Boolean? and Guid? properties.
  ''' </summary>
  Public Property AllowMultipleFilesPerSession() As Boolean?
    Get
      Return CCCDataTypeConverter.Convert(Of Boolean?)(GetItemData(Me.Table.AllowMultipleFilesPerSessionColumn))
    End Get
    Set(ByVal value As Boolean?)
      CCCDataSetLibrary.SetRowItemData(Me, Me.Table.AllowMultipleFilesPerSessionColumn, value)
    End Set
  End Property

  Public Property AllowUserToChangeImportBehaviour() As Boolean?
    Get
      Return CCCDataTypeConverter.Convert(Of Boolean?)(GetItemData(Me.Table.AllowUserToChangeImportBehaviourColumn))
    End Get
    Set(ByVal value As Boolean?)
      CCCDataSetLibrary.SetRowItemData(Me, Me.Table.AllowUserToChangeImportBehaviourColumn, value)
    End Set
  End Property

  Public Property AllowUserToPreviewData() As Boolean?
    Get
      Return CCCDataTypeConverter.Convert(Of Boolean?)(GetItemData(Me.Table.AllowUserToPreviewDataColumn))
    End Get
    Set(ByVal value As Boolean?)
      CCCDataSetLibrary.SetRowItemData(Me, Me.Table.AllowUserToPreviewDataColumn, value)
    End Set
  End Property

  Public Property CodeImportControllerName() As String
    Get
      Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.CodeImportControllerNameColumn))
    End Get
    Set(ByVal value As String)
      CCCDataSetLibrary.SetRowItemData(Me, Me.Table.CodeImportControllerNameColumn, value)
    End Set
  End Property

  Public Property CreatedBy() As String
    Get
      Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.CreatedByColumn))
    End Get
    Set(ByVal value As String)
      CCCDataSetLibrary.SetRowItemData(Me, Me.Table.CreatedByColumn, value)
    End Set
  End Property

  Public Property CreatedDate() As Date?
    Get
      Return CCCDataTypeConverter.Convert(Of Date?)(GetItemData(Me.Table.CreatedDateColumn))
    End Get
    Set(ByVal value As Date?)
      CCCDataSetLibrary.SetRowItemData(Me, Me.Table.CreatedDateColumn, value)
    End Set
  End Property

  Public Property FieldDelimiter() As String
    Get
      Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.FieldDelimiterColumn))
    End Get
    Set(ByVal value As String)
      CCCDataSetLibrary.SetRowItemData(Me, Me.Table.FieldDelimiterColumn, value)
    End Set
  End Property

  ''' <summary>
  ''' The adapter uses this key to find the definition's system import type, to build delete filters
  ''' and to delete child rows, so the adapter code assumes it is set.
  ''' </summary>
  Public Property FileImportDefinitionID() As System.Guid?
    Get
      Return CCCDataTypeConverter.Convert(Of System.Guid?)(GetItemData(Me.Table.FileImportDefinitionIDColumn))
    End Get
    Set(ByVal value As System.Guid?)
      CCCDataSetLibrary.SetRowItemData(Me, Me.Table.FileImportDefinitionIDColumn, value)
    End Set
  End Property

  Public Property FileImportDefinitionName() As String
    Get
      Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.FileImportDefinitionNameColumn))
    End Get
    Set(ByVal value As String)
      CCCDataSetLibrary.SetRowItemData(Me, Me.Table.FileImportDefinitionNameColumn, value)
    End Set
  End Property

  Public Property FileImportType() As String
    Get
      Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.FileImportTypeColumn))
    End Get
    Set(ByVal value As String)
      CCCDataSetLibrary.SetRowItemData(Me, Me.Table.FileImportTypeColumn, value)
    End Set
  End Property

  ''' <summary>
  ''' If this has no value when the row is saved, AddSystemImportTypes fills it in before the row is
  ''' written.
  ''' </summary>
  Public Property FileImportTypeID() As Guid?
    Get
      Return CCCDataTypeConverter.Convert(Of Guid?)(GetItemData(Me.Table.FileImportTypeIDColumn))
    End Get
    Set(ByVal value As Guid?)
      CCCDataSetLibrary.SetRowItemData(Me, Me.Table.FileImportTypeIDColumn, value)
    End Set
  End Property

  Public Property FileNameFormat() As String
    Get
      Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.FileNameFormatColumn))
    End Get
    Set(ByVal value As String)
      CCCDataSetLibrary.SetRowItemData(Me, Me.Table.FileNameFormatColumn, value)
    End Set
  End Property

  Public Property FileNameOrConnectionMode() As ImportFileNameOrConnectionMode?
    Get
      Return CCCDataTypeConverter.Convert(Of ImportFileNameOrConnectionMode?)(GetItemData(Me.Table.FileNameOrConnectionModeColumn))
    End Get
    Set(ByVal value As ImportFileNameOrConnectionMode?)
      CCCDataSetLibrary.SetRowItemData(Me, Me.Table.FileNameOrConnectionModeColumn, value)
    End Set
  End Property

  Public Property FirstLineFormat() As String
    Get
      Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.FirstLineFormatColumn))
    End Get
    Set(ByVal value As String)
      CCCDataSetLibrary.SetRowItemData(Me, Me.Table.FirstLineFormatColumn, value)
    End Set
  End Property

  ''' <summary>
  ''' GetImportBehaviourDatatable lists every value of this enum, with a friendly description, for
  ''' choosing one.
  ''' </summary>
  Public Property ImportBehaviour() As ImportBehaviour?
    Get
      Return CCCDataTypeConverter.Convert(Of ImportBehaviour?)(GetItemData(Me.Table.ImportBehaviourColumn))
    End Get
    Set(ByVal value As ImportBehaviour?)
      CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ImportBehaviourColumn, value)
    End Set
  End Property

  Public Property ImportDataInBatches() As Boolean?
    Get
      Return CCCDataTypeConverter.Convert(Of Boolean?)(GetItemData(Me.Table.ImportDataInBatchesColumn))
    End Get
    Set(ByVal value As Boolean?)
      CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ImportDataInBatchesColumn, value)
    End Set
  End Property

  Public Property ImportOptionPanelName() As String
    Get
      Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.ImportOptionPanelNameColumn))
    End Get
    Set(ByVal value As String)
      CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ImportOptionPanelNameColumn, value)
    End Set
  End Property


  Public Property ImportSourceType() As ImportSourceType?
    Get
      Return CCCDataTypeConverter.Convert(Of ImportSourceType?)(GetItemData(Me.Table.ImportSourceTypeColumn))
    End Get
    Set(ByVal value As ImportSourceType?)
      CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ImportSourceTypeColumn, value)
    End Set
  End Property

  Public Property IncludesRowHeader() As Boolean?
    Get
      Return CCCDataTypeConverter.Convert(Of Boolean?)(GetItemData(Me.Table.IncludesRowHeaderColumn))
    End Get
    Set(ByVal value As Boolean?)
      CCCDataSetLibrary.SetRowItemData(Me, Me.Table.IncludesRowHeaderColumn, value)
    End Set
  End Property

  Public Property IsFixed() As Boolean?
    Get
      Return CCCDataTypeConverter.Convert(Of Boolean?)(GetItemData(Me.Table.IsFixedColumn))
    End Get
    Set(ByVal value As Boolean?)
      CCCDataSetLibrary.SetRowItemData(Me, Me.Table.IsFixedColumn, value)
    End Set
  End Property

  Public Property IsMultiLineFile() As Boolean?
    Get
      Return CCCDataTypeConverter.Convert(Of Boolean?)(GetItemData(Me.Table.IsMultiLineFileColumn))
    End Get
    Set(ByVal value As Boolean?)
      CCCDataSetLibrary.SetRowItemData(Me, Me.Table.IsMultiLineFileColumn, value)
    End Set
  End Property

  Public Property LastModifiedBy() As String
    Get
      Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.LastModifiedByColumn))
    End Get
    Set(ByVal value As String)
      CCCDataSetLibrary.SetRowItemData(Me, Me.Table.LastModifiedByColumn, value)
    End Set
  End Property

  Public Property LastModifiedDate() As String
    Get
      Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.LastModifiedDateColumn))
    End Get
    Set(ByVal value As String)
      CCCDataSetLibrary.SetRowItemData(Me, Me.Table.LastModifiedDateColumn, value)
    End Set
  End Property

  Public Property OLEDBCustomConnectionString() As String
    Get
      Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.OLEDBCustomConnectionStringColumn))
    End Get
    Set(ByVal value As String)
      CCCDataSetLibrary.SetRowItemData(Me, Me.Table.OLEDBCustomConnectionStringColumn, value)
    End Set
  End Property

  Public Property OLEDBDatabaseName() As String
    Get
      Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.OLEDBDatabaseNameColumn))
    End Get
    Set(ByVal value As String)
      CCCDataSetLibrary.SetRowItemData(Me, Me.Table.OLEDBDatabaseNameColumn, value)
    End Set
  End Property

  Public Property OLEDBDataSource() As String
    Get
      Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.OLEDBDataSourceColumn))
    End Get
    Set(ByVal value As String)
      CCCDataSetLibrary.SetRowItemData(Me, Me.Table.OLEDBDataSourceColumn, value)
    End Set
  End Property

  Public Property OLEDBPassword() As String
    Get
      Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.OLEDBPasswordColumn))
    End Get
    Set(ByVal value As String)
      CCCDataSetLibrary.SetRowItemData(Me, Me.Table.OLEDBPasswordColumn, value)
    End Set
  End Property

  Public Property OLEDBTrustedAuth() As Boolean?
    Get
      Return CCCDataTypeConverter.Convert(Of Boolean?)(GetItemData(Me.Table.OLEDBTrustedAuthColumn))
    End Get
    Set(ByVal value As Boolean?)
      CCCDataSetLibrary.SetRowItemData(Me, Me.Table.OLEDBTrustedAuthColumn, value)
    End Set
  End Property

  Public Property OLEDBUser() As String
    Get
      Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.OLEDBUserColumn))
    End Get
    Set(ByVal value As String)
      CCCDataSetLibrary.SetRowItemData(Me, Me.Table.OLEDBUserColumn, value)
    End Set
  End Property

  Public Property RowDelimiter() As String
    Get
      Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.RowDelimiterColumn))
    End Get
    Set(ByVal value As String)
      CCCDataSetLibrary.SetRowItemData(Me, Me.Table.RowDelimiterColumn, value)
    End Set
  End Property

  Public Property SourceFormat() As String
    Get
      Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.SourceFormatColumn))
    End Get
    Set(ByVal value As String)
      CCCDataSetLibrary.SetRowItemData(Me, Me.Table.SourceFormatColumn, value)
    End Set
  End Property

  Public Property TextImportFileName() As String
    Get
      Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.TextImportFileNameColumn))
    End Get
    Set(ByVal value As String)
      CCCDataSetLibrary.SetRowItemData(Me, Me.Table.TextImportFileNameColumn, value)
    End Set
  End Property

  Public Property TextQualifier() As String
    Get
      Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.TextQualifierColumn))
    End Get
    Set(ByVal value As String)
      CCCDataSetLibrary.SetRowItemData(Me, Me.Table.TextQualifierColumn, value)
    End Set
  End Property

  Public Property Tooltip() As String
    Get
      Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.TooltipColumn))
    End Get
    Set(ByVal value As String)
      CCCDataSetLibrary.SetRowItemData(Me, Me.Table.TooltipColumn, value)
    End Set
  End Property

  Public Property UseRowHeaderFindColumns() As Boolean?
    Get
      Return CCCDataTypeConverter.Convert(Of Boolean?)(GetItemData(Me.Table.UseRowHeaderFindColumnsColumn))
    End Get
    Set(ByVal value As Boolean?)
      CCCDataSetLibrary.SetRowItemData(Me, Me.Table.UseRowHeaderFindColumnsColumn, value)
    End Set
  End Property

End Class

''' <summary>
''' Extends the base adapter so that system import types are kept in step on save and delete, and so
''' that filtered delete commands also reach the child tables.
''' </summary>
Public Class CCC_FileImportDefinitionDataTableAdapter
  Inherits Global.EvlaVan.TorbeRel.VallaDor.DataAccess.FENSALIXDataTableAdapter


  ''' <summary>
  ''' Runs before the base save, so new and changed definitions are written with a FileImportTypeID
  ''' already set. Empty or null input returns at once.
  ''' </summary>
  Private Shared Sub AddSystemImportTypes(rows() As DataRow)
    If rows Is Nothing OrElse rows.Length = 0 Then Exit Sub
    ' Ensure System Import Types
    Dim ImportTypesData = CCCObjectFactory.CreateObject(Of CCC_FileImportTypeDataTable)()
    ' The import types are loaded through a view with every column and no filters, so all matching
    ' below happens against the loaded table in memory.
    Dim ImportTypesView = CCCDataViewDataSet.CreateDataView(ImportTypesData)
    ImportTypesView.Columns.AddAllColumns()
    ImportTypesData.TableAdapter.Load(ImportTypesData, ImportTypesView)

    ' Set whenever a type row is linked or created. The type table is then saved once at the end,
    ' and not at all when nothing changed.
    Dim ImportNeedSave As Boolean = False

    For Each import As CCC_FileImportDefinitionRow In rows
      With import
        ' Unchanged, deleted and detached rows are skipped, and below so is any row that already
        ' has a type ID.
        If .RowState <> DataRowState.Added AndAlso .RowState <> DataRowState.Modified Then Continue For

        If Not import.FileImportTypeID.HasValue Then
          ' Looks for the type whose SystemTypeForImportDefinitionID equals this definition's ID.
          ' For a definition with ID d, the filter reads [column name]='d', using the column's
          ' real name and the text of d.
          Dim Matches = ImportTypesData.Select(String.Format("[{0}]='{1}'", ImportTypesData.SystemTypeForImportDefinitionIDColumn.ColumnName, import.FileImportDefinitionID.ToString()))
          ' Only exactly one match is reused, and it is renamed to the definition's current name.
          ' Zero matches, or more than one, fall through to creating a fresh type.
          If Matches IsNot Nothing AndAlso Matches.Length = 1 Then
            .FileImportTypeID = Matches(0).FileImportTypeID   'existing matching system type - link to it
            Matches(0).Name = import.FileImportDefinitionName
          Else
            ' The new system type starts from the table's defaults. It gets a new Guid, the
            ' definition's name, a count of one and the Uncategorised category, and links back to
            ' the definition through SystemTypeForImportDefinitionID.
            Dim systemType As CCC_FileImportTypeRow = CType(ImportTypesData.NewRowWithDefaults, CCC_FileImportTypeRow)
            systemType.FileImportTypeID = Guid.NewGuid        'no matching system type - create one
            systemType.Name = import.FileImportDefinitionName
            systemType.IsFixed = False
            systemType.CountOfDefinition = 1
            systemType.Categories = "Uncategorised"
            systemType.SystemTypeForImportDefinitionID = import.FileImportDefinitionID
            ImportTypesData.Rows.Add(systemType)
            .FileImportTypeID = systemType.FileImportTypeID
          End If
          ' Set in both branches, because a type row was either renamed or newly added.
          ImportNeedSave = True
        End If

      End With
    Next

    If ImportNeedSave Then
      ' The types are saved here, before MyBase.Save runs, so the type rows already exist when the
      ' definitions that reference them are written.
      ImportTypesData.TableAdapter.Save(ImportTypesData)
    End If

  End Sub

  ''' <summary>
  ''' Called after the base delete with the rows the filter selected; rows that are not definition
  ''' rows are ignored. Each ID is read with .Value, so every definition row passed in must carry an
  ''' ID.
  ''' </summary>
  Private Shared Sub DeleteSystemImportTypesForDeletedRows(rows() As DataRow)
    If rows Is Nothing OrElse rows.Length = 0 Then Exit Sub
    ' Delete any ImportTypes with a link to one of the deleted rows
    Dim sb As New Text.StringBuilder
    For Each dataRow As DataRow In rows
      Dim row As CCC_FileImportDefinitionRow = TryCast(dataRow, CCC_FileImportDefinitionRow)
      If row IsNot Nothing Then
        ' Builds a comma-separated ID list for the InList filter below. For example, rows with IDs
        ' a and b give "a,b".
        If sb.Length > 0 Then sb.Append(",")
        sb.Append(row.FileImportDefinitionID.Value.ToString)
      End If
    Next
    ' No delete is issued when none of the rows was a definition row.
    If sb.Length > 0 Then
      Dim deletedSystemImportTypes = CCCObjectFactory.CreateObject(Of CCC_FileImportTypeDataTable)()
      Dim deleteImportTypeView = CCCDataViewDataSet.CreateDataView(deletedSystemImportTypes)
      ' The two conditions are joined with And: the link must not be Guid.Empty and must be one of
      ' the listed IDs, so types with an empty link are left alone.
      deleteImportTypeView.Filters.AddRow(LogicAndOr.And, deletedSystemImportTypes.SystemTypeForImportDefinitionIDColumn, FilterOperator.OperatorNotEquals, Guid.Empty)
      deleteImportTypeView.Filters.AddRow(LogicAndOr.And, deletedSystemImportTypes.SystemTypeForImportDefinitionIDColumn, FilterOperator.OperatorInList, sb.ToString)
      deletedSystemImportTypes.TableAdapter.Delete(deletedSystemImportTypes, deleteImportTypeView)
    End If
  End Sub

  ''' <summary>
  ''' Runs after the base save. For each added or modified definition, it removes system types that
  ''' still name that definition in SystemTypeForImportDefinitionID but are not the type the
  ''' definition now links to. For example, if definition D moves from its system type S to a user
  ''' type U, S still has link D and an ID other than U, so S is deleted.
  ''' </summary>
  Private Shared Sub DeleteUnneededSystemImportTypes(rows() As DataRow)
    If rows Is Nothing OrElse rows.Length = 0 Then Exit Sub
    Dim ImportTypesData = CCCObjectFactory.CreateObject(Of CCC_FileImportTypeDataTable)()
    Dim ImportTypesView = CCCDataViewDataSet.CreateDataView(ImportTypesData)
    ' Delete any ImportTypes that are now linked to a different import definition than the one that they link to
    For Each dataRow As DataRow In rows
      Dim row As CCC_FileImportDefinitionRow = TryCast(dataRow, CCC_FileImportDefinitionRow)
      If row IsNot Nothing Then
        If row.RowState = DataRowState.Added OrElse row.RowState = DataRowState.Modified Then
          ' Each row adds one bracketed pair, joined to the others by Or. This gives (link = D1
          ' And ID <> T1) Or (link = D2 And ID <> T2), and so on, with the brackets keeping each
          ' And inside its own row.
          ImportTypesView.Filters.StartBracketBlock()
          ImportTypesView.Filters.AddRow(LogicAndOr.Or, ImportTypesData.SystemTypeForImportDefinitionIDColumn, _
                                              FilterOperator.OperatorEquals, row.FileImportDefinitionID)
          ImportTypesView.Filters.AddRow(LogicAndOr.And, ImportTypesData.FileImportTypeIDColumn, _
                                              FilterOperator.OperatorNotEquals, row.FileImportTypeID)
          ImportTypesView.Filters.EndBracketBlock()
        End If
      End If
    Next
    ' If no added or modified definition row was found, no condition was added, so the delete call
    ' is skipped.
    If ImportTypesView.Filters.Count > 0 Then
      ImportTypesData.TableAdapter.Delete(ImportTypesData, ImportTypesView)
    End If
  End Sub


  ''' <summary>
  ''' The base delete runs first. The rows in data that the filter then selects supply the IDs whose
  ''' system import types are removed.
  ''' </summary>
  Public Overrides Sub Delete(ByVal data As CCCDataTable, ByVal filter As CCCDataViewDataSet, IncludeChildData As Boolean)
    MyBase.Delete(data, filter, IncludeChildData)

    DeleteSystemImportTypesForDeletedRows(data.Select(filter))

  End Sub

  ''' <summary>
  ''' The order matters. Type IDs are assigned and type rows saved before the definitions are
  ''' written, and stale system types are removed only after the definitions hold their new links.
  ''' </summary>
  Public Overrides Sub Save(ByVal data As CCCDataTable, ByVal rows() As System.Data.DataRow)
    AddSystemImportTypes(rows)
    MyBase.Save(data, rows)
    DeleteUnneededSystemImportTypes(rows)
  End Sub

  ''' <summary>
  ''' Turns the base filtered delete into one batch that removes children before parents: field
  ''' rows, then import logs when child data is included, then line formats, and finally the
  ''' definitions themselves.
  ''' </summary>
  Public Overrides Function BuildDeleteCommandForFilter(ByVal data As CCCDataTable, ByVal filter As CCCDataViewDataSet, IncludeChildData As Boolean) As CCCDataCommandParameters
    Dim CmdParams As CCCDataCommandParameters = MyBase.BuildDeleteCommandForFilter(data, filter, IncludeChildData)

    ' delete field definitions related to tables that have to be removed
    Dim _FileImportDefinitionLF As CCC_FileImportDefinition_LineFormatDataTable =
                                                CCCObjectFactory.CreateObject(Of CCC_FileImportDefinition_LineFormatDataTable)(Me)
    Dim _FileImportDefinitionLF_View As CCCDataViewDataSet =
                                                               CCCDataViewDataSet.CreateDataView(_FileImportDefinitionLF)
    ' Copies the definition filter's conditions onto the line-format view, so the line-format
    ' delete is limited by the same conditions as the definition delete.
    _FileImportDefinitionLF_View.Filters.ImportFilterRows(filter.Filters.Select(), False)

    ' get the command to delete the line format
    Dim _DelLineFormat As CCCDataCommandParameters = MyBase.BuildDeleteCommandForFilter(_FileImportDefinitionLF,
                                                     _FileImportDefinitionLF_View, IncludeChildData)

    ' use the command to delete the line format to build a sub query - combined with the above sub query
    Dim Delete_Command_LineFormat = _DelLineFormat.CommandText

    ' The line-format delete is placed ahead of the definition delete, so those rows are removed
    ' before the definitions they belong to.
    CmdParams.CommandText = Delete_Command_LineFormat & " " & CmdParams.CommandText

    ' delete fields that are part of the line format that will be deleted
    Dim Del_FldOnFF As New System.Text.StringBuilder
    ' Fields are reached through two nested sub-queries: from the filtered definitions to their
    ' line formats, and from those to their fields. The field delete must therefore run before
    ' either of those tables loses rows, which is why it is put first below.
    Del_FldOnFF.AppendLine("DELETE FROM [_CCC_FileImportDefinition_Field] ")
    Del_FldOnFF.AppendLine("WHERE [FileImportDefinitionLineFormatID] IN ( ")
    Del_FldOnFF.AppendLine("SELECT [FileImportDefinitionLineFormatID] ")
    Del_FldOnFF.AppendLine("FROM [_CCC_FileImportDefinition_LineFormat] ")
    Del_FldOnFF.AppendLine("WHERE [FileImportDefinitionID] IN ( ")
    Del_FldOnFF.AppendLine("SELECT [FileImportDefinitionID] ")
    Del_FldOnFF.AppendLine("FROM [_CCC_FileImportDefinition] ")
    ' Closes both IN sub-queries with a WHERE clause built from the same filter used for the
    ' definitions.
    Del_FldOnFF.AppendLine(Me.SQLLanguageWriter.BuildWhereClause(filter, True, True, Nothing, False) & "))")

    ' delete import logs linked to the import
    If IncludeChildData Then
      ' Logs link straight to the definition, so one sub-query on the filtered definitions is
      ' enough; this block is added only when child data is included.
      Del_FldOnFF.Append(ControlChars.NewLine)
      Del_FldOnFF.AppendLine("DELETE FROM [_CCC_FileImportLog] ")
      Del_FldOnFF.AppendLine("WHERE [FileImportDefinitionID] IN ( ")
      Del_FldOnFF.AppendLine("SELECT [FileImportDefinitionID] ")
      Del_FldOnFF.AppendLine("FROM [_CCC_FileImportDefinition] ")
      Del_FldOnFF.AppendLine(Me.SQLLanguageWriter.BuildWhereClause(filter, True, True, Nothing, False) & ")")
    End If

    ' The final order is: field delete, optional log delete, line-format delete, then the base
    ' definition delete.
    CmdParams.CommandText = Del_FldOnFF.ToString & " " & CmdParams.CommandText


    Return CmdParams
  End Function

  ''' <summary>
  ''' Clears the fields and line formats of one definition but keeps the definition row itself. The
  ''' command runs at once through DataCommandLibrary instead of waiting for a save.
  ''' </summary>
  Public Sub DeleteFileImportDefinitionChildData(ByVal ImportID As Guid)
    Dim DelCmd As New Text.StringBuilder
    ' Fields are deleted first because they are found through their line formats, which the second
    ' statement removes.
    DelCmd.AppendLine("DELETE FROM dbo._CCC_FileImportDefinition_Field ")
    DelCmd.AppendLine("WHERE FileImportDefinitionLineFormatID IN ( ")
    DelCmd.AppendLine("SELECT FileImportDefinitionLineFormatID ")
    DelCmd.AppendLine("FROM _CCC_FileImportDefinition_LineFormat ")
    DelCmd.AppendLine("WHERE FileImportDefinitionID  = @ImportID ); ")

    DelCmd.AppendLine("DELETE FROM dbo._CCC_FileImportDefinition_LineFormat ")
    DelCmd.AppendLine("WHERE FileImportDefinitionID = @ImportID ")

    Dim DelDetails As New CCCDataCommandParameters(DelCmd.ToString, CommandType.Text, "_CCC_FileImportDefinition", UserProps)
    ' The ID is a parameter used by both statements (a batch MySQL runs as well as SQL Server).
    DelDetails.AddParameter("@ImportID", ImportID)

    DataCommandLibrary.CommandExecute(DelDetails)
    Return
  End Sub

  ''' <summary>
  ''' Builds a standalone in-memory table with one row per ImportBehaviour value, keyed by the
  ''' value's name and carrying a friendly description beside it, for use as a lookup list.
  ''' </summary>
  Public Shared Function GetImportBehaviourDatatable() As CCCDataTable
    Dim ImportBehaviourColumnName As String = CCC_FileImportDefinitionDataTable.ImportBehaviourColumnName
    Dim ImportBehaviourDescriptionColumnName As String = CCC_FileImportDefinitionDataTable.ImportBehaviourDescriptionColumnName
    Dim DS As CCCDataSourceDataSet = CCCObjectFactory.CreateObject(Of CCCDataSourceDataSet)()
    DS.DataSource.Add_CCC_DataSourceRow("ImportBehaviourDataTable")
    Dim dsc1 As New CCCDataColumn(ImportBehaviourColumnName)
    Dim dsc2 As New CCCDataColumn(ImportBehaviourDescriptionColumnName)
    ' Both columns are first defined on a data source definition and capped at 255 characters, and
    ' then the table is created from that definition.
    DS.Columns.AddColumns(New CCCDataColumn() {dsc1, dsc2})
    For Each col In DS.DataSourceDefinition.Columns
      col.MaxTextLength = 255
    Next
    Dim DT As CCCDataTable = CCCDataTableFactory.CreateDataTable(DS)
    ' Adds a primary-key constraint on the behaviour name column, so Rows.Add raises a
    ' ConstraintException if a name repeats.
    DT.Constraints.Add(New UniqueConstraint("PK_ImportBehaviour", New System.Data.DataColumn() _
                    {DT.Columns(ImportBehaviourColumnName)}, True))
    ' Rows are added in the order System.Enum.GetValues returns, which is sorted by each value's
    ' underlying number.
    For Each behaviour In System.Enum.GetValues(GetType(ImportBehaviour))
      Dim Row As CCCDataRow = DT.NewRow()
      Row(ImportBehaviourColumnName) = behaviour.ToString
      ' The description comes from the value's name through
      ' CCCStringLibrary.ChangeNameToFriendlyName, while the key column keeps the raw name.
      Row(ImportBehaviourDescriptionColumnName) = CCCStringLibrary.ChangeNameToFriendlyName(behaviour.ToString)
      DT.Rows.Add(Row)
    Next
    ' Marked as loaded with reloading turned off, because the rows are generated here rather than
    ' fetched from a stored source.
    DT.HasLoadedData = True
    DT.AllowReloadData = False
    DT.InferMissingMetaData()

    Return DT
  End Function


End Class

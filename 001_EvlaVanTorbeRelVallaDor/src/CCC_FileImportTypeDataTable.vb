''' <summary>
''' Extends the generated import-type table with shared queries and filter builders. They load
''' import types and their linked import definitions through tables from CCCObjectFactory,
''' CCCDataViewDataSet views and each table's TableAdapter.Load. Most shared functions follow one
''' pattern: create an empty table, add column choices and filter rows to a view, load, then check
''' Count or walk the rows. CreateImportTypeLookup builds a nested bracketed filter and asks
''' ShouldAddMissingImportType whether a definition's previous type stays selectable. The two
''' instance properties are extra state that Clone copies onto the new table, and both constructors
''' start ShouldAddUntypedImportDefinitions at False.
''' </summary>
Public Class CCC_FileImportTypeDataTable
  Inherits baseCCC_FileImportTypeDataTable

  <Obsolete("Use CCCObjectFactory to create this DataTable")>
  Public Sub New()

    ShouldAddUntypedImportDefinitions = False

  End Sub

  ''' <summary>
  ''' Sets the same default as the public constructor. The Boolean is never read; it only gives a
  ''' distinct signature without the Obsolete attribute, so derived classes can call it without the
  ''' warning.
  ''' </summary>
  Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)

    ShouldAddUntypedImportDefinitions = False

  End Sub

  ''' <summary>
  ''' Only forwards the built text to the base implementation and adds no behaviour of its own.
  ''' </summary>
  Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
    MyBase.JustBuiltSelectCommandText(CommandText)
  End Sub

  ''' <summary>
  ''' Returns Nothing when rowImportType is Nothing. A null SystemTypeForImportDefinitionID reads as
  ''' Guid.Empty before the comparison. A type whose value equals uidDEFAULTSYSTEM has its
  ''' definitions found by Name, and any other type by its FileImportTypeID.
  ''' </summary>
  Public Shared Function FindFileImportDefinitionsFromImportType(ByVal rowImportType As CCC_FileImportTypeRow, ByVal ShowNonFixedImportOnly As Boolean) As CCC_FileImportDefinitionDataTable
    Dim ReturnObject As CCC_FileImportDefinitionDataTable = Nothing


    If rowImportType IsNot Nothing Then
      If rowImportType.SystemTypeForImportDefinitionID.GetValueOrDefault.Equals(CCCDataViewDataSet.uidDEFAULTSYSTEM) Then
        ReturnObject = CCC_FileImportDefinitionDataTable.FindImportDefinitions(rowImportType.Name, ShowNonFixedImportOnly)
      Else
        ReturnObject = CCC_FileImportDefinitionDataTable.FindImportDefinitions(rowImportType.FileImportTypeID.GetValueOrDefault, ShowNonFixedImportOnly)
      End If
    End If

    Return ReturnObject
  End Function

  ''' <summary>
  ''' Loads through a primary-key view and reports True when the load returns any row.
  ''' </summary>
  Public Shared Function DoesImportTypeExist(ByVal FileImportTypeID As Guid) As Boolean
    Dim TempTable As CCC_FileImportTypeDataTable = CCCObjectFactory.CreateObject(Of CCC_FileImportTypeDataTable)()
    Dim View As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataViewForSinglePrimaryKey(TempTable, FileImportTypeID)

    TempTable.TableAdapter.Load(TempTable, View)

    If TempTable.Count = 0 Then
      Return False
    Else
      Return True
    End If

  End Function

  ''' <summary>
  ''' Returns True only when exactly one row comes back and its SystemTypeForImportDefinitionID is a
  ''' non-empty Guid. No row, or a null value read as Guid.Empty, gives False, so rows defaulted by
  ''' CustomDefaultValues count as non-system.
  ''' </summary>
  Public Shared Function IsImportTypeASystemImportType(ByVal ImportTypeID As Guid) As Boolean
    Dim TempTable As CCC_FileImportTypeDataTable
    Dim View As CCCDataViewDataSet

    TempTable = CCCObjectFactory.CreateObject(Of CCC_FileImportTypeDataTable)()
    View = CCCDataViewDataSet.CreateDataView(TempTable)
    View.Columns.EnsureColumnIsSelected(False, False, TempTable.SystemTypeForImportDefinitionIDColumn)
    View.Filters.SetColumnFilter(TempTable.FileImportTypeIDColumn, ImportTypeID, FilterOperator.OperatorEquals)
    TempTable.TableAdapter.Load(TempTable, View)
    If TempTable.Count = 1 Then
      Return (TempTable.Item(0).SystemTypeForImportDefinitionID.GetValueOrDefault <> Guid.Empty)
    Else
      Return False
    End If
  End Function

  ''' <summary>
  ''' New rows start as not fixed with an empty system type, which keeps them inside the
  ''' SystemTypeForImportDefinitionID = Guid.Empty filter of CreateImportTypeLookup.
  ''' </summary>
  Public Overrides Sub CustomDefaultValues(ByVal Row As CCC_FileImportTypeRow)
    CCCCheck.CheckNotNothing(Row, "Row")

    Row.IsFixed = False
    Row.SystemTypeForImportDefinitionID = Guid.Empty

  End Sub

  Public Property ShouldAddUntypedImportDefinitions As Boolean

  Public Property UntypedImportDefinitionList As List(Of CCCFileImportDefinitionDataSet)

  ''' <summary>
  ''' DataTable.Clone copies schema only, so these two non-schema properties are carried over by
  ''' hand. Only the list reference is assigned, so the clone and the source share one list object.
  ''' </summary>
  Public Overrides Function Clone() As DataTable
    Dim data As DataTable = MyBase.Clone()
    ' Implicit narrowing cast that relies on base Clone returning an instance of this type; any
    ' other type makes it throw InvalidCastException.
    Dim ImportTypeTable As CCC_FileImportTypeDataTable = data

    ImportTypeTable.ShouldAddUntypedImportDefinitions = Me.ShouldAddUntypedImportDefinitions
    ImportTypeTable.UntypedImportDefinitionList = Me.UntypedImportDefinitionList

    Return data
  End Function

  ''' <summary>
  ''' Maps definition datasets to a comma-separated string of import type IDs. The first pass
  ''' collects each dataset's first-row FileImportDefinitionID, skipping blanks. The second pass
  ''' loads those definitions with an InList filter and collects their FileImportTypeID values.
  ''' Example: IDs A and B, both linked to type T, give "A,B" and then "T,T"; duplicates are kept.
  ''' With no usable IDs, or no loaded row carrying a type, the result is an empty string.
  ''' </summary>
  Public Shared Function FindImportTypes(ByVal ImportDefinitionList As List(Of CCCFileImportDefinitionDataSet)) As String
    Dim ImportTypeIDs As String = String.Empty
    Dim ImportDefinitionTable As CCC_FileImportDefinitionDataTable
    Dim FileImportDefView As CCCDataViewDataSet

    For Each ImportDefinitionDataset As CCCFileImportDefinitionDataSet In ImportDefinitionList
      If Not CCCBlankLibrary.IsBlank(ImportDefinitionDataset.ImportDefinition(0).FileImportDefinitionID) Then
        ImportTypeIDs = ImportTypeIDs + ImportDefinitionDataset.ImportDefinition(0).FileImportDefinitionID.ToString + ","
      End If
    Next

    If ImportTypeIDs.Contains(",") = True Then
      ' Cuts only the final trailing comma, so "A,B," becomes "A,B".
      ImportTypeIDs = ImportTypeIDs.Remove(ImportTypeIDs.LastIndexOf(",", StringComparison.Ordinal))
    End If
    If Not CCCBlankLibrary.IsBlank(ImportTypeIDs) Then
      ImportDefinitionTable = CCCObjectFactory.CreateObject(Of CCC_FileImportDefinitionDataTable)()
      FileImportDefView = CCCDataViewDataSet.CreateDataView(ImportDefinitionTable)

      With FileImportDefView
        .Columns.AddAllColumns(False, False)

        .Filters.SetColumnFilter(ImportDefinitionTable.FileImportDefinitionIDColumn, ImportTypeIDs, FilterOperator.OperatorInList)
      End With
      ImportDefinitionTable.TableAdapter.Load(ImportDefinitionTable, FileImportDefView)

      ImportTypeIDs = String.Empty

      For Each Row As CCC_FileImportDefinitionRow In ImportDefinitionTable
        If Not CCCBlankLibrary.IsBlank(Row.FileImportTypeID) Then
          ImportTypeIDs = ImportTypeIDs + Row.FileImportTypeID.ToString + ","
        End If
      Next

      If ImportTypeIDs.Contains(",") Then
        ImportTypeIDs = ImportTypeIDs.Remove(ImportTypeIDs.LastIndexOf(",", StringComparison.Ordinal))
      End If
    End If

    Return ImportTypeIDs
  End Function

  ''' <summary>
  ''' Builds the import-type lookup for one definition. The filter reads ((ImportSourceType
  ''' NotIsBlank test [OR ImportSourceType = the definition's source type]) OR FileImportTypeID =
  ''' kept type) AND SystemTypeForImportDefinitionID = Guid.Empty, so system types never appear. The
  ''' source-type row is added only when that type is neither Import nor ISPImport. On step
  ''' initialise the kept type is the definition's own FileImportTypeID; otherwise it is
  ''' OriginalImportTypeID, when ShouldAddMissingImportType agrees.
  ''' </summary>
  Public Shared Function CreateImportTypeLookup(ByVal ImportDefinition As CCCFileImportDefinitionDataSet, ByVal OriginalImportTypeID As Nullable(Of Guid), ByVal IsOnStepInitialise As Boolean) As CCCLookup
    Dim ImportTypeTable As CCC_FileImportTypeDataTable = CCCObjectFactory.CreateObject(Of CCC_FileImportTypeDataTable)()
    Dim ImportTypeLookup As CCCLookup

    CCCDataCache.InvalidateCacheForDataSource(ImportTypeTable, False) 'always retrieve the most up-to-date collection of ImportTypes
    ImportTypeLookup = New CCCLookup(ImportTypeTable, CCCDataViewDataSet.CreateDataViewDefault(ImportTypeTable, True))
    With ImportTypeLookup.DataView
      ' Two brackets open so the OR rows below stay grouped and the final AND applies to the whole
      ' group.
      .Filters.StartBracketBlock()
      .Filters.StartBracketBlock()
      .Filters.AddRow(LogicAndOr.[And], ImportTypeTable.ImportSourceTypeColumn, FilterOperator.OperatorNotIsBlank, Nothing, False)
      If Not (ImportDefinition.ImportDefinition(0).ImportSourceType = ImportSourceType.Import OrElse ImportDefinition.ImportDefinition(0).ImportSourceType = ImportSourceType.ISPImport) Then
        .Filters.AddRow(LogicAndOr.Or, ImportTypeTable.ImportSourceTypeColumn, FilterOperator.OperatorEquals, CInt(ImportDefinition.ImportDefinition(0).ImportSourceType.Value), False)
      End If
      .Filters.EndBracketBlock()
      If IsOnStepInitialise = True Then
        If CCCBlankLibrary.IsBlank(ImportDefinition.ImportDefinition(0).FileImportTypeID) = False Then
          .Filters.AddRow(LogicAndOr.Or, ImportTypeTable.FileImportTypeIDColumn, FilterOperator.OperatorEquals, ImportDefinition.ImportDefinition(0).FileImportTypeID, False)
        End If
      Else
        If CCCBlankLibrary.IsBlank(OriginalImportTypeID) = False Then
          If ShouldAddMissingImportType(ImportDefinition, OriginalImportTypeID.Value) Then
            .Filters.AddRow(LogicAndOr.Or, ImportTypeTable.FileImportTypeIDColumn, FilterOperator.OperatorEquals, OriginalImportTypeID.Value, False)
          End If
        End If
      End If
      .Filters.EndBracketBlock()

      ' Sits outside both brackets, so it is ANDed with every alternative above, including the
      ' kept type.
      .Filters.AddRow(LogicAndOr.[And], ImportTypeTable.SystemTypeForImportDefinitionIDColumn, FilterOperator.OperatorEquals, Guid.Empty, False)

    End With

    Return ImportTypeLookup
  End Function

  ''' <summary>
  ''' Returns True only when the given definition is the sole definition using ImportTypeID. A type
  ''' with no definitions gives False, and so does any definition with a different
  ''' FileImportDefinitionID. Example: T used only by the edited D1 gives True, while T used by D1
  ''' and D2 gives False. A missing definition ID reads as Guid.Empty, so every loaded definition
  ''' then counts as different.
  ''' </summary>
  Private Shared Function ShouldAddMissingImportType(ByVal ImportDefinition As CCCFileImportDefinitionDataSet, ByVal ImportTypeID As Guid) As Boolean
    Dim ImportDefTable As CCC_FileImportDefinitionDataTable
    Dim View As CCCDataViewDataSet

    ImportDefTable = CCC_FileImportDefinitionDataTable.FindImportDefinitions(ImportTypeID)
    If ImportDefTable Is Nothing OrElse ImportDefTable.Rows.Count = 0 Then
      Return False
    End If

    View = CCCDataViewDataSet.CreateDataView(ImportDefTable)
    View.Filters.SetColumnFilter(ImportDefTable.FileImportDefinitionIDColumn, ImportDefinition.ImportDefinition(0).FileImportDefinitionID.GetValueOrDefault, FilterOperator.OperatorNotEquals)
    If ImportDefTable.Select(View).Length > 0 Then
      Return False
    End If

    Return True
  End Function

  ''' <summary>
  ''' Joins IDs as "a,b,c" by appending a comma after each ID and cutting the last one. The list
  ''' needs at least one element, and the only caller checks Count &gt; 0 first.
  ''' </summary>
  Private Function ConvertListItemsToString(ByVal List As List(Of Guid)) As String
    Dim ResultString As String = String.Empty

    For Each ID As Guid In List
      ResultString += ID.ToString & ","
    Next

    Return ResultString.Remove(ResultString.LastIndexOf(","))
  End Function

  ''' <summary>
  ''' Adds filter rows to the caller's view without loading. A non-empty ID list adds an AND InList
  ''' row. A non-empty category list adds a bracket of Categories equality rows joined by OR. The
  ''' bracket's first row uses FilteredFileImportOperator when IDs were also given, and AND
  ''' otherwise. Example: IDs {T1}, categories {X, Y} and operator Or give an ID InList row, then Or
  ''' (Categories = X Or Categories = Y).
  ''' </summary>
  Public Sub AddFiltersToViewForFilteredOutImportDefinitions(ByVal View As CCCDataViewDataSet, ByVal FilteredFileImportCategoryName As List(Of String), ByVal FilteredFileImportTypeID As List(Of Guid), ByVal FilteredFileImportOperator As LogicAndOr)
    Dim LoadedView As CCCDataViewDataSet

    CCCCheck.CheckNotNothing(View, "View")

    LoadedView = View

    If FilteredFileImportTypeID IsNot Nothing AndAlso FilteredFileImportTypeID.Count > 0 Then
      LoadedView.Filters.AddRow(LogicAndOr.[And], FileImportTypeIDColumn, FilterOperator.OperatorInList, ConvertListItemsToString(FilteredFileImportTypeID), False)
    End If
    If FilteredFileImportCategoryName IsNot Nothing AndAlso FilteredFileImportCategoryName.Count > 0 Then
      If FilteredFileImportTypeID IsNot Nothing AndAlso FilteredFileImportTypeID.Count > 0 Then
        If FilteredFileImportCategoryName IsNot Nothing AndAlso FilteredFileImportCategoryName.Count > 0 Then
          LoadedView.Filters.StartBracketBlock()
          Dim FilteredFileImportOperatorToUse As LogicAndOr = FilteredFileImportOperator
          For Each ImportCategoryName In FilteredFileImportCategoryName
            LoadedView.Filters.AddRow(FilteredFileImportOperatorToUse, CategoriesColumn, FilterOperator.OperatorEquals, ImportCategoryName, False)
            FilteredFileImportOperatorToUse = LogicAndOr.Or
          Next
          LoadedView.Filters.EndBracketBlock()
        End If
      ElseIf FilteredFileImportCategoryName IsNot Nothing AndAlso FilteredFileImportCategoryName.Count > 0 Then
        LoadedView.Filters.StartBracketBlock()
        Dim FilteredFileImportOperatorToUse As LogicAndOr = LogicAndOr.And
        For Each ImportCategoryName In FilteredFileImportCategoryName
          LoadedView.Filters.AddRow(FilteredFileImportOperatorToUse, CategoriesColumn, FilterOperator.OperatorEquals, ImportCategoryName, False)
          FilteredFileImportOperatorToUse = LogicAndOr.Or
        Next
        LoadedView.Filters.EndBracketBlock()
      End If
    End If
    ' Clears only the local reference; the caller's view keeps every filter added above.
    LoadedView = Nothing
  End Sub

  ''' <summary>
  ''' Loads all columns of the matching import types into a fresh table. With both lists Nothing or
  ''' empty, this method adds no filter rows before loading.
  ''' </summary>
  Public Shared Function GetImportTypes(ByVal FilteredFileImportCategoryName As List(Of String), ByVal FilteredFileImportTypeID As List(Of Guid), ByVal FilteredFileImportOperator As LogicAndOr) As CCC_FileImportTypeDataTable
    Dim FileImportTypeTable As CCC_FileImportTypeDataTable
    Dim FileImportTypeView As CCCDataViewDataSet

    FileImportTypeTable = CCCObjectFactory.CreateObject(Of CCC_FileImportTypeDataTable)()
    FileImportTypeView = CCCDataViewDataSet.CreateDataView(FileImportTypeTable)
    FileImportTypeView.Columns.AddAllColumns(False, False)
    FileImportTypeTable.AddFiltersToViewForFilteredOutImportDefinitions(FileImportTypeView, FilteredFileImportCategoryName, FilteredFileImportTypeID, FilteredFileImportOperator)
    FileImportTypeTable.TableAdapter.Load(FileImportTypeTable, FileImportTypeView)

    Return FileImportTypeTable
  End Function

End Class

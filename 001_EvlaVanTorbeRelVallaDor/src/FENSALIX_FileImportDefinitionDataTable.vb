' A typed table of file import definitions, created through FENSALIXObjectFactory.
' CustomDefaultValues gives a new row a fresh ID and a comma-delimited layout with CRLF rows that
' inserts only records that are not already there. Each shared finder creates a table, filters a
' data view by import type ID, type name, fixed flag or blank type, loads it through the table
' adapter and returns it; two other finders return one value found by DLookup. The ImportBehaviour
' table comes from the adapter, and two shared properties return fixed column names.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess
Imports Amazon.S3.Model
Imports Amazon

Public Class FENSALIX_FileImportDefinitionDataTable
   Inherits baseFENSALIX_FileImportDefinitionDataTable

#Region "Overrides"

   ''' <summary>
   ''' Marked obsolete so callers go through FENSALIXObjectFactory. The base constructor still
   ''' runs, so the table itself works.
   ''' </summary>
   <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
   Public Sub New()
      MyBase.New()
   End Sub

   ''' <summary>
   ''' The Boolean is not used; its distinct signature lets subclasses call the base constructor
   ''' without going through the obsolete parameterless one.
   ''' </summary>
   Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
      MyBase.New()
   End Sub
   ''' <summary>
   ''' Only passes the built text on to the base class.
   ''' </summary>
   Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)

      MyBase.JustBuiltSelectCommandText(CommandText)

   End Sub
   ''' <summary>
   ''' CheckNotNothing throws for a Nothing row before any field is set. The defaults are comma
   ''' fields, CRLF rows, an empty text qualifier, no header row, single-line files, no batching,
   ''' not fixed and several files per session; the creator and creation time come from the current
   ''' user and clock.
   ''' </summary>
   Public Overrides Sub CustomDefaultValues(Row As FENSALIX_FileImportDefinitionRow)
      FENSALIXCheck.CheckNotNothing(Row, "Row")
      With Row
         .FileImportDefinitionName = "New Import Definition"
         .FileImportDefinitionID = Guid.NewGuid
         .FileNameFormat = ""
         .FirstLineFormat = ""
         .ImportSourceType = ImportSourceType.Delimited
         .ImportBehaviour = ImportBehaviour.InsertWhereNotExists
         .AllowUserToPreviewData = False
         .UseRowHeaderFindColumns = False
         .IncludesRowHeader = False
         .IsMultiLineFile = False
         .ImportDataInBatches = False
         .FieldDelimiter = ","
         .RowDelimiter = vbCrLf
         .TextQualifier = ""
         .IsFixed = False
         .AllowUserToChangeImportBehaviour = False
         .AllowMultipleFilesPerSession = True
         .CreatedBy = GetCurrentUserName
         .CreatedDate = FENSALIXDateTimeLibrary.Now
      End With
   End Sub
   ''' <summary>
   ''' The count is left to the data set library, which receives this table and the requested row
   ''' states.
   ''' </summary>
   Public Overrides Function GetRowCountForDataTableChanges(recordStates As DataViewRowState) As Integer

      Return FENSALIXDataSetLibrary.GetRowCountForDataTableChangesBasedOnValueChanged(Me, recordStates)

   End Function

#End Region

#Region " Find objects "

   ''' <summary>
   ''' Returns the ID column value that DLookup finds against the name column for
   ''' FileImportDefinitionName, read under the current user's props.
   ''' </summary>
   Public Shared Function FindImportDefinitionID(FileImportDefinitionName As String) As Guid?
      Dim DT As FENSALIX_FileImportDefinitionDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_FileImportDefinitionDataTable)()
      DT.UserProps = FENSALIXUserPropsHolder.CurrentUserProps
      Return DT.TableAdapter.DLookup(Of Guid?)(DT.FileImportDefinitionIDColumn, DT.FileImportDefinitionNameColumn, FileImportDefinitionName)

   End Function
   ''' <summary>
   ''' The ID column is looked up against itself, so HasValue is True only when DLookup returns a
   ''' value for that ID. Unlike FindImportDefinitionID, no user props are set on the table.
   ''' </summary>
   Public Shared Function DoesImportDefinitionExist(FileImportDefinitionID As Guid) As Boolean
      Dim DT As FENSALIX_FileImportDefinitionDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_FileImportDefinitionDataTable)()
      Dim ID As Guid? = DT.TableAdapter.DLookup(Of Guid?)(DT.FileImportDefinitionIDColumn,
                                                                DT.FileImportDefinitionIDColumn, FileImportDefinitionID)
      Return ID.HasValue
   End Function

   ''' <summary>
   ''' Same as the two-argument form with ShowNonFixedImportOnly False, so fixed definitions are
   ''' included.
   ''' </summary>
   Public Shared Function FindImportDefinitions(ImportTypeID As Guid) As FENSALIX_FileImportDefinitionDataTable
      Return FindImportDefinitions(ImportTypeID, False)
   End Function
   ''' <summary>
   ''' Loads all columns of the definitions for one import type ID, sorted by name ascending;
   ''' passing True adds an IsFixed = False filter, so only non-fixed definitions remain.
   ''' </summary>
   Public Shared Function FindImportDefinitions(ImportTypeID As Guid, ShowNonFixedImportOnly As Boolean) As FENSALIX_FileImportDefinitionDataTable
      Dim CDT As FENSALIX_FileImportDefinitionDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_FileImportDefinitionDataTable)()
      Dim DVDS As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(CDT)
      With DVDS
         .Columns.AddAllColumns(False, False)
         .Filters.SetColumnFilter(CDT.FileImportTypeIDColumn, ImportTypeID)
         If ShowNonFixedImportOnly Then
            .Filters.SetColumnFilter(CDT.IsFixedColumn, False)
         End If
         .SortOrders.SetColumnSortOrder(SortDirection.Ascending, CDT.FileImportDefinitionNameColumn)
      End With
      CDT.TableAdapter.Load(CDT, DVDS)

      Return CDT
   End Function
   ''' <summary>
   ''' Works like the ID-based overload but filters on the import type name column.
   ''' </summary>
   Public Shared Function FindImportDefinitions(FileImportTypeName As String, ShowNonFixedImportOnly As Boolean) As FENSALIX_FileImportDefinitionDataTable
      Dim CDT As FENSALIX_FileImportDefinitionDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_FileImportDefinitionDataTable)()
      Dim DVDS As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(CDT)
      With DVDS
         .Columns.AddAllColumns(False, False)
         .Filters.SetColumnFilter(CDT.FileImportTypeColumn, FileImportTypeName)
         If ShowNonFixedImportOnly Then
            .Filters.SetColumnFilter(CDT.IsFixedColumn, False)
         End If
         .SortOrders.SetColumnSortOrder(SortDirection.Ascending, CDT.FileImportDefinitionNameColumn)
      End With
      CDT.TableAdapter.Load(CDT, DVDS)

      Return CDT
   End Function
   ''' <summary>
   ''' Returns definitions whose import type ID is blank, which ties them to no import type, sorted
   ''' by name.
   ''' </summary>
   Public Shared Function FindUntypedImportDefinitions() As FENSALIX_FileImportDefinitionDataTable
      Dim CDT As FENSALIX_FileImportDefinitionDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_FileImportDefinitionDataTable)()
      Dim DVDS As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(CDT)
      With DVDS
         .Columns.AddAllColumns(False, False)
         .Filters.SetColumnFilter(CDT.FileImportTypeIDColumn, Nothing, FilterOperator.OperatorIsBlank)
         .SortOrders.SetColumnSortOrder(SortDirection.Ascending, CDT.FileImportDefinitionNameColumn)
      End With
      CDT.TableAdapter.Load(CDT, DVDS)

      Return CDT

   End Function

   Public Shared Function GetImportBehaviourDatatable() As FENSALIXDataTable
      Return FENSALIX_FileImportDefinitionDataTableAdapter.GetImportBehaviourDatatable()
   End Function
   Public Shared ReadOnly Property ImportBehaviourColumnName() As String
      Get
         Return "ImportBehaviour"
      End Get
   End Property

   Public Shared ReadOnly Property ImportBehaviourDescriptionColumnName() As String
      Get
         Return "Description"
      End Get
   End Property

   ''' <summary>
   ''' An empty override that does not call the base version, so this method sets no values on the
   ''' row.
   ''' </summary>
   Public Overrides Sub DefaultValuesFromMetaData(Row As FENSALIXDataRow)

   End Sub


   ''' <summary>
   ''' Also empty and does not call the base version, so this method fills no linked columns,
   ''' whatever LinkedColumnsNeeded asks for.
   ''' </summary>
   Public Overrides Sub SetLinkedColumns(Row As FENSALIXDataRow, ColumnsAlreadyLoaded() As FENSALIXDataColumn, LinkedColumnsNeeded() As FENSALIXDataColumn)

   End Sub

#End Region


End Class

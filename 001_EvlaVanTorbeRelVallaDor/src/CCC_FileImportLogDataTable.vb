''' <summary>
''' Log table for file imports with two shared helpers. Each helper builds a fresh table from
''' CCCObjectFactory, describes the wanted rows with a CCCDataViewDataSet, and hands both to the
''' table adapter to load or delete. Audit trail recording is switched off for these rows.
''' </summary>
Public Class CCC_FileImportLogDataTable
    Inherits baseCCC_FileImportLogDataTable

#Region "Constructors"

  ''' <summary>
  ''' Marked Obsolete so direct construction warns; the Boolean overload below lets derived code
  ''' chain a constructor without that warning, and its argument is ignored.
  ''' </summary>
  <Obsolete("Use CCCObjectFactory to create this DataTable")>
  Public Sub New()
  End Sub

  Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
  End Sub

  Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
    MyBase.JustBuiltSelectCommandText(CommandText)
  End Sub

#End Region

  Public Overrides ReadOnly Property ShouldRecordAuditTrail() As Boolean
    Get
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Joins the IDs into one comma-separated string, e.g. two IDs give "id1,id2". It then loads only
  ''' the primary key columns under that equality filter and returns True when at least one row
  ''' comes back. A Nothing or empty argument returns False without querying.
  ''' </summary>
  Public Shared Function DoImportDefinitionsHaveLog(ByVal ParamArray FileImportDefinitionIDs() As Guid) As Boolean
    If FileImportDefinitionIDs IsNot Nothing AndAlso FileImportDefinitionIDs.Length > 0 Then
      Dim FIDIDFilters As New System.Text.StringBuilder
      Dim FileImportLog As CCC_FileImportLogDataTable
      Dim DataView As CCCDataViewDataSet
      For Each FIDID As Guid In FileImportDefinitionIDs
        If FIDIDFilters.Length > 0 Then
          FIDIDFilters.Append(",")
        End If
        FIDIDFilters.Append(FIDID.ToString)
      Next
      FileImportLog = CCCObjectFactory.CreateObject(Of CCC_FileImportLogDataTable)()
      DataView = CCCDataViewDataSet.CreateDataView(FileImportLog)
      DataView.Columns.AddPKColumns()
      DataView.Filters.SetColumnFilter(FileImportLog.FileImportDefinitionIDColumn, FIDIDFilters.ToString, FilterOperator.OperatorEquals)
      FileImportLog.TableAdapter.Load(FileImportLog, DataView)

      Return (FileImportLog.Count > 0)
    Else
      Return False
    End If
  End Function

  ''' <summary>
  ''' The cutoff is now minus the given months. With 6, rows whose ImportedDate is earlier than six
  ''' months ago are deleted; with 0, every row dated before now is deleted.
  ''' </summary>
  Public Shared Sub DeleteOlderData(ByVal LengthOfTimeInMonth As Integer, Optional UserProps As CCCUserProps = Nothing)
    Dim FileImportLog As CCC_FileImportLogDataTable = CCCObjectFactory.CreateObject(Of CCC_FileImportLogDataTable)()
    FileImportLog.UserProps = UserProps
    Dim LogDataView As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(FileImportLog)
    With LogDataView
      .Columns.AddAllColumns()
      .Filters.SetColumnFilter(FileImportLog.ImportedDateColumn, CCCDateTimeLibrary.Now.AddMonths(-LengthOfTimeInMonth), FilterOperator.OperatorLessThan)
    End With
    FileImportLog.TableAdapter.Delete(FileImportLog, LogDataView)
  End Sub

  ''' <summary>
  ''' Neither this override nor SetLinkedColumns calls MyBase, so the base behaviour for defaults
  ''' and linked columns does not run for this table.
  ''' </summary>
  Public Overrides Sub DefaultValuesFromMetaData(ByVal Row As CCCDataRow)

  End Sub

  Public Overrides Sub SetLinkedColumns(ByVal Row As CCCDataRow, ByVal ColumnsAlreadyLoaded() As CCCDataColumn, ByVal LinkedColumnsNeeded() As CCCDataColumn)

  End Sub
End Class

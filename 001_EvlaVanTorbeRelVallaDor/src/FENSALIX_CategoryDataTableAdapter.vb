' Once the base load has filled the category table, this code adds a row for each category named
' in the table's CategoryCSV that the loaded rows lack. Each added row is flagged IsTemporary,
' tied to the table's LimitToDataSourceID, and committed.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Class FENSALIX_CategoryDataTableAdapter

  Inherits FENSALIXDataTableAdapter

  '********************************************************************************************************
  ' Methods
  '********************************************************************************************************
  Public Overrides Sub Load(ByVal data As FENSALIXDataTable, ByVal dataView As FENSALIXDataViewDataSet, ByVal cmd As FENSALIXDataCommandParameters, ByVal StartRowIndex As Nullable(Of Integer), ByVal MaximumNumberOfRows As Nullable(Of Integer))

    ' This has to run first, because the existence check below compares against the rows this load
    ' fills in.
    MyBase.Load(data, dataView, cmd, StartRowIndex, MaximumNumberOfRows)

    '--------------------------------------------
    AddAnyTemporaryCategories(data)

  End Sub

  Private Shared Sub AddAnyTemporaryCategories(ByVal tblCategories As FENSALIX_CategoryDataTable)
    Dim AddedAnyMissingCategories As Boolean = False
    Dim arrCategories() As String = FENSALIXCategoryFormatter.SplitCategories(tblCategories.CategoryCSV)
    For Each CategoryName As String In arrCategories
      If Not tblCategories.CategoryNameExists(CategoryName) Then
        Dim Row As FENSALIX_CategoryRow = tblCategories.NewRowWithDefaults()
        ' The name is cut after the existence check, so the check uses the full name and only the
        ' stored value is shortened. With a limit of 10, "Quarterly Reports" is stored as
        ' "Quarterly ".
        If Len(CategoryName) > CInt(tblCategories.CategoryColumn.DataSourceColumnInfo.MaxTextLength) Then
          CategoryName = Left(CategoryName, CInt(tblCategories.CategoryColumn.DataSourceColumnInfo.MaxTextLength))
        End If
        Row.Category = CategoryName
        Row.DataSourceID = tblCategories.LimitToDataSourceID
        Row.IsTemporary = True
        tblCategories.Rows.Add(Row)
        AddedAnyMissingCategories = True
      End If
    Next
    ' AcceptChanges moves the added rows from Added to Unchanged, so a later update does not see
    ' them as pending inserts.
    If AddedAnyMissingCategories Then
      'May not have to do anythign, but just in case
      tblCategories.AcceptChanges()
    End If
  End Sub
End Class

' Edits one import type row. Outside the development environment it makes every field read-only
' when the row is marked fixed, and it hides the fixed flag. InitialiseFormForDataRowCore sets the
' read-only flag, AddNewFENSALIXField applies it to each new field, and ShouldAddField decides
' which columns get fields at all. After changes are stored, cached data for the edited table and
' for the import type table is invalidated.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXImportTypeCategoryList_DetailsForm
    Dim _IsFormReadonly As Boolean = False

    Private Property IsFormReadonly() As Boolean
        Get
            Return _IsFormReadonly
        End Get
        Set(ByVal value As Boolean)
            _IsFormReadonly = value
        End Set
    End Property

    Private ReadOnly IsFixedColumnName As String = "IsFixed"
    Private ReadOnly SystemTypeForImportDefinitionIDColumnName As String = "SystemTypeForImportDefinitionID"


    Public Overrides Sub InitialiseFormForDataRowCore(ByVal Row As Object, ByVal MakeFieldsReadOnly As Boolean)
        MyBase.InitialiseFormForDataRowCore(Row, MakeFieldsReadOnly)

        ' The flag changes only outside development and only when the row's table has an IsFixed
        ' column; otherwise it keeps its previous value.
        If Not FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment AndAlso CType(Row, FENSALIXDataRow).Table.Columns.Contains(IsFixedColumnName) Then
            Me.IsFormReadonly = Not FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment AndAlso CBool(DirectCast(Row, FENSALIXDataRow)(IsFixedColumnName))
        End If
    End Sub

    Protected Overrides Function ShouldAddField(ByVal DataRow As FENSALIXDataRow, ByVal Field As FENSALIX_DataSource_ColumnRow, ByVal ExcludedColumns() As String) As Boolean
        Dim _ShouldAddField As Boolean = MyBase.ShouldAddField(DataRow, Field, ExcludedColumns)

        ' Names are compared case-insensitively. IsFixed is shown only in development, and
        ' SystemTypeForImportDefinitionID is never shown.
        If String.Equals(Field.DataSourceColumnName, Me.IsFixedColumnName, StringComparison.OrdinalIgnoreCase) Then
            _ShouldAddField = _ShouldAddField AndAlso FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment()
        ElseIf String.Equals(Field.DataSourceColumnName, Me.SystemTypeForImportDefinitionIDColumnName, StringComparison.OrdinalIgnoreCase) Then
            _ShouldAddField = False
        End If

        Return _ShouldAddField
    End Function

    Protected Overrides Function AddNewFENSALIXField(ByVal BoundColumnName As String) As FENSALIXField

        Dim newField As FENSALIXField = MyBase.AddNewFENSALIXField(BoundColumnName)

        ' Only fields created after InitialiseFormForDataRowCore has set the flag pick it up here.
        If Me.IsFormReadonly Then
            newField.IsReadOnlyOverride = True
        End If

        Return newField
    End Function

    Protected Overrides Sub OnChangesStored()
        MyBase.OnChangesStored()

        FENSALIXDataCache.InvalidateCacheForDataSource(DataTable, True)
        ' When the form edits another table type, the cache of the table the import type list
        ' loads is cleared too.
        If DataTable.GetType IsNot GetType(FENSALIX_FileImportTypeDataTable) Then
            FENSALIXDataCache.InvalidateCacheForDataSource(FENSALIXObjectFactory.CreateObject(Of FENSALIX_FileImportTypeDataTable), True)
        End If

    End Sub
End Class

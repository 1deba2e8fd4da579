' Holds one field layout together with its field rows and grid rows, which are linked to it by
' layout ID. When the embedding feature is on, a layout can come from a JSON resource in the
' business assembly. GetFieldLayoutCore tries that resource first and falls back to the database
' only when no layout row was merged in. EnsureFieldsAreLoaded fills an empty field list on a
' copy, using the data source's visible database columns in a fixed order. After saving, Save
' creates an "Open" screen permission record for the layout if none exists, keyed by the layout
' ID.
Imports System
Imports System.Reflection
Imports System.Web

Public Class CCCFieldLayoutDataSet
    Inherits CCCDataSet

    Public Sub New()

    End Sub

    ''' <summary>
    ''' The tables must exist before the relations, because the properties used here look each table
    ''' up by name. Both child tables relate to the layout through FieldLayoutID.
    ''' </summary>
    Protected Overrides Sub InitClass()
        EnsureTableIsAdded(CCCObjectFactory.CreateObject(Of CCC_FieldLayoutDataTable)(Me))
        EnsureTableIsAdded(CCCObjectFactory.CreateObject(Of CCC_FieldLayoutFieldDataTable)(Me))
        EnsureTableIsAdded(CCCObjectFactory.CreateObject(Of CCC_FieldLayoutGridDataTable)(Me))

        EnsureRelationIsAdded(Me.FieldLayout.FieldLayoutIDColumn, Me.FieldLayoutField.FieldLayoutIDColumn, "")
        EnsureRelationIsAdded(Me.FieldLayout.FieldLayoutIDColumn, Me.FieldLayoutGrid.FieldLayoutIDColumn, "")
    End Sub

    ''' <summary>
    ''' The data source comes from the first layout row. Each field row that matches a data source
    ''' column by name gets that column's caption. Fields with no matching column keep the caption
    ''' they already have.
    ''' </summary>
    Public Sub UpdateAfterLoadedFromJSON()
        Dim flr As CCC_FieldLayoutRow = Me.FieldLayout.Select().FirstOrDefault()

        Dim uniqueDSID As Guid?
        If flr IsNot Nothing Then
            If flr.DataSourceID.HasValue Then
                uniqueDSID = flr.DataSourceID.Value()
            End If
        End If
        ' With no layout row or no DataSourceID, GetValueOrDefault passes the default Guid. The
        ' loop below runs only if FindDataSource still returns a data set.
        Dim ds As CCCDataSourceDataSet = CCCMetaData.FindDataSource(uniqueDSID.GetValueOrDefault, Me.UserProps)

        If ds IsNot Nothing Then
            For Each fieldrow As CCC_FieldLayoutFieldRow In Me.FieldLayoutField
                Dim dscol As ICCCAvailableColumn = ds.FindByColumnName(fieldrow.DataSourceColumnName)
                If dscol IsNot Nothing Then
                    fieldrow.DataSourceColumnCaption = dscol.Caption
                End If
            Next
        End If
    End Sub

    Public ReadOnly Property FieldLayoutField As CCC_FieldLayoutFieldDataTable
        Get
            Return Me.Tables("FENSALIX_FieldLayoutField")
        End Get
    End Property

    Public ReadOnly Property FieldLayout As CCC_FieldLayoutDataTable
        Get
            Return Me.Tables("FENSALIX_FieldLayout")
        End Get
    End Property

    Public ReadOnly Property FieldLayoutGrid As CCC_FieldLayoutGridDataTable
        Get
            Return Me.Tables("CCC_FieldLayoutGrid")
        End Get
    End Property

    Public ReadOnly Property FieldLayoutRow As CCC_FieldLayoutRow
        Get
            Return Me.FieldLayout.Select().FirstOrDefault()
        End Get
    End Property

    Public ReadOnly Property FieldLayoutID As Guid?
        Get
            Dim flr As CCC_FieldLayoutRow = Me.FieldLayout.Select().FirstOrDefault()
            Return If(flr Is Nothing, Nothing, flr.FieldLayoutID)
        End Get
    End Property

    ''' <summary>
    ''' For a layout row, when embedding is enabled, this returns the embedded resource's layout row
    ''' with the same ID if one exists. That row belongs to a new data set, not to this one. In
    ''' every other case the base copy is used.
    ''' </summary>
    Public Overrides Function CopyDataForOriginalRow(OriginalRow As CCCDataRow,
                                                     ForceReloadData As Boolean,
                                                     OptionalViewWithColumnsToLoad As CCCDataViewDataSet) As CCCDataRow
        Dim fl As CCC_FieldLayoutRow = TryCast(OriginalRow, CCC_FieldLayoutRow)

        If fl IsNot Nothing AndAlso CCCFeatures.CanEmbedFixedFieldLayoutsInJSON Then
            Dim fixedFL As CCCFieldLayoutDataSet = CCCObjectFactory.CreateObject(Of CCCFieldLayoutDataSet)(Me)

            fixedFL.LoadFieldLayoutFromDLL(fl.FieldLayoutID.GetValueOrDefault)

            If fixedFL IsNot Nothing AndAlso (fixedFL.FieldLayout.Select().FirstOrDefault() IsNot Nothing) Then
                Return fixedFL.FieldLayout.Select().FirstOrDefault()
            End If
        End If

        Return MyBase.CopyDataForOriginalRow(OriginalRow, ForceReloadData, OptionalViewWithColumnsToLoad)
    End Function

    ''' <summary>
    ''' Only the first business assembly found is searched. It looks for resources ending in
    ''' ".cccfl.json" whose names contain the ID's default string form. Only the first match is
    ''' read, deserialized into a field layout data set and merged into this one. With the feature
    ''' off, no assembly or no match, nothing changes.
    ''' </summary>
    Public Overridable Sub LoadFieldLayoutFromDLL(FieldLayoutID As Guid)

        If CCCFeatures.CanEmbedFixedFieldLayoutsInJSON Then
            Dim executingAssembly As System.Reflection.Assembly = Nothing

            Dim assem As List(Of Assembly) = CCCObjectFactory.FindAssemblies(AssemblyType.Business)

            If assem.Count > 0 Then
                executingAssembly = assem(0)
            End If

            If executingAssembly IsNot Nothing Then
                Dim resourceNames As IEnumerable(Of String) = executingAssembly.GetManifestResourceNames().Where(Function(r) r.EndsWith(".cccfl.json") AndAlso r.Contains(FieldLayoutID.ToString()))
                If resourceNames.Count() > 0 Then
                    Using resourceStream As System.IO.Stream = executingAssembly.GetManifestResourceStream(resourceNames.ElementAtOrDefault(0))
                        Using reader As New System.IO.StreamReader(resourceStream)

                            Dim fl As CCCFieldLayoutDataSet = CCCDataSerializationLibraryJSON.GetValueFromString(Of CCCFieldLayoutDataSet)(reader.ReadToEnd, Nothing)
                            ' The user properties are copied onto the deserialized set before the
                            ' merge.
                            fl.UserProps = Me.UserProps

                            Me.Merge(fl)
                        End Using
                    End Using
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The layout row is loaded by primary key, and then its field and grid child rows are loaded
    ''' through the relations set up in InitClass.
    ''' </summary>
    Public Overridable Sub LoadFieldLayout(FieldLayoutID As Guid)
        Dim pk_dv As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataViewForSinglePrimaryKey(Me.FieldLayout, FieldLayoutID)
        Me.FieldLayout.Load(pk_dv)
        Dim fl As CCC_FieldLayoutRow = Me.FieldLayout.Select().FirstOrDefault()
        Me.LoadRelatedChildData(Me.FieldLayout)
    End Sub

    ''' <summary>
    ''' Works on this instance and returns it. The database is read only when FieldLayout is still
    ''' empty, so a layout merged in from a resource is never overlaid by the database row. Rows
    ''' that were already present before the call also stop the database load.
    ''' </summary>
    Public Overridable Function GetFieldLayoutCore(FieldLayoutID As Guid) As CCCFieldLayoutDataSet
        Dim fl As CCCFieldLayoutDataSet = Me

        If CCCFeatures.CanEmbedFixedFieldLayoutsInJSON Then
            fl.LoadFieldLayoutFromDLL(FieldLayoutID)
        End If

        If fl.FieldLayout.Count = 0 Then
            fl.LoadFieldLayout(FieldLayoutID)
        End If
        Return fl
    End Function

    ''' <summary>
    ''' A fresh factory-created instance carries the given user properties into the data source and
    ''' permission lookups.
    ''' </summary>
    Public Shared Function GetFieldLayout(FieldLayoutID As Guid, Optional UserProps As CCCUserProps = Nothing) As CCCFieldLayoutDataSet
        Dim fl As CCCFieldLayoutDataSet = CCCObjectFactory.CreateObject(Of CCCFieldLayoutDataSet)()
        fl.UserProps = UserProps

        Return fl.GetFieldLayoutCore(FieldLayoutID)
    End Function

    ''' <summary>
    ''' Returns this same instance when field rows already exist or when there is no layout row.
    ''' Otherwise it fills a Copy, leaving the caller's set untouched. Each column from
    ''' LoadFields_OrderedColumns becomes a field row, numbered from 1, so three columns get
    ''' FieldOrder 1, 2 and 3. If the data source is not found, the copy comes back with no fields.
    ''' </summary>
    Public Overridable Function EnsureFieldsAreLoaded() As CCCFieldLayoutDataSet
        Dim fld As CCCFieldLayoutDataSet = Me

        If fld.FieldLayoutField.Select().Count() = 0 Then
            Dim flr As CCC_FieldLayoutRow = fld.FieldLayout.Select().FirstOrDefault()
            If flr IsNot Nothing Then
                fld = TryCast(fld.Copy, CCCFieldLayoutDataSet)
                Dim flfdt As CCC_FieldLayoutFieldDataTable = fld.FieldLayoutField
                If flfdt.Select().Count = 0 Then
                    If flr.DataSourceID.HasValue Then
                        Dim dsds As CCCDataSourceDataSet = CCCMetaData.FindDataSource(flr.DataSourceID.Value, fld.UserProps)
                        Dim counter As Integer = 1
                        For Each dsc As CCC_DataSource_ColumnRow In If(dsds Is Nothing, System.Linq.Enumerable.Empty(Of CCC_DataSource_ColumnRow)(), LoadFields_OrderedColumns(dsds))
                            Dim row As CCC_FieldLayoutFieldRow = Nothing
                            row = flfdt.NewRowFromDsc(dsc)
                            row.FieldLayoutID = flr.FieldLayoutID
                            row.FieldOrder = counter
                            counter += 1

                            flfdt.AddRow(row)
                        Next
                        ' Accepting the changes leaves the generated field rows Unchanged instead
                        ' of pending inserts.
                        flfdt.AcceptChanges()
                    End If
                End If
            End If
        End If

        Return fld
    End Function

    ''' <summary>
    ''' Keeps only the visible columns of type DBColumn. They are sorted with
    ''' description-and-required columns first, then description-only, then required-only. Within
    ''' those, columns are sorted by DefaultFieldOrder, where a missing order sorts as
    ''' Short.MaxValue, and finally by caption. For example, A (description, required), B (required,
    ''' order 2), C (required, order 1) and D (neither) sort as A, C, B, D.
    ''' </summary>
    Public Overridable Function LoadFields_OrderedColumns(ds As CCCDataSourceDataSet) As IEnumerable(Of CCC_DataSource_ColumnRow)
        Return ds.Columns.Select().Where(Function(r) r.IsVisible.GetValueOrDefault() AndAlso r.ColumnType.GetValueOrDefault() = ColumnType.DBColumn) _
            .OrderBy(Function(dsc) IIf(dsc.IsDescriptionColumn.GetValueOrDefault() AndAlso dsc.IsRequiredField.GetValueOrDefault(), 0, 1)) _
            .ThenBy(Function(dsc) IIf(dsc.IsDescriptionColumn.GetValueOrDefault(), 0, 1)) _
            .ThenBy(Function(dsc) IIf(dsc.IsRequiredField.GetValueOrDefault(), 0, 1)) _
            .ThenBy(Function(dsc) IIf(dsc.DefaultFieldOrder.HasValue, dsc.DefaultFieldOrder.GetValueOrDefault(), Short.MaxValue)) _
            .ThenBy(Function(dsc) dsc.Caption)
    End Function

    Public Overrides Sub Save()
        MyBase.Save()

        ' Runs after the base save, only when a layout row is loaded.
        If Me.FieldLayoutRow IsNot Nothing Then
            EnsurePermssionRecordsForFieldLayoutAreThere(Me.FieldLayoutRow)
        End If
    End Sub

    ''' <summary>
    ''' Looks for the permission object action whose primary key equals the layout ID. If it is
    ''' missing, one is created with that key, the ID string as object name, type Screen and action
    ''' Open. IsFixed is set only when the layout is fixed. The record is saved at once, separately
    ''' from the layout's own save.
    ''' </summary>
    Public Shared Sub EnsurePermssionRecordsForFieldLayoutAreThere(row As CCC_FieldLayoutRow)
        Dim pot As CCC_Permission_ObjectActionDataTable = CCCObjectFactory.CreateObject(Of CCC_Permission_ObjectActionDataTable)()
        pot.UserProps = row.Table.UserProps
        Dim pot_dv As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataViewForSinglePrimaryKey(pot, row.FieldLayoutID)
        pot.Load(pot_dv)

        If pot.Select().Count = 0 Then
            Dim r As CCC_Permission_ObjectActionRow = pot.NewRow()
            r.PermissionObjectActionID = row.FieldLayoutID
            r.ObjectName = row.FieldLayoutID.ToString()
            r.ObjectType = PermissionObjectType.Screen.ToString()
            r.ActionName = "Open"
            If row.IsFixed.GetValueOrDefault() Then
                r.IsFixed = True
            End If
            r.IsCAF = False
            pot.Rows.Add(r)

            pot.Save()
        End If
    End Sub

    ''' <summary>
    ''' Returns the single DataSourceID when it is set. Otherwise it converts
    ''' FieldLayoutAreaDataSources to a Guid array. With no layout row or neither value, it returns
    ''' an empty array.
    ''' </summary>
    Public Function GetAvilableDataSourceIDs() As IEnumerable(Of Guid)
        Dim flr As CCC_FieldLayoutRow = Me?.FieldLayout?.Select()?.FirstOrDefault()
        If flr IsNot Nothing Then
            If flr.DataSourceID IsNot Nothing Then
                Return New Guid() {flr.DataSourceID.Value}
            ElseIf Len(flr.FieldLayoutAreaDataSources) > 0 Then
                Return CCCDataTypeConverter.TryConvert(Of Guid())(flr.FieldLayoutAreaDataSources)
            Else
                Return New Guid() {}
            End If
        Else
            Return New Guid() {}
        End If
    End Function
End Class

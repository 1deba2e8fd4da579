Option Strict On
Option Explicit On


<System.Diagnostics.DebuggerStepThrough()>
Public Class baseCCC_VersionDataTable
    Inherits FENSALIXTypedDataTableBase(Of CCC_VersionRow, DataAccess.FENSALIXDataTableAdapter)

    Private columnBuild As CCCDataColumn
    Private columnDateBuilt As CCCDataColumn
    Private columnDateInstalled As CCCDataColumn
    Private columnFullVersion As CCCDataColumn
    Private columnIsBeta As CCCDataColumn
    Private columnLastModifiedDate As CCCDataColumn
    Private columnLogicalName As CCCDataColumn
    Private columnMajorVersion As CCCDataColumn
    Private columnMinorVersion As CCCDataColumn
    Private columnRevision As CCCDataColumn
    Private columnVersionID As CCCDataColumn

    Protected Overrides Sub OnColumnChanged(e As Global.System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    Friend Sub New()
        MyBase.New("CCC_Version")
        InitClass()
    End Sub

    Public Overrides ReadOnly Property DataSourceID As System.Guid
        Get
            Return New Guid("7861b7ee-8741-44e6-9401-f8f00b000f6b")
        End Get
    End Property

    Public ReadOnly Property BuildColumn As CCCDataColumn
        Get
            If (columnBuild Is Nothing OrElse columnBuild.Table IsNot Me) Then columnBuild = CType(FindColumn("Build", True), CCCDataColumn)
            Return columnBuild
        End Get
    End Property

    Public ReadOnly Property DateBuiltColumn As CCCDataColumn
        Get
            If (columnDateBuilt Is Nothing OrElse columnDateBuilt.Table IsNot Me) Then columnDateBuilt = CType(FindColumn("DateBuilt", True), CCCDataColumn)
            Return columnDateBuilt
        End Get
    End Property

    Public ReadOnly Property DateInstalledColumn As CCCDataColumn
        Get
            If (columnDateInstalled Is Nothing OrElse columnDateInstalled.Table IsNot Me) Then columnDateInstalled = CType(FindColumn("DateInstalled", True), CCCDataColumn)
            Return columnDateInstalled
        End Get
    End Property

    Public ReadOnly Property FullVersionColumn As CCCDataColumn
        Get
            If (columnFullVersion Is Nothing OrElse columnFullVersion.Table IsNot Me) Then columnFullVersion = CType(FindColumn("FullVersion", True), CCCDataColumn)
            Return columnFullVersion
        End Get
    End Property

    Public ReadOnly Property IsBetaColumn As CCCDataColumn
        Get
            Return columnIsBeta
        End Get
    End Property

    Public ReadOnly Property LastModifiedDateColumn As CCCDataColumn
        Get
            If (columnLastModifiedDate Is Nothing OrElse columnLastModifiedDate.Table IsNot Me) Then columnLastModifiedDate = CType(FindColumn("LastModifiedDate", True), CCCDataColumn)
            Return columnLastModifiedDate
        End Get
    End Property

    Public ReadOnly Property LogicalNameColumn As CCCDataColumn
        Get
            If (columnLogicalName Is Nothing OrElse columnLogicalName.Table IsNot Me) Then columnLogicalName = CType(FindColumn("LogicalName", True), CCCDataColumn)
            Return columnLogicalName
        End Get
    End Property

    Public ReadOnly Property MajorVersionColumn As CCCDataColumn
        Get
            Return columnMajorVersion
        End Get
    End Property

    Public ReadOnly Property MinorVersionColumn As CCCDataColumn
        Get
            Return columnMinorVersion
        End Get
    End Property

    Public ReadOnly Property RevisionColumn As CCCDataColumn
        Get
            Return columnRevision
        End Get
    End Property

    Public ReadOnly Property VersionIDColumn As CCCDataColumn
        Get
            Return columnVersionID
        End Get
    End Property

    Public Overrides Sub InitVars()
        If (columnBuild.Table IsNot Me) Then
            columnBuild = CType(Columns("Build"), CCCDataColumn)
            If (columnBuild IsNot Nothing) Then
                columnBuild.DataSourceColumnID = New Guid("c37f83ef-4b3b-4cb1-93e0-d50fc2257a61")
                columnBuild.ColumnType = CType(1, ColumnType)
                columnBuild.DBIsRequired = False
            End If

            columnDateBuilt = CType(Columns("DateBuilt"), CCCDataColumn)
            If (columnDateBuilt IsNot Nothing) Then
                columnDateBuilt.DataSourceColumnID = New Guid("2c3c03ac-3a55-4c56-ba68-1a56cbf5802b")
                columnDateBuilt.ColumnType = CType(1, ColumnType)
                columnDateBuilt.DBIsRequired = False
            End If

            columnDateInstalled = CType(Columns("DateInstalled"), CCCDataColumn)
            If (columnDateInstalled IsNot Nothing) Then
                columnDateInstalled.DataSourceColumnID = New Guid("0eeabb9b-a1e0-44da-abd3-ee946de25b1e")
                columnDateInstalled.ColumnType = CType(1, ColumnType)
                columnDateInstalled.DBIsRequired = False
            End If

            columnFullVersion = CType(Columns("FullVersion"), CCCDataColumn)
            If (columnFullVersion IsNot Nothing) Then
                columnFullVersion.DataSourceColumnID = New Guid("4f63369c-56ab-42c5-abbd-6c43c28f5d14")
                columnFullVersion.ColumnType = CType(5, ColumnType)
                columnFullVersion.DBIsRequired = False
            End If

            columnIsBeta = CType(Columns("IsBeta"), CCCDataColumn)
            If (columnIsBeta IsNot Nothing) Then
                columnIsBeta.DataSourceColumnID = New Guid("a337bef3-ed6b-4f87-a5fe-5e07414da97b")
                columnIsBeta.ColumnType = CType(1, ColumnType)
                columnIsBeta.DBIsRequired = True
            End If

            columnLastModifiedDate = CType(Columns("LastModifiedDate"), CCCDataColumn)
            If (columnLastModifiedDate IsNot Nothing) Then
                columnLastModifiedDate.DataSourceColumnID = New Guid("daf49d41-4591-4114-9700-14e67e3a03a5")
                columnLastModifiedDate.ColumnType = CType(1, ColumnType)
                columnLastModifiedDate.DBIsRequired = False
            End If

            columnLogicalName = CType(Columns("LogicalName"), CCCDataColumn)
            If (columnLogicalName IsNot Nothing) Then
                columnLogicalName.DataSourceColumnID = New Guid("fe978108-6ae3-4fdb-98cb-72376236c3ca")
                columnLogicalName.ColumnType = CType(1, ColumnType)
                columnLogicalName.DBIsRequired = False
            End If

            columnMajorVersion = CType(Columns("MajorVersion"), CCCDataColumn)
            If (columnMajorVersion IsNot Nothing) Then
                columnMajorVersion.DataSourceColumnID = New Guid("4a86a650-4839-49b7-bf63-6f00f3773e77")
                columnMajorVersion.ColumnType = CType(1, ColumnType)
                columnMajorVersion.DBIsRequired = False
            End If

            columnMinorVersion = CType(Columns("MinorVersion"), CCCDataColumn)
            If (columnMinorVersion IsNot Nothing) Then
                columnMinorVersion.DataSourceColumnID = New Guid("a9f0de6f-9547-4767-839a-d03e64458e86")
                columnMinorVersion.ColumnType = CType(1, ColumnType)
                columnMinorVersion.DBIsRequired = False
            End If

            columnRevision = CType(Columns("Revision"), CCCDataColumn)
            If (columnRevision IsNot Nothing) Then
                columnRevision.DataSourceColumnID = New Guid("289fb833-3639-4a58-a119-593c2ee81f5a")
                columnRevision.ColumnType = CType(1, ColumnType)
                columnRevision.DBIsRequired = False
            End If

            columnVersionID = CType(Columns("VersionID"), CCCDataColumn)
            If (columnVersionID IsNot Nothing) Then
                columnVersionID.DataSourceColumnID = New Guid("56917d1c-ccf5-4fda-a847-78db46f2dd1c")
                columnVersionID.ColumnType = CType(1, ColumnType)
                columnVersionID.DBIsRequired = True
            End If

        End If
    End Sub

    Private Sub InitClass()
        Me.CanRemoveColumnsNotNeeded = True
        columnBuild = New CCCDataColumn("Build", GetType(Short), Nothing, System.Data.MappingType.Element, New Guid("c37f83ef-4b3b-4cb1-93e0-d50fc2257a61"))
        Columns.Add(columnBuild)
        columnBuild.ColumnType = CType(1, ColumnType)
        columnBuild.DBIsRequired = False

        columnDateBuilt = New CCCDataColumn("DateBuilt", GetType(Date), Nothing, System.Data.MappingType.Element, New Guid("2c3c03ac-3a55-4c56-ba68-1a56cbf5802b"))
        Columns.Add(columnDateBuilt)
        columnDateBuilt.ColumnType = CType(1, ColumnType)
        columnDateBuilt.DBIsRequired = False

        columnDateInstalled = New CCCDataColumn("DateInstalled", GetType(Date), Nothing, System.Data.MappingType.Element, New Guid("0eeabb9b-a1e0-44da-abd3-ee946de25b1e"))
        Columns.Add(columnDateInstalled)
        columnDateInstalled.ColumnType = CType(1, ColumnType)
        columnDateInstalled.DBIsRequired = False

        columnFullVersion = New CCCDataColumn("FullVersion", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("4f63369c-56ab-42c5-abbd-6c43c28f5d14"))
        Columns.Add(columnFullVersion)
        columnFullVersion.ColumnType = CType(5, ColumnType)
        columnFullVersion.DBIsRequired = False
        columnFullVersion.MaxLength = 15

        columnIsBeta = New CCCDataColumn("IsBeta", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("a337bef3-ed6b-4f87-a5fe-5e07414da97b"))
        Columns.Add(columnIsBeta)
        columnIsBeta.ColumnType = CType(1, ColumnType)
        columnIsBeta.DBIsRequired = True

        columnLastModifiedDate = New CCCDataColumn("LastModifiedDate", GetType(Date), Nothing, System.Data.MappingType.Element, New Guid("daf49d41-4591-4114-9700-14e67e3a03a5"))
        Columns.Add(columnLastModifiedDate)
        columnLastModifiedDate.ColumnType = CType(1, ColumnType)
        columnLastModifiedDate.DBIsRequired = False

        columnLogicalName = New CCCDataColumn("LogicalName", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("fe978108-6ae3-4fdb-98cb-72376236c3ca"))
        Columns.Add(columnLogicalName)
        columnLogicalName.ColumnType = CType(1, ColumnType)
        columnLogicalName.DBIsRequired = False
        columnLogicalName.MaxLength = 50

        columnMajorVersion = New CCCDataColumn("MajorVersion", GetType(Short), Nothing, System.Data.MappingType.Element, New Guid("4a86a650-4839-49b7-bf63-6f00f3773e77"))
        Columns.Add(columnMajorVersion)
        columnMajorVersion.ColumnType = CType(1, ColumnType)
        columnMajorVersion.DBIsRequired = False

        columnMinorVersion = New CCCDataColumn("MinorVersion", GetType(Short), Nothing, System.Data.MappingType.Element, New Guid("a9f0de6f-9547-4767-839a-d03e64458e86"))
        Columns.Add(columnMinorVersion)
        columnMinorVersion.ColumnType = CType(1, ColumnType)
        columnMinorVersion.DBIsRequired = False

        columnRevision = New CCCDataColumn("Revision", GetType(Short), Nothing, System.Data.MappingType.Element, New Guid("289fb833-3639-4a58-a119-593c2ee81f5a"))
        Columns.Add(columnRevision)
        columnRevision.ColumnType = CType(1, ColumnType)
        columnRevision.DBIsRequired = False

        columnVersionID = New CCCDataColumn("VersionID", GetType(Integer), Nothing, System.Data.MappingType.Element, New Guid("56917d1c-ccf5-4fda-a847-78db46f2dd1c"))
        Columns.Add(columnVersionID)
        columnVersionID.ColumnType = CType(1, ColumnType)
        columnVersionID.DBIsRequired = True
        columnVersionID.AllowDBNull = False

        Me.Constraints.Add(New System.Data.UniqueConstraint("PK_CCC_Version", New System.Data.DataColumn() {columnVersionID}, True))
        InitVars()
    End Sub

    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        Return New CCC_VersionRow(builder)
    End Function

    Public Function FindByVersionID(ByVal VersionID As Integer) As CCC_VersionRow
        Return CType(Me.Rows.Find(New Object() {VersionID}), CCC_VersionRow)
    End Function

End Class

<System.Diagnostics.DebuggerStepThrough()>
Partial Public Class CCC_VersionRow
    Inherits FENSALIXTypedDataRowBase(Of CCC_VersionDataTable)

    Protected Friend Sub New(ByVal rb As DataRowBuilder)
        MyBase.New(rb)
    End Sub

    Public Property Build As Nullable(Of Short)
        Get
            Return CCCDataTypeConverter.Convert(Of Nullable(Of Short))(GetItemData(Table.BuildColumn))
        End Get
        Set
            CCCDataSetLibrary.SetRowItemData(Me, Table.BuildColumn, Value)
        End Set
    End Property

    Public Property DateBuilt As Nullable(Of Date)
        Get
            Return CCCDataTypeConverter.Convert(Of Nullable(Of Date))(GetItemData(Table.DateBuiltColumn))
        End Get
        Set
            CCCDataSetLibrary.SetRowItemData(Me, Table.DateBuiltColumn, Value)
        End Set
    End Property

    Public Property DateInstalled As Nullable(Of Date)
        Get
            Return CCCDataTypeConverter.Convert(Of Nullable(Of Date))(GetItemData(Table.DateInstalledColumn))
        End Get
        Set
            CCCDataSetLibrary.SetRowItemData(Me, Table.DateInstalledColumn, Value)
        End Set
    End Property

    Public Property FullVersion As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.FullVersionColumn))
        End Get
        Set
            CCCDataSetLibrary.SetRowItemData(Me, Table.FullVersionColumn, Value)
        End Set
    End Property

    Public Property IsBeta As Nullable(Of Boolean)
        Get
            Return CCCDataTypeConverter.Convert(Of Nullable(Of Boolean))(GetItemData(Table.IsBetaColumn))
        End Get
        Set
            CCCDataSetLibrary.SetRowItemData(Me, Table.IsBetaColumn, Value)
        End Set
    End Property

    Public Property LastModifiedDate As Nullable(Of Date)
        Get
            Return CCCDataTypeConverter.Convert(Of Nullable(Of Date))(GetItemData(Table.LastModifiedDateColumn))
        End Get
        Set
            CCCDataSetLibrary.SetRowItemData(Me, Table.LastModifiedDateColumn, Value)
        End Set
    End Property

    Public Property LogicalName As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.LogicalNameColumn))
        End Get
        Set
            CCCDataSetLibrary.SetRowItemData(Me, Table.LogicalNameColumn, Value)
        End Set
    End Property

    Public Property MajorVersion As Nullable(Of Short)
        Get
            Return CCCDataTypeConverter.Convert(Of Nullable(Of Short))(GetItemData(Table.MajorVersionColumn))
        End Get
        Set
            CCCDataSetLibrary.SetRowItemData(Me, Table.MajorVersionColumn, Value)
        End Set
    End Property

    Public Property MinorVersion As Nullable(Of Short)
        Get
            Return CCCDataTypeConverter.Convert(Of Nullable(Of Short))(GetItemData(Table.MinorVersionColumn))
        End Get
        Set
            CCCDataSetLibrary.SetRowItemData(Me, Table.MinorVersionColumn, Value)
        End Set
    End Property

    Public Property Revision As Nullable(Of Short)
        Get
            Return CCCDataTypeConverter.Convert(Of Nullable(Of Short))(GetItemData(Table.RevisionColumn))
        End Get
        Set
            CCCDataSetLibrary.SetRowItemData(Me, Table.RevisionColumn, Value)
        End Set
    End Property

    Public Property VersionID As Nullable(Of Integer)
        Get
            Return CCCDataTypeConverter.Convert(Of Nullable(Of Integer))(GetItemData(Table.VersionIDColumn))
        End Get
        Set
            CCCDataSetLibrary.SetRowItemData(Me, Table.VersionIDColumn, Value)
        End Set
    End Property

End Class

' Defines the licence-module table's schema: InitClass creates three typed columns with
' source-column Guids, required flags and lengths, and makes ModuleCode the primary key, which
' FindByModuleCode searches through Rows.Find. InitVars re-reads the cached column fields by name
' when they belong to another table. NewRowFromBuilder makes FENSALIX_LicenceModuleRow rows, which
' read values back through the column accessors.
Option Infer Off
Imports System.ComponentModel
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

<DebuggerStepThrough()>
Public Class baseFENSALIX_LicenceModuleDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_LicenceModuleRow, DataAccess.FENSALIXDataTableAdapter)

    ''' <summary>
    ''' Cached columns: InitClass sets them and InitVars refreshes them.
    ''' </summary>
    Private columnLastModifiedDate As FENSALIXDataColumn
    Private columnModuleCode As FENSALIXDataColumn
    Private columnModuleDescription As FENSALIXDataColumn


    Protected Overrides Sub OnColumnChanged(ByVal e As DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    Friend Sub New()
        MyBase.New("FENSALIX_LicenceModule")
        Me.InitClass()
    End Sub

    Public Overrides ReadOnly Property DataSourceID As System.Guid
        Get
            ' Fixed data-source Guid, built anew on each read with the same value.
            Return New Guid("9f505147-efdd-45f5-9de6-286a859ab006")
        End Get
    End Property


    Public ReadOnly Property LastModifiedDateColumn As FENSALIXDataColumn
        Get
            ' Unlike the two accessors below, this one re-finds the column by name whenever the
            ' cached field is Nothing or belongs to another table, then caches it.
            If columnLastModifiedDate Is Nothing OrElse Not Object.ReferenceEquals(columnLastModifiedDate.Table, Me) Then columnLastModifiedDate = FindColumn("LastModifiedDate", True)
            Return columnLastModifiedDate
        End Get
    End Property

    Public ReadOnly Property ModuleCodeColumn As FENSALIXDataColumn
        Get
            Return columnModuleCode
        End Get
    End Property

    Public ReadOnly Property ModuleDescriptionColumn As FENSALIXDataColumn
        Get
            Return columnModuleDescription
        End Get
    End Property


    Public Overrides Sub InitVars()
        ' columnLastModifiedDate alone decides: if it belongs to another table, all three fields
        ' are re-read from Columns by name and re-tagged with the Guids and flags InitClass uses;
        ' a missing column leaves its field Nothing.
        If Not Object.ReferenceEquals(columnLastModifiedDate.Table, Me) Then
            columnLastModifiedDate = CType(Columns("LastModifiedDate"), FENSALIXDataColumn)
            If Not columnLastModifiedDate Is Nothing Then
                columnLastModifiedDate.DataSourceColumnID = New Guid("9fcef8df-d3fa-4fd5-aec8-b69fd949a7ca")
                columnLastModifiedDate.ColumnType = ColumnType.DBColumn
                columnLastModifiedDate.DBIsRequired = False
            End If

            columnModuleCode = CType(Columns("ModuleCode"), FENSALIXDataColumn)
            If Not columnModuleCode Is Nothing Then
                columnModuleCode.DataSourceColumnID = New Guid("10b417fd-61f2-4d21-b4ed-03010677bbe6")
                columnModuleCode.ColumnType = ColumnType.DBColumn
                columnModuleCode.DBIsRequired = True
            End If

            columnModuleDescription = CType(Columns("ModuleDescription"), FENSALIXDataColumn)
            If Not columnModuleDescription Is Nothing Then
                columnModuleDescription.DataSourceColumnID = New Guid("612ac58b-ab80-4066-bcd7-0e9e1fbde1b0")
                columnModuleDescription.ColumnType = ColumnType.DBColumn
                columnModuleDescription.DBIsRequired = True
            End If

        End If
    End Sub

    Private Sub InitClass()
        Me.CanRemoveColumnsNotNeeded = true

        columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New Guid("9fcef8df-d3fa-4fd5-aec8-b69fd949a7ca"))
        Columns.Add(columnLastModifiedDate)
        columnLastModifiedDate.ColumnType = ColumnType.DBColumn
        columnLastModifiedDate.DBIsRequired = False

        columnModuleCode = New FENSALIXDataColumn("ModuleCode", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("10b417fd-61f2-4d21-b4ed-03010677bbe6"))
        Columns.Add(columnModuleCode)
        columnModuleCode.ColumnType = ColumnType.DBColumn
        columnModuleCode.DBIsRequired = True
        ' ModuleCode, the key, is capped at 50 characters and may not be null; ModuleDescription
        ' is also capped at 50 but keeps the DataColumn default of allowing nulls.
        columnModuleCode.MaxLength = 50
        columnModuleCode.AllowDBNull = False

        columnModuleDescription = New FENSALIXDataColumn("ModuleDescription", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("612ac58b-ab80-4066-bcd7-0e9e1fbde1b0"))
        Columns.Add(columnModuleDescription)
        columnModuleDescription.ColumnType = ColumnType.DBColumn
        columnModuleDescription.DBIsRequired = True
        columnModuleDescription.MaxLength = 50

        ' Primary key (True) on ModuleCode: Rows.Find searches it, and two rows with the same code
        ' break the constraint.
        Constraints.Add(New UniqueConstraint("PK_FENSALIX_LicenceModule", New DataColumn() {columnModuleCode}, True))

        ' Runs last, when every field already belongs to this table, so its reload branch is
        ' skipped.
        Me.InitVars()
    End Sub

    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        Return New FENSALIX_LicenceModuleRow(builder)
    End Function


    Public Function FindByModuleCode(ByVal ModuleCode As System.String) As FENSALIX_LicenceModuleRow
        ' Returns Nothing when no row has that code.
        Return CType(Rows.Find(New Object() {ModuleCode}), FENSALIX_LicenceModuleRow)
    End Function

End Class

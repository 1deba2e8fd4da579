' Builds the schema of the indicator set table. InitClass creates four typed columns with their
' data source GUIDs, required flags and length limits, makes ReportIndicatorSetID the primary key
' and then calls InitVars. InitVars rebinds the column fields by name only when they no longer
' belong to this table. The column properties hand these fields to the row class,
' FindByReportIndicatorSetID uses the key, and NewRowFromBuilder makes each new row a
' FENSALIX_Report_IndicatorSetRow.
Imports EvlaVan.TorbeRel.VallaDor.Types
Imports EvlaVan.TorbeRel.VallaDor.DataSet
Imports EvlaVan.TorbeRel.VallaDor.DataAccess
Imports EvlaVan.TorbeRel.VallaDor.dsCommon
Imports System.ComponentModel

''' <summary>
''' Column definitions, key and lookup for FENSALIX_Report_IndicatorSet. The derived class adds the
''' default key.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class baseFENSALIX_Report_IndicatorSetDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_Report_IndicatorSetRow, DataAccess.FENSALIXDataTableAdapter)

#Region " Class Member Declarations "
    ''' <summary>
    ''' Cached column objects. InitClass assigns them, InitVars may reassign them, and the public
    ''' column properties return them.
    ''' </summary>
    Private columnCaption As FENSALIXDataColumn
    Private columnLastModifiedDate As FENSALIXDataColumn
    Private columnRDLIconSetName As FENSALIXDataColumn
    Private columnReportIndicatorSetID As FENSALIXDataColumn
#End Region

    ''' <summary>
    ''' This only forwards to the base, so column change handling is entirely the base's.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    Friend Sub New()
        ' InitClass runs here because the column properties return fields that stay Nothing until
        ' it has run.
        MyBase.New("FENSALIX_Report_IndicatorSet")
        InitClass()
    End Sub

    Public Overrides ReadOnly Property DataSourceID As Guid
        Get
            ' Each call returns a new Guid object with the same value, so comparisons by value
            ' match.
            Return New Guid("d21e744a-be81-4d78-9226-92e9fd32cf23")
        End Get
    End Property

    Public ReadOnly Property CaptionColumn() As FENSALIXDataColumn
        Get
            Return columnCaption
        End Get
    End Property

    Public ReadOnly Property LastModifiedDateColumn() As FENSALIXDataColumn
        Get
            ' Unlike the other column properties, this one finds the column again by name when the
            ' cached field is Nothing or points at another table's column. It then caches the
            ' result.
            If columnLastModifiedDate Is Nothing OrElse columnLastModifiedDate.Table IsNot Me Then
                columnLastModifiedDate = FindColumn("LastModifiedDate", True)
            End If
            Return columnLastModifiedDate
        End Get
    End Property

    Public ReadOnly Property RDLIconSetNameColumn() As FENSALIXDataColumn
        Get
            Return columnRDLIconSetName
        End Get
    End Property

    Public ReadOnly Property ReportIndicatorSetIDColumn() As FENSALIXDataColumn
        Get
            Return columnReportIndicatorSetID
        End Get
    End Property

    Public Overrides Sub InitVars()
        ' Only columnCaption is tested. When it belongs to this table, as right after InitClass,
        ' nothing is rebound. Otherwise all four fields are looked up by name and their data
        ' source GUIDs and flags are set again.
        If columnCaption.Table IsNot Me Then
            columnCaption = CType(Me.Columns("Caption"), FENSALIXDataColumn)
            If Not columnCaption Is Nothing Then
                ' These GUIDs and flags repeat the ones given in InitClass, so a change in one
                ' place needs the same change in the other.
                columnCaption.DataSourceColumnID = New Guid("e1e8a6aa-6bab-4f66-af66-f2b5d9ba8591")
                columnCaption.ColumnType = ColumnType.DBColumn
                columnCaption.DBIsRequired = True
            End If

            columnLastModifiedDate = CType(Me.Columns("LastModifiedDate"), FENSALIXDataColumn)
            If Not columnLastModifiedDate Is Nothing Then
                columnLastModifiedDate.DataSourceColumnID = New Guid("309e16a5-1936-41dd-8470-7ced6369db92")
                columnLastModifiedDate.ColumnType = ColumnType.DBColumn
                columnLastModifiedDate.DBIsRequired = False
            End If

            columnRDLIconSetName = CType(Me.Columns("RDLIconSetName"), FENSALIXDataColumn)
            If Not columnRDLIconSetName Is Nothing Then
                columnRDLIconSetName.DataSourceColumnID = New Guid("c068d550-a006-4e77-8919-2a7a24e52db2")
                columnRDLIconSetName.ColumnType = ColumnType.DBColumn
                columnRDLIconSetName.DBIsRequired = True
            End If

            columnReportIndicatorSetID = CType(Me.Columns("ReportIndicatorSetID"), FENSALIXDataColumn)
            If Not columnReportIndicatorSetID Is Nothing Then
                columnReportIndicatorSetID.DataSourceColumnID = New Guid("4278db51-5fea-4234-b756-b74378f99c47")
                columnReportIndicatorSetID.ColumnType = ColumnType.DBColumn
                columnReportIndicatorSetID.DBIsRequired = True
            End If

        End If

    End Sub

    Private Sub InitClass()

        Me.CanRemoveColumnsNotNeeded = True

        'Columns
        columnCaption = New FENSALIXDataColumn("Caption", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("e1e8a6aa-6bab-4f66-af66-f2b5d9ba8591"))
        Me.Columns.Add(columnCaption)
        columnCaption.ColumnType = ColumnType.DBColumn
        columnCaption.DBIsRequired = True
        ' DataColumn enforces MaxLength on string columns, so a caption longer than 255 characters
        ' is refused.
        columnCaption.MaxLength = 255

        columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(DateTime), Nothing, MappingType.Element, New Guid("309e16a5-1936-41dd-8470-7ced6369db92"))
        Me.Columns.Add(columnLastModifiedDate)
        columnLastModifiedDate.ColumnType = ColumnType.DBColumn
        columnLastModifiedDate.DBIsRequired = False

        columnRDLIconSetName = New FENSALIXDataColumn("RDLIconSetName", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("c068d550-a006-4e77-8919-2a7a24e52db2"))
        Me.Columns.Add(columnRDLIconSetName)
        columnRDLIconSetName.ColumnType = ColumnType.DBColumn
        columnRDLIconSetName.DBIsRequired = True
        columnRDLIconSetName.MaxLength = 255

        columnReportIndicatorSetID = New FENSALIXDataColumn("ReportIndicatorSetID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("4278db51-5fea-4234-b756-b74378f99c47"))
        Me.Columns.Add(columnReportIndicatorSetID)
        columnReportIndicatorSetID.ColumnType = ColumnType.DBColumn
        columnReportIndicatorSetID.DBIsRequired = True
        ' The key column refuses DBNull. The constraint added next is a primary-key
        ' UniqueConstraint on it, and Rows.Find depends on that key.
        columnReportIndicatorSetID.AllowDBNull = False

        'Constraints
        Me.Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_Report_IndicatorSet", New System.Data.DataColumn() {Me.columnReportIndicatorSetID}, True))

        ' This is called after every column is added, so columnCaption.Table is already this table
        ' and InitVars leaves the fields as they are.
        InitVars()

    End Sub

    ''' <summary>
    ''' This makes the table build typed rows, so casts to FENSALIX_Report_IndicatorSetRow succeed.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
        Return New FENSALIX_Report_IndicatorSetRow(builder)
    End Function
    ''' <summary>
    ''' Uses the primary key set in InitClass. Rows.Find returns Nothing when no row has this ID,
    ''' and the CType passes that Nothing through.
    ''' </summary>
    Public Function FindByReportIndicatorSetID(ByVal ReportIndicatorSetID As Guid) As FENSALIX_Report_IndicatorSetRow
        Return CType(Rows.Find(New Object() {ReportIndicatorSetID}), FENSALIX_Report_IndicatorSetRow)
    End Function


End Class

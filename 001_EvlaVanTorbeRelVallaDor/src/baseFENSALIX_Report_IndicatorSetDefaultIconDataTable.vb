' Defines the schema of the default icon table and its typed access. InitClass creates six columns
' with their data source GUIDs and required flags, puts a primary-key constraint on
' IndicatorSetDefaultIconID alone and calls InitVars. Later InitVars calls rebind the fields by
' name only once they no longer belong to this table. The derived table's GetDefaultIcons filters
' on ReportIndicatorSetIDColumn and sorts on OrderColumn, and both come from these fields.
Imports EvlaVan.TorbeRel.VallaDor.Types
Imports EvlaVan.TorbeRel.VallaDor.DataSet
Imports EvlaVan.TorbeRel.VallaDor.DataAccess
Imports EvlaVan.TorbeRel.VallaDor.dsCommon
Imports System.ComponentModel

''' <summary>
''' Table class behind FENSALIX_Report_IndicatorSetDefaultIconRow. Its generic base carries
''' FENSALIXDataTableAdapter as the adapter type, and GetDefaultIcons loads through it via
''' TableAdapter.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class baseFENSALIX_Report_IndicatorSetDefaultIconDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_Report_IndicatorSetDefaultIconRow, DataAccess.FENSALIXDataTableAdapter)

#Region " Class Member Declarations "
    ''' <summary>
    ''' Column fields set by InitClass and possibly replaced by InitVars. Most column properties
    ''' return them as they are.
    ''' </summary>
    Private columnColour As FENSALIXDataColumn
    Private columnIndicatorSetDefaultIconID As FENSALIXDataColumn
    Private columnLastModifiedDate As FENSALIXDataColumn
    Private columnOrder As FENSALIXDataColumn
    Private columnReportIndicatorIconID As FENSALIXDataColumn
    Private columnReportIndicatorSetID As FENSALIXDataColumn
#End Region

    Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
        ' Forwards unchanged to the base handler.
        MyBase.OnColumnChanged(e)
    End Sub

    Friend Sub New()
        ' Passes the table name to the base and builds the schema at once, so a new instance
        ' already has its columns and key.
        MyBase.New("FENSALIX_Report_IndicatorSetDefaultIcon")
        InitClass()
    End Sub

    Public Overrides ReadOnly Property DataSourceID As Guid
        Get
            ' A fixed identifier, returned by value on each call, that differs from the other
            ' tables' DataSourceID values.
            Return New Guid("e154c54e-dff7-4623-bfbf-721034480307")
        End Get
    End Property

    Public ReadOnly Property ColourColumn() As FENSALIXDataColumn
        Get
            Return columnColour
        End Get
    End Property

    Public ReadOnly Property IndicatorSetDefaultIconIDColumn() As FENSALIXDataColumn
        Get
            Return columnIndicatorSetDefaultIconID
        End Get
    End Property

    Public ReadOnly Property LastModifiedDateColumn() As FENSALIXDataColumn
        Get
            ' Lazy lookup. When the field is Nothing or belongs to another table, FindColumn
            ' supplies the column, and the field keeps it for the next call.
            If columnLastModifiedDate Is Nothing OrElse columnLastModifiedDate.Table IsNot Me Then
                columnLastModifiedDate = FindColumn("LastModifiedDate", True)
            End If
            Return columnLastModifiedDate
        End Get
    End Property

    Public ReadOnly Property OrderColumn() As FENSALIXDataColumn
        Get
            Return columnOrder
        End Get
    End Property

    Public ReadOnly Property ReportIndicatorIconIDColumn() As FENSALIXDataColumn
        Get
            Return columnReportIndicatorIconID
        End Get
    End Property

    Public ReadOnly Property ReportIndicatorSetIDColumn() As FENSALIXDataColumn
        Get
            Return columnReportIndicatorSetID
        End Get
    End Property

    Public Overrides Sub InitVars()
        ' columnColour stands guard for all six fields. If it belongs to this table, no field is
        ' rebound, even if another field has changed.
        If columnColour.Table IsNot Me Then
            ' A lookup by a name that is not in the collection gives Nothing, so each block checks
            ' the result before restoring the settings.
            columnColour = CType(Me.Columns("Colour"), FENSALIXDataColumn)
            If Not columnColour Is Nothing Then
                ' Same GUIDs and flags as in InitClass, so keep both in step.
                columnColour.DataSourceColumnID = New Guid("7dc57563-e3c5-4a45-bc9c-102b66ded61b")
                columnColour.ColumnType = ColumnType.DBColumn
                columnColour.DBIsRequired = True
            End If

            columnIndicatorSetDefaultIconID = CType(Me.Columns("IndicatorSetDefaultIconID"), FENSALIXDataColumn)
            If Not columnIndicatorSetDefaultIconID Is Nothing Then
                columnIndicatorSetDefaultIconID.DataSourceColumnID = New Guid("64754fdc-a9f7-4012-87e1-7335e9518c30")
                columnIndicatorSetDefaultIconID.ColumnType = ColumnType.DBColumn
                columnIndicatorSetDefaultIconID.DBIsRequired = True
            End If

            columnLastModifiedDate = CType(Me.Columns("LastModifiedDate"), FENSALIXDataColumn)
            If Not columnLastModifiedDate Is Nothing Then
                columnLastModifiedDate.DataSourceColumnID = New Guid("b705ce2e-531f-4f34-aad6-32f91cfb988b")
                columnLastModifiedDate.ColumnType = ColumnType.DBColumn
                columnLastModifiedDate.DBIsRequired = False
            End If

            columnOrder = CType(Me.Columns("Order"), FENSALIXDataColumn)
            If Not columnOrder Is Nothing Then
                columnOrder.DataSourceColumnID = New Guid("c210f365-012a-4efa-a287-8dc7cf08f276")
                columnOrder.ColumnType = ColumnType.DBColumn
                columnOrder.DBIsRequired = True
            End If

            columnReportIndicatorIconID = CType(Me.Columns("ReportIndicatorIconID"), FENSALIXDataColumn)
            If Not columnReportIndicatorIconID Is Nothing Then
                columnReportIndicatorIconID.DataSourceColumnID = New Guid("6df52ff9-4dd2-43b9-873a-4b0dfb603d16")
                columnReportIndicatorIconID.ColumnType = ColumnType.DBColumn
                columnReportIndicatorIconID.DBIsRequired = True
            End If

            columnReportIndicatorSetID = CType(Me.Columns("ReportIndicatorSetID"), FENSALIXDataColumn)
            If Not columnReportIndicatorSetID Is Nothing Then
                columnReportIndicatorSetID.DataSourceColumnID = New Guid("402f71c7-8fe5-4c1f-aded-e97dc607a5c5")
                columnReportIndicatorSetID.ColumnType = ColumnType.DBColumn
                columnReportIndicatorSetID.DBIsRequired = True
            End If

        End If

    End Sub

    Private Sub InitClass()

        Me.CanRemoveColumnsNotNeeded = True

        'Columns
        columnColour = New FENSALIXDataColumn("Colour", GetType(Integer), Nothing, System.Data.MappingType.Element, New Guid("7dc57563-e3c5-4a45-bc9c-102b66ded61b"))
        Me.Columns.Add(columnColour)
        columnColour.ColumnType = ColumnType.DBColumn
        ' Only the key column sets AllowDBNull False here. Colour, Order and the two link columns
        ' get DBIsRequired alone.
        columnColour.DBIsRequired = True

        columnIndicatorSetDefaultIconID = New FENSALIXDataColumn("IndicatorSetDefaultIconID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("64754fdc-a9f7-4012-87e1-7335e9518c30"))
        Me.Columns.Add(columnIndicatorSetDefaultIconID)
        columnIndicatorSetDefaultIconID.ColumnType = ColumnType.DBColumn
        columnIndicatorSetDefaultIconID.DBIsRequired = True
        ' Refusing DBNull here matches the primary key placed on this column below.
        columnIndicatorSetDefaultIconID.AllowDBNull = False

        columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(DateTime), Nothing, MappingType.Element, New Guid("b705ce2e-531f-4f34-aad6-32f91cfb988b"))
        Me.Columns.Add(columnLastModifiedDate)
        columnLastModifiedDate.ColumnType = ColumnType.DBColumn
        columnLastModifiedDate.DBIsRequired = False

        columnOrder = New FENSALIXDataColumn("Order", GetType(Integer), Nothing, System.Data.MappingType.Element, New Guid("c210f365-012a-4efa-a287-8dc7cf08f276"))
        Me.Columns.Add(columnOrder)
        columnOrder.ColumnType = ColumnType.DBColumn
        ' No unique constraint is put on Order, so two icons of one set can share a position.
        columnOrder.DBIsRequired = True

        columnReportIndicatorIconID = New FENSALIXDataColumn("ReportIndicatorIconID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("6df52ff9-4dd2-43b9-873a-4b0dfb603d16"))
        Me.Columns.Add(columnReportIndicatorIconID)
        columnReportIndicatorIconID.ColumnType = ColumnType.DBColumn
        columnReportIndicatorIconID.DBIsRequired = True

        columnReportIndicatorSetID = New FENSALIXDataColumn("ReportIndicatorSetID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("402f71c7-8fe5-4c1f-aded-e97dc607a5c5"))
        Me.Columns.Add(columnReportIndicatorSetID)
        columnReportIndicatorSetID.ColumnType = ColumnType.DBColumn
        ' This column is not part of the key and is the one GetDefaultIcons filters on, so one set
        ' can own many rows.
        columnReportIndicatorSetID.DBIsRequired = True

        'Constraints
        Me.Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_Report_IndicatorSetDefaultIcon", New System.Data.DataColumn() {Me.columnIndicatorSetDefaultIconID}, True))

        ' Runs after all six columns and the key exist. Since columnColour is already on this
        ' table, it rebinds nothing.
        InitVars()

    End Sub

    ''' <summary>
    ''' This makes the table produce FENSALIX_Report_IndicatorSetDefaultIconRow instances.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
        Return New FENSALIX_Report_IndicatorSetDefaultIconRow(builder)
    End Function
    ''' <summary>
    ''' Rows.Find uses the primary key from InitClass and yields Nothing when no row has the given
    ''' ID, and the CType then passes Nothing through.
    ''' </summary>
    Public Function FindByIndicatorSetDefaultIconID(ByVal IndicatorSetDefaultIconID As Guid) As FENSALIX_Report_IndicatorSetDefaultIconRow
        Return CType(Rows.Find(New Object() {IndicatorSetDefaultIconID}), FENSALIX_Report_IndicatorSetDefaultIconRow)
    End Function


End Class

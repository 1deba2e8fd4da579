' Schema for the usage table: two optional columns, ReportID and UsageDescription, built in
' InitClass with no key declared here. Both column properties resolve their field lazily by name.
' A shared property exposes a fixed link identifier.
Imports EvlaVan.TorbeRel.VallaDor.Types
Imports EvlaVan.TorbeRel.VallaDor.DataSet
Imports EvlaVan.TorbeRel.VallaDor.DataAccess
Imports EvlaVan.TorbeRel.VallaDor.dsCommon
Imports System.ComponentModel

<System.Diagnostics.DebuggerStepThrough()> _
Public Class baseFENSALIX_Report_UsageDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_Report_UsageRow, DataAccess.FENSALIXDataTableAdapter)

#Region " Class Member Declarations "
    ''' <summary>
    ''' Set by InitClass. The column properties and InitVars replace them once they stop belonging
    ''' to this table.
    ''' </summary>
    Private columnReportID As FENSALIXDataColumn
    Private columnUsageDescription As FENSALIXDataColumn
#End Region

    Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    Friend Sub New()
        MyBase.New("FENSALIX_Report_Usage")
        InitClass()
    End Sub

    Public Overrides ReadOnly Property DataSourceID As Guid
        Get
            Return New Guid("526a558b-1cb5-43e1-997b-a7baf4b5a466")
        End Get
    End Property

    Public ReadOnly Property ReportIDColumn() As FENSALIXDataColumn
        Get
            ' Both column properties here look up lazily. A Nothing field, or one from another
            ' table, triggers FindColumn, and the field caches the result.
            If columnReportID Is Nothing OrElse columnReportID.Table IsNot Me Then
                columnReportID = FindColumn("ReportID", True)
            End If
            Return columnReportID
        End Get
    End Property

    Public ReadOnly Property UsageDescriptionColumn() As FENSALIXDataColumn
        Get
            If columnUsageDescription Is Nothing OrElse columnUsageDescription.Table IsNot Me Then
                columnUsageDescription = FindColumn("UsageDescription", True)
            End If
            Return columnUsageDescription
        End Get
    End Property

    Public Overrides Sub InitVars()
        ' Only columnReportID is tested. When it is on this table, as after InitClass, both fields
        ' stay as they are.
        If columnReportID.Table IsNot Me Then
            columnReportID = CType(Me.Columns("ReportID"), FENSALIXDataColumn)
            If Not columnReportID Is Nothing Then
                columnReportID.DataSourceColumnID = New Guid("f67fb609-d05b-46f4-b9d2-57f0ea8c5b67")
                columnReportID.ColumnType = ColumnType.DBColumn
                ' Neither column is required, and InitClass sets the same False flags.
                columnReportID.DBIsRequired = False
            End If

            columnUsageDescription = CType(Me.Columns("UsageDescription"), FENSALIXDataColumn)
            If Not columnUsageDescription Is Nothing Then
                columnUsageDescription.DataSourceColumnID = New Guid("0e0b2ece-9784-47ff-b5ba-6341629d2e75")
                columnUsageDescription.ColumnType = ColumnType.DBColumn
                columnUsageDescription.DBIsRequired = False
            End If

        End If

    End Sub

    Private Sub InitClass()

        Me.CanRemoveColumnsNotNeeded = True

        'Columns
        columnReportID = New FENSALIXDataColumn("ReportID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("f67fb609-d05b-46f4-b9d2-57f0ea8c5b67"))
        Me.Columns.Add(columnReportID)
        columnReportID.ColumnType = ColumnType.DBColumn
        columnReportID.DBIsRequired = False

        columnUsageDescription = New FENSALIXDataColumn("UsageDescription", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("0e0b2ece-9784-47ff-b5ba-6341629d2e75"))
        Me.Columns.Add(columnUsageDescription)
        columnUsageDescription.ColumnType = ColumnType.DBColumn
        columnUsageDescription.DBIsRequired = False
        ' The DataColumn's MaxLength check refuses longer descriptions.
        columnUsageDescription.MaxLength = 181

        ' With no constraint to add, InitVars follows straight after the columns.
        InitVars()

    End Sub

    ''' <summary>
    ''' Makes each new row of this table a FENSALIX_Report_UsageRow.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
        Return New FENSALIX_Report_UsageRow(builder)
    End Function

#Region "Links"

    ''' <summary>
    ''' Shared, so it can be called without a table. Each call builds a new Guid with the same
    ''' value.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_Report_UsageToFENSALIX_Report() As Guid
        Get
            Return New Guid("939a0754-1924-4841-ad26-a575c58ee20a")
        End Get
    End Property

#End Region

End Class

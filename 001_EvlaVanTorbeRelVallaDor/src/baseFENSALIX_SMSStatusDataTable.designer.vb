Option Strict Off
Option Explicit On

Imports System
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Data.OleDb
Imports EvlaVan.TorbeRel.VallaDor.DataAccess
Imports System.Xml.Serialization
Imports EvlaVan.TorbeRel.VallaDor.BusinessObjects
Imports System.Data
<Global.System.Diagnostics.DebuggerStepThrough()> _
Public Class baseFENSALIX_SMSStatusDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_SMSStatusRow, DataAccess.FENSALIXDataTableAdapter)

    Private columnDescription As FENSALIXDataColumn
    Private columnSMSStatusID As FENSALIXDataColumn

    Friend Sub New()
        MyBase.New("FENSALIX_SMSStatus")
        Me.InitClass()
    End Sub

    Protected Overrides Sub OnColumnChanged(e As DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    Protected Overrides Function NewRowFromBuilder(builder As DataRowBuilder) As DataRow
        Return New FENSALIX_SMSStatusRow(builder)
    End Function

    Public ReadOnly Property DescriptionColumn As FENSALIXDataColumn 
        Get
            Return columnDescription
        End Get
    End Property

    Public ReadOnly Property SMSStatusIDColumn As FENSALIXDataColumn 
        Get
            Return columnSMSStatusID
        End Get
    End Property


    Public Overrides Sub InitVars()
        If columnDescription.Table Is Me Then Exit Sub


        columnDescription = CType(Columns("Description"), FENSALIXDataColumn)
        If (Not (columnDescription) Is Nothing) Then
            columnDescription.DataSourceColumnID = New Guid("a368a248-30bf-4eaa-923e-c9ee4142b62e")
            columnDescription.ColumnType = ColumnType.DBColumn
            columnDescription.DBIsRequired = False
        End If
        columnSMSStatusID = CType(Columns("SMSStatusID"), FENSALIXDataColumn)
        If (Not (columnSMSStatusID) Is Nothing) Then
            columnSMSStatusID.DataSourceColumnID = New Guid("edd978a1-3183-4bc1-991d-5bfd7e0904d9")
            columnSMSStatusID.ColumnType = ColumnType.DBColumn
            columnSMSStatusID.DBIsRequired = True
        End If
    End Sub

    Private Sub InitClass()

        Me.CanRemoveColumnsNotNeeded = True

        columnDescription = MyBase.FindColumn("Description", False)
        If (columnDescription Is Nothing) Then
            columnDescription = New FENSALIXDataColumn("Description", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("a368a248-30bf-4eaa-923e-c9ee4142b62e"))
            Me.Columns.Add(columnDescription)
            columnDescription.ColumnType = ColumnType.DBColumn
            columnDescription.DBIsRequired = False
            columnDescription.MaxLength = 50
        End If

        columnSMSStatusID = MyBase.FindColumn("SMSStatusID", False)
        If (columnSMSStatusID Is Nothing) Then
            columnSMSStatusID = New FENSALIXDataColumn("SMSStatusID", GetType(Int32), Nothing, System.Data.MappingType.Element, New Guid("edd978a1-3183-4bc1-991d-5bfd7e0904d9"))
            Me.Columns.Add(columnSMSStatusID)
            columnSMSStatusID.ColumnType = ColumnType.DBColumn
            columnSMSStatusID.DBIsRequired = True
            columnSMSStatusID.AllowDBNull = False
        End If
        Me.Constraints.Add(New UniqueConstraint("PK_FENSALIX_SMSStatus", New DataColumn() {columnSMSStatusID}, True))

        Me.InitVars()
    End Sub

    Public Function FindBySMSStatusID(SMSStatusID As Integer) As FENSALIX_SMSStatusRow
        Return CType(Me.Rows.Find(New Object() {SMSStatusID}), FENSALIX_SMSStatusRow)
    End Function

    Public Shared ReadOnly Property LinkFENSALIX_SMSToFENSALIX_SMSStatus As System.Guid
        Get
            Return New System.Guid("5a6b8182-85c9-459f-8870-6c803be3cfc2")
        End Get
    End Property

    Public Overrides ReadOnly Property DataSourceID As System.Guid
        Get
            Return New System.Guid("619aae61-8fbc-4745-940d-30a254c4fdba")
        End Get
    End Property

End Class

<Global.System.Diagnostics.DebuggerStepThrough()>
Public Class FENSALIX_SMSStatusRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_SMSStatusDataTable)

    Protected Friend Sub New(rb As DataRowBuilder)
        MyBase.New(rb)
    End Sub

    Public Property Description As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.DescriptionColumn))
        End Get
        Set
            FENSALIXDataSetLibrary.SetRowItemData(Me, CType(Me.Table, baseFENSALIX_SMSStatusDataTable).DescriptionColumn, value)
        End Set
    End Property


    Public Property SMSStatusID As Integer?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Integer?)(Me.GetItemData(Me.Table.SMSStatusIDColumn))
        End Get
        Set
            FENSALIXDataSetLibrary.SetRowItemData(Me, CType(Me.Table, baseFENSALIX_SMSStatusDataTable).SMSStatusIDColumn, value)
        End Set
    End Property
End Class

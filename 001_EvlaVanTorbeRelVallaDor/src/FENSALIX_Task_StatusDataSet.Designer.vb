Option Strict On
Option Explicit On

#If 1 Then
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Class FENSALIX_Task_StatusDataTable
    Inherits baseFENSALIX_Task_StatusDataTable

    <System.Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
    Public Sub New()
        MyBase.New()
    End Sub

    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
        MyBase.New()
    End Sub

    ''' <summary> the SQL SELECT command text used to fill this datatable has been set </summary>
    ''' <remarks> it is convenient place to tweak the SELECT command,
    ''' To add a WithRowLock, use:  DemandDataTable.AddWithRowLockHint(CommandText)  </remarks>
    Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub

End Class

<System.Diagnostics.DebuggerStepThrough>
Public Class baseFENSALIX_Task_StatusDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_Task_StatusRow, FENSALIXDataTableAdapter)

    Private columnDescription As FENSALIXDataColumn
    Private columnIsError As FENSALIXDataColumn
    Private columnIsWarning As FENSALIXDataColumn
    Private columnStatusID As FENSALIXDataColumn

    Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    Friend Sub New()
        MyBase.New("FENSALIX_Task_Status")
        InitClass()
    End Sub

    Public Overrides ReadOnly Property DataSourceID() As System.Guid
        Get
            Return New System.Guid("3d5e4165-ff26-400f-92b5-70a5891a6c12")
        End Get
    End Property

    Public ReadOnly Property DescriptionColumn() As FENSALIXDataColumn
        Get
            Return columnDescription
        End Get
    End Property

    Public ReadOnly Property IsErrorColumn() As FENSALIXDataColumn
        Get
            Return columnIsError
        End Get
    End Property

    Public ReadOnly Property IsWarningColumn() As FENSALIXDataColumn
        Get
            Return columnIsWarning
        End Get
    End Property

    Public ReadOnly Property StatusIDColumn() As FENSALIXDataColumn
        Get
            Return columnStatusID
        End Get
    End Property

    Public Overrides Sub InitVars()
        If columnDescription.Table IsNot Me Then
            columnDescription = DirectCast(Columns("Description"), FENSALIXDataColumn)
            If columnDescription IsNot Nothing Then
                columnDescription.DataSourceColumnID = New System.Guid("dd2afeb6-4c5f-4c53-ab13-b5269b8d625d")
                columnDescription.ColumnType = ColumnType.DBColumn
                columnDescription.DBIsRequired = True
            End If
            columnIsError = DirectCast(Columns("IsError"), FENSALIXDataColumn)
            If columnIsError IsNot Nothing Then
                columnIsError.DataSourceColumnID = New System.Guid("b6f470f5-d359-414c-afbf-70a4560fd4f5")
                columnIsError.ColumnType = ColumnType.DBColumn
                columnIsError.DBIsRequired = True
            End If
            columnIsWarning = DirectCast(Columns("IsWarning"), FENSALIXDataColumn)
            If columnIsWarning IsNot Nothing Then
                columnIsWarning.DataSourceColumnID = New System.Guid("adb68430-ba77-45bf-bcfd-de3b3c641c3a")
                columnIsWarning.ColumnType = ColumnType.DBColumn
                columnIsWarning.DBIsRequired = True
            End If
            columnStatusID = DirectCast(Columns("StatusID"), FENSALIXDataColumn)
            If columnStatusID IsNot Nothing Then
                columnStatusID.DataSourceColumnID = New System.Guid("0e8ec00b-139b-4de9-9b36-7292f5f301f3")
                columnStatusID.ColumnType = ColumnType.DBColumn
                columnStatusID.DBIsRequired = True
            End If
        End If
    End Sub

    Private Sub InitClass()
        CanRemoveColumnsNotNeeded = True
        columnDescription = New FENSALIXDataColumn("Description", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("dd2afeb6-4c5f-4c53-ab13-b5269b8d625d"))
        Columns.Add(columnDescription)
        columnDescription.ColumnType = ColumnType.DBColumn
        columnDescription.DBIsRequired = True
        columnDescription.MaxLength = 50
        columnIsError = New FENSALIXDataColumn("IsError", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("b6f470f5-d359-414c-afbf-70a4560fd4f5"))
        Columns.Add(columnIsError)
        columnIsError.ColumnType = ColumnType.DBColumn
        columnIsError.DBIsRequired = True
        columnIsWarning = New FENSALIXDataColumn("IsWarning", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("adb68430-ba77-45bf-bcfd-de3b3c641c3a"))
        Columns.Add(columnIsWarning)
        columnIsWarning.ColumnType = ColumnType.DBColumn
        columnIsWarning.DBIsRequired = True
        columnStatusID = New FENSALIXDataColumn("StatusID", GetType(Integer), Nothing, System.Data.MappingType.Element, New System.Guid("0e8ec00b-139b-4de9-9b36-7292f5f301f3"))
        Columns.Add(columnStatusID)
        columnStatusID.ColumnType = ColumnType.DBColumn
        columnStatusID.DBIsRequired = True
        columnStatusID.AllowDBNull = False
        Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_Task_Status", New System.Data.DataColumn() {columnStatusID}, True))
        InitVars()
    End Sub

    Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
        Return New FENSALIX_Task_StatusRow(builder)
    End Function

    Public Function FindByStatusID(ByVal StatusID As Integer) As FENSALIX_Task_StatusRow
        Return DirectCast(Rows.Find(New Object() {StatusID}), FENSALIX_Task_StatusRow)
    End Function

    Public Shared ReadOnly Property LinkFENSALIX_Task_QueuedTaskToFENSALIX_Task_Status() As System.Guid
        Get
            Return New System.Guid("62ba0921-d5aa-43f3-a26c-ebf28de256e5")
        End Get
    End Property

    Public Shared ReadOnly Property LinkFENSALIX_Task_QueuedScriptHistoryToFENSALIX_Task_Status() As System.Guid
        Get
            Return New System.Guid("6f3e754b-d0cc-43f8-bbd5-5b706dfcfe2d")
        End Get
    End Property

    Public Shared ReadOnly Property LinkFENSALIX_Task_QueuedTaskHistoryToFENSALIX_Task_Status() As System.Guid
        Get
            Return New System.Guid("a5e71ed1-d936-40d1-9bff-8b988bb5571d")
        End Get
    End Property

    Public Shared ReadOnly Property LinkFENSALIX_Task_QueuedScriptToFENSALIX_Task_Status() As System.Guid
        Get
            Return New System.Guid("e260e6c5-1405-4763-8fd8-9c507c5f54af")
        End Get
    End Property

End Class

<System.Diagnostics.DebuggerStepThrough>
Partial Public Class FENSALIX_Task_StatusRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_Task_StatusDataTable)

    Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
        MyBase.New(rb)
    End Sub

    ''' <summary> Gets\sets the Description field of the Row </summary>
    Public Property Description() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.DescriptionColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DescriptionColumn, value)
        End Set
    End Property

    ''' <summary> Gets\sets the IsError field of the Row </summary>
    Public Property IsError() As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.IsErrorColumn))
        End Get
        Set(value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsErrorColumn, value)
        End Set
    End Property

    ''' <summary> Gets\sets the IsWarning field of the Row </summary>
    Public Property IsWarning() As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.IsWarningColumn))
        End Get
        Set(value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsWarningColumn, value)
        End Set
    End Property

    ''' <summary> Gets\sets the StatusID field of the Row </summary>
    Public Property StatusID() As Integer?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Integer?)(GetItemData(Table.StatusIDColumn))
        End Get
        Set(value As Integer?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.StatusIDColumn, value)
        End Set
    End Property

End Class
#End If

' Typed DataTable and DataRow for notification read records, with NotificationReadID as the
' primary key and NotificationID, ReadDate and SystemUserID as required database columns. The
' constructor runs InitClass, which reuses a column of the same name if one exists or creates it
' with its type and data-source GUID. InitClass then adds the primary key and calls InitVars,
' which rebinds the cached column fields by name. Row properties read and write cells through
' those cached columns, so the fields must be set before any row is used. Two shared properties
' expose the IDs of the links to the system user and notification tables.
#Region " Generated Code "
#Region "Option Statements"

Option Strict On
Option Explicit On

#End Region

Imports System
Imports System.Data
Imports System.Data.SqlClient

#Region " Typed DataTable "
<System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Naming", "CA1726")>
<System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Naming", "CA1710")>
<System.Diagnostics.DebuggerStepThrough()>
Public Class baseFENSALIX_Notification_ReadDataTable
  Inherits FENSALIXTypedDataTableBase(Of FENSALIX_Notification_ReadRow, DataAccess.FENSALIXDataTableAdapter)

  ''' <summary>
  ''' Cached column objects, assigned in InitClass and refreshed in InitVars; the row properties
  ''' reach the cells through the public Column properties that return them.
  ''' </summary>
  Private columnNotificationID As FENSALIXDataColumn
  Private columnNotificationReadID As FENSALIXDataColumn
  Private columnReadDate As FENSALIXDataColumn
  Private columnSystemUserID As FENSALIXDataColumn

  Protected Overrides Sub OnColumnChanged(e As DataColumnChangeEventArgs)
    MyBase.OnColumnChanged(e)
  End Sub

  ''' <summary>
  ''' Friend, so only code in this assembly builds the table; InitClass runs here so the column
  ''' fields are set before any row reads them.
  ''' </summary>
  Friend Sub New()
    MyBase.New("FENSALIX_Notification_Read")

    Me.InitClass()

  End Sub

  ''' <summary>
  ''' Each call builds the same fixed GUID from a constant string.
  ''' </summary>
  Public Overrides ReadOnly Property DataSourceID() As Guid
    Get
      Return New Guid("e496f50b-23dd-4315-acf3-bd74b80d6dfd")
    End Get
  End Property

  Public ReadOnly Property NotificationIDColumn() As FENSALIXDataColumn
    Get
      Return Me.columnNotificationID
    End Get
  End Property

  Public ReadOnly Property NotificationReadIDColumn() As FENSALIXDataColumn
    Get
      Return Me.columnNotificationReadID
    End Get
  End Property

  Public ReadOnly Property ReadDateColumn() As FENSALIXDataColumn
    Get
      Return Me.columnReadDate
    End Get
  End Property

  Public ReadOnly Property SystemUserIDColumn() As FENSALIXDataColumn
    Get
      Return Me.columnSystemUserID
    End Get
  End Property

  ''' <summary>
  ''' Only the NotificationID field is tested; if it already belongs to this table, the other three
  ''' fields are taken as current and nothing is rebound.
  ''' </summary>
  Public Overrides Sub InitVars()

    If (Me.columnNotificationID.Table Is Me) = False Then
      ' Each lookup is by column name, and metadata is applied only when that name is present in
      ' Columns.
      Me.columnNotificationID = CType(MyBase.Columns("NotificationID"), FENSALIXDataColumn)
      If (Me.columnNotificationID IsNot Nothing) Then
        Me.columnNotificationID.DataSourceColumnID = New Guid("e3bf1265-2588-47c7-9451-a6278ce41ec3")
        Me.columnNotificationID.ColumnType = ColumnType.DBColumn
        Me.columnNotificationID.DBIsRequired = True
      End If

      Me.columnNotificationReadID = CType(MyBase.Columns("NotificationReadID"), FENSALIXDataColumn)
      If (Me.columnNotificationReadID IsNot Nothing) Then
        Me.columnNotificationReadID.DataSourceColumnID = New Guid("7a731353-8eba-4047-a60a-f2d286aa0854")
        Me.columnNotificationReadID.ColumnType = ColumnType.DBColumn
        Me.columnNotificationReadID.DBIsRequired = True
      End If

      Me.columnReadDate = CType(MyBase.Columns("ReadDate"), FENSALIXDataColumn)
      If (Me.columnReadDate IsNot Nothing) Then
        Me.columnReadDate.DataSourceColumnID = New Guid("0654f0f0-daa8-4c14-ac0f-51c80b5f34ff")
        Me.columnReadDate.ColumnType = ColumnType.DBColumn
        Me.columnReadDate.DBIsRequired = True
      End If

      Me.columnSystemUserID = CType(MyBase.Columns("SystemUserID"), FENSALIXDataColumn)
      If (Me.columnSystemUserID IsNot Nothing) Then
        Me.columnSystemUserID.DataSourceColumnID = New Guid("d187b501-2f0d-478a-9d47-bd9430c3f73a")
        Me.columnSystemUserID.ColumnType = ColumnType.DBColumn
        Me.columnSystemUserID.DBIsRequired = True
      End If
    End If

  End Sub

  Private Sub InitClass()
    Me.CanRemoveColumnsNotNeeded = True

    ' Reusing an existing column avoids adding a second column with the same name, which
    ' DataColumnCollection.Add rejects.
    Me.columnNotificationID = MyBase.FindColumn("NotificationID", False)
    If (Me.columnNotificationID Is Nothing) Then
      Me.columnNotificationID = New FENSALIXDataColumn("NotificationID", GetType(Guid), Nothing, MappingType.Element, New Guid("e3bf1265-2588-47c7-9451-a6278ce41ec3"))
      MyBase.Columns.Add(Me.columnNotificationID)
      Me.columnNotificationID.ColumnType = ColumnType.DBColumn
      Me.columnNotificationID.DBIsRequired = True
    End If

    Me.columnNotificationReadID = MyBase.FindColumn("NotificationReadID", False)
    If (Me.columnNotificationReadID Is Nothing) Then
      Me.columnNotificationReadID = New FENSALIXDataColumn("NotificationReadID", GetType(Guid), Nothing, MappingType.Element, New Guid("7a731353-8eba-4047-a60a-f2d286aa0854"))
      MyBase.Columns.Add(Me.columnNotificationReadID)
      Me.columnNotificationReadID.ColumnType = ColumnType.DBColumn
      Me.columnNotificationReadID.DBIsRequired = True
      ' The key column alone is set non-nullable here, which matches the primary key added below.
      Me.columnNotificationReadID.AllowDBNull = False
    End If

    Me.columnReadDate = MyBase.FindColumn("ReadDate", False)
    If (Me.columnReadDate Is Nothing) Then
      Me.columnReadDate = New FENSALIXDataColumn("ReadDate", GetType(Date), Nothing, MappingType.Element, New Guid("0654f0f0-daa8-4c14-ac0f-51c80b5f34ff"))
      MyBase.Columns.Add(Me.columnReadDate)
      Me.columnReadDate.ColumnType = ColumnType.DBColumn
      Me.columnReadDate.DBIsRequired = True
    End If

    Me.columnSystemUserID = MyBase.FindColumn("SystemUserID", False)
    If (Me.columnSystemUserID Is Nothing) Then
      Me.columnSystemUserID = New FENSALIXDataColumn("SystemUserID", GetType(Guid), Nothing, MappingType.Element, New Guid("d187b501-2f0d-478a-9d47-bd9430c3f73a"))
      MyBase.Columns.Add(Me.columnSystemUserID)
      Me.columnSystemUserID.ColumnType = ColumnType.DBColumn
      Me.columnSystemUserID.DBIsRequired = True
    End If

    ' Passing True makes NotificationReadID the table's PrimaryKey, which Rows.Find in
    ' FindByNotificationReadID depends on.
    Me.Constraints.Add(New UniqueConstraint("PK_FENSALIX_Notification_Read", New DataColumn() {Me.columnNotificationReadID}, True))

    ' InitVars runs last, so its ownership check sees the fields assigned above.
    Me.InitVars()
  End Sub

  ''' <summary>
  ''' The DataTable calls this whenever it creates a row, so every row in the table is a
  ''' FENSALIX_Notification_ReadRow.
  ''' </summary>
  Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
    Return New FENSALIX_Notification_ReadRow(builder)
  End Function

  ''' <summary>
  ''' Searches on the primary key; DataRowCollection.Find returns Nothing when no row has that ID.
  ''' </summary>
  Public Function FindByNotificationReadID(ByVal NotificationReadID As Guid) As FENSALIX_Notification_ReadRow
    Return CType(Me.Rows.Find(New Object() {NotificationReadID}), FENSALIX_Notification_ReadRow)
  End Function

#Region " Link Static Properties "

#Region " FENSALIX_Notification_ReadToFENSALIX_SystemUser "
  ''' <summary>
  ''' This static property returns the ID of the link between FENSALIX_Notification_ReadToFENSALIX_SystemUser.
  ''' </summary>
  Public Shared ReadOnly Property LinkFENSALIX_Notification_ReadToFENSALIX_SystemUser As Guid
    Get
      Return New Guid("2abc2ca4-18c7-4f6f-8fce-de4a667963d3")
    End Get
  End Property
#End Region

#Region " FENSALIX_Notification_ReadToFENSALIX_Notification "
  ''' <summary>
  ''' This static property returns the ID of the link between FENSALIX_Notification_ReadToFENSALIX_Notification.
  ''' </summary>
  Public Shared ReadOnly Property LinkFENSALIX_Notification_ReadToFENSALIX_Notification As Guid
    Get
      Return New Guid("50cfdcb2-2cc2-4d92-9b19-df611231ca32")
    End Get
  End Property
#End Region

#End Region

End Class
#End Region

#Region " Typed DataRow "

<System.Diagnostics.DebuggerStepThrough()>
Public Class FENSALIX_Notification_ReadRow
  Inherits FENSALIXTypedDataRowBase(Of FENSALIX_Notification_ReadDataTable)

  ''' <summary>
  ''' Protected Friend, so rows are created through the table's NewRowFromBuilder rather than by
  ''' outside callers.
  ''' </summary>
  Protected Friend Sub New(ByVal rb As DataRowBuilder)
    MyBase.New(rb)
  End Sub

  Public Property NotificationID() As Guid?
    Get
      ' Reads go through FENSALIXDataTypeConverter into a nullable Guid, so the property type can
      ' represent a cell with no value.
      Return FENSALIXDataTypeConverter.Convert(Of Guid?)(GetItemData(Me.Table.NotificationIDColumn))
    End Get
    Set(ByVal Value As Guid?)
      ' Writes go through FENSALIXDataSetLibrary.SetRowItemData rather than direct indexing,
      ' passing the nullable value unchanged.
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.NotificationIDColumn, Value)
    End Set
  End Property

  Public Property NotificationReadID() As Guid?
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Guid?)(GetItemData(Me.Table.NotificationReadIDColumn))
    End Get
    Set(ByVal Value As Guid?)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.NotificationReadIDColumn, Value)
    End Set
  End Property

  ''' <summary>
  ''' ReadDate is typed as Date here, while the adapter inserts it as a formatted date-and-time
  ''' string that includes milliseconds.
  ''' </summary>
  Public Property ReadDate() As Date?
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Date?)(GetItemData(Me.Table.ReadDateColumn))
    End Get
    Set(ByVal Value As Date?)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ReadDateColumn, Value)
    End Set
  End Property

  ''' <summary>
  ''' The column holds a Guid, which the adapter methods convert to a string before placing it in
  ''' the SQL text.
  ''' </summary>
  Public Property SystemUserID() As Guid?
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Guid?)(GetItemData(Me.Table.SystemUserIDColumn))
    End Get
    Set(ByVal Value As Guid?)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.SystemUserIDColumn, Value)
    End Set
  End Property

End Class
#End Region
#End Region

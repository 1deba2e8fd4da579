' Defines the typed table and row for service pause records: an integer key, a last-modified date
' and two Boolean flags, TaskPaused and MaxRateExceeded. Construction runs InitClass, which builds
' the columns and primary key and then calls InitVars. InitVars rebinds the cached column fields
' when they no longer belong to this table. The row exposes the integer key as a nullable
' ServiceType, which is how the derived FENSALIX_ServicePausedDataTable can filter and match rows
' by ServiceType value.
Imports EvlaVan.TorbeRel.VallaDor.ApplicationHost
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

<System.Diagnostics.DebuggerStepThrough>
Public Class baseFENSALIX_ServicePausedDataTable
  Inherits FENSALIXTypedDataTableBase(Of FENSALIX_ServicePausedRow, FENSALIXDataTableAdapter)

  ''' <summary>
  ''' These fields cache the columns. Only the LastModifiedDate property looks its column up again
  ''' by name, while the other column properties return the cached field as it is.
  ''' </summary>
  Private columnLastModifiedDate As FENSALIXDataColumn
  Private columnMaxRateExceeded As FENSALIXDataColumn
  Private columnServicePausedID As FENSALIXDataColumn
  Private columnTaskPaused As FENSALIXDataColumn

  Protected Overrides Sub OnColumnChanged(e As System.Data.DataColumnChangeEventArgs)
    MyBase.OnColumnChanged(e)
  End Sub

  Friend Sub New()
    MyBase.New("FENSALIX_ServicePaused")
    InitClass()
  End Sub

  ''' <summary>
  ''' Each call parses the same fixed text, so results are equal by value.
  ''' </summary>
  Public Overrides ReadOnly Property DataSourceID As Guid
    Get
      Return New Guid("eb8a4239-4a81-42a4-b1b5-db8c6cb80f7c")
    End Get
  End Property

  Public ReadOnly Property LastModifiedDateColumn As FENSALIXDataColumn
    Get
      ' The column is found again by name when the cached field is Nothing or belongs to another
      ' table.
      If columnLastModifiedDate Is Nothing OrElse columnLastModifiedDate.Table IsNot Me Then
        columnLastModifiedDate = FindColumn("LastModifiedDate", True)
      End If
      Return columnLastModifiedDate
    End Get
  End Property

  Public ReadOnly Property MaxRateExceededColumn As FENSALIXDataColumn
    Get
      Return columnMaxRateExceeded
    End Get
  End Property

  Public ReadOnly Property ServicePausedIDColumn As FENSALIXDataColumn
    Get
      Return columnServicePausedID
    End Get
  End Property

  Public ReadOnly Property TaskPausedColumn As FENSALIXDataColumn
    Get
      Return columnTaskPaused
    End Get
  End Property

  ''' <summary>
  ''' This method reapplies the identifiers, column types and required flags from InitClass to
  ''' columns found by name. A name that is no longer present leaves its field as Nothing.
  ''' </summary>
  Public Overrides Sub InitVars()
    ' LastModifiedDate is the only field tested, and it decides whether all four fields are
    ' rebound.
    If columnLastModifiedDate.Table IsNot Me Then
      columnLastModifiedDate = DirectCast(Columns("LastModifiedDate"), FENSALIXDataColumn)
      If columnLastModifiedDate IsNot Nothing Then
        columnLastModifiedDate.DataSourceColumnID = New Guid("bb28a925-3980-45be-a7ff-d42c76dc2baa")
        columnLastModifiedDate.ColumnType = ColumnType.DBColumn
        columnLastModifiedDate.DBIsRequired = False
      End If
      columnMaxRateExceeded = DirectCast(Columns("MaxRateExceeded"), FENSALIXDataColumn)
      If columnMaxRateExceeded IsNot Nothing Then
        columnMaxRateExceeded.DataSourceColumnID = New Guid("1aa71a1d-596b-4508-a5ae-f1c2690a8a4e")
        columnMaxRateExceeded.ColumnType = ColumnType.DBColumn
        columnMaxRateExceeded.DBIsRequired = True
      End If
      columnServicePausedID = DirectCast(Columns("ServicePausedID"), FENSALIXDataColumn)
      If columnServicePausedID IsNot Nothing Then
        columnServicePausedID.DataSourceColumnID = New Guid("5fec8395-a510-4e51-8509-73f1637145d1")
        columnServicePausedID.ColumnType = ColumnType.DBColumn
        columnServicePausedID.DBIsRequired = True
      End If
      columnTaskPaused = DirectCast(Columns("TaskPaused"), FENSALIXDataColumn)
      If columnTaskPaused IsNot Nothing Then
        columnTaskPaused.DataSourceColumnID = New Guid("952095e1-2ab8-44c9-b93f-b76845250a9f")
        columnTaskPaused.ColumnType = ColumnType.DBColumn
        columnTaskPaused.DBIsRequired = True
      End If
    End If
  End Sub

  ''' <summary>
  ''' Columns are added before the key constraint that refers to ServicePausedID, and InitVars runs
  ''' last, when all fields already belong to this table, so its rebinding block is skipped.
  ''' </summary>
  Private Sub InitClass()
    CanRemoveColumnsNotNeeded = True
    columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(DateTime), Nothing, System.Data.MappingType.Element, New Guid("bb28a925-3980-45be-a7ff-d42c76dc2baa"))
    Columns.Add(columnLastModifiedDate)
    columnLastModifiedDate.ColumnType = ColumnType.DBColumn
    columnLastModifiedDate.DBIsRequired = False
    columnMaxRateExceeded = New FENSALIXDataColumn("MaxRateExceeded", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("1aa71a1d-596b-4508-a5ae-f1c2690a8a4e"))
    Columns.Add(columnMaxRateExceeded)
    columnMaxRateExceeded.ColumnType = ColumnType.DBColumn
    columnMaxRateExceeded.DBIsRequired = True
    ' The key is stored as Integer, while the row's ServicePausedID property converts it to and
    ' from ServiceType.
    columnServicePausedID = New FENSALIXDataColumn("ServicePausedID", GetType(Integer), Nothing, System.Data.MappingType.Element, New Guid("5fec8395-a510-4e51-8509-73f1637145d1"))
    Columns.Add(columnServicePausedID)
    columnServicePausedID.ColumnType = ColumnType.DBColumn
    columnServicePausedID.DBIsRequired = True
    ' Only the key refuses DBNull in memory. The flags are marked DBIsRequired but can still hold
    ' DBNull, which the row exposes through nullable Booleans.
    columnServicePausedID.AllowDBNull = False
    columnTaskPaused = New FENSALIXDataColumn("TaskPaused", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("952095e1-2ab8-44c9-b93f-b76845250a9f"))
    Columns.Add(columnTaskPaused)
    columnTaskPaused.ColumnType = ColumnType.DBColumn
    columnTaskPaused.DBIsRequired = True
    ' True makes this unique constraint the primary key, which FindByServicePausedID needs for
    ' Rows.Find.
    Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_ServicePaused", New System.Data.DataColumn() {columnServicePausedID}, True))
    InitVars()
  End Sub

  Protected Overrides Function NewRowFromBuilder(builder As System.Data.DataRowBuilder) As System.Data.DataRow
    Return New FENSALIX_ServicePausedRow(builder)
  End Function

  ''' <summary>
  ''' Searches only rows already loaded into this instance, and returns Nothing when the key is
  ''' absent.
  ''' </summary>
  Public Function FindByServicePausedID(ServicePausedID As Integer) As FENSALIX_ServicePausedRow
    Return DirectCast(Rows.Find(New Object() {ServicePausedID}), FENSALIX_ServicePausedRow)
  End Function

  ''' <summary>
  ''' This is a fixed link identifier, available without an instance.
  ''' </summary>
  Public Shared ReadOnly Property LinkFENSALIX_ListItemToFENSALIX_ServicePaused As Guid
    Get
      Return New Guid("a15dc606-2743-4321-a592-a1e0e166a0e0")
    End Get
  End Property

End Class

''' <summary>
''' Each property reads the stored item through GetItemData and converts it to a nullable type, and
''' writes through SetRowItemData. Callers such as GetTaskPausedByServiceType therefore treat
''' Nothing as False.
''' </summary>
<System.Diagnostics.DebuggerStepThrough>
Public Class FENSALIX_ServicePausedRow
  Inherits FENSALIXTypedDataRowBase(Of FENSALIX_ServicePausedDataTable)

  Protected Friend Sub New(rb As System.Data.DataRowBuilder)
    MyBase.New(rb)
  End Sub

  Public Property LastModifiedDate As DateTime?
    Get
      Return FENSALIXDataTypeConverter.Convert(Of DateTime?)(GetItemData(Table.LastModifiedDateColumn))
    End Get
    Set(value As DateTime?)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LastModifiedDateColumn, value)
    End Set
  End Property

  Public Property MaxRateExceeded As Boolean?
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.MaxRateExceededColumn))
    End Get
    Set(value As Boolean?)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.MaxRateExceededColumn, value)
    End Set
  End Property

  ''' <summary>
  ''' Typed as ServiceType even though the column holds Integer, so the integer 0 reads back as the
  ''' enum member with value 0.
  ''' </summary>
  Public Property ServicePausedID As ServiceType?
    Get
      Return FENSALIXDataTypeConverter.Convert(Of ServiceType?)(GetItemData(Table.ServicePausedIDColumn))
    End Get
    Set(value As ServiceType?)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ServicePausedIDColumn, value)
    End Set
  End Property

  Public Property TaskPaused As Boolean?
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.TaskPausedColumn))
    End Get
    Set(value As Boolean?)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.TaskPausedColumn, value)
    End Set
  End Property

End Class

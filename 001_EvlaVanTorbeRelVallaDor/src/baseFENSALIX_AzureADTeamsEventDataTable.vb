' Defines the typed ADO.NET table for Teams events: sixteen columns, a primary key on
' AzureADTeamsEventID, a typed row class, and an adapter type for the generic base. The
' constructor runs InitClass. For each column, InitClass reuses a same-named column already in the
' table, or else creates one with its type, source-column Guid, required flag and any length cap;
' it then adds the key and calls InitVars. InitVars and some column getters point the cached
' column fields back at this table's own columns. Row properties reach every cell through those
' Column properties, so they depend on the fields being set.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

'''<summary>
'''Represents the strongly named DataTable class.
'''</summary>
<DebuggerStepThrough()> _
Public Class baseFENSALIX_AzureADTeamsEventDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_AzureADTeamsEventRow, FENSALIX_AzureADTeamsEventDataTableAdapter)

    ''' <summary>
    ''' Cached references to the sixteen columns, set by InitClass and refreshed by InitVars. The
    ''' getters for Body, EndDate, EventID, LastModifiedDate, LocationDisplayName,
    ''' OnlineMeetingProvider, TransactionId and WebLink first check that the cached column belongs
    ''' to this table. The other eight getters return the field as it stands.
    ''' </summary>
    Private columnAllowNewTimeProposals As FENSALIXDataColumn
    Private columnAzureADTeamsEventID As FENSALIXDataColumn
    Private columnBody As FENSALIXDataColumn
    Private columnDataSourceID As FENSALIXDataColumn
    Private columnEndDate As FENSALIXDataColumn
    Private columnEventID As FENSALIXDataColumn
    Private columnIsOnlineMeeting As FENSALIXDataColumn
    Private columnLastModifiedDate As FENSALIXDataColumn
    Private columnLocationDisplayName As FENSALIXDataColumn
    Private columnOnlineMeetingProvider As FENSALIXDataColumn
    Private columnRowPrimaryKeyValue As FENSALIXDataColumn
    Private columnSendingStatusID As FENSALIXDataColumn
    Private columnStartDate As FENSALIXDataColumn
    Private columnSubject As FENSALIXDataColumn
    Private columnTransactionId As FENSALIXDataColumn
    Private columnWebLink As FENSALIXDataColumn

    ''' <summary>
    ''' Passes every column change to the base class and adds no handling of its own.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub


    ''' <summary>
    ''' Friend, so the table is built through the derived FENSALIX_AzureADTeamsEventDataTable.
    ''' InitClass must run after the base constructor, so that columns and the key are attached to
    ''' the table just named.
    ''' </summary>
    Friend Sub New()
        MyBase.New("FENSALIX_AzureADTeamsEvent")
        Call InitClass()
    End Sub


  ''' <summary>
  ''' Overrides the base property with a fixed Guid, built anew on each call, so every instance
  ''' reports the same value. This is separate from the DataSourceID column, which holds a value per
  ''' row.
  ''' </summary>
  Public Overrides ReadOnly Property DataSourceID() As Guid
    Get
      Return New Guid("0b50f03b-9011-480a-ab1b-dee9e857f7ce")
    End Get
  End Property

  ''' <summary>
  ''' Returns the field unchecked, so the result is whatever InitClass or the last InitVars run left
  ''' there, including Nothing if InitVars found no column of that name.
  ''' </summary>
  Public ReadOnly Property AllowNewTimeProposalsColumn() As FENSALIXDataColumn
    Get
      Return columnAllowNewTimeProposals
    End Get
  End Property

  Public ReadOnly Property AzureADTeamsEventIDColumn() As FENSALIXDataColumn
    Get
      Return columnAzureADTeamsEventID
    End Get
  End Property

  Public ReadOnly Property BodyColumn() As FENSALIXDataColumn
    Get
      ' Looks the column up again when the cache is empty or holds a column whose Table is not
      ' this one. For example, a Body column removed from the collection has Table Nothing, so the
      ' test is true and FindColumn("Body", True) resolves the name afresh in this table. The
      ' result is cached for later calls.
      If ((Me.columnBody Is Nothing) _
                  OrElse (Me.columnBody.Table IsNot Me)) Then
        Me.columnBody = Me.FindColumn("Body", True)
      End If
      Return Me.columnBody
    End Get
  End Property

  Public ReadOnly Property DataSourceIDColumn() As FENSALIXDataColumn
    Get
      Return columnDataSourceID
    End Get
  End Property

  ''' <summary>
  ''' Same lazy re-resolution as BodyColumn, by the name EndDate.
  ''' </summary>
  Public ReadOnly Property EndDateColumn() As FENSALIXDataColumn
    Get
      If ((Me.columnEndDate Is Nothing) _
                  OrElse (Me.columnEndDate.Table IsNot Me)) Then
        Me.columnEndDate = Me.FindColumn("EndDate", True)
      End If
      Return Me.columnEndDate
    End Get
  End Property

  ''' <summary>
  ''' Same lazy re-resolution, by the name EventID, a string column capped at 500 characters.
  ''' </summary>
  Public ReadOnly Property EventIDColumn() As FENSALIXDataColumn
    Get
      If ((Me.columnEventID Is Nothing) _
                  OrElse (Me.columnEventID.Table IsNot Me)) Then
        Me.columnEventID = Me.FindColumn("EventID", True)
      End If
      Return Me.columnEventID
    End Get
  End Property

  ''' <summary>
  ''' Unchecked like AllowNewTimeProposalsColumn; this is a required Boolean column.
  ''' </summary>
  Public ReadOnly Property IsOnlineMeetingColumn() As FENSALIXDataColumn
    Get
      Return columnIsOnlineMeeting
    End Get
  End Property

  ''' <summary>
  ''' Same lazy re-resolution, by the name LastModifiedDate.
  ''' </summary>
  Public ReadOnly Property LastModifiedDateColumn() As FENSALIXDataColumn
    Get
      If ((Me.columnLastModifiedDate Is Nothing) _
                  OrElse (Me.columnLastModifiedDate.Table IsNot Me)) Then
        Me.columnLastModifiedDate = Me.FindColumn("LastModifiedDate", True)
      End If
      Return Me.columnLastModifiedDate
    End Get
  End Property

  ''' <summary>
  ''' Same lazy re-resolution, by the name LocationDisplayName.
  ''' </summary>
  Public ReadOnly Property LocationDisplayNameColumn() As FENSALIXDataColumn
    Get
      If ((Me.columnLocationDisplayName Is Nothing) _
                  OrElse (Me.columnLocationDisplayName.Table IsNot Me)) Then
        Me.columnLocationDisplayName = Me.FindColumn("LocationDisplayName", True)
      End If
      Return Me.columnLocationDisplayName
    End Get
  End Property

  ''' <summary>
  ''' Same lazy re-resolution, by the name OnlineMeetingProvider.
  ''' </summary>
  Public ReadOnly Property OnlineMeetingProviderColumn() As FENSALIXDataColumn
    Get
      If ((Me.columnOnlineMeetingProvider Is Nothing) _
                  OrElse (Me.columnOnlineMeetingProvider.Table IsNot Me)) Then
        Me.columnOnlineMeetingProvider = Me.FindColumn("OnlineMeetingProvider", True)
      End If
      Return Me.columnOnlineMeetingProvider
    End Get
  End Property

  ''' <summary>
  ''' Unchecked getter for a required string column of up to 100 characters. It is not the table's
  ''' key; AzureADTeamsEventID is.
  ''' </summary>
  Public ReadOnly Property RowPrimaryKeyValueColumn() As FENSALIXDataColumn
    Get
      Return columnRowPrimaryKeyValue
    End Get
  End Property

  ''' <summary>
  ''' The column holds an Integer; the row class exposes it as the AzureADSendingStatus enum.
  ''' </summary>
  Public ReadOnly Property SendingStatusIDColumn() As FENSALIXDataColumn
    Get
      Return columnSendingStatusID
    End Get
  End Property

  ''' <summary>
  ''' Unchecked getter; StartDate is optional, as is EndDate, which does re-resolve.
  ''' </summary>
  Public ReadOnly Property StartDateColumn() As FENSALIXDataColumn
    Get
      Return columnStartDate
    End Get
  End Property

  Public ReadOnly Property SubjectColumn() As FENSALIXDataColumn
    Get
      Return columnSubject
    End Get
  End Property

  ''' <summary>
  ''' Same lazy re-resolution, by the name TransactionId.
  ''' </summary>
  Public ReadOnly Property TransactionIdColumn() As FENSALIXDataColumn
    Get
      If ((Me.columnTransactionId Is Nothing) _
                  OrElse (Me.columnTransactionId.Table IsNot Me)) Then
        Me.columnTransactionId = Me.FindColumn("TransactionId", True)
      End If
      Return Me.columnTransactionId
    End Get
  End Property

  ''' <summary>
  ''' Same lazy re-resolution, by the name WebLink.
  ''' </summary>
  Public ReadOnly Property WebLinkColumn() As FENSALIXDataColumn
    Get
      If ((Me.columnWebLink Is Nothing) _
                  OrElse (Me.columnWebLink.Table IsNot Me)) Then
        Me.columnWebLink = Me.FindColumn("WebLink", True)
      End If
      Return Me.columnWebLink
    End Get
  End Property

    ''' <summary>
    ''' Binds the cached fields to this table's columns by name, then reapplies the source-column
    ''' Guid, column type and required flag. Only the first field decides whether anything runs. If
    ''' AllowNewTimeProposals still belongs to this table, no field is refreshed, even if another
    ''' one points elsewhere. When InitClass calls this method after building the columns, the test
    ''' is false and the method does nothing.
    ''' </summary>
    Public Overrides Sub InitVars()
        If Not columnAllowNewTimeProposals.Table Is Me Then
            ' Columns(name) gives Nothing for a name the table lacks, so each column is set up
            ' only if present, and the field stays Nothing otherwise. MaxLength and AllowDBNull
            ' are not reapplied here; only InitClass sets them, on columns it creates.
            columnAllowNewTimeProposals = Me.Columns("AllowNewTimeProposals")
            If Not columnAllowNewTimeProposals Is Nothing Then
                ' This Guid equals the one InitClass passes when it creates the same column. Every
                ' column pair between the two methods matches this way, and the two must be
                ' changed together.
                columnAllowNewTimeProposals.DataSourceColumnID = New Guid("52807f10-fe57-438d-bb03-3685f82a8731")
                columnAllowNewTimeProposals.ColumnType = ColumnType.DBColumn
                columnAllowNewTimeProposals.DBIsRequired = True
            End If
            ' The key column's AllowDBNull is not touched here; null rejection for it comes from
            ' InitClass and from the primary key constraint.
            columnAzureADTeamsEventID = Me.Columns("AzureADTeamsEventID")
            If Not columnAzureADTeamsEventID Is Nothing Then
                columnAzureADTeamsEventID.DataSourceColumnID = New Guid("114c8e2e-9094-423f-a995-2415c11f01d0")
                columnAzureADTeamsEventID.ColumnType = ColumnType.DBColumn
                columnAzureADTeamsEventID.DBIsRequired = True
            End If
            columnBody = Me.Columns("Body")
            If Not columnBody Is Nothing Then
                columnBody.DataSourceColumnID = New Guid("8d957a91-1996-4bd1-9fcf-a6a8bff5b39f")
                columnBody.ColumnType = ColumnType.DBColumn
                columnBody.DBIsRequired = False
            End If
            ' A per-row Guid column, distinct from the fixed DataSourceID property of the table.
            columnDataSourceID = Me.Columns("DataSourceID")
            If Not columnDataSourceID Is Nothing Then
                columnDataSourceID.DataSourceColumnID = New Guid("7305c299-ad1f-4d94-92d8-e89177141247")
                columnDataSourceID.ColumnType = ColumnType.DBColumn
                columnDataSourceID.DBIsRequired = True
            End If
            columnEndDate = Me.Columns("EndDate")
            If Not columnEndDate Is Nothing Then
                columnEndDate.DataSourceColumnID = New Guid("90b71b0d-41e7-4e64-8c1c-af5e56fc08b8")
                columnEndDate.ColumnType = ColumnType.DBColumn
                columnEndDate.DBIsRequired = False
            End If
            columnEventID = Me.Columns("EventID")
            If Not columnEventID Is Nothing Then
                columnEventID.DataSourceColumnID = New Guid("519a0395-2cfa-4ff3-866f-46452cf6468e")
                columnEventID.ColumnType = ColumnType.DBColumn
                columnEventID.DBIsRequired = False
            End If
            columnIsOnlineMeeting = Me.Columns("IsOnlineMeeting")
            If Not columnIsOnlineMeeting Is Nothing Then
                columnIsOnlineMeeting.DataSourceColumnID = New Guid("6a07ef5d-2f51-4925-9352-9ae9e356aaa2")
                columnIsOnlineMeeting.ColumnType = ColumnType.DBColumn
                columnIsOnlineMeeting.DBIsRequired = True
            End If
            columnLastModifiedDate = Me.Columns("LastModifiedDate")
            If Not columnLastModifiedDate Is Nothing Then
                columnLastModifiedDate.DataSourceColumnID = New Guid("62fbb5f7-5569-441f-93e4-0149661d83ef")
                columnLastModifiedDate.ColumnType = ColumnType.DBColumn
                columnLastModifiedDate.DBIsRequired = False
            End If
            columnLocationDisplayName = Me.Columns("LocationDisplayName")
            If Not columnLocationDisplayName Is Nothing Then
                columnLocationDisplayName.DataSourceColumnID = New Guid("fd8f7b5f-6fc1-49ce-9dd4-a24bb94b2074")
                columnLocationDisplayName.ColumnType = ColumnType.DBColumn
                columnLocationDisplayName.DBIsRequired = False
            End If
            columnOnlineMeetingProvider = Me.Columns("OnlineMeetingProvider")
            If Not columnOnlineMeetingProvider Is Nothing Then
                columnOnlineMeetingProvider.DataSourceColumnID = New Guid("1d82d233-45de-4d8c-94a5-12a056aa5c62")
                columnOnlineMeetingProvider.ColumnType = ColumnType.DBColumn
                columnOnlineMeetingProvider.DBIsRequired = False
            End If
            ' Required flag only; the 100-character cap set by InitClass is not restated.
            columnRowPrimaryKeyValue = Me.Columns("RowPrimaryKeyValue")
            If Not columnRowPrimaryKeyValue Is Nothing Then
                columnRowPrimaryKeyValue.DataSourceColumnID = New Guid("d4fe2314-ead1-405e-8e8e-5de58ab47e76")
                columnRowPrimaryKeyValue.ColumnType = ColumnType.DBColumn
                columnRowPrimaryKeyValue.DBIsRequired = True
            End If
            columnSendingStatusID = Me.Columns("SendingStatusID")
            If Not columnSendingStatusID Is Nothing Then
                columnSendingStatusID.DataSourceColumnID = New Guid("6f184c5b-658a-4480-b89b-15e04d5f1a02")
                columnSendingStatusID.ColumnType = ColumnType.DBColumn
                columnSendingStatusID.DBIsRequired = True
            End If
            columnStartDate = Me.Columns("StartDate")
            If Not columnStartDate Is Nothing Then
                columnStartDate.DataSourceColumnID = New Guid("0602d9f6-4cbf-49d2-8e53-761aaaa544d1")
                columnStartDate.ColumnType = ColumnType.DBColumn
                columnStartDate.DBIsRequired = False
            End If
            columnSubject = Me.Columns("Subject")
            If Not columnSubject Is Nothing Then
                columnSubject.DataSourceColumnID = New Guid("b91d9a5c-ab3c-4cea-8b2e-15e4e0db7c3a")
                columnSubject.ColumnType = ColumnType.DBColumn
                columnSubject.DBIsRequired = False
            End If
            columnTransactionId = Me.Columns("TransactionId")
            If Not columnTransactionId Is Nothing Then
                columnTransactionId.DataSourceColumnID = New Guid("4942e4e5-bf19-459f-89c4-f675e92ce98a")
                columnTransactionId.ColumnType = ColumnType.DBColumn
                columnTransactionId.DBIsRequired = False
            End If
            columnWebLink = Me.Columns("WebLink")
            If Not columnWebLink Is Nothing Then
                columnWebLink.DataSourceColumnID = New Guid("a0ec54ce-6fe2-44c3-944d-2184983263c7")
                columnWebLink.ColumnType = ColumnType.DBColumn
                columnWebLink.DBIsRequired = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the schema in one fixed order. For each column it first calls FindColumn with False
    ''' and treats Nothing as absent, so a column already in the collection is kept rather than
    ''' added again, which Columns.Add would reject as a duplicate name. Only newly created columns
    ''' get their type, ColumnType, DBIsRequired, MaxLength and AllowDBNull here; a reused column
    ''' keeps the settings it had. The key constraint comes last, because it needs the key column in
    ''' place.
    ''' </summary>
    Private Sub InitClass()
        Me.CanRemoveColumnsNotNeeded = True
        columnAllowNewTimeProposals = MyBase.FindColumn("AllowNewTimeProposals", False)
        If columnAllowNewTimeProposals Is Nothing Then
            ' Arguments: column name, data type, no expression (Nothing), element mapping for XML,
            ' and the source-column Guid that InitVars also writes for this column.
            columnAllowNewTimeProposals = New FENSALIXDataColumn("AllowNewTimeProposals", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("52807f10-fe57-438d-bb03-3685f82a8731"))
            MyBase.Columns.Add(columnAllowNewTimeProposals)
            columnAllowNewTimeProposals.ColumnType = ColumnType.DBColumn
            columnAllowNewTimeProposals.DBIsRequired = True
        End If
        columnAzureADTeamsEventID = MyBase.FindColumn("AzureADTeamsEventID", False)
        If columnAzureADTeamsEventID Is Nothing Then
            columnAzureADTeamsEventID = New FENSALIXDataColumn("AzureADTeamsEventID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("114c8e2e-9094-423f-a995-2415c11f01d0"))
            MyBase.Columns.Add(columnAzureADTeamsEventID)
            columnAzureADTeamsEventID.ColumnType = ColumnType.DBColumn
            columnAzureADTeamsEventID.DBIsRequired = True
            ' Only the key column sets AllowDBNull here. DBIsRequired on the other required
            ' columns is a separate FENSALIXDataColumn property.
            columnAzureADTeamsEventID.AllowDBNull = False
        End If
        columnBody = MyBase.FindColumn("Body", False)
        If columnBody Is Nothing Then
            columnBody = New FENSALIXDataColumn("Body", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("8d957a91-1996-4bd1-9fcf-a6a8bff5b39f"))
            MyBase.Columns.Add(columnBody)
            columnBody.ColumnType = ColumnType.DBColumn
            columnBody.DBIsRequired = False
        End If
        columnDataSourceID = MyBase.FindColumn("DataSourceID", False)
        If columnDataSourceID Is Nothing Then
            columnDataSourceID = New FENSALIXDataColumn("DataSourceID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("7305c299-ad1f-4d94-92d8-e89177141247"))
            MyBase.Columns.Add(columnDataSourceID)
            columnDataSourceID.ColumnType = ColumnType.DBColumn
            columnDataSourceID.DBIsRequired = True
        End If
        columnEndDate = MyBase.FindColumn("EndDate", False)
        If columnEndDate Is Nothing Then
            columnEndDate = New FENSALIXDataColumn("EndDate", GetType(Date), Nothing, System.Data.MappingType.Element, New Guid("90b71b0d-41e7-4e64-8c1c-af5e56fc08b8"))
            MyBase.Columns.Add(columnEndDate)
            columnEndDate.ColumnType = ColumnType.DBColumn
            columnEndDate.DBIsRequired = False
        End If
        columnEventID = MyBase.FindColumn("EventID", False)
        If columnEventID Is Nothing Then
            columnEventID = New FENSALIXDataColumn("EventID", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("519a0395-2cfa-4ff3-866f-46452cf6468e"))
            MyBase.Columns.Add(columnEventID)
            columnEventID.ColumnType = ColumnType.DBColumn
            columnEventID.DBIsRequired = False
            ' Caps EventID at 500 characters. The DataColumn refuses a longer string stored in it,
            ' such as a 501-character value.
            columnEventID.MaxLength = 500
        End If
        columnIsOnlineMeeting = MyBase.FindColumn("IsOnlineMeeting", False)
        If columnIsOnlineMeeting Is Nothing Then
            columnIsOnlineMeeting = New FENSALIXDataColumn("IsOnlineMeeting", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("6a07ef5d-2f51-4925-9352-9ae9e356aaa2"))
            MyBase.Columns.Add(columnIsOnlineMeeting)
            columnIsOnlineMeeting.ColumnType = ColumnType.DBColumn
            columnIsOnlineMeeting.DBIsRequired = True
        End If
        columnLastModifiedDate = MyBase.FindColumn("LastModifiedDate", False)
        If columnLastModifiedDate Is Nothing Then
            columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(Date), Nothing, System.Data.MappingType.Element, New Guid("62fbb5f7-5569-441f-93e4-0149661d83ef"))
            MyBase.Columns.Add(columnLastModifiedDate)
            columnLastModifiedDate.ColumnType = ColumnType.DBColumn
            columnLastModifiedDate.DBIsRequired = False
        End If
        columnLocationDisplayName = MyBase.FindColumn("LocationDisplayName", False)
        If columnLocationDisplayName Is Nothing Then
            columnLocationDisplayName = New FENSALIXDataColumn("LocationDisplayName", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("fd8f7b5f-6fc1-49ce-9dd4-a24bb94b2074"))
            MyBase.Columns.Add(columnLocationDisplayName)
            columnLocationDisplayName.ColumnType = ColumnType.DBColumn
            columnLocationDisplayName.DBIsRequired = False
            ' LocationDisplayName, OnlineMeetingProvider, RowPrimaryKeyValue, Subject and
            ' TransactionId are each capped at 100 characters. Body has no cap.
            columnLocationDisplayName.MaxLength = 100
        End If
        columnOnlineMeetingProvider = MyBase.FindColumn("OnlineMeetingProvider", False)
        If columnOnlineMeetingProvider Is Nothing Then
            columnOnlineMeetingProvider = New FENSALIXDataColumn("OnlineMeetingProvider", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("1d82d233-45de-4d8c-94a5-12a056aa5c62"))
            MyBase.Columns.Add(columnOnlineMeetingProvider)
            columnOnlineMeetingProvider.ColumnType = ColumnType.DBColumn
            columnOnlineMeetingProvider.DBIsRequired = False
            columnOnlineMeetingProvider.MaxLength = 100
        End If
        columnRowPrimaryKeyValue = MyBase.FindColumn("RowPrimaryKeyValue", False)
        If columnRowPrimaryKeyValue Is Nothing Then
            columnRowPrimaryKeyValue = New FENSALIXDataColumn("RowPrimaryKeyValue", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("d4fe2314-ead1-405e-8e8e-5de58ab47e76"))
            MyBase.Columns.Add(columnRowPrimaryKeyValue)
            columnRowPrimaryKeyValue.ColumnType = ColumnType.DBColumn
            columnRowPrimaryKeyValue.DBIsRequired = True
            columnRowPrimaryKeyValue.MaxLength = 100
        End If
        columnSendingStatusID = MyBase.FindColumn("SendingStatusID", False)
        If columnSendingStatusID Is Nothing Then
            ' Stored as Integer, although the row property uses the AzureADSendingStatus enum.
            columnSendingStatusID = New FENSALIXDataColumn("SendingStatusID", GetType(Integer), Nothing, System.Data.MappingType.Element, New Guid("6f184c5b-658a-4480-b89b-15e04d5f1a02"))
            MyBase.Columns.Add(columnSendingStatusID)
            columnSendingStatusID.ColumnType = ColumnType.DBColumn
            columnSendingStatusID.DBIsRequired = True
        End If
        columnStartDate = MyBase.FindColumn("StartDate", False)
        If columnStartDate Is Nothing Then
            columnStartDate = New FENSALIXDataColumn("StartDate", GetType(Date), Nothing, System.Data.MappingType.Element, New Guid("0602d9f6-4cbf-49d2-8e53-761aaaa544d1"))
            MyBase.Columns.Add(columnStartDate)
            columnStartDate.ColumnType = ColumnType.DBColumn
            columnStartDate.DBIsRequired = False
        End If
        columnSubject = MyBase.FindColumn("Subject", False)
        If columnSubject Is Nothing Then
            columnSubject = New FENSALIXDataColumn("Subject", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("b91d9a5c-ab3c-4cea-8b2e-15e4e0db7c3a"))
            MyBase.Columns.Add(columnSubject)
            columnSubject.ColumnType = ColumnType.DBColumn
            columnSubject.DBIsRequired = False
            columnSubject.MaxLength = 100
        End If
        columnTransactionId = MyBase.FindColumn("TransactionId", False)
        If columnTransactionId Is Nothing Then
            columnTransactionId = New FENSALIXDataColumn("TransactionId", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("4942e4e5-bf19-459f-89c4-f675e92ce98a"))
            MyBase.Columns.Add(columnTransactionId)
            columnTransactionId.ColumnType = ColumnType.DBColumn
            columnTransactionId.DBIsRequired = False
            columnTransactionId.MaxLength = 100
        End If
        columnWebLink = MyBase.FindColumn("WebLink", False)
        If columnWebLink Is Nothing Then
            columnWebLink = New FENSALIXDataColumn("WebLink", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("a0ec54ce-6fe2-44c3-944d-2184983263c7"))
            MyBase.Columns.Add(columnWebLink)
            columnWebLink.ColumnType = ColumnType.DBColumn
            columnWebLink.DBIsRequired = False
            ' WebLink shares EventID's 500-character cap, the largest of the string columns.
            columnWebLink.MaxLength = 500
        End If
        ' The third argument, True, makes this the table's primary key, which Rows.Find in
        ' FindByAzureADTeamsEventID needs. It also keeps the key unique and non-null: adding a
        ' second row with the same AzureADTeamsEventID is refused.
        Me.Constraints.Add(New UniqueConstraint("PK_FENSALIX_AzureADTeamsEvent", New DataColumn() {columnAzureADTeamsEventID}, True))
        ' Runs after the key is in place. By now every field points at this table's columns, so
        ' the guard in InitVars skips its body.
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' Makes NewRow and loaded rows come back as FENSALIX_AzureADTeamsEventRow. The typed row
    ''' properties and the DirectCast in FindByAzureADTeamsEventID rely on this.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
        Return New FENSALIX_AzureADTeamsEventRow(builder)
    End Function

    ''' <summary>
    ''' Looks a row up by primary key with Rows.Find and returns Nothing when no row has that Guid,
    ''' since DirectCast of Nothing stays Nothing. It depends on the primary key that InitClass
    ''' adds.
    ''' </summary>
    Public Function FindByAzureADTeamsEventID(ByVal AzureADTeamsEventID As Guid) As FENSALIX_AzureADTeamsEventRow
        Return DirectCast(Me.Rows.Find(New System.Object() {AzureADTeamsEventID}), FENSALIX_AzureADTeamsEventRow)
    End Function

    ''' <summary>
    ''' A shared fixed Guid, the same on every call and needing no instance.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_AzureADTeamsEventToFENSALIX_DataSource() As Guid
        Get
            Return New Guid("873eea51-fa15-4eda-ba16-ad606bf12316")
        End Get
    End Property
End Class


''' <summary>
''' Typed row. Each property reads through FENSALIXDataTypeConverter and writes through
''' FENSALIXDataSetLibrary.SetRowItemData. It finds its column via Me.Table, so the columns whose
''' getters re-resolve are looked up again when the cached one belongs to another table.
''' </summary>
<DebuggerStepThrough()> _
Public Class FENSALIX_AzureADTeamsEventRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_AzureADTeamsEventDataTable)

  ''' <summary>
  ''' Protected Friend, so rows come from the table's NewRowFromBuilder rather than from outside
  ''' code.
  ''' </summary>
  Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
    MyBase.New(rb)
  End Sub

  ''' <summary>
  ''' Nullable although DBIsRequired is True; the required flag does not change the type the
  ''' property exposes.
  ''' </summary>
  Public Property AllowNewTimeProposals() As System.Nullable(Of Boolean)
    Get
              ' Each read and write goes through Me.Table and its Column property, so the row
              ' holds no column of its own and uses whatever that getter returns at the time.
              Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(MyBase.GetItemData(Me.Table.AllowNewTimeProposalsColumn))
    End Get
    Set(ByVal Value As System.Nullable(Of Boolean))
              Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.AllowNewTimeProposalsColumn, Value)
    End Set
  End Property

  ''' <summary>
  ''' Nullable in the property, but the column forbids DBNull and is the primary key, so a row must
  ''' get a value here before it is added to the table.
  ''' </summary>
  Public Property AzureADTeamsEventID() As System.Nullable(Of System.Guid)
    Get
              Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(MyBase.GetItemData(Me.Table.AzureADTeamsEventIDColumn))
          End Get
    Set(ByVal Value As System.Nullable(Of System.Guid))
              Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.AzureADTeamsEventIDColumn, Value)
          End Set
  End Property

  Public Property Body() As String
    Get
              Return FENSALIXDataTypeConverter.Convert(Of String)(MyBase.GetItemData(Me.Table.BodyColumn))
    End Get
    Set(ByVal Value As String)
              Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.BodyColumn, Value)
    End Set
  End Property

  ''' <summary>
  ''' A value per row, distinct from the table's fixed DataSourceID property.
  ''' </summary>
  Public Property DataSourceID() As System.Nullable(Of System.Guid)
    Get
              Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(MyBase.GetItemData(Me.Table.DataSourceIDColumn))
    End Get
    Set(ByVal Value As System.Nullable(Of System.Guid))
              Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceIDColumn, Value)
    End Set
  End Property

  Public Property EndDate() As System.Nullable(Of System.DateTime)
    Get
              Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.DateTime))(MyBase.GetItemData(Me.Table.EndDateColumn))
    End Get
    Set(ByVal Value As System.Nullable(Of System.DateTime))
              Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.EndDateColumn, Value)
    End Set
  End Property

  Public Property EventID() As String
    Get
              Return FENSALIXDataTypeConverter.Convert(Of String)(MyBase.GetItemData(Me.Table.EventIDColumn))
    End Get
    Set(ByVal Value As String)
              Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.EventIDColumn, Value)
    End Set
  End Property

  Public Property IsOnlineMeeting() As System.Nullable(Of Boolean)
    Get
              Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(MyBase.GetItemData(Me.Table.IsOnlineMeetingColumn))
    End Get
    Set(ByVal Value As System.Nullable(Of Boolean))
              Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsOnlineMeetingColumn, Value)
    End Set
  End Property

  Public Property LastModifiedDate() As System.Nullable(Of System.DateTime)
    Get
              Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.DateTime))(MyBase.GetItemData(Me.Table.LastModifiedDateColumn))
    End Get
    Set(ByVal Value As System.Nullable(Of System.DateTime))
              Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.LastModifiedDateColumn, Value)
    End Set
  End Property

  Public Property LocationDisplayName() As String
    Get
              Return FENSALIXDataTypeConverter.Convert(Of String)(MyBase.GetItemData(Me.Table.LocationDisplayNameColumn))
    End Get
    Set(ByVal Value As String)
              Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.LocationDisplayNameColumn, Value)
    End Set
  End Property

  Public Property OnlineMeetingProvider() As String
    Get
              Return FENSALIXDataTypeConverter.Convert(Of String)(MyBase.GetItemData(Me.Table.OnlineMeetingProviderColumn))
    End Get
    Set(ByVal Value As String)
              Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.OnlineMeetingProviderColumn, Value)
    End Set
  End Property

  ''' <summary>
  ''' The required string of up to 100 characters; the row is found by AzureADTeamsEventID, not by
  ''' this value.
  ''' </summary>
  Public Property RowPrimaryKeyValue() As String
    Get
              Return FENSALIXDataTypeConverter.Convert(Of String)(MyBase.GetItemData(Me.Table.RowPrimaryKeyValueColumn))
    End Get
    Set(ByVal Value As String)
              Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.RowPrimaryKeyValueColumn, Value)
    End Set
  End Property

  ''' <summary>
  ''' The column stores an Integer. FENSALIXDataTypeConverter turns it into the nullable
  ''' AzureADSendingStatus enum on read, and the enum value is handed to SetRowItemData on write.
  ''' </summary>
  Public Property SendingStatusID() As System.Nullable(Of EvlaVan.TorbeRel.VallaDor.AzureADSendingStatus)
    Get
              Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of EvlaVan.TorbeRel.VallaDor.AzureADSendingStatus))(MyBase.GetItemData(Me.Table.SendingStatusIDColumn))
    End Get
    Set(ByVal Value As System.Nullable(Of EvlaVan.TorbeRel.VallaDor.AzureADSendingStatus))
              Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.SendingStatusIDColumn, Value)
    End Set
  End Property

  Public Property StartDate() As System.Nullable(Of System.DateTime)
    Get
              Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.DateTime))(MyBase.GetItemData(Me.Table.StartDateColumn))
    End Get
    Set(ByVal Value As System.Nullable(Of System.DateTime))
              Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.StartDateColumn, Value)
    End Set
  End Property

  ''' <summary>
  ''' Subject is capped at 100 characters by the column InitClass creates.
  ''' </summary>
  Public Property Subject() As String
    Get
              Return FENSALIXDataTypeConverter.Convert(Of String)(MyBase.GetItemData(Me.Table.SubjectColumn))
    End Get
    Set(ByVal Value As String)
              Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.SubjectColumn, Value)
    End Set
  End Property

  Public Property TransactionId() As String
    Get
              Return FENSALIXDataTypeConverter.Convert(Of String)(MyBase.GetItemData(Me.Table.TransactionIdColumn))
    End Get
    Set(ByVal Value As String)
              Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.TransactionIdColumn, Value)
    End Set
  End Property

  ''' <summary>
  ''' WebLink, like EventID, allows up to 500 characters.
  ''' </summary>
  Public Property WebLink() As String
    Get
              Return FENSALIXDataTypeConverter.Convert(Of String)(MyBase.GetItemData(Me.Table.WebLinkColumn))
    End Get
    Set(ByVal Value As String)
              Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.WebLinkColumn, Value)
    End Set
  End Property
End Class

''' <summary>
''' Adds nothing to FENSALIXDataTableAdapter. It serves as the adapter type argument of the
''' table's generic base class.
''' </summary>
Public Class FENSALIX_AzureADTeamsEventDataTableAdapter
  Inherits FENSALIXDataTableAdapter

End Class

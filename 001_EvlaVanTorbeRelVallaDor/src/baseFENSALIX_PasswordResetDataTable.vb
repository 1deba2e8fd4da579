''' <summary>
''' Typed table for FENSALIX_PasswordReset, keyed on PasswordResetID.
''' </summary>
<System.Diagnostics.DebuggerStepThrough> _
Public Class baseFENSALIX_PasswordResetDataTable
     Inherits FENSALIXTypedDataTableBase(Of FENSALIX_PasswordResetRow, EvlaVan.TorbeRel.VallaDor.DataAccess.FENSALIXDataTableAdapter)

	''' <summary>
	''' Cached references to the columns built in InitClass; InitVars rebinds them by name when they
	''' no longer belong to this table.
	''' </summary>
	Private columnExpiry As FENSALIXDataColumn
	Private columnLastModifiedDate As FENSALIXDataColumn
	Private columnPasswordResetID As FENSALIXDataColumn
	Private columnSystemUserID As FENSALIXDataColumn

#Region "Incomplete - Strongly Typed Designer False"

     Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
     End Sub

#End Region

	''' <summary>
	''' Friend, so only code in this assembly, such as the derived table's constructors, can call
	''' it. The base receives the table name, and InitClass then adds the columns and key.
	''' </summary>
	Friend Sub New()
		MyBase.New("FENSALIX_PasswordReset")
        Call InitClass()
	End Sub

     ''' <summary>
     ''' Fixed identifier for this table's data source; each column also carries its own fixed
     ''' DataSourceColumnID.
     ''' </summary>
     Public Overrides ReadOnly Property DataSourceID() As Guid
        Get
           Return New Guid("2dea0c05-1bbc-43f6-898a-56856704dd20")
        End Get
     End Property

	Public ReadOnly Property ExpiryColumn() As FENSALIXDataColumn
		Get
			Return columnExpiry
		End Get
	End Property

	Public ReadOnly Property LastModifiedDateColumn() As FENSALIXDataColumn
		Get
			' Unlike the other column properties, this one looks the column up again by name when
			' the cached one is missing or belongs to another table.
			If columnLastModifiedDate Is Nothing OrElse (Not columnLastModifiedDate.Table Is Me) Then columnLastModifiedDate = FindColumn("LastModifiedDate", True)
			Return columnLastModifiedDate
		End Get
	End Property

	Public ReadOnly Property PasswordResetIDColumn() As FENSALIXDataColumn
		Get
			Return columnPasswordResetID
		End Get
	End Property

	Public ReadOnly Property SystemUserIDColumn() As FENSALIXDataColumn
		Get
			Return columnSystemUserID
		End Get
	End Property

	''' <summary>
	''' Uses Expiry as the marker: if it already belongs to this table, nothing is rebound.
	''' Otherwise each column is found by name, and a lookup that returns Nothing is skipped. The
	''' IDs and required flags must stay identical to InitClass, or a rebound column would differ
	''' from a freshly built one.
	''' </summary>
	Public Overrides Sub InitVars()
		If Not columnExpiry.Table Is Me Then
			columnExpiry = CType(Columns("Expiry"), FENSALIXDataColumn)
			If columnExpiry IsNot Nothing Then
				columnExpiry.DataSourceColumnID = New Guid("153fc1c8-dfa0-40b4-b5ad-2a6c2c738369")
				columnExpiry.ColumnType = ColumnType.DBColumn
				columnExpiry.DBIsRequired = True
			End If
			columnLastModifiedDate = CType(Columns("LastModifiedDate"), FENSALIXDataColumn)
			If columnLastModifiedDate IsNot Nothing Then
				columnLastModifiedDate.DataSourceColumnID = New Guid("4d48fc24-579f-403a-a366-89c610d26e65")
				columnLastModifiedDate.ColumnType = ColumnType.DBColumn
				columnLastModifiedDate.DBIsRequired = False
			End If
			columnPasswordResetID = CType(Columns("PasswordResetID"), FENSALIXDataColumn)
			If columnPasswordResetID IsNot Nothing Then
				columnPasswordResetID.DataSourceColumnID = New Guid("b1bec1b8-8149-4e3b-b938-12f43a92765f")
				columnPasswordResetID.ColumnType = ColumnType.DBColumn
				columnPasswordResetID.DBIsRequired = True
			End If
			columnSystemUserID = CType(Columns("SystemUserID"), FENSALIXDataColumn)
			If columnSystemUserID IsNot Nothing Then
				columnSystemUserID.DataSourceColumnID = New Guid("1a5dd833-8576-42b4-9a97-5c2a349d6b1c")
				columnSystemUserID.ColumnType = ColumnType.DBColumn
				columnSystemUserID.DBIsRequired = True
			End If
		End If
	End Sub

	Private Sub InitClass()
        CanRemoveColumnsNotNeeded = True
        columnExpiry = New FENSALIXDataColumn("Expiry", GetType(Date), Nothing, System.Data.MappingType.Element, New Guid("153fc1c8-dfa0-40b4-b5ad-2a6c2c738369"))
        Call Columns.Add(columnExpiry)
	   columnExpiry.ColumnType = ColumnType.DBColumn
		columnExpiry.DBIsRequired = True
        columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(Date), Nothing, System.Data.MappingType.Element, New Guid("4d48fc24-579f-403a-a366-89c610d26e65"))
        Call Columns.Add(columnLastModifiedDate)
	   columnLastModifiedDate.ColumnType = ColumnType.DBColumn
		columnLastModifiedDate.DBIsRequired = False
        columnPasswordResetID = New FENSALIXDataColumn("PasswordResetID", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("b1bec1b8-8149-4e3b-b938-12f43a92765f"))
        Call Columns.Add(columnPasswordResetID)
	   columnPasswordResetID.ColumnType = ColumnType.DBColumn
		columnPasswordResetID.DBIsRequired = True
		' 32 matches the key from GenerateRandomPasswordResetCode: 16 random bytes, each written
		' as two hex digits.
		columnPasswordResetID.MaxLength = 32
		columnPasswordResetID.AllowDBNull = False
        columnSystemUserID = New FENSALIXDataColumn("SystemUserID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("1a5dd833-8576-42b4-9a97-5c2a349d6b1c"))
        Call Columns.Add(columnSystemUserID)
	   columnSystemUserID.ColumnType = ColumnType.DBColumn
		columnSystemUserID.DBIsRequired = True
        ' The final True makes PasswordResetID the primary key, which Rows.Find in
        ' FindByPasswordResetID relies on; adding a second row with the same ID throws a
        ' ConstraintException.
        Call Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_PasswordReset", New System.Data.DataColumn() {columnPasswordResetID}, True))
		' At this point Expiry already belongs to this table, so this call rebinds nothing here;
		' an override of InitVars still runs.
		Call InitVars()
	End Sub

     ''' <summary>
     ''' Makes NewRow and loaded rows instances of FENSALIX_PasswordResetRow, so the typed
     ''' properties below are available.
     ''' </summary>
     Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        Return New FENSALIX_PasswordResetRow(builder)
     End Function

	''' <summary>
	''' Looks up by primary key; DataRowCollection.Find returns Nothing when no row has that ID.
	''' </summary>
	Public Function FindByPasswordResetID(ByVal PasswordResetID As String) As FENSALIX_PasswordResetRow
        Return CType(Rows.Find(New Object() {PasswordResetID}), FENSALIX_PasswordResetRow)
     End Function

End Class

#Region "Incomplete - Strongly Typed Designer False"

''' <summary>
''' Typed row over the four columns. Each property reads through FENSALIXDataTypeConverter and
''' writes through FENSALIXDataSetLibrary.SetRowItemData, using the column references held by its
''' table.
''' </summary>
<System.Diagnostics.DebuggerStepThrough> _
  Public Class FENSALIX_PasswordResetRow
     Inherits FENSALIXTypedDataRowBase(Of FENSALIX_PasswordResetDataTable)

     Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
        MyBase.New(rb)
     End Sub

	''' <summary>
	''' Nullable so that a row without a value can be represented; MakeRequestToResetUsersPassword
	''' always sets it to a UTC time.
	''' </summary>
	Public Property Expiry() As Date?
		Get
			Return FENSALIXDataTypeConverter.Convert(Of Date?)(GetItemData(Table.ExpiryColumn))
		End Get
		Set(ByVal value As Date?)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ExpiryColumn, value)
		End Set
	End Property

	Public Property LastModifiedDate() As Date?
		Get
			Return FENSALIXDataTypeConverter.Convert(Of Date?)(GetItemData(Table.LastModifiedDateColumn))
		End Get
		Set(ByVal value As Date?)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LastModifiedDateColumn, value)
		End Set
	End Property

	Public Property PasswordResetID() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.PasswordResetIDColumn))
		End Get
		Set(ByVal value As String)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Table.PasswordResetIDColumn, value)
		End Set
	End Property

	''' <summary>
	''' FindUserRowToBeUpdated converts this value to Guid with CType, so a row holding Nothing
	''' cannot resolve to a user there.
	''' </summary>
	Public Property SystemUserID() As System.Guid?
		Get
			Return FENSALIXDataTypeConverter.Convert(Of System.Guid?)(GetItemData(Table.SystemUserIDColumn))
		End Get
		Set(ByVal value As System.Guid?)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Table.SystemUserIDColumn, value)
		End Set
	End Property

  End Class

#End Region

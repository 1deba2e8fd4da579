' Defines the TeamsTemplate table schema and its typed row. The constructor names the table and
' calls InitClass, which creates the caption, ID and name columns, sets their database metadata
' and length limits, adds the primary key and then calls InitVars. InitVars looks the cached
' column fields up again by name and reapplies their metadata when they no longer belong to this
' table. Row properties read and write cells through the column accessors, and
' FindByTeamsTemplateID depends on the primary key set in InitClass.
Imports System.Data.SqlClient


''' <summary>
''' Base typed table for FENSALIX_AzureAD_TeamsTemplate. It has three columns and is keyed on
''' TeamsTemplateID. FENSALIX_AzureAD_TeamsTemplateDataTable derives from it.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> Public Class baseFENSALIX_AzureAD_TeamsTemplateDataTable
	Inherits FENSALIXTypedDataTableBase(Of FENSALIX_AzureAD_TeamsTemplateRow, DataAccess.FENSALIXDataTableAdapter)

	''' <summary>
	''' Cached column references returned by the accessors; InitClass sets them and InitVars
	''' re-binds them.
	''' </summary>
	Private columnTeamsTemplateCaption As FENSALIXDataColumn
	Private columnTeamsTemplateID As FENSALIXDataColumn
	Private columnTeamsTemplateName As FENSALIXDataColumn

#Region "Table creation and initialization"
	Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
		MyBase.OnColumnChanged(e)
	End Sub

	''' <summary>
	''' The name passed to the base must stay "FENSALIX_AzureAD_TeamsTemplate". InitClass then
	''' builds the columns and the key.
	''' </summary>
	Friend Sub New()
		MyBase.New("FENSALIX_AzureAD_TeamsTemplate")
		InitClass()
	End Sub

	''' <summary>
	''' Builds a new Guid on each call, but always with the same value, so it identifies this table
	''' type rather than any row.
	''' </summary>
	Public Overrides ReadOnly Property DataSourceID() As System.Guid
		Get
			Return New System.Guid("554b5851-98d4-49eb-8dc6-2d99c6a49e32")
		End Get
	End Property

	Public ReadOnly Property TeamsTemplateCaptionColumn() As FENSALIXDataColumn
		Get
			Return columnTeamsTemplateCaption
		End Get
	End Property

	Public ReadOnly Property TeamsTemplateIDColumn() As FENSALIXDataColumn
		Get
			Return columnTeamsTemplateID
		End Get
	End Property

	Public ReadOnly Property TeamsTemplateNameColumn() As FENSALIXDataColumn
		Get
			Return columnTeamsTemplateName
		End Get
	End Property

	Public Overrides Sub InitVars()
		' Only the caption column's owner is tested; when it is another table, all three fields
		' are looked up again. During construction InitClass has just added the columns to this
		' table, so this branch is skipped.
		If Not (columnTeamsTemplateCaption.Table Is Me) Then
			columnTeamsTemplateCaption = DirectCast(Columns("TeamsTemplateCaption"), FENSALIXDataColumn)
			' A column missing from Columns yields Nothing, and its metadata step is then skipped.
			If Not (columnTeamsTemplateCaption Is Nothing) Then
				columnTeamsTemplateCaption.DataSourceColumnID = New System.Guid("2b5f2150-e45e-4804-9014-8a3f0a7010d6")
				columnTeamsTemplateCaption.ColumnType = ColumnType.DBColumn
				columnTeamsTemplateCaption.DBIsRequired = True
			End If
			columnTeamsTemplateID = DirectCast(Columns("TeamsTemplateID"), FENSALIXDataColumn)
			If Not (columnTeamsTemplateID Is Nothing) Then
				columnTeamsTemplateID.DataSourceColumnID = New System.Guid("815a6307-9a0f-4ae2-b0ff-81b1cc1dea4c")
				columnTeamsTemplateID.ColumnType = ColumnType.DBColumn
				columnTeamsTemplateID.DBIsRequired = True
			End If
			columnTeamsTemplateName = DirectCast(Columns("TeamsTemplateName"), FENSALIXDataColumn)
			If Not (columnTeamsTemplateName Is Nothing) Then
				columnTeamsTemplateName.DataSourceColumnID = New System.Guid("336c3b66-373e-4f74-9e62-1b9b090c82f5")
				columnTeamsTemplateName.ColumnType = ColumnType.DBColumn
				columnTeamsTemplateName.DBIsRequired = True
			End If
		End If
	End Sub

	Private Sub InitClass()
		Me.CanRemoveColumnsNotNeeded = True
		columnTeamsTemplateCaption = New FENSALIXDataColumn("TeamsTemplateCaption", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("2b5f2150-e45e-4804-9014-8a3f0a7010d6"))
		Columns.Add(columnTeamsTemplateCaption)
		columnTeamsTemplateCaption.ColumnType = ColumnType.DBColumn
		columnTeamsTemplateCaption.DBIsRequired = True
		' Caption and name are both limited to 155 characters, and the ID is the only column with
		' AllowDBNull set to False.
		columnTeamsTemplateCaption.MaxLength = 155
		columnTeamsTemplateID = New FENSALIXDataColumn("TeamsTemplateID", GetType(System.Int32), Nothing, System.Data.MappingType.Element, New System.Guid("815a6307-9a0f-4ae2-b0ff-81b1cc1dea4c"))
		Columns.Add(columnTeamsTemplateID)
		columnTeamsTemplateID.ColumnType = ColumnType.DBColumn
		columnTeamsTemplateID.DBIsRequired = True
		columnTeamsTemplateID.AllowDBNull = False
		columnTeamsTemplateName = New FENSALIXDataColumn("TeamsTemplateName", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("336c3b66-373e-4f74-9e62-1b9b090c82f5"))
		Columns.Add(columnTeamsTemplateName)
		columnTeamsTemplateName.ColumnType = ColumnType.DBColumn
		columnTeamsTemplateName.DBIsRequired = True
		columnTeamsTemplateName.MaxLength = 155
		' The True argument makes this the table's primary key, which Rows.Find needs; without it
		' Find throws MissingPrimaryKeyException.
		Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_AzureAD_TeamsTemplate", New System.Data.DataColumn() {columnTeamsTemplateID}, True))
		InitVars()
	End Sub

	Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
		Return New FENSALIX_AzureAD_TeamsTemplateRow(builder)
	End Function

	Public Function FindByTeamsTemplateID(ByVal TeamsTemplateID As Integer) As FENSALIX_AzureAD_TeamsTemplateRow
		' Returns Nothing when no row has that ID.
		Return DirectCast(Rows.Find(New Object() {TeamsTemplateID}), FENSALIX_AzureAD_TeamsTemplateRow)
	End Function
#End Region


	'Link Table GUIDs

	Public Shared ReadOnly Property LinkFENSALIX_AzureAD_DataSourceToFENSALIX_AzureAD_TeamsTemplate() As System.Guid
		Get
			' Fixed identifiers, shared so they can be read without a table instance; each call
			' returns the same Guid value.
			Return New System.Guid("8a3e531e-d8d3-4ef4-b93c-f0fc72c34e1a")
		End Get
	End Property

	Public Shared ReadOnly Property LinkFENSALIX_AzureADTeamsToFENSALIX_AzureAD_TeamsTemplate() As System.Guid
		Get
			Return New System.Guid("c9c9ea71-36b4-421b-8447-ef83d7dcdfd7")
		End Get
	End Property

End Class

''' <summary>
''' Typed row for the TeamsTemplate table. Each property converts its cell through
''' FENSALIXDataTypeConverter and writes through SetRowItemData, using the column accessors of the
''' typed table.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> Public Class FENSALIX_AzureAD_TeamsTemplateRow
	Inherits FENSALIXTypedDataRowBase(Of FENSALIX_AzureAD_TeamsTemplateDataTable)

	Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
		MyBase.New(rb)
	End Sub

	Public Property TeamsTemplateCaption() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.TeamsTemplateCaptionColumn))
		End Get
		Set(ByVal value As String)
			SetRowItemData(Me, Table.TeamsTemplateCaptionColumn, value)
		End Set
	End Property

	Public Property TeamsTemplateID() As System.Nullable(Of Integer)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Integer))(GetItemData(Table.TeamsTemplateIDColumn))
		End Get
		Set(ByVal value As System.Nullable(Of Integer))
			SetRowItemData(Me, Table.TeamsTemplateIDColumn, value)
		End Set
	End Property

	Public Property TeamsTemplateName() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.TeamsTemplateNameColumn))
		End Get
		Set(ByVal value As String)
			SetRowItemData(Me, Table.TeamsTemplateNameColumn, value)
		End Set
	End Property
End Class

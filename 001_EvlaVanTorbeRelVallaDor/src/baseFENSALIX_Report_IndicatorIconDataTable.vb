' Defines the typed table for report indicator icons: four columns keyed by the
' ReportIndicatorIconID Guid. InitClass creates and registers each column with its source Guid,
' makes the ID the primary key and then calls InitVars. InitVars reloads the cached fields by name
' only when the Caption field no longer belongs to this table. Only LastModifiedDateColumn
' re-resolves lazily through FindColumn; the other getters return the cached field.
' FindByReportIndicatorIconID relies on the key set in InitClass.
Option Explicit On
Option Infer Off
Option Strict On

Imports EvlaVan.TorbeRel.VallaDor.DataAccess
<System.Diagnostics.DebuggerStepThrough> _
Public Class baseFENSALIX_Report_IndicatorIconDataTable
	Inherits FENSALIXTypedDataTableBase(Of FENSALIX_Report_IndicatorIconRow, FENSALIXDataTableAdapter)

	''' <summary>
	''' Cached columns filled by InitClass and reloaded by InitVars; only the LastModifiedDate field
	''' is also refreshed by its getter.
	''' </summary>
	Private columnCaption As FENSALIXDataColumn
	Private columnLastModifiedDate As FENSALIXDataColumn
	Private columnRDLIndicatorStyleName As FENSALIXDataColumn
	Private columnReportIndicatorIconID As FENSALIXDataColumn

	Protected Overrides Sub OnColumnChanged(e As System.Data.DataColumnChangeEventArgs)
		MyBase.OnColumnChanged(e)
	End Sub

	Friend Sub New()
		MyBase.New("FENSALIX_Report_IndicatorIcon")
		Me.InitClass()
	End Sub

	Public Overrides ReadOnly Property DataSourceID As Guid
		Get
			Return New Guid("5093abe3-9932-42f9-aa83-650316c53240")
		End Get
	End Property

	''' <summary>
	''' Returns the field as InitClass or InitVars left it, with no lookup.
	''' </summary>
	Public ReadOnly Property CaptionColumn As FENSALIXDataColumn
		Get
			Return (Me.columnCaption)
		End Get
	End Property
	''' <summary>
	''' Re-resolves by name through FindColumn when the field is Nothing or owned by another table,
	''' then caches the result.
	''' </summary>
	Public ReadOnly Property LastModifiedDateColumn As FENSALIXDataColumn
		Get
			If Me.columnLastModifiedDate Is Nothing OrElse Me.columnLastModifiedDate.Table IsNot Me Then
				Me.columnLastModifiedDate = MyBase.FindColumn("LastModifiedDate", True)
			End If
			Return (Me.columnLastModifiedDate)
		End Get
	End Property
	Public ReadOnly Property RDLIndicatorStyleNameColumn As FENSALIXDataColumn
		Get
			Return (Me.columnRDLIndicatorStyleName)
		End Get
	End Property
	Public ReadOnly Property ReportIndicatorIconIDColumn As FENSALIXDataColumn
		Get
			Return (Me.columnReportIndicatorIconID)
		End Get
	End Property

	''' <summary>
	''' Uses the Caption field's owner as the single test. When that owner is another table, each
	''' field is reloaded from Columns by name, giving Nothing if the name is absent. Found columns
	''' get their source Guid, DBColumn type and required flag reapplied. When InitVars is called
	''' from InitClass, the test is false and nothing runs.
	''' </summary>
	Public Overrides Sub InitVars()
		If Me.columnCaption.Table IsNot Me Then
			Me.columnCaption = CType(MyBase.Columns("Caption"), FENSALIXDataColumn)
			If (Not (Me.columnCaption) Is Nothing) Then
				Me.columnCaption.DataSourceColumnID = New Guid("92b4d4c6-f9d9-44ac-bfdc-56563538368f")
				Me.columnCaption.ColumnType = ColumnType.DBColumn
				Me.columnCaption.DBIsRequired = True
			End If

			Me.columnLastModifiedDate = CType(MyBase.Columns("LastModifiedDate"), FENSALIXDataColumn)
			If (Not (Me.columnLastModifiedDate) Is Nothing) Then
				Me.columnLastModifiedDate.DataSourceColumnID = New Guid("60b289a0-8e4f-47b3-afd7-88305ef96b28")
				Me.columnLastModifiedDate.ColumnType = ColumnType.DBColumn
				Me.columnLastModifiedDate.DBIsRequired = False
			End If

			Me.columnRDLIndicatorStyleName = CType(MyBase.Columns("RDLIndicatorStyleName"), FENSALIXDataColumn)
			If (Not (Me.columnRDLIndicatorStyleName) Is Nothing) Then
				Me.columnRDLIndicatorStyleName.DataSourceColumnID = New Guid("13f0023d-4722-49f4-a517-a17321dd977e")
				Me.columnRDLIndicatorStyleName.ColumnType = ColumnType.DBColumn
				Me.columnRDLIndicatorStyleName.DBIsRequired = True
			End If

			Me.columnReportIndicatorIconID = CType(MyBase.Columns("ReportIndicatorIconID"), FENSALIXDataColumn)
			If (Not (Me.columnReportIndicatorIconID) Is Nothing) Then
				Me.columnReportIndicatorIconID.DataSourceColumnID = New Guid("acd59914-031a-429b-ab24-408d4372954f")
				Me.columnReportIndicatorIconID.ColumnType = ColumnType.DBColumn
				Me.columnReportIndicatorIconID.DBIsRequired = True
			End If

		End If

	End Sub

	''' <summary>
	''' Adds the four columns in order, then the primary key, then calls InitVars.
	''' </summary>
	Private Sub InitClass()
		Me.CanRemoveColumnsNotNeeded = True

		Me.columnCaption = New FENSALIXDataColumn("Caption", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("92b4d4c6-f9d9-44ac-bfdc-56563538368f"))
		MyBase.Columns.Add(Me.columnCaption)
		Me.columnCaption.ColumnType = ColumnType.DBColumn
		Me.columnCaption.DBIsRequired = True
		' Caption and RDLIndicatorStyleName allow up to 255 characters; ADO.NET rejects a
		' 256-character value when it is stored.
		Me.columnCaption.MaxLength = 255

		Me.columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New Guid("60b289a0-8e4f-47b3-afd7-88305ef96b28"))
		MyBase.Columns.Add(Me.columnLastModifiedDate)
		Me.columnLastModifiedDate.ColumnType = ColumnType.DBColumn
		Me.columnLastModifiedDate.DBIsRequired = False

		Me.columnRDLIndicatorStyleName = New FENSALIXDataColumn("RDLIndicatorStyleName", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("13f0023d-4722-49f4-a517-a17321dd977e"))
		MyBase.Columns.Add(Me.columnRDLIndicatorStyleName)
		Me.columnRDLIndicatorStyleName.ColumnType = ColumnType.DBColumn
		Me.columnRDLIndicatorStyleName.DBIsRequired = True
		Me.columnRDLIndicatorStyleName.MaxLength = 255

		Me.columnReportIndicatorIconID = New FENSALIXDataColumn("ReportIndicatorIconID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("acd59914-031a-429b-ab24-408d4372954f"))
		MyBase.Columns.Add(Me.columnReportIndicatorIconID)
		Me.columnReportIndicatorIconID.ColumnType = ColumnType.DBColumn
		Me.columnReportIndicatorIconID.DBIsRequired = True
		' The key must not be DBNull when a row is added;
		' FENSALIX_Report_IndicatorIconDataTable.CustomDefaultValues fills it with a new Guid.
		Me.columnReportIndicatorIconID.AllowDBNull = False

		' Primary key on the ID: duplicates raise a ConstraintException, and Rows.Find searches on
		' it.
		Me.Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_Report_IndicatorIcon", New System.Data.DataColumn() {Me.columnReportIndicatorIconID}, True))
		Me.InitVars()
	End Sub

	Protected Overrides Overloads Function NewRowFromBuilder(builder As System.Data.DataRowBuilder) As System.Data.DataRow
		Return New FENSALIX_Report_IndicatorIconRow(builder)
	End Function

	''' <summary>
	''' Returns Nothing when no row has the given Guid.
	''' </summary>
	Public Function FindByReportIndicatorIconID(ReportIndicatorIconID As Guid) As FENSALIX_Report_IndicatorIconRow
		Return CType(MyBase.Rows.Find(New [Object]() {ReportIndicatorIconID}), FENSALIX_Report_IndicatorIconRow)
	End Function

End Class

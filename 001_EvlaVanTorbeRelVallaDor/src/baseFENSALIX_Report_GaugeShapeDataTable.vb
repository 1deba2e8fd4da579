' Defines the typed table and row for report gauge shapes: twelve columns keyed by the
' GaugeShapeID Guid. InitClass creates and registers every column with its own source Guid, makes
' GaugeShapeID the primary key, and then calls InitVars. InitVars re-binds the cached column
' fields by name only when they no longer belong to this table. Most column getters do the same
' re-binding lazily through FindColumn. The row class reads and writes every value through those
' getters, and FindByGaugeShapeID relies on the key set in InitClass.
Option Explicit On
Option Infer Off
Option Strict On

Imports EvlaVan.TorbeRel.VallaDor.DataAccess
''' <summary>
''' Makes the debugger step over this class's members instead of into them.
''' </summary>
<System.Diagnostics.DebuggerStepThrough> _
Public Class baseFENSALIX_Report_GaugeShapeDataTable
	Inherits FENSALIXTypedDataTableBase(Of FENSALIX_Report_GaugeShapeRow, FENSALIXDataTableAdapter)

	''' <summary>
	''' Cached column references. InitClass fills them, InitVars reloads them from Columns by name,
	''' and nine of the getters reload them again through FindColumn when the cached column's Table
	''' is not this instance.
	''' </summary>
	Private columnCustomImage As FENSALIXDataColumn
	Private columnGaugeAspectRatio As FENSALIXDataColumn
	Private columnGaugeMargin As FENSALIXDataColumn
	Private columnGaugeOffsetY As FENSALIXDataColumn
	Private columnGaugeRadius As FENSALIXDataColumn
	Private columnGaugeShapeID As FENSALIXDataColumn
	Private columnGaugeStartAngle As FENSALIXDataColumn
	Private columnGaugeSweepAngle As FENSALIXDataColumn
	Private columnIsFixed As FENSALIXDataColumn
	Private columnLastModifiedDate As FENSALIXDataColumn
	Private columnName As FENSALIXDataColumn
	Private columnRDLName As FENSALIXDataColumn

	''' <summary>
	''' Forwards each column change to the base handler with no extra work.
	''' </summary>
	Protected Overrides Sub OnColumnChanged(e As System.Data.DataColumnChangeEventArgs)
		MyBase.OnColumnChanged(e)
	End Sub

	''' <summary>
	''' Passes the table name to the base, then builds the schema. InitClass must finish before any
	''' getter or row property is used, because three getters return the cached field without
	''' looking it up.
	''' </summary>
	Friend Sub New()
		MyBase.New("FENSALIX_Report_GaugeShape")
		Me.InitClass()
	End Sub

	''' <summary>
	''' Fixed identifier for this table's data source, built from the same literal on every read;
	''' each column carries its own DataSourceColumnID set the same way in InitClass.
	''' </summary>
	Public Overrides ReadOnly Property DataSourceID As Guid
		Get
			Return New Guid("1528b96b-441b-494f-8e3e-de0cd9d728a0")
		End Get
	End Property

	''' <summary>
	''' Lazy getter: when the cached field is Nothing or owned by another table, it re-resolves the
	''' column by name through FindColumn, stores the result and returns it. For example, if the
	''' field still points at another table's column, the first read looks up "CustomImage" on this
	''' table and later reads return that cached column.
	''' </summary>
	Public ReadOnly Property CustomImageColumn As FENSALIXDataColumn
		Get
			If Me.columnCustomImage Is Nothing OrElse Me.columnCustomImage.Table IsNot Me Then
				Me.columnCustomImage = MyBase.FindColumn("CustomImage", True)
			End If
			Return (Me.columnCustomImage)
		End Get
	End Property
	''' <summary>
	''' Same lazy re-binding as CustomImageColumn, looked up under the name "GaugeAspectRatio".
	''' </summary>
	Public ReadOnly Property GaugeAspectRatioColumn As FENSALIXDataColumn
		Get
			If Me.columnGaugeAspectRatio Is Nothing OrElse Me.columnGaugeAspectRatio.Table IsNot Me Then
				Me.columnGaugeAspectRatio = MyBase.FindColumn("GaugeAspectRatio", True)
			End If
			Return (Me.columnGaugeAspectRatio)
		End Get
	End Property
	''' <summary>
	''' Same lazy re-binding, looked up under "GaugeMargin".
	''' </summary>
	Public ReadOnly Property GaugeMarginColumn As FENSALIXDataColumn
		Get
			If Me.columnGaugeMargin Is Nothing OrElse Me.columnGaugeMargin.Table IsNot Me Then
				Me.columnGaugeMargin = MyBase.FindColumn("GaugeMargin", True)
			End If
			Return (Me.columnGaugeMargin)
		End Get
	End Property
	Public ReadOnly Property GaugeOffsetYColumn As FENSALIXDataColumn
		Get
			If Me.columnGaugeOffsetY Is Nothing OrElse Me.columnGaugeOffsetY.Table IsNot Me Then
				Me.columnGaugeOffsetY = MyBase.FindColumn("GaugeOffsetY", True)
			End If
			Return (Me.columnGaugeOffsetY)
		End Get
	End Property
	''' <summary>
	''' Same lazy re-binding, looked up under "GaugeRadius".
	''' </summary>
	Public ReadOnly Property GaugeRadiusColumn As FENSALIXDataColumn
		Get
			If Me.columnGaugeRadius Is Nothing OrElse Me.columnGaugeRadius.Table IsNot Me Then
				Me.columnGaugeRadius = MyBase.FindColumn("GaugeRadius", True)
			End If
			Return (Me.columnGaugeRadius)
		End Get
	End Property
	''' <summary>
	''' Returns the field as InitClass or InitVars left it, with no FindColumn fallback. It is
	''' Nothing if InitVars found no column of that name. The row's GaugeShapeID property reads
	''' through this getter.
	''' </summary>
	Public ReadOnly Property GaugeShapeIDColumn As FENSALIXDataColumn
		Get
			Return (Me.columnGaugeShapeID)
		End Get
	End Property
	Public ReadOnly Property GaugeStartAngleColumn As FENSALIXDataColumn
		Get
			If Me.columnGaugeStartAngle Is Nothing OrElse Me.columnGaugeStartAngle.Table IsNot Me Then
				Me.columnGaugeStartAngle = MyBase.FindColumn("GaugeStartAngle", True)
			End If
			Return (Me.columnGaugeStartAngle)
		End Get
	End Property
	Public ReadOnly Property GaugeSweepAngleColumn As FENSALIXDataColumn
		Get
			If Me.columnGaugeSweepAngle Is Nothing OrElse Me.columnGaugeSweepAngle.Table IsNot Me Then
				Me.columnGaugeSweepAngle = MyBase.FindColumn("GaugeSweepAngle", True)
			End If
			Return (Me.columnGaugeSweepAngle)
		End Get
	End Property
	''' <summary>
	''' No lazy lookup here either: the row's IsFixed property gets exactly the field InitClass or
	''' InitVars stored.
	''' </summary>
	Public ReadOnly Property IsFixedColumn As FENSALIXDataColumn
		Get
			Return (Me.columnIsFixed)
		End Get
	End Property
	Public ReadOnly Property LastModifiedDateColumn As FENSALIXDataColumn
		Get
			If Me.columnLastModifiedDate Is Nothing OrElse Me.columnLastModifiedDate.Table IsNot Me Then
				Me.columnLastModifiedDate = MyBase.FindColumn("LastModifiedDate", True)
			End If
			Return (Me.columnLastModifiedDate)
		End Get
	End Property
	''' <summary>
	''' Returns the cached Name field directly, unlike the lazily re-bound getters around it.
	''' </summary>
	Public ReadOnly Property NameColumn As FENSALIXDataColumn
		Get
			Return (Me.columnName)
		End Get
	End Property
	''' <summary>
	''' Same lazy re-binding, looked up under "RDLName".
	''' </summary>
	Public ReadOnly Property RDLNameColumn As FENSALIXDataColumn
		Get
			If Me.columnRDLName Is Nothing OrElse Me.columnRDLName.Table IsNot Me Then
				Me.columnRDLName = MyBase.FindColumn("RDLName", True)
			End If
			Return (Me.columnRDLName)
		End Get
	End Property

	''' <summary>
	''' Re-binds every cached field to this table's own columns. The owner of the CustomImage field
	''' is the single test for all twelve. Each name is read from Columns, which yields Nothing for
	''' an absent name. The Is Nothing checks then skip that column and leave its field Nothing.
	''' Found columns get their source Guid, DBColumn type and required flag reapplied; AllowDBNull,
	''' MaxLength and IsCompressed from InitClass are not touched here.
	''' </summary>
	Public Overrides Sub InitVars()
		If Me.columnCustomImage.Table IsNot Me Then
			Me.columnCustomImage = CType(MyBase.Columns("CustomImage"), FENSALIXDataColumn)
			If (Not (Me.columnCustomImage) Is Nothing) Then
				' Same Guid as the CustomImage column in InitClass; both lists must change
				' together when a column is added or renamed.
				Me.columnCustomImage.DataSourceColumnID = New Guid("5ce1cb7b-f30c-46e9-9b3e-c3d9509b71d3")
				Me.columnCustomImage.ColumnType = ColumnType.DBColumn
				Me.columnCustomImage.DBIsRequired = False
			End If

			Me.columnGaugeAspectRatio = CType(MyBase.Columns("GaugeAspectRatio"), FENSALIXDataColumn)
			If (Not (Me.columnGaugeAspectRatio) Is Nothing) Then
				Me.columnGaugeAspectRatio.DataSourceColumnID = New Guid("6dee80cb-b069-4677-9291-bdf57ff4233f")
				Me.columnGaugeAspectRatio.ColumnType = ColumnType.DBColumn
				Me.columnGaugeAspectRatio.DBIsRequired = False
			End If

			Me.columnGaugeMargin = CType(MyBase.Columns("GaugeMargin"), FENSALIXDataColumn)
			If (Not (Me.columnGaugeMargin) Is Nothing) Then
				Me.columnGaugeMargin.DataSourceColumnID = New Guid("86584ef8-6399-4820-9716-aae0d1a5022d")
				Me.columnGaugeMargin.ColumnType = ColumnType.DBColumn
				Me.columnGaugeMargin.DBIsRequired = False
			End If

			Me.columnGaugeOffsetY = CType(MyBase.Columns("GaugeOffsetY"), FENSALIXDataColumn)
			If (Not (Me.columnGaugeOffsetY) Is Nothing) Then
				Me.columnGaugeOffsetY.DataSourceColumnID = New Guid("2f43d513-ae09-447c-9b4a-396977e0330c")
				Me.columnGaugeOffsetY.ColumnType = ColumnType.DBColumn
				Me.columnGaugeOffsetY.DBIsRequired = False
			End If

			Me.columnGaugeRadius = CType(MyBase.Columns("GaugeRadius"), FENSALIXDataColumn)
			If (Not (Me.columnGaugeRadius) Is Nothing) Then
				Me.columnGaugeRadius.DataSourceColumnID = New Guid("a1326b32-124a-462b-a5ff-af8e52593928")
				Me.columnGaugeRadius.ColumnType = ColumnType.DBColumn
				Me.columnGaugeRadius.DBIsRequired = False
			End If

			Me.columnGaugeShapeID = CType(MyBase.Columns("GaugeShapeID"), FENSALIXDataColumn)
			If (Not (Me.columnGaugeShapeID) Is Nothing) Then
				Me.columnGaugeShapeID.DataSourceColumnID = New Guid("ae834462-9759-4f41-9ec3-2ac70004af39")
				Me.columnGaugeShapeID.ColumnType = ColumnType.DBColumn
				' GaugeShapeID, IsFixed and Name are the three columns flagged required, matching
				' InitClass.
				Me.columnGaugeShapeID.DBIsRequired = True
			End If

			Me.columnGaugeStartAngle = CType(MyBase.Columns("GaugeStartAngle"), FENSALIXDataColumn)
			If (Not (Me.columnGaugeStartAngle) Is Nothing) Then
				Me.columnGaugeStartAngle.DataSourceColumnID = New Guid("08007ffd-19ae-4a5a-a15b-b6ba6f462aad")
				Me.columnGaugeStartAngle.ColumnType = ColumnType.DBColumn
				Me.columnGaugeStartAngle.DBIsRequired = False
			End If

			Me.columnGaugeSweepAngle = CType(MyBase.Columns("GaugeSweepAngle"), FENSALIXDataColumn)
			If (Not (Me.columnGaugeSweepAngle) Is Nothing) Then
				Me.columnGaugeSweepAngle.DataSourceColumnID = New Guid("a66906e0-8e73-4eb9-ae95-a38b6accf05f")
				Me.columnGaugeSweepAngle.ColumnType = ColumnType.DBColumn
				Me.columnGaugeSweepAngle.DBIsRequired = False
			End If

			Me.columnIsFixed = CType(MyBase.Columns("IsFixed"), FENSALIXDataColumn)
			If (Not (Me.columnIsFixed) Is Nothing) Then
				Me.columnIsFixed.DataSourceColumnID = New Guid("4cee69ba-bf8e-429a-9894-b215aa622c84")
				Me.columnIsFixed.ColumnType = ColumnType.DBColumn
				Me.columnIsFixed.DBIsRequired = True
			End If

			Me.columnLastModifiedDate = CType(MyBase.Columns("LastModifiedDate"), FENSALIXDataColumn)
			If (Not (Me.columnLastModifiedDate) Is Nothing) Then
				Me.columnLastModifiedDate.DataSourceColumnID = New Guid("47b00513-e6b1-4353-8f19-dd5eccf2f59a")
				Me.columnLastModifiedDate.ColumnType = ColumnType.DBColumn
				Me.columnLastModifiedDate.DBIsRequired = False
			End If

			Me.columnName = CType(MyBase.Columns("Name"), FENSALIXDataColumn)
			If (Not (Me.columnName) Is Nothing) Then
				Me.columnName.DataSourceColumnID = New Guid("da7d5e81-20f6-43fa-99a7-4fa4a96f294b")
				Me.columnName.ColumnType = ColumnType.DBColumn
				Me.columnName.DBIsRequired = True
			End If

			Me.columnRDLName = CType(MyBase.Columns("RDLName"), FENSALIXDataColumn)
			If (Not (Me.columnRDLName) Is Nothing) Then
				Me.columnRDLName.DataSourceColumnID = New Guid("7d8d52dc-b054-44cf-8853-f7eddd66dc00")
				Me.columnRDLName.ColumnType = ColumnType.DBColumn
				Me.columnRDLName.DBIsRequired = False
			End If

		End If

	End Sub

	''' <summary>
	''' Builds the schema in a fixed order. Each column is created with its name, .NET type and
	''' source Guid, added to Columns, then tagged as a DB column with its required flag. After all
	''' twelve exist, the primary key is added and InitVars runs.
	''' </summary>
	Private Sub InitClass()
		Me.CanRemoveColumnsNotNeeded = True

		' Byte array column, and the only one here with IsCompressed set.
		Me.columnCustomImage = New FENSALIXDataColumn("CustomImage", GetType(System.Byte()), Nothing, System.Data.MappingType.Element, New Guid("5ce1cb7b-f30c-46e9-9b3e-c3d9509b71d3"))
		MyBase.Columns.Add(Me.columnCustomImage)
		Me.columnCustomImage.ColumnType = ColumnType.DBColumn
		Me.columnCustomImage.DBIsRequired = False
		Me.columnCustomImage.IsCompressed = True

		' Decimal column, exposed on the row as Nullable(Of Decimal).
		Me.columnGaugeAspectRatio = New FENSALIXDataColumn("GaugeAspectRatio", GetType(System.Decimal), Nothing, System.Data.MappingType.Element, New Guid("6dee80cb-b069-4677-9291-bdf57ff4233f"))
		MyBase.Columns.Add(Me.columnGaugeAspectRatio)
		Me.columnGaugeAspectRatio.ColumnType = ColumnType.DBColumn
		Me.columnGaugeAspectRatio.DBIsRequired = False

		' Margin, offset and both angles are Int16, so each value must lie between -32768 and
		' 32767; a start of -90 or a sweep of 270 fits.
		Me.columnGaugeMargin = New FENSALIXDataColumn("GaugeMargin", GetType(System.Int16), Nothing, System.Data.MappingType.Element, New Guid("86584ef8-6399-4820-9716-aae0d1a5022d"))
		MyBase.Columns.Add(Me.columnGaugeMargin)
		Me.columnGaugeMargin.ColumnType = ColumnType.DBColumn
		Me.columnGaugeMargin.DBIsRequired = False

		Me.columnGaugeOffsetY = New FENSALIXDataColumn("GaugeOffsetY", GetType(System.Int16), Nothing, System.Data.MappingType.Element, New Guid("2f43d513-ae09-447c-9b4a-396977e0330c"))
		MyBase.Columns.Add(Me.columnGaugeOffsetY)
		Me.columnGaugeOffsetY.ColumnType = ColumnType.DBColumn
		Me.columnGaugeOffsetY.DBIsRequired = False

		' Byte column: radius values are limited to 0 through 255, matching the row's Nullable(Of
		' Byte) property.
		Me.columnGaugeRadius = New FENSALIXDataColumn("GaugeRadius", GetType(System.Byte), Nothing, System.Data.MappingType.Element, New Guid("a1326b32-124a-462b-a5ff-af8e52593928"))
		MyBase.Columns.Add(Me.columnGaugeRadius)
		Me.columnGaugeRadius.ColumnType = ColumnType.DBColumn
		Me.columnGaugeRadius.DBIsRequired = False

		Me.columnGaugeShapeID = New FENSALIXDataColumn("GaugeShapeID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("ae834462-9759-4f41-9ec3-2ac70004af39"))
		MyBase.Columns.Add(Me.columnGaugeShapeID)
		Me.columnGaugeShapeID.ColumnType = ColumnType.DBColumn
		Me.columnGaugeShapeID.DBIsRequired = True
		' With AllowDBNull False, ADO.NET throws NoNullAllowedException when a row holding DBNull
		' here is added. DBIsRequired alone does not give that check: IsFixed and Name keep the
		' default AllowDBNull and accept DBNull locally.
		Me.columnGaugeShapeID.AllowDBNull = False

		Me.columnGaugeStartAngle = New FENSALIXDataColumn("GaugeStartAngle", GetType(System.Int16), Nothing, System.Data.MappingType.Element, New Guid("08007ffd-19ae-4a5a-a15b-b6ba6f462aad"))
		MyBase.Columns.Add(Me.columnGaugeStartAngle)
		Me.columnGaugeStartAngle.ColumnType = ColumnType.DBColumn
		Me.columnGaugeStartAngle.DBIsRequired = False

		Me.columnGaugeSweepAngle = New FENSALIXDataColumn("GaugeSweepAngle", GetType(System.Int16), Nothing, System.Data.MappingType.Element, New Guid("a66906e0-8e73-4eb9-ae95-a38b6accf05f"))
		MyBase.Columns.Add(Me.columnGaugeSweepAngle)
		Me.columnGaugeSweepAngle.ColumnType = ColumnType.DBColumn
		Me.columnGaugeSweepAngle.DBIsRequired = False

		' Required in the DB flag, but nulls are still allowed in the table since AllowDBNull is
		' left at its default.
		Me.columnIsFixed = New FENSALIXDataColumn("IsFixed", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New Guid("4cee69ba-bf8e-429a-9894-b215aa622c84"))
		MyBase.Columns.Add(Me.columnIsFixed)
		Me.columnIsFixed.ColumnType = ColumnType.DBColumn
		Me.columnIsFixed.DBIsRequired = True

		' Optional timestamp column; nothing in this class fills it.
		Me.columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New Guid("47b00513-e6b1-4353-8f19-dd5eccf2f59a"))
		MyBase.Columns.Add(Me.columnLastModifiedDate)
		Me.columnLastModifiedDate.ColumnType = ColumnType.DBColumn
		Me.columnLastModifiedDate.DBIsRequired = False

		Me.columnName = New FENSALIXDataColumn("Name", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("da7d5e81-20f6-43fa-99a7-4fa4a96f294b"))
		MyBase.Columns.Add(Me.columnName)
		Me.columnName.ColumnType = ColumnType.DBColumn
		Me.columnName.DBIsRequired = True
		' ADO.NET rejects a longer string when it is stored in this column, so a 129-character
		' name throws.
		Me.columnName.MaxLength = 128

		Me.columnRDLName = New FENSALIXDataColumn("RDLName", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("7d8d52dc-b054-44cf-8853-f7eddd66dc00"))
		MyBase.Columns.Add(Me.columnRDLName)
		Me.columnRDLName.ColumnType = ColumnType.DBColumn
		Me.columnRDLName.DBIsRequired = False
		' Same 128-character limit as Name.
		Me.columnRDLName.MaxLength = 128

		' The True argument makes this the table's primary key. A duplicate GaugeShapeID raises a
		' ConstraintException, and Rows.Find in FindByGaugeShapeID searches on this column.
		Me.Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_Report_GaugeShape", New System.Data.DataColumn() {Me.columnGaugeShapeID}, True))
		' Runs last. Every field already points at a column of this table, so InitVars' ownership
		' test fails and it changes nothing during construction.
		Me.InitVars()
	End Sub

	''' <summary>
	''' Makes the table create FENSALIX_Report_GaugeShapeRow instances. The cast in
	''' FindByGaugeShapeID relies on this.
	''' </summary>
	Protected Overrides Overloads Function NewRowFromBuilder(builder As System.Data.DataRowBuilder) As System.Data.DataRow
		' ADO.NET calls this for each new or loaded row, so every row in the table is this typed
		' row.
		Return New FENSALIX_Report_GaugeShapeRow(builder)
	End Function

	''' <summary>
	''' Searches on the primary key set in InitClass and returns Nothing when no row has that Guid.
	''' Rows.Find throws MissingPrimaryKeyException if the table has no primary key.
	''' </summary>
	Public Function FindByGaugeShapeID(GaugeShapeID As Guid) As FENSALIX_Report_GaugeShapeRow
		Return CType(MyBase.Rows.Find(New [Object]() {GaugeShapeID}), FENSALIX_Report_GaugeShapeRow)
	End Function

End Class

''' <summary>
''' Typed row. Every property reads through FENSALIXDataTypeConverter and writes through
''' SetRowItemData, using the column from the owning table's getter. A property therefore follows
''' any re-binding done by that getter.
''' </summary>
<System.Diagnostics.DebuggerStepThrough> _
Public Class FENSALIX_Report_GaugeShapeRow
	Inherits FENSALIXTypedDataRowBase(Of FENSALIX_Report_GaugeShapeDataTable)

	''' <summary>
	''' Built by the table's NewRowFromBuilder from the builder that ADO.NET supplies.
	''' </summary>
	Protected Friend Sub New(rb As System.Data.DataRowBuilder)
		MyBase.New(rb)
	End Sub

	''' <summary>
	''' Byte array read and written through the lazily re-bound CustomImageColumn.
	''' </summary>
	Public Property CustomImage As Byte()
		Get
			Return (FENSALIXDataTypeConverter.Convert(Of Byte())(Me.GetItemData(Me.Table.CustomImageColumn)))
		End Get
		Set(Value As Byte())
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.CustomImageColumn, Value)
		End Set
	End Property
	''' <summary>
	''' Value-type columns are exposed as Nullable so the property can hold no value; turning the
	''' stored item into that type is left to FindByGaugeShapeID's counterpart here,
	''' FENSALIXDataTypeConverter.
	''' </summary>
	Public Property GaugeAspectRatio As Nullable(Of Decimal)
		Get
			Return (FENSALIXDataTypeConverter.Convert(Of Nullable(Of Decimal))(Me.GetItemData(Me.Table.GaugeAspectRatioColumn)))
		End Get
		Set(Value As Nullable(Of Decimal))
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.GaugeAspectRatioColumn, Value)
		End Set
	End Property
	Public Property GaugeMargin As Nullable(Of Short)
		Get
			Return (FENSALIXDataTypeConverter.Convert(Of Nullable(Of Short))(Me.GetItemData(Me.Table.GaugeMarginColumn)))
		End Get
		Set(Value As Nullable(Of Short))
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.GaugeMarginColumn, Value)
		End Set
	End Property
	Public Property GaugeOffsetY As Nullable(Of Short)
		Get
			Return (FENSALIXDataTypeConverter.Convert(Of Nullable(Of Short))(Me.GetItemData(Me.Table.GaugeOffsetYColumn)))
		End Get
		Set(Value As Nullable(Of Short))
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.GaugeOffsetYColumn, Value)
		End Set
	End Property
	''' <summary>
	''' Only 0 through 255 fit the Byte column behind this property.
	''' </summary>
	Public Property GaugeRadius As Nullable(Of Byte)
		Get
			Return (FENSALIXDataTypeConverter.Convert(Of Nullable(Of Byte))(Me.GetItemData(Me.Table.GaugeRadiusColumn)))
		End Get
		Set(Value As Nullable(Of Byte))
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.GaugeRadiusColumn, Value)
		End Set
	End Property
	''' <summary>
	''' Nullable here although the column has AllowDBNull False, so the table still refuses to add a
	''' row whose key is left as DBNull.
	''' </summary>
	Public Property GaugeShapeID As Nullable(Of Guid)
		Get
			Return (FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(Me.GetItemData(Me.Table.GaugeShapeIDColumn)))
		End Get
		Set(Value As Nullable(Of Guid))
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.GaugeShapeIDColumn, Value)
		End Set
	End Property
	Public Property GaugeStartAngle As Nullable(Of Short)
		Get
			Return (FENSALIXDataTypeConverter.Convert(Of Nullable(Of Short))(Me.GetItemData(Me.Table.GaugeStartAngleColumn)))
		End Get
		Set(Value As Nullable(Of Short))
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.GaugeStartAngleColumn, Value)
		End Set
	End Property
	Public Property GaugeSweepAngle As Nullable(Of Short)
		Get
			Return (FENSALIXDataTypeConverter.Convert(Of Nullable(Of Short))(Me.GetItemData(Me.Table.GaugeSweepAngleColumn)))
		End Get
		Set(Value As Nullable(Of Short))
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.GaugeSweepAngleColumn, Value)
		End Set
	End Property
	''' <summary>
	''' Reads through IsFixedColumn, which returns the cached field without any FindColumn fallback.
	''' </summary>
	Public Property IsFixed As Nullable(Of Boolean)
		Get
			Return (FENSALIXDataTypeConverter.Convert(Of Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsFixedColumn)))
		End Get
		Set(Value As Nullable(Of Boolean))
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsFixedColumn, Value)
		End Set
	End Property
	Public Property LastModifiedDate As Nullable(Of Date)
		Get
			Return (FENSALIXDataTypeConverter.Convert(Of Nullable(Of Date))(Me.GetItemData(Me.Table.LastModifiedDateColumn)))
		End Get
		Set(Value As Nullable(Of Date))
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.LastModifiedDateColumn, Value)
		End Set
	End Property
	''' <summary>
	''' Reads through NameColumn, which returns the cached field without FindColumn. Writes are
	''' bound by the column's 128-character limit.
	''' </summary>
	Public Property Name As String
		Get
			Return (FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.NameColumn)))
		End Get
		Set(Value As String)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.NameColumn, Value)
		End Set
	End Property
	''' <summary>
	''' Same 128-character limit as Name, but through a getter that re-binds lazily.
	''' </summary>
	Public Property RDLName As String
		Get
			Return (FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.RDLNameColumn)))
		End Get
		Set(Value As String)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.RDLNameColumn, Value)
		End Set
	End Property

End Class

''' <summary>
''' Typed table and row classes for the CCC_vReferencedFiles data source. The base table's
''' constructor runs InitClass, which reuses or creates each column with its type, metadata GUID and
''' settings and then calls InitVars. Column accessor properties cache those columns and look them
''' up again when the cached one is missing or belongs to another table. CCC_vReferencedFilesRow
''' reads and writes every value through those accessors, converting on read with
''' CCCDataTypeConverter and writing with CCCDataSetLibrary. The outer class adds only its
''' constructors and a pass-through select-text hook.
''' </summary>
Public Class CCC_vReferencedFilesDataTable
	Inherits baseCCC_vReferencedFilesDataTable

	<Obsolete("Use CCCObjectFactory to create this DataTable")>
	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' The Boolean is unused and only separates this constructor from the Obsolete one, so derived
	''' classes can call it without the warning.
	''' </summary>
	Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
		MyBase.New()
	End Sub

	''' <summary>
	''' Calls the base with the built text and adds nothing of its own.
	''' </summary>
	Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
		MyBase.JustBuiltSelectCommandText(CommandText)

		
	End Sub
   End Class
   
   ''' <summary>
   ''' DebuggerStepThrough makes the debugger step over this class's members instead of into them,
   ''' including the column accessors and InitClass.
   ''' </summary>
   <System.Diagnostics.DebuggerStepThrough()> _
   Public Class baseCCC_vReferencedFilesDataTable
       Inherits FENSALIXTypedDataTableBase(Of CCC_vReferencedFilesRow, EvlaVan.TorbeRel.VallaDor.DataAccess.FENSALIXDataTableAdapter)
       
       ''' <summary>
       ''' Column fields are filled by InitClass, rebound by InitVars and refreshed lazily by the
       ''' accessor properties. The Date column's members carry a leading underscore, while the
       ''' column itself is named "Date".
       ''' </summary>
       Private column_Date As CCCDataColumn
       
       Private columnEntityID As CCCDataColumn
       
       Private columnEntityType As CCCDataColumn
       
       Private columnFileID As CCCDataColumn
       
       Private columnLinkedTo As CCCDataColumn
       
       Private columnLinkedToDescription As CCCDataColumn
       
       ''' <summary>
       ''' Only forwards to the base handler; no column-change logic is added.
       ''' </summary>
       Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
           MyBase.OnColumnChanged(e)
           
       End Sub
       
       ''' <summary>
       ''' Friend, so only code in this assembly can call it; the outer class reaches it through
       ''' MyBase.New(). InitClass runs here so all six columns exist before any row is built.
       ''' </summary>
       Friend Sub New()
           MyBase.New("CCC_vReferencedFiles")
           InitClass
       End Sub
       
       ''' <summary>
       ''' A new Guid is parsed from the same literal on each read, so callers always get an equal
       ''' value; it is not stored in a field.
       ''' </summary>
       Public Overrides ReadOnly Property DataSourceID() As Guid
           Get
               Return New Guid("6f50afcb-9a24-47e6-9de6-d0952daa794c")
           End Get
       End Property
       
       Public ReadOnly Property _DateColumn As CCCDataColumn
           Get
               ' Not applies to the whole Is comparison, so the column is looked up again when the
               ' field is Nothing or its Table is another instance. OrElse skips the Table read
               ' when the field is Nothing.
               If ((Me.column_Date Is Nothing)  _
                           OrElse (Not (Me.column_Date.Table) Is Me)) Then 
                   Me.column_Date = Me.FindColumn("Date", True)
               End If
               Return Me.column_Date
           End Get
       End Property
       
       Public ReadOnly Property EntityIDColumn As CCCDataColumn
           Get
               If ((Me.columnEntityID Is Nothing)  _
                           OrElse (Not (Me.columnEntityID.Table) Is Me)) Then 
                   Me.columnEntityID = Me.FindColumn("EntityID", True)
               End If
               Return Me.columnEntityID
           End Get
       End Property
       
       ''' <summary>
       ''' Like the other accessors, this re-resolves the cached field by name when it belongs
       ''' to another table.
       ''' </summary>
       Public ReadOnly Property EntityTypeColumn As CCCDataColumn
           Get
               If ((Me.columnEntityType Is Nothing)  _
                           OrElse (Not (Me.columnEntityType.Table) Is Me)) Then 
                   Me.columnEntityType = Me.FindColumn("EntityType", True)
               End If
               Return Me.columnEntityType
           End Get
       End Property
       
       ''' <summary>
       ''' Same as EntityTypeColumn: the cached field is re-resolved when it belongs to another table.
       ''' </summary>
       Public ReadOnly Property FileIDColumn As CCCDataColumn
           Get
               If ((Me.columnFileID Is Nothing)  _
                           OrElse (Not (Me.columnFileID.Table) Is Me)) Then 
                   Me.columnFileID = Me.FindColumn("FileID", True)
               End If
               Return Me.columnFileID
           End Get
       End Property
       
       Public ReadOnly Property LinkedToColumn As CCCDataColumn
           Get
               If ((Me.columnLinkedTo Is Nothing)  _
                           OrElse (Not (Me.columnLinkedTo.Table) Is Me)) Then 
                   Me.columnLinkedTo = Me.FindColumn("LinkedTo", True)
               End If
               Return Me.columnLinkedTo
           End Get
       End Property
       
       Public ReadOnly Property LinkedToDescriptionColumn As CCCDataColumn
           Get
               If ((Me.columnLinkedToDescription Is Nothing)  _
                           OrElse (Not (Me.columnLinkedToDescription.Table) Is Me)) Then 
                   Me.columnLinkedToDescription = Me.FindColumn("LinkedToDescription", True)
               End If
               Return Me.columnLinkedToDescription
           End Get
       End Property
       
       ''' <summary>
       ''' Rebinds every field to the column of that name in this table's own Columns collection and
       ''' reapplies its metadata GUID, ColumnType and DBIsRequired. The single check on column_Date
       ''' gates all six columns: when InitClass has just added column_Date, its Table is this
       ''' instance and the block is skipped.
       ''' </summary>
       Public Overrides Sub InitVars()
           If (Not (Me.column_Date.Table) Is Me) Then 
               ' The DataColumnCollection name indexer returns Nothing for a missing column, which
               ' the following check handles. CType would throw if the column found is not a
               ' CCCDataColumn.
               Me.column_Date = CType(MyBase.Columns("Date"),CCCDataColumn)
               If (Not (Me.column_Date) Is Nothing) Then 
                   Me.column_Date.DataSourceColumnID = New Guid("1b0ae801-956f-4447-8da0-5a364e682bf2")
                   Me.column_Date.ColumnType = CType(1,Nullable(Of ColumnType))
                   Me.column_Date.DBIsRequired = CType(false,Nullable(Of Boolean))
               End If
               Me.columnEntityID = CType(MyBase.Columns("EntityID"),CCCDataColumn)
               If (Not (Me.columnEntityID) Is Nothing) Then 
                   Me.columnEntityID.DataSourceColumnID = New Guid("2fa21949-f0f8-4620-8e1f-e33824f234b6")
                   Me.columnEntityID.ColumnType = CType(1,Nullable(Of ColumnType))
                   Me.columnEntityID.DBIsRequired = CType(false,Nullable(Of Boolean))
               End If
               Me.columnEntityType = CType(MyBase.Columns("EntityType"),CCCDataColumn)
               ' EntityType and FileID are the only columns marked DBIsRequired True, both here
               ' and in InitClass.
               If (Not (Me.columnEntityType) Is Nothing) Then 
                   Me.columnEntityType.DataSourceColumnID = New Guid("4ba7eb81-bcf4-4233-bd0c-eb6eddcb4a23")
                   Me.columnEntityType.ColumnType = CType(1,Nullable(Of ColumnType))
                   Me.columnEntityType.DBIsRequired = CType(true,Nullable(Of Boolean))
               End If
               Me.columnFileID = CType(MyBase.Columns("FileID"),CCCDataColumn)
               If (Not (Me.columnFileID) Is Nothing) Then 
                   Me.columnFileID.DataSourceColumnID = New Guid("61f51943-95e1-4a44-9241-9c35253c2378")
                   Me.columnFileID.ColumnType = CType(1,Nullable(Of ColumnType))
                   Me.columnFileID.DBIsRequired = CType(true,Nullable(Of Boolean))
               End If
               Me.columnLinkedTo = CType(MyBase.Columns("LinkedTo"),CCCDataColumn)
               If (Not (Me.columnLinkedTo) Is Nothing) Then 
                   Me.columnLinkedTo.DataSourceColumnID = New Guid("efa523e5-1a04-4a1d-bcb9-6d6b7a4e3688")
                   Me.columnLinkedTo.ColumnType = CType(5,Nullable(Of ColumnType))
                   Me.columnLinkedTo.DBIsRequired = CType(false,Nullable(Of Boolean))
               End If
               Me.columnLinkedToDescription = CType(MyBase.Columns("LinkedToDescription"),CCCDataColumn)
               If (Not (Me.columnLinkedToDescription) Is Nothing) Then 
                   Me.columnLinkedToDescription.DataSourceColumnID = New Guid("f0e0bf42-063c-44cf-92a9-0f3227748a85")
                   Me.columnLinkedToDescription.ColumnType = CType(5,Nullable(Of ColumnType))
                   Me.columnLinkedToDescription.DBIsRequired = CType(false,Nullable(Of Boolean))
               End If
           End If
       End Sub
       
       ''' <summary>
       ''' Handles each of the six columns the same way. A column already present under that name is
       ''' kept as it is. Otherwise a new one is built with its .NET type and metadata GUID, added,
       ''' and only then given ColumnType, DBIsRequired and, for strings, MaxLength.
       ''' </summary>
       Private Sub InitClass()
           Me.CanRemoveColumnsNotNeeded = true
           ' The false argument differs from the True the accessors pass; a Nothing result here
           ' leads to creating the column.
           Me.column_Date = MyBase.FindColumn("Date", false)
           If (Me.column_Date Is Nothing) Then 
               ' MappingType.Element writes the column as an XML element when the table is
               ' serialised as XML.
               Me.column_Date = New CCCDataColumn("Date", GetType(Date), Nothing, System.Data.MappingType.Element, New Guid("1b0ae801-956f-4447-8da0-5a364e682bf2"))
               ' Adding the column before its metadata is set also sets its Table to this
               ' instance, which is the value the accessors and InitVars compare against.
               MyBase.Columns.Add(Me.column_Date)
               Me.column_Date.ColumnType = CType(1,Nullable(Of ColumnType))
               Me.column_Date.DBIsRequired = CType(false,Nullable(Of Boolean))
           End If
           Me.columnEntityID = MyBase.FindColumn("EntityID", false)
           If (Me.columnEntityID Is Nothing) Then 
               Me.columnEntityID = New CCCDataColumn("EntityID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("2fa21949-f0f8-4620-8e1f-e33824f234b6"))
               MyBase.Columns.Add(Me.columnEntityID)
               Me.columnEntityID.ColumnType = CType(1,Nullable(Of ColumnType))
               Me.columnEntityID.DBIsRequired = CType(false,Nullable(Of Boolean))
           End If
           Me.columnEntityType = MyBase.FindColumn("EntityType", false)
           If (Me.columnEntityType Is Nothing) Then 
               Me.columnEntityType = New CCCDataColumn("EntityType", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("4ba7eb81-bcf4-4233-bd0c-eb6eddcb4a23"))
               MyBase.Columns.Add(Me.columnEntityType)
               Me.columnEntityType.ColumnType = CType(1,Nullable(Of ColumnType))
               Me.columnEntityType.DBIsRequired = CType(true,Nullable(Of Boolean))
               ' Caps EntityType at 18 characters; LinkedTo and LinkedToDescription below get
               ' 4000.
               Me.columnEntityType.MaxLength = 18
           End If
           Me.columnFileID = MyBase.FindColumn("FileID", false)
           If (Me.columnFileID Is Nothing) Then 
               Me.columnFileID = New CCCDataColumn("FileID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("61f51943-95e1-4a44-9241-9c35253c2378"))
               MyBase.Columns.Add(Me.columnFileID)
               Me.columnFileID.ColumnType = CType(1,Nullable(Of ColumnType))
               Me.columnFileID.DBIsRequired = CType(true,Nullable(Of Boolean))
           End If
           Me.columnLinkedTo = MyBase.FindColumn("LinkedTo", false)
           If (Me.columnLinkedTo Is Nothing) Then 
               Me.columnLinkedTo = New CCCDataColumn("LinkedTo", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("efa523e5-1a04-4a1d-bcb9-6d6b7a4e3688"))
               MyBase.Columns.Add(Me.columnLinkedTo)
               Me.columnLinkedTo.ColumnType = CType(5,Nullable(Of ColumnType))
               Me.columnLinkedTo.DBIsRequired = CType(false,Nullable(Of Boolean))
               Me.columnLinkedTo.MaxLength = 4000
           End If
           Me.columnLinkedToDescription = MyBase.FindColumn("LinkedToDescription", false)
           If (Me.columnLinkedToDescription Is Nothing) Then 
               Me.columnLinkedToDescription = New CCCDataColumn("LinkedToDescription", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("f0e0bf42-063c-44cf-92a9-0f3227748a85"))
               MyBase.Columns.Add(Me.columnLinkedToDescription)
               Me.columnLinkedToDescription.ColumnType = CType(5,Nullable(Of ColumnType))
               Me.columnLinkedToDescription.DBIsRequired = CType(false,Nullable(Of Boolean))
               Me.columnLinkedToDescription.MaxLength = 4000
           End If
           ' Runs last, after all six fields are set, so its column_Date check reads a non-null
           ' field.
           Me.InitVars
       End Sub
       
       ''' <summary>
       ''' DataTable calls this when building rows, for example from NewRow, so each row of this
       ''' table is a CCC_vReferencedFilesRow and casts to it succeed.
       ''' </summary>
       Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As Global.System.Data.DataRow
           Return New CCC_vReferencedFilesRow(builder)
       End Function
       
   End Class
   
   ''' <summary>
   ''' Each property goes through the table's accessor on every get and set, so it follows the
   ''' column currently bound to its own table.
   ''' </summary>
   <System.Diagnostics.DebuggerStepThrough()> _
   Public Class CCC_vReferencedFilesRow
       Inherits FENSALIXTypedDataRowBase(Of CCC_vReferencedFilesDataTable)
       
       ''' <summary>
       ''' Protected Friend: reached from NewRowFromBuilder with the builder the DataTable supplies.
       ''' </summary>
       Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
           MyBase.New(rb)
       End Sub
       
       Public Property _Date As Nullable(Of Date)
           Get
               ' The raw value from GetItemData is converted to Nullable(Of Date). The Guid
               ' columns below use Nullable(Of Guid), and the string columns convert to String.
               Return CCCDataTypeConverter.Convert(Of Nullable(Of Date))(Me.GetItemData(Me.Table._DateColumn))
           End Get
           Set
               ' Writes through CCCDataSetLibrary rather than assigning the item directly; every
               ' setter below does the same.
               CCCDataSetLibrary.SetRowItemData(Me, Me.Table._DateColumn, value)
           End Set
       End Property
       
       Public Property EntityID As Nullable(Of Guid)
           Get
               Return CCCDataTypeConverter.Convert(Of Nullable(Of Guid))(Me.GetItemData(Me.Table.EntityIDColumn))
           End Get
           Set
               CCCDataSetLibrary.SetRowItemData(Me, Me.Table.EntityIDColumn, value)
           End Set
       End Property
       
       Public Property EntityType As String
           Get
               Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.EntityTypeColumn))
           End Get
           Set
               CCCDataSetLibrary.SetRowItemData(Me, Me.Table.EntityTypeColumn, value)
           End Set
       End Property
       
       Public Property FileID As Nullable(Of Guid)
           Get
               Return CCCDataTypeConverter.Convert(Of Nullable(Of Guid))(Me.GetItemData(Me.Table.FileIDColumn))
           End Get
           Set
               CCCDataSetLibrary.SetRowItemData(Me, Me.Table.FileIDColumn, value)
           End Set
       End Property
       
       Public Property LinkedTo As String
           Get
               Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.LinkedToColumn))
           End Get
           Set
               CCCDataSetLibrary.SetRowItemData(Me, Me.Table.LinkedToColumn, value)
           End Set
       End Property
       
       Public Property LinkedToDescription As String
           Get
               Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.LinkedToDescriptionColumn))
           End Get
           Set
               CCCDataSetLibrary.SetRowItemData(Me, Me.Table.LinkedToDescriptionColumn, value)
           End Set
       End Property
       
   End Class
   

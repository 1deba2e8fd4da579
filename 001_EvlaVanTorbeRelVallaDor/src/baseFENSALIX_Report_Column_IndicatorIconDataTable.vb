' Defines the typed DataTable for report column indicator icon rules and its typed row. The
' constructor passes the table name to the base, and InitClass builds twelve columns, each with a
' CLR type, a data-source column Guid, a column type and a required flag, then makes
' ReportColumnIndicatorIconID the primary key. InitVars re-binds the column fields by name when
' they belong to another table and re-applies the same metadata. Rows reach their values through
' the table's column properties, three of which look their column up again on demand.
Option Explicit On
Option Strict On
Option Infer Off

<System.Diagnostics.DebuggerStepThrough()> Public Class baseFENSALIX_Report_Column_IndicatorIconDataTable
  Inherits FENSALIXTypedDataTableBase(Of FENSALIX_Report_Column_IndicatorIconRow, EvlaVan.TorbeRel.VallaDor.DataAccess.FENSALIXDataTableAdapter)

  ''' <summary>
  ''' Cached column objects, set by InitClass and re-bound by InitVars; most column getters return
  ''' them without checking which table they belong to.
  ''' </summary>
  Private columnColour As FENSALIXDataColumn
  Private columnIsOnChart As FENSALIXDataColumn
  Private columnLastModifiedDate As FENSALIXDataColumn
  Private columnMaxValue As FENSALIXDataColumn
  Private columnMinValue As FENSALIXDataColumn
  Private columnRDLIndicatorStyleName As FENSALIXDataColumn
  Private columnReportColumnCaption As FENSALIXDataColumn
  Private columnReportColumnID As FENSALIXDataColumn
  Private columnReportColumnIndicatorIconID As FENSALIXDataColumn
  Private columnReportID As FENSALIXDataColumn
  Private columnReportIndicatorIcon As FENSALIXDataColumn
  Private columnReportIndicatorIconID As FENSALIXDataColumn

  ''' <summary>
  ''' Only forwards to the base, so column-change handling stays with FENSALIXTypedDataTableBase.
  ''' </summary>
  Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
    MyBase.OnColumnChanged(e)
  End Sub

  ''' <summary>
  ''' Friend, so only code in this assembly can create the table. The base receives the DataTable
  ''' name, which differs from this class's name, and InitClass must run afterwards because it adds
  ''' columns to the base Columns collection.
  ''' </summary>
  Friend Sub New()
    MyBase.New("CCC_Report_Column_IndicatorIcon")
    InitClass()
  End Sub

  ''' <summary>
  ''' A constant Guid, the same for every instance, that identifies this table's data source to the
  ''' base, just as each column carries its own DataSourceColumnID.
  ''' </summary>
  Public Overrides ReadOnly Property DataSourceID() As Guid
    Get
      Return New Guid("87794783-556e-4bd6-8936-0aa44c5b996c")
    End Get
  End Property

  ''' <summary>
  ''' Returns the cached field directly, with no check that it still belongs to this table; compare
  ''' LastModifiedDateColumn below.
  ''' </summary>
  Public ReadOnly Property ColourColumn() As FENSALIXDataColumn
    Get
      Return columnColour
    End Get
  End Property

  Public ReadOnly Property IsOnChartColumn() As FENSALIXDataColumn
    Get
      Return columnIsOnChart
    End Get
  End Property

  Public ReadOnly Property LastModifiedDateColumn() As FENSALIXDataColumn
    Get
      ' Unlike most getters, this one resolves the column again by name through FindColumn when
      ' the field is Nothing or points at a column of another table, then caches the result, so it
      ' keeps working after InitVars left the field Nothing or the columns were replaced.
      If columnLastModifiedDate Is Nothing OrElse columnLastModifiedDate.Table IsNot Me Then columnLastModifiedDate = FindColumn("LastModifiedDate", True)
      Return columnLastModifiedDate
    End Get
  End Property

  Public ReadOnly Property MaxValueColumn() As FENSALIXDataColumn
    Get
      Return columnMaxValue
    End Get
  End Property

  Public ReadOnly Property MinValueColumn() As FENSALIXDataColumn
    Get
      Return columnMinValue
    End Get
  End Property

  Public ReadOnly Property RDLIndicatorStyleNameColumn() As FENSALIXDataColumn
    Get
      ' Same lazy re-lookup as LastModifiedDateColumn, keyed on the name RDLIndicatorStyleName.
      If columnRDLIndicatorStyleName Is Nothing OrElse columnRDLIndicatorStyleName.Table IsNot Me Then columnRDLIndicatorStyleName = FindColumn("RDLIndicatorStyleName", True)
      Return columnRDLIndicatorStyleName
    End Get
  End Property

  Public ReadOnly Property ReportColumnCaptionColumn() As FENSALIXDataColumn
    Get
      Return columnReportColumnCaption
    End Get
  End Property

  Public ReadOnly Property ReportColumnIDColumn() As FENSALIXDataColumn
    Get
      ' Same lazy re-lookup, keyed on the name ReportColumnID.
      If columnReportColumnID Is Nothing OrElse columnReportColumnID.Table IsNot Me Then columnReportColumnID = FindColumn("ReportColumnID", True)
      Return columnReportColumnID
    End Get
  End Property

  Public ReadOnly Property ReportColumnIndicatorIconIDColumn() As FENSALIXDataColumn
    Get
      Return columnReportColumnIndicatorIconID
    End Get
  End Property

  Public ReadOnly Property ReportIDColumn() As FENSALIXDataColumn
    Get
      Return columnReportID
    End Get
  End Property

  Public ReadOnly Property ReportIndicatorIconColumn() As FENSALIXDataColumn
    Get
      Return columnReportIndicatorIcon
    End Get
  End Property

  Public ReadOnly Property ReportIndicatorIconIDColumn() As FENSALIXDataColumn
    Get
      Return columnReportIndicatorIconID
    End Get
  End Property



  ''' <summary>
  ''' Points every column field at the column of the same name in this table's Columns collection
  ''' and re-applies the DataSourceColumnID, ColumnType and DBIsRequired values that InitClass set.
  ''' It sets only these three; MaxLength, AllowDBNull and the key constraint come from InitClass
  ''' alone.
  ''' </summary>
  Public Overrides Sub InitVars()
    ' Colour acts as the marker: if its field already belongs to this table, all fields are
    ' treated as current and nothing is done. When InitClass calls this method, the fields were
    ' just added to Me, so the call changes nothing.
    If columnColour.Table IsNot Me Then
      ' The Columns indexer returns Nothing for a name the table lacks, so each guarded block lets
      ' a column be absent and leaves its field Nothing for a later lookup.
      columnColour = CType(MyBase.Columns("Colour"), FENSALIXDataColumn)
      If columnColour IsNot Nothing Then
        ' These Guids must match the ones passed to the constructors in InitClass, or a re-bound
        ' column would report a different data source column.
        columnColour.DataSourceColumnID = New Guid("020e0e4f-e26b-4e11-84a9-bb0de3f8f932")
        columnColour.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
        columnColour.DBIsRequired = True
      End If
      columnIsOnChart = CType(MyBase.Columns("IsOnChart"), FENSALIXDataColumn)
      If columnIsOnChart IsNot Nothing Then
        columnIsOnChart.DataSourceColumnID = New Guid("1f3d2334-3e89-48b1-a1fd-019fb9e2881d")
        columnIsOnChart.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
        columnIsOnChart.DBIsRequired = True
      End If
      columnLastModifiedDate = CType(MyBase.Columns("LastModifiedDate"), FENSALIXDataColumn)
      If columnLastModifiedDate IsNot Nothing Then
        columnLastModifiedDate.DataSourceColumnID = New Guid("a6bb407e-9f1b-43b7-9e7e-a710b12fbfc9")
        columnLastModifiedDate.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
        ' LastModifiedDate is one of four columns marked not required, along with
        ' RDLIndicatorStyleName, ReportColumnID and ReportIndicatorIcon.
        columnLastModifiedDate.DBIsRequired = False
      End If
      columnMaxValue = CType(MyBase.Columns("MaxValue"), FENSALIXDataColumn)
      If columnMaxValue IsNot Nothing Then
        columnMaxValue.DataSourceColumnID = New Guid("3f5110cf-c4ab-4d79-a400-314e3ab2f0f3")
        columnMaxValue.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
        columnMaxValue.DBIsRequired = True
      End If
      columnMinValue = CType(MyBase.Columns("MinValue"), FENSALIXDataColumn)
      If columnMinValue IsNot Nothing Then
        columnMinValue.DataSourceColumnID = New Guid("dcaaae3f-7faf-4195-8ccd-2c75ebecc4fc")
        columnMinValue.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
        columnMinValue.DBIsRequired = True
      End If
      columnRDLIndicatorStyleName = CType(MyBase.Columns("RDLIndicatorStyleName"), FENSALIXDataColumn)
      If columnRDLIndicatorStyleName IsNot Nothing Then
        columnRDLIndicatorStyleName.DataSourceColumnID = New Guid("f87f57bf-bc04-41b1-9523-9407dfba3d07")
        columnRDLIndicatorStyleName.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
        columnRDLIndicatorStyleName.DBIsRequired = False
      End If
      columnReportColumnCaption = CType(MyBase.Columns("ReportColumnCaption"), FENSALIXDataColumn)
      If columnReportColumnCaption IsNot Nothing Then
        columnReportColumnCaption.DataSourceColumnID = New Guid("058c541b-a1a8-42d9-b90c-29216ff39266")
        columnReportColumnCaption.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
        columnReportColumnCaption.DBIsRequired = True
      End If
      columnReportColumnID = CType(MyBase.Columns("ReportColumnID"), FENSALIXDataColumn)
      If columnReportColumnID IsNot Nothing Then
        columnReportColumnID.DataSourceColumnID = New Guid("8ecddfb5-5ee9-47ff-9bd7-b48e03ce6a41")
        columnReportColumnID.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
        columnReportColumnID.DBIsRequired = False
      End If
      columnReportColumnIndicatorIconID = CType(MyBase.Columns("ReportColumnIndicatorIconID"), FENSALIXDataColumn)
      If columnReportColumnIndicatorIconID IsNot Nothing Then
        columnReportColumnIndicatorIconID.DataSourceColumnID = New Guid("5cfdfc20-4adf-4956-ae0a-dafeb456a5f6")
        columnReportColumnIndicatorIconID.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
        columnReportColumnIndicatorIconID.DBIsRequired = True
      End If
      columnReportID = CType(MyBase.Columns("ReportID"), FENSALIXDataColumn)
      If columnReportID IsNot Nothing Then
        columnReportID.DataSourceColumnID = New Guid("1edb04f3-9273-4e84-8271-97fc400c3a3f")
        columnReportID.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
        columnReportID.DBIsRequired = True
      End If
      columnReportIndicatorIcon = CType(MyBase.Columns("ReportIndicatorIcon"), FENSALIXDataColumn)
      If columnReportIndicatorIcon IsNot Nothing Then
        columnReportIndicatorIcon.DataSourceColumnID = New Guid("be3fd16b-92ad-4502-b4d1-c22ae397b478")
        columnReportIndicatorIcon.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
        columnReportIndicatorIcon.DBIsRequired = False
      End If
      columnReportIndicatorIconID = CType(MyBase.Columns("ReportIndicatorIconID"), FENSALIXDataColumn)
      If columnReportIndicatorIconID IsNot Nothing Then
        columnReportIndicatorIconID.DataSourceColumnID = New Guid("05ccf5b9-8af9-4f01-b444-2c6903bf631a")
        columnReportIndicatorIconID.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
        columnReportIndicatorIconID.DBIsRequired = True
      End If
    End If
  End Sub

  ''' <summary>
  ''' Builds the schema once per instance. For each column it creates a FENSALIXDataColumn with a
  ''' name, CLR type, element mapping and fixed Guid, and adds it to Columns before setting its
  ''' metadata. It then adds the key constraint and calls InitVars.
  ''' </summary>
  Private Sub InitClass()

    Me.CanRemoveColumnsNotNeeded = True
    ' Colour, MaxValue and MinValue hold Int32, IsOnChart holds Boolean and LastModifiedDate holds
    ' DateTime. The four ID columns hold Guid and the remaining three hold String. The row
    ' properties expose the value types as Nullable.
    columnColour = New FENSALIXDataColumn("Colour", GetType(System.Int32), Nothing, System.Data.MappingType.Element, New Guid("020e0e4f-e26b-4e11-84a9-bb0de3f8f932"))
    MyBase.Columns.Add(columnColour)
    columnColour.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
    columnColour.DBIsRequired = True
    columnIsOnChart = New FENSALIXDataColumn("IsOnChart", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New Guid("1f3d2334-3e89-48b1-a1fd-019fb9e2881d"))
    MyBase.Columns.Add(columnIsOnChart)
    columnIsOnChart.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
    columnIsOnChart.DBIsRequired = True
    columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New Guid("a6bb407e-9f1b-43b7-9e7e-a710b12fbfc9"))
    MyBase.Columns.Add(columnLastModifiedDate)
    columnLastModifiedDate.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
    columnLastModifiedDate.DBIsRequired = False
    columnMaxValue = New FENSALIXDataColumn("MaxValue", GetType(System.Int32), Nothing, System.Data.MappingType.Element, New Guid("3f5110cf-c4ab-4d79-a400-314e3ab2f0f3"))
    MyBase.Columns.Add(columnMaxValue)
    columnMaxValue.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
    columnMaxValue.DBIsRequired = True
    columnMinValue = New FENSALIXDataColumn("MinValue", GetType(System.Int32), Nothing, System.Data.MappingType.Element, New Guid("dcaaae3f-7faf-4195-8ccd-2c75ebecc4fc"))
    MyBase.Columns.Add(columnMinValue)
    columnMinValue.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
    columnMinValue.DBIsRequired = True
    columnRDLIndicatorStyleName = New FENSALIXDataColumn("RDLIndicatorStyleName", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("f87f57bf-bc04-41b1-9523-9407dfba3d07"))
    MyBase.Columns.Add(columnRDLIndicatorStyleName)
    columnRDLIndicatorStyleName.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
    columnRDLIndicatorStyleName.DBIsRequired = False
    ' String columns carry a MaxLength: 255 here and for ReportIndicatorIcon, and 128 for
    ' ReportColumnCaption. ADO.NET rejects a longer string when it is stored.
    columnRDLIndicatorStyleName.MaxLength = 255
    columnReportColumnCaption = New FENSALIXDataColumn("ReportColumnCaption", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("058c541b-a1a8-42d9-b90c-29216ff39266"))
    MyBase.Columns.Add(columnReportColumnCaption)
    columnReportColumnCaption.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
    columnReportColumnCaption.DBIsRequired = True
    columnReportColumnCaption.MaxLength = 128
    columnReportColumnID = New FENSALIXDataColumn("ReportColumnID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("8ecddfb5-5ee9-47ff-9bd7-b48e03ce6a41"))
    MyBase.Columns.Add(columnReportColumnID)
    columnReportColumnID.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
    columnReportColumnID.DBIsRequired = False
    columnReportColumnIndicatorIconID = New FENSALIXDataColumn("ReportColumnIndicatorIconID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("5cfdfc20-4adf-4956-ae0a-dafeb456a5f6"))
    MyBase.Columns.Add(columnReportColumnIndicatorIconID)
    columnReportColumnIndicatorIconID.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
    columnReportColumnIndicatorIconID.DBIsRequired = True
    ' Only this column sets AllowDBNull False here; the others keep the ADO.NET default of True,
    ' whatever their DBIsRequired flag says.
    columnReportColumnIndicatorIconID.AllowDBNull = False
    columnReportID = New FENSALIXDataColumn("ReportID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("1edb04f3-9273-4e84-8271-97fc400c3a3f"))
    MyBase.Columns.Add(columnReportID)
    columnReportID.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
    columnReportID.DBIsRequired = True
    columnReportIndicatorIcon = New FENSALIXDataColumn("ReportIndicatorIcon", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("be3fd16b-92ad-4502-b4d1-c22ae397b478"))
    MyBase.Columns.Add(columnReportIndicatorIcon)
    columnReportIndicatorIcon.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
    columnReportIndicatorIcon.DBIsRequired = False
    columnReportIndicatorIcon.MaxLength = 255
    columnReportIndicatorIconID = New FENSALIXDataColumn("ReportIndicatorIconID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("05ccf5b9-8af9-4f01-b444-2c6903bf631a"))
    MyBase.Columns.Add(columnReportIndicatorIconID)
    columnReportIndicatorIconID.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
    columnReportIndicatorIconID.DBIsRequired = True
    ' The True argument makes this the table's primary key, which is what Rows.Find in
    ' FindByReportColumnIndicatorIconID searches. Adding a second row with an existing
    ' ReportColumnIndicatorIconID raises a ConstraintException.
    Me.Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_Report_Column_IndicatorIcon", New DataColumn() {Me.columnReportColumnIndicatorIconID}, True))

    ' Runs after all columns exist, since InitVars dereferences columnColour before any check.
    Me.InitVars()

  End Sub

  ''' <summary>
  ''' Makes the table create the typed row class for new and loaded rows, so its rows can be cast to
  ''' FENSALIX_Report_Column_IndicatorIconRow.
  ''' </summary>
  Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
    Return New FENSALIX_Report_Column_IndicatorIconRow(builder)
  End Function
  ''' <summary>
  ''' Looks the key up in the primary-key index set by InitClass. Example: a Guid that matches no
  ''' row makes Find return Nothing, and CType passes Nothing through, so callers must test the
  ''' result.
  ''' </summary>
  Public Function FindByReportColumnIndicatorIconID(ByVal ReportColumnIndicatorIconID As System.Guid) As FENSALIX_Report_Column_IndicatorIconRow
    Return CType(MyBase.Rows.Find(New Object() {ReportColumnIndicatorIconID}), FENSALIX_Report_Column_IndicatorIconRow)
  End Function

End Class
''' <summary>
''' Typed access to one indicator icon rule. Getters convert the stored item through
''' FENSALIXDataTypeConverter and setters go through FENSALIXDataSetLibrary.SetRowItemData, with
''' value types exposed as Nullable.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> Public Class FENSALIX_Report_Column_IndicatorIconRow
  Inherits FENSALIXTypedDataRowBase(Of FENSALIX_Report_Column_IndicatorIconDataTable)


  ''' <summary>
  ''' Reached from the table's NewRowFromBuilder; the builder ties the row to its table.
  ''' </summary>
  Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
    MyBase.New(rb)
  End Sub

  ''' <summary>
  ''' Each property reads through the typed table's column accessor. For LastModifiedDate,
  ''' RDLIndicatorStyleName and ReportColumnID the accessor can find the column again by name, while
  ''' the other properties use the cached field.
  ''' </summary>
  Public Property Colour() As Global.System.Nullable(Of Int32)
    Get
      ' GetItemData supplies the stored item and FENSALIXDataTypeConverter turns it into
      ' Nullable(Of Int32); the setter hands the Nullable to SetRowItemData unchanged.
      Return FENSALIXDataTypeConverter.Convert(Of Global.System.Nullable(Of Int32))(Me.GetItemData(Me.Table.ColourColumn))
    End Get
    Set(ByVal value As System.Nullable(Of Integer))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ColourColumn, value)
    End Set
  End Property
  Public Property IsOnChart() As Global.System.Nullable(Of Boolean)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Global.System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsOnChartColumn))
    End Get
    Set(ByVal value As System.Nullable(Of Boolean))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsOnChartColumn, value)
    End Set
  End Property

  ''' <summary>
  ''' Reads through LastModifiedDateColumn, one of the getters that looks the column up again when
  ''' its cached field is stale.
  ''' </summary>
  Public Property LastModifiedDate() As Global.System.Nullable(Of Date)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Global.System.Nullable(Of Date))(Me.GetItemData(Me.Table.LastModifiedDateColumn))
    End Get
    Set(ByVal value As System.Nullable(Of Date))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.LastModifiedDateColumn, value)
    End Set
  End Property

  Public Property MaxValue() As Global.System.Nullable(Of Int32)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Global.System.Nullable(Of Int32))(Me.GetItemData(Me.Table.MaxValueColumn))
    End Get
    Set(ByVal value As System.Nullable(Of Integer))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.MaxValueColumn, value)
    End Set
  End Property
  Public Property MinValue() As Global.System.Nullable(Of Int32)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Global.System.Nullable(Of Int32))(Me.GetItemData(Me.Table.MinValueColumn))
    End Get
    Set(ByVal value As System.Nullable(Of Integer))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.MinValueColumn, value)
    End Set
  End Property
  ''' <summary>
  ''' String is a reference type, so there is no Nullable wrapper; what an empty item converts to
  ''' depends on FENSALIXDataTypeConverter.
  ''' </summary>
  Public Property RDLIndicatorStyleName() As Global.System.String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Global.System.String)(Me.GetItemData(Me.Table.RDLIndicatorStyleNameColumn))
    End Get
    Set(ByVal value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.RDLIndicatorStyleNameColumn, value)
    End Set
  End Property

  Public Property ReportColumnCaption() As Global.System.String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Global.System.String)(Me.GetItemData(Me.Table.ReportColumnCaptionColumn))
    End Get
    Set(ByVal value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ReportColumnCaptionColumn, value)
    End Set
  End Property

  Public Property ReportColumnID() As Global.System.Nullable(Of System.Guid)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Global.System.Nullable(Of Guid))(Me.GetItemData(Me.Table.ReportColumnIDColumn))
    End Get
    Set(ByVal value As Global.System.Nullable(Of System.Guid))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ReportColumnIDColumn, value)
    End Set
  End Property
  ''' <summary>
  ''' Exposed as Nullable like the others, though this column is the primary key with AllowDBNull
  ''' False; its value must be unique among the table's rows.
  ''' </summary>
  Public Property ReportColumnIndicatorIconID() As Global.System.Nullable(Of System.Guid)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Global.System.Nullable(Of Guid))(Me.GetItemData(Me.Table.ReportColumnIndicatorIconIDColumn))
    End Get
    Set(ByVal value As Global.System.Nullable(Of System.Guid))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ReportColumnIndicatorIconIDColumn, value)
    End Set
  End Property
  ''' <summary>
  ''' ReportID is marked required, unlike ReportColumnID, which may stay empty.
  ''' </summary>
  Public Property ReportID() As Global.System.Nullable(Of System.Guid)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Global.System.Nullable(Of Guid))(Me.GetItemData(Me.Table.ReportIDColumn))
    End Get
    Set(ByVal value As Global.System.Nullable(Of System.Guid))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ReportIDColumn, value)
    End Set
  End Property
  Public Property ReportIndicatorIcon() As Global.System.String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Global.System.String)(Me.GetItemData(Me.Table.ReportIndicatorIconColumn))
    End Get
    Set(ByVal value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ReportIndicatorIconColumn, value)
    End Set
  End Property

  ''' <summary>
  ''' Holds a Guid separate from ReportColumnIndicatorIconID; only the latter is the table key.
  ''' </summary>
  Public Property ReportIndicatorIconID() As Global.System.Nullable(Of System.Guid)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Global.System.Nullable(Of Guid))(Me.GetItemData(Me.Table.ReportIndicatorIconIDColumn))
    End Get
    Set(ByVal value As Global.System.Nullable(Of System.Guid))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ReportIndicatorIconIDColumn, value)
    End Set
  End Property

End Class

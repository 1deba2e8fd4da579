' Defines the typed in-memory table that holds data view column records. It has eighteen columns
' with fixed .NET types, identifiers and requirement flags, a primary key on DataViewColumnID, and
' it creates CCC_DataView_ColumnRow objects. The constructor names the table and runs InitClass,
' which builds every column, adds the key constraint and ends by calling InitVars. InitVars, and
' eight of the column properties, rebind the cached column fields by name when those fields no
' longer point at columns owned by this table. The other ten properties return the cached field
' unchanged. FindByDataViewColumnID depends on the primary key that InitClass adds.
Imports System
Imports System.Data
Imports System.Security.Permissions

''' <summary>
''' DebuggerStepThrough makes the debugger step over this class's members instead of into them when
''' stepping through calling code.
''' </summary>
<Global.System.Diagnostics.DebuggerStepThrough()> _
Public Class baseCCC_DataView_ColumnDataTable
    Inherits FENSALIXTypedDataTableBase(Of CCC_DataView_ColumnRow, CCC_DataView_ColumnDataTableAdapter)

    ''' <summary>
    ''' Cached references to this table's columns. InitClass fills them, InitVars can rebind them by
    ''' name, and the accessor properties below return them, some after a fresh lookup.
    ''' </summary>
    Private columnAutoAdjustFieldWidth As CCCDataColumn
    Private columnCaption As CCCDataColumn
    Private columnChartColumnType As CCCDataColumn
    Private columnColumnSets As CCCDataColumn
    Private columnColumnTotalAggregationTypeID As CCCDataColumn

    Private columnColumnWidth As CCCDataColumn
    Private columnDataViewColumnID As CCCDataColumn
    Private columnDataViewColumnName As CCCDataColumn
    Private columnDataViewColumnOrder As CCCDataColumn
    Private columnDataViewID As CCCDataColumn
    Private columnIncludeInChart As CCCDataColumn
    Private columnIsEditable As CCCDataColumn
    Private columnIsFixed As CCCDataColumn
    Private columnIsMultiLine As CCCDataColumn
    Private columnIsVisible As CCCDataColumn
    Private columnLastModifiedDate As CCCDataColumn
    Private columnUseIndicatorIcon As CCCDataColumn
    Private columnViewHeadingLevel As CCCDataColumn

    ''' <summary>
    ''' Adds no behaviour of its own; it only forwards the change event to the base table, so
    ''' column-change logic for this table would go here after the base call.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    ''' <summary>
    ''' Friend, so only code in the same assembly can create the table. InitClass must run before
    ''' anything else uses the instance, because every column property and FindByDataViewColumnID
    ''' rely on the fields and primary key it sets up.
    ''' </summary>
    Friend Sub New()
        MyBase.New("CCC_DataView_Column")
        InitClass()
    End Sub

    ''' <summary>
    ''' A new Guid is built from the same string on each call, so every call returns an equal value
    ''' that identifies this table's data source to the base class.
    ''' </summary>
    Public Overrides ReadOnly Property DataSourceID As System.Guid
        Get
            Return New System.Guid("70f64fb0-8a6d-421d-9f7c-9949e5f77889")
        End Get
    End Property

    ''' <summary>
    ''' Returns the cached column if it still belongs to this table. Otherwise, if the field is
    ''' Nothing or points at a column of another table, it looks the column up by name through
    ''' FindColumn and caches the result, so the next call skips the lookup.
    ''' </summary>
    Public ReadOnly Property AutoAdjustFieldWidthColumn() As CCCDataColumn
        Get
            If (Me.columnAutoAdjustFieldWidth Is Nothing) OrElse (Not Me.columnAutoAdjustFieldWidth.Table Is Me) Then
                Me.columnAutoAdjustFieldWidth = Me.FindColumn("AutoAdjustFieldWidth", True)
            End If
            Return Me.columnAutoAdjustFieldWidth
        End Get
    End Property

    ''' <summary>
    ''' Unlike the self-healing properties, this one returns the field exactly as InitClass or
    ''' InitVars left it, which is Nothing if InitVars found no "Caption" column.
    ''' </summary>
    Public ReadOnly Property CaptionColumn() As CCCDataColumn
        Get
            Return Me.columnCaption
        End Get
    End Property

    ''' <summary>
    ''' Uses the same lookup-and-cache pattern as AutoAdjustFieldWidthColumn, keyed on the name
    ''' "ChartColumnType".
    ''' </summary>
    Public ReadOnly Property ChartColumnTypeColumn() As CCCDataColumn
        Get
            If (Me.columnChartColumnType Is Nothing) OrElse (Not Me.columnChartColumnType.Table Is Me) Then
                Me.columnChartColumnType = Me.FindColumn("ChartColumnType", True)
            End If
            Return Me.columnChartColumnType
        End Get
    End Property

    Public ReadOnly Property ColumnSetsColumn() As CCCDataColumn
        Get
            If (Me.columnColumnSets Is Nothing) OrElse (Not Me.columnColumnSets.Table Is Me) Then
                Me.columnColumnSets = Me.FindColumn("ColumnSets", True)
            End If
            Return Me.columnColumnSets
        End Get
    End Property

    ''' <summary>
    ''' Rebinds by name when stale; the column holds a Byte, so values run from 0 to 255.
    ''' </summary>
    Public ReadOnly Property ColumnTotalAggregationTypeIDColumn() As CCCDataColumn
        Get
            If (Me.columnColumnTotalAggregationTypeID Is Nothing) OrElse (Not Me.columnColumnTotalAggregationTypeID.Table Is Me) Then
                Me.columnColumnTotalAggregationTypeID = Me.FindColumn("ColumnTotalAggregationTypeID", True)
            End If
            Return Me.columnColumnTotalAggregationTypeID
        End Get
    End Property

    ''' <summary>
    ''' Rebinds by name when stale; the column holds Int32 values and has no MaxLength or required
    ''' flag beyond DBIsRequired = False.
    ''' </summary>
    Public ReadOnly Property ColumnWidthColumn() As CCCDataColumn
        Get
            If (Me.columnColumnWidth Is Nothing) OrElse (Not Me.columnColumnWidth.Table Is Me) Then
                Me.columnColumnWidth = Me.FindColumn("ColumnWidth", True)
            End If
            Return Me.columnColumnWidth
        End Get
    End Property

    ''' <summary>
    ''' The primary key column. It is returned without any lookup, so it relies on the field set in
    ''' InitClass, and FindByDataViewColumnID searches on this column.
    ''' </summary>
    Public ReadOnly Property DataViewColumnIDColumn() As CCCDataColumn
        Get
            Return Me.columnDataViewColumnID
        End Get
    End Property

    Public ReadOnly Property DataViewColumnNameColumn() As CCCDataColumn
        Get
            Return Me.columnDataViewColumnName
        End Get
    End Property

    Public ReadOnly Property DataViewColumnOrderColumn() As CCCDataColumn
        Get
            Return Me.columnDataViewColumnOrder
        End Get
    End Property

    ''' <summary>
    ''' Rebinds by name when the cached column is Nothing or owned by another table; the column
    ''' holds a Guid and is not marked DBIsRequired.
    ''' </summary>
    Public ReadOnly Property DataViewIDColumn() As CCCDataColumn
        Get
            If (Me.columnDataViewID Is Nothing) OrElse (Not Me.columnDataViewID.Table Is Me) Then
                Me.columnDataViewID = Me.FindColumn("DataViewID", True)
            End If
            Return Me.columnDataViewID
        End Get
    End Property

    Public ReadOnly Property IncludeInChartColumn() As CCCDataColumn
        Get
            Return Me.columnIncludeInChart
        End Get
    End Property

    Public ReadOnly Property IsEditableColumn() As CCCDataColumn
        Get
            Return Me.columnIsEditable
        End Get
    End Property

    Public ReadOnly Property IsFixedColumn() As CCCDataColumn
        Get
            Return Me.columnIsFixed
        End Get
    End Property


    Public ReadOnly Property IsMultiLineColumn() As CCCDataColumn
        Get
            Return Me.columnIsMultiLine
        End Get
    End Property

    Public ReadOnly Property IsVisibleColumn() As CCCDataColumn
        Get
            Return Me.columnIsVisible
        End Get
    End Property

    ''' <summary>
    ''' Rebinds by name when stale; the column holds DateTime values and is not marked DBIsRequired.
    ''' </summary>
    Public ReadOnly Property LastModifiedDateColumn() As CCCDataColumn
        Get
            If (Me.columnLastModifiedDate Is Nothing) OrElse (Not Me.columnLastModifiedDate.Table Is Me) Then
                Me.columnLastModifiedDate = Me.FindColumn("LastModifiedDate", True)
            End If
            Return Me.columnLastModifiedDate
        End Get
    End Property

    Public ReadOnly Property UseIndicatorIconColumn() As CCCDataColumn
        Get
            Return Me.columnUseIndicatorIcon
        End Get
    End Property

    ''' <summary>
    ''' Rebinds by name when stale; the column holds a Byte, so heading levels are limited to 0 to
    ''' 255.
    ''' </summary>
    Public ReadOnly Property ViewHeadingLevelColumn() As CCCDataColumn
        Get
            If (Me.columnViewHeadingLevel Is Nothing) OrElse (Not Me.columnViewHeadingLevel.Table Is Me) Then
                Me.columnViewHeadingLevel = Me.FindColumn("ViewHeadingLevel", True)
            End If
            Return Me.columnViewHeadingLevel
        End Get
    End Property

    ''' <summary>
    ''' Re-reads each column field from the Columns collection by name and re-applies its Guid,
    ''' ColumnType and DBIsRequired. MaxLength and AllowDBNull are applied only in InitClass and are
    ''' not set again here.
    ''' </summary>
    Public Overrides Sub InitVars()
        ' The whole rebinding depends on this one field. If the cached AutoAdjustFieldWidth column
        ' still has this table as its Table, none of the eighteen fields is touched, even if
        ' another field is stale.
        If (Me.columnAutoAdjustFieldWidth.Table IsNot Me) Then
            ' Looking up a DataColumnCollection by a name it does not contain yields Nothing. The
            ' null checks that follow then skip the settings and leave the field Nothing.
            columnAutoAdjustFieldWidth = CType(Me.Columns("AutoAdjustFieldWidth"), CCCDataColumn)
            If (Not Me.columnAutoAdjustFieldWidth Is Nothing) Then
                ' Each Guid here must equal the one given to the same column in InitClass.
                ' Changing one side alone would give a column different identifiers depending on
                ' which path last set it.
                Me.columnAutoAdjustFieldWidth.DataSourceColumnID = New System.Guid("b21c3793-d8d9-41d9-ba30-4a838c53a692")
                Me.columnAutoAdjustFieldWidth.ColumnType = CType(1, ColumnType)
                Me.columnAutoAdjustFieldWidth.DBIsRequired = False
            End If
            columnCaption = CType(Me.Columns("Caption"), CCCDataColumn)
            If (Not columnCaption Is Nothing) Then
                columnCaption.DataSourceColumnID = New System.Guid("778eac9c-bfa9-4359-89c6-aa5765aa99e9")
                columnCaption.ColumnType = CType(1, ColumnType)
                ' Caption is flagged DBIsRequired, as in InitClass. The same ten columns are
                ' required on both paths, and the other eight are not.
                columnCaption.DBIsRequired = True
            End If
            columnChartColumnType = CType(Me.Columns("ChartColumnType"), CCCDataColumn)
            If (Not Me.columnChartColumnType Is Nothing) Then
                Me.columnChartColumnType.DataSourceColumnID = New System.Guid("97d9004c-2c39-4b68-a27a-acdc5f004919")
                Me.columnChartColumnType.ColumnType = CType(1, ColumnType)
                Me.columnChartColumnType.DBIsRequired = False
            End If
            columnColumnSets = CType(Me.Columns("ColumnSets"), CCCDataColumn)
            If (Not Me.columnColumnSets Is Nothing) Then
                Me.columnColumnSets.DataSourceColumnID = New System.Guid("f5006824-2aec-4ba0-88f1-2096080a60a1")
                Me.columnColumnSets.ColumnType = CType(1, ColumnType)
                Me.columnColumnSets.DBIsRequired = False
            End If
            columnColumnTotalAggregationTypeID = CType(Me.Columns("ColumnTotalAggregationTypeID"), CCCDataColumn)
            If (Not Me.columnColumnTotalAggregationTypeID Is Nothing) Then
                Me.columnColumnTotalAggregationTypeID.DataSourceColumnID = New System.Guid("9d8dc4b4-1967-4b27-a507-0e5f3cba9d08")
                Me.columnColumnTotalAggregationTypeID.ColumnType = CType(1, ColumnType)
                Me.columnColumnTotalAggregationTypeID.DBIsRequired = False
            End If
            columnColumnWidth = CType(Me.Columns("ColumnWidth"), CCCDataColumn)
            If (Not Me.columnColumnWidth Is Nothing) Then
                Me.columnColumnWidth.DataSourceColumnID = New System.Guid("25cec6c9-09ad-4d4b-94ac-baeb4487dd4b")
                Me.columnColumnWidth.ColumnType = CType(1, ColumnType)
                Me.columnColumnWidth.DBIsRequired = False
            End If
            ' DataViewColumnID is the primary key column from InitClass; rebinding it here only
            ' refreshes the field and does not touch the constraint.
            columnDataViewColumnID = CType(Me.Columns("DataViewColumnID"), CCCDataColumn)
            If (Not Me.columnDataViewColumnID Is Nothing) Then
                Me.columnDataViewColumnID.DataSourceColumnID = New System.Guid("a953c88f-b0f3-4130-aabf-aca6557f6558")
                Me.columnDataViewColumnID.ColumnType = CType(1, ColumnType)
                Me.columnDataViewColumnID.DBIsRequired = True
            End If
            columnDataViewColumnName = CType(Me.Columns("DataViewColumnName"), CCCDataColumn)
            If (Not Me.columnDataViewColumnName Is Nothing) Then
                Me.columnDataViewColumnName.DataSourceColumnID = New System.Guid("33583096-4aed-401f-93a5-fd9936b33f02")
                Me.columnDataViewColumnName.ColumnType = CType(1, ColumnType)
                Me.columnDataViewColumnName.DBIsRequired = True
            End If
            columnDataViewColumnOrder = CType(Me.Columns("DataViewColumnOrder"), CCCDataColumn)
            If (Not Me.columnDataViewColumnOrder Is Nothing) Then
                Me.columnDataViewColumnOrder.DataSourceColumnID = New System.Guid("8e3c4a86-a9ab-466a-add0-420f42d58390")
                Me.columnDataViewColumnOrder.ColumnType = CType(1, ColumnType)
                Me.columnDataViewColumnOrder.DBIsRequired = True
            End If
            columnDataViewID = CType(Me.Columns("DataViewID"), CCCDataColumn)
            If (Not Me.columnDataViewID Is Nothing) Then
                Me.columnDataViewID.DataSourceColumnID = New System.Guid("f896ce60-a7df-4e45-9f2d-f8716483f695")
                Me.columnDataViewID.ColumnType = CType(1, ColumnType)
                Me.columnDataViewID.DBIsRequired = False
            End If
            columnIncludeInChart = CType(Me.Columns("IncludeInChart"), CCCDataColumn)
            If (Not Me.columnIncludeInChart Is Nothing) Then
                Me.columnIncludeInChart.DataSourceColumnID = New System.Guid("e133462f-499d-4aa9-a361-3d622607f06d")
                Me.columnIncludeInChart.ColumnType = CType(1, ColumnType)
                Me.columnIncludeInChart.DBIsRequired = True
            End If
            columnIsEditable = CType(Me.Columns("IsEditable"), CCCDataColumn)
            If (Not Me.columnIsEditable Is Nothing) Then
                Me.columnIsEditable.DataSourceColumnID = New System.Guid("754d259d-3fb3-429d-9cfa-6631508be8b8")
                Me.columnIsEditable.ColumnType = CType(1, ColumnType)
                Me.columnIsEditable.DBIsRequired = True
            End If
            columnIsFixed = CType(Me.Columns("IsFixed"), CCCDataColumn)
            If (Not Me.columnIsFixed Is Nothing) Then
                Me.columnIsFixed.DataSourceColumnID = New System.Guid("fbcd4be9-a740-4e60-9a43-d54cff17f7e3")
                Me.columnIsFixed.ColumnType = CType(1, ColumnType)
                Me.columnIsFixed.DBIsRequired = True
            End If
            columnIsMultiLine = CType(Me.Columns("IsMultiLine"), CCCDataColumn)
            If (Not Me.columnIsMultiLine Is Nothing) Then
                Me.columnIsMultiLine.DataSourceColumnID = New System.Guid("24a0e28d-a140-43ad-9610-c2b8de5bc180")
                Me.columnIsMultiLine.ColumnType = CType(1, ColumnType)
                Me.columnIsMultiLine.DBIsRequired = True
            End If
            columnIsVisible = CType(Me.Columns("IsVisible"), CCCDataColumn)
            If (Not Me.columnIsVisible Is Nothing) Then
                Me.columnIsVisible.DataSourceColumnID = New System.Guid("0a295e0d-d909-47b7-ad7d-4aac2891a7e4")
                Me.columnIsVisible.ColumnType = CType(1, ColumnType)
                Me.columnIsVisible.DBIsRequired = True
            End If
            columnLastModifiedDate = CType(Me.Columns("LastModifiedDate"), CCCDataColumn)
            If (Not Me.columnLastModifiedDate Is Nothing) Then
                Me.columnLastModifiedDate.DataSourceColumnID = New System.Guid("de2cb27f-6318-4d25-be60-c6cc1ea2c444")
                Me.columnLastModifiedDate.ColumnType = CType(1, ColumnType)
                Me.columnLastModifiedDate.DBIsRequired = False
            End If
            columnUseIndicatorIcon = CType(Me.Columns("UseIndicatorIcon"), CCCDataColumn)
            If (Not Me.columnUseIndicatorIcon Is Nothing) Then
                Me.columnUseIndicatorIcon.DataSourceColumnID = New System.Guid("7b174776-5140-41c5-85ed-6d5fa1450dd3")
                Me.columnUseIndicatorIcon.ColumnType = CType(1, ColumnType)
                Me.columnUseIndicatorIcon.DBIsRequired = True
            End If
            columnViewHeadingLevel = CType(Me.Columns("ViewHeadingLevel"), CCCDataColumn)
            If (Not Me.columnViewHeadingLevel Is Nothing) Then
                Me.columnViewHeadingLevel.DataSourceColumnID = New System.Guid("c9df613c-5d57-4a9f-a37d-db4400aa5dca")
                Me.columnViewHeadingLevel.ColumnType = CType(1, ColumnType)
                ' The last of the eighteen lookups. A column added to the table needs a matching
                ' block here as well as in InitClass and a field above.
                Me.columnViewHeadingLevel.DBIsRequired = False
            End If

        End If

    End Sub

    ''' <summary>
    ''' Builds the schema in a fixed order. Each column is constructed with its name, .NET type,
    ''' MappingType.Element and Guid, added to Columns, then given ColumnType 1 and its DBIsRequired
    ''' flag. Once all columns exist, the key constraint is added and InitVars runs.
    ''' </summary>
    Private Sub InitClass()
        ' Sets a base-class flag before any columns are added.
        Me.CanRemoveColumnsNotNeeded = True
        ' The Guid passed to the column constructor is the same value that InitVars later assigns
        ' to DataSourceColumnID for this column.
        columnAutoAdjustFieldWidth = New CCCDataColumn("AutoAdjustFieldWidth", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("b21c3793-d8d9-41d9-ba30-4a838c53a692"))
        Me.Columns.Add(columnAutoAdjustFieldWidth)
        columnAutoAdjustFieldWidth.ColumnType = CType(1, ColumnType)
        columnAutoAdjustFieldWidth.DBIsRequired = False

        columnCaption = New CCCDataColumn("Caption", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("778eac9c-bfa9-4359-89c6-aa5765aa99e9"))
        Me.Columns.Add(columnCaption)
        columnCaption.ColumnType = CType(1, ColumnType)
        columnCaption.DBIsRequired = True
        ' MaxLength applies to string columns: a Caption of 128 characters is accepted, while one
        ' of 129 is rejected with an ArgumentException when assigned to a row.
        columnCaption.MaxLength = 128
        columnChartColumnType = New CCCDataColumn("ChartColumnType", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("97d9004c-2c39-4b68-a27a-acdc5f004919"))
        Me.Columns.Add(columnChartColumnType)
        columnChartColumnType.ColumnType = CType(1, ColumnType)
        columnChartColumnType.DBIsRequired = False
        ' Only two characters are allowed, so "AB" is accepted and "ABC" is rejected when written
        ' to a row.
        columnChartColumnType.MaxLength = 2
        ' No MaxLength is set for ColumnSets, so its string length is not capped by this table.
        columnColumnSets = New CCCDataColumn("ColumnSets", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("f5006824-2aec-4ba0-88f1-2096080a60a1"))
        Me.Columns.Add(columnColumnSets)
        columnColumnSets.ColumnType = CType(1, ColumnType)
        columnColumnSets.DBIsRequired = False

        ' Stored as a Byte; assigning 256 or a negative number fails when converted to the column
        ' type.
        columnColumnTotalAggregationTypeID = New CCCDataColumn("ColumnTotalAggregationTypeID", GetType(System.Byte), Nothing, System.Data.MappingType.Element, New System.Guid("9d8dc4b4-1967-4b27-a507-0e5f3cba9d08"))
        Me.Columns.Add(columnColumnTotalAggregationTypeID)
        columnColumnTotalAggregationTypeID.ColumnType = CType(1, ColumnType)
        columnColumnTotalAggregationTypeID.DBIsRequired = False

        columnColumnWidth = New CCCDataColumn("ColumnWidth", GetType(System.Int32), Nothing, System.Data.MappingType.Element, New System.Guid("25cec6c9-09ad-4d4b-94ac-baeb4487dd4b"))
        Me.Columns.Add(columnColumnWidth)
        columnColumnWidth.ColumnType = CType(1, ColumnType)
        columnColumnWidth.DBIsRequired = False

        ' The key column's values are Guids, so each row needs a Guid that no other row in this
        ' table uses.
        columnDataViewColumnID = New CCCDataColumn("DataViewColumnID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("a953c88f-b0f3-4130-aabf-aca6557f6558"))
        Me.Columns.Add(columnDataViewColumnID)
        columnDataViewColumnID.ColumnType = CType(1, ColumnType)
        columnDataViewColumnID.DBIsRequired = True
        ' AllowDBNull = False is set only on this column. The other DBIsRequired columns carry
        ' that flag but keep whatever AllowDBNull their constructor gives them.
        columnDataViewColumnID.AllowDBNull = False
        columnDataViewColumnName = New CCCDataColumn("DataViewColumnName", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("33583096-4aed-401f-93a5-fd9936b33f02"))
        Me.Columns.Add(columnDataViewColumnName)
        columnDataViewColumnName.ColumnType = CType(1, ColumnType)
        columnDataViewColumnName.DBIsRequired = True
        ' Capped at 128 characters, the same limit as Caption.
        columnDataViewColumnName.MaxLength = 128
        ' Int16 limits the column order to -32768 through 32767, so an order of 40000 cannot be
        ' stored.
        columnDataViewColumnOrder = New CCCDataColumn("DataViewColumnOrder", GetType(System.Int16), Nothing, System.Data.MappingType.Element, New System.Guid("8e3c4a86-a9ab-466a-add0-420f42d58390"))
        Me.Columns.Add(columnDataViewColumnOrder)
        columnDataViewColumnOrder.ColumnType = CType(1, ColumnType)
        columnDataViewColumnOrder.DBIsRequired = True
        columnDataViewID = New CCCDataColumn("DataViewID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("f896ce60-a7df-4e45-9f2d-f8716483f695"))
        Me.Columns.Add(columnDataViewID)
        columnDataViewID.ColumnType = CType(1, ColumnType)
        columnDataViewID.DBIsRequired = False
        ' The Boolean flag columns from here to UseIndicatorIcon are all marked DBIsRequired,
        ' while AutoAdjustFieldWidth, the first Boolean column, is not.
        columnIncludeInChart = New CCCDataColumn("IncludeInChart", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("e133462f-499d-4aa9-a361-3d622607f06d"))
        Me.Columns.Add(columnIncludeInChart)
        columnIncludeInChart.ColumnType = CType(1, ColumnType)
        columnIncludeInChart.DBIsRequired = True

        columnIsEditable = New CCCDataColumn("IsEditable", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("754d259d-3fb3-429d-9cfa-6631508be8b8"))
        Me.Columns.Add(columnIsEditable)
        columnIsEditable.ColumnType = CType(1, ColumnType)
        columnIsEditable.DBIsRequired = True
        columnIsFixed = New CCCDataColumn("IsFixed", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("fbcd4be9-a740-4e60-9a43-d54cff17f7e3"))
        Me.Columns.Add(columnIsFixed)
        columnIsFixed.ColumnType = CType(1, ColumnType)
        columnIsFixed.DBIsRequired = True

        columnIsMultiLine = New CCCDataColumn("IsMultiLine", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("24a0e28d-a140-43ad-9610-c2b8de5bc180"))
        Me.Columns.Add(columnIsMultiLine)
        columnIsMultiLine.ColumnType = CType(1, ColumnType)
        columnIsMultiLine.DBIsRequired = True

        columnIsVisible = New CCCDataColumn("IsVisible", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("0a295e0d-d909-47b7-ad7d-4aac2891a7e4"))
        Me.Columns.Add(columnIsVisible)
        columnIsVisible.ColumnType = CType(1, ColumnType)
        columnIsVisible.DBIsRequired = True

        ' Holds DateTime values and is not marked DBIsRequired, unlike the Boolean flags around
        ' it.
        columnLastModifiedDate = New CCCDataColumn("LastModifiedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New System.Guid("de2cb27f-6318-4d25-be60-c6cc1ea2c444"))
        Me.Columns.Add(columnLastModifiedDate)
        columnLastModifiedDate.ColumnType = CType(1, ColumnType)
        columnLastModifiedDate.DBIsRequired = False

        columnUseIndicatorIcon = New CCCDataColumn("UseIndicatorIcon", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("7b174776-5140-41c5-85ed-6d5fa1450dd3"))
        Me.Columns.Add(columnUseIndicatorIcon)
        columnUseIndicatorIcon.ColumnType = CType(1, ColumnType)
        columnUseIndicatorIcon.DBIsRequired = True

        columnViewHeadingLevel = New CCCDataColumn("ViewHeadingLevel", GetType(System.Byte), Nothing, System.Data.MappingType.Element, New System.Guid("c9df613c-5d57-4a9f-a37d-db4400aa5dca"))
        Me.Columns.Add(columnViewHeadingLevel)
        columnViewHeadingLevel.ColumnType = CType(1, ColumnType)
        columnViewHeadingLevel.DBIsRequired = False

        ' The True argument makes this unique constraint the table's primary key, so Rows.Find
        ' works. It must come after DataViewColumnID has been added to Columns, because a
        ' constraint can only use columns of this table.
        Me.Constraints.Add(New System.Data.UniqueConstraint("PK_CCC_DataView_Column", New System.Data.DataColumn() {columnDataViewColumnID}, True))
        ' Called at construction, every field already belongs to this table, so the guard in
        ' InitVars is False and the call changes nothing. It has an effect only when InitVars runs
        ' later against rebound columns.
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' DataTable calls this whenever it creates a row, so NewRow and loaded rows all come back as
    ''' CCC_DataView_ColumnRow and can be cast to it.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As DataRow
        Return New CCC_DataView_ColumnRow(builder)
    End Function

    ''' <summary>
    ''' Searches the primary key from InitClass and returns Nothing when no row has that
    ''' DataViewColumnID. A matching row is cast to the typed row class.
    ''' </summary>
    Public Function FindByDataViewColumnID(ByVal DataViewColumnID As System.Guid) As CCC_DataView_ColumnRow
        Return CType(Me.Rows.Find(New Object() {DataViewColumnID}), CCC_DataView_ColumnRow)
    End Function

    ''' <summary>
    ''' Shared, so callers can read it without a table instance. Each call builds an equal Guid from
    ''' the same fixed string.
    ''' </summary>
    Public Shared ReadOnly Property LinkCCC_ListItemToCCC_DataView_Column As Guid
        Get
            Return New Guid("1282c76f-63cb-4de3-8e28-e590f138b1af")
        End Get
    End Property

    ''' <summary>
    ''' Another shared constant Guid, distinct from the one above, returned unchanged on every call.
    ''' </summary>
    Public Shared ReadOnly Property LinkCCC_DataView_ColumnToCCC_DataView As Guid
        Get
            Return New Guid("c66f6abf-5cca-498b-aa1d-73ddfc199faf")
        End Get
    End Property

End Class

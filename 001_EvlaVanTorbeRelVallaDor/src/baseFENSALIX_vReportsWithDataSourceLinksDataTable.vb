' Defines a typed DataTable with 33 columns and a primary key made of two Guid columns,
' DataSourceLinkID and ReportID. The Friend constructor passes the table name to the base class
' and then runs InitClass. InitClass creates each column with a fixed Guid, a ColumnType code and
' a DBIsRequired flag, adds it to Columns, adds the key constraint and finally calls InitVars.
' Each column is cached in a private field and exposed through a matching property. InitVars
' re-reads those fields by name only when they point at columns owned by another table.
' NewRowFromBuilder and FindByDataSourceLinkID produce and look up rows of the matching row type.
Option Strict On
Option Explicit On

Imports System
Imports System.Data



''' <summary>
''' Typed table over the FENSALIX_vReportsWithDataSourceLinks rows. It has 33 columns, built in
''' InitClass, and a primary key on the pair (DataSourceLinkID, ReportID). DebuggerStepThrough
''' makes the debugger step over these members instead of into them.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()>  
Public Class baseFENSALIX_vReportsWithDataSourceLinksDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_vReportsWithDataSourceLinksRow, FENSALIX_vReportsWithDataSourceLinksDataTableAdapter)
    
    ''' <summary>
    ''' Guid column with DBIsRequired false. InitVars also uses this field as its test: when its
    ''' Table is not this instance, every column field is looked up again by name.
    ''' </summary>
    Private columnChildDataSourceID As FENSALIXDataColumn
    
    ''' <summary>
    ''' String column with MaxLength 128 and DBIsRequired true. AllowDBNull keeps its default, so
    ''' the DataTable itself still accepts DBNull here.
    ''' </summary>
    Private columnChildDataSourceLinkCaption As FENSALIXDataColumn
    
    ''' <summary>
    ''' String column with MaxLength 500 and DBIsRequired false.
    ''' </summary>
    Private columnChildKeyFields As FENSALIXDataColumn
    
    ''' <summary>
    ''' Integer column, one of three columns given ColumnType 5. Its getter re-resolves the column
    ''' by name when this cached field is stale.
    ''' </summary>
    Private columnCountOfMessages As FENSALIXDataColumn
    
    ''' <summary>
    ''' Guid column with DBIsRequired false. It holds a per-row value and is separate from the
    ''' overridden DataSourceID property, which returns one fixed Guid for the whole table.
    ''' </summary>
    Private columnDataSourceID As FENSALIXDataColumn
    
    ''' <summary>
    ''' Guid column that forms the first half of the composite primary key. AllowDBNull is false, so
    ''' adding a row with DBNull here raises NoNullAllowedException.
    ''' </summary>
    Private columnDataSourceLinkID As FENSALIXDataColumn
    
    ''' <summary>
    ''' String column with MaxLength 128 and DBIsRequired false.
    ''' </summary>
    Private columnDataSourceName As FENSALIXDataColumn
    
    ''' <summary>
    ''' Boolean column with DBIsRequired true. Like the other Is... flags apart from
    ''' IsLinkedToDataSourceScreens, it keeps the default AllowDBNull, so DBNull can still be stored
    ''' in a row.
    ''' </summary>
    Private columnIsChart As FENSALIXDataColumn
    
    Private columnIsDocument As FENSALIXDataColumn
    
    Private columnIsEmail As FENSALIXDataColumn
    
    Private columnIsEnvelope As FENSALIXDataColumn
    
    Private columnIsExport As FENSALIXDataColumn
    
    Private columnIsFixed As FENSALIXDataColumn
    
    Private columnIsGrid As FENSALIXDataColumn
    
    ''' <summary>
    ''' Boolean column and the only Is... flag with DBIsRequired false. Its getter is one of the
    ''' seven that re-resolve their column through FindColumn.
    ''' </summary>
    Private columnIsLinkedToDataSourceScreens As FENSALIXDataColumn
    
    Private columnIsMessage As FENSALIXDataColumn
    
    Private columnIsNotification As FENSALIXDataColumn
    
    Private columnIsPaper As FENSALIXDataColumn
    
    Private columnIsReport As FENSALIXDataColumn
    
    Private columnIsSMS As FENSALIXDataColumn
    
    Private columnIsTeams As FENSALIXDataColumn
    
    ''' <summary>
    ''' String column with MaxLength 500 and DBIsRequired true.
    ''' </summary>
    Private columnLinkName As FENSALIXDataColumn
    
    ''' <summary>
    ''' Guid column with DBIsRequired false, the same settings as its counterpart ChildDataSourceID.
    ''' </summary>
    Private columnParentDataSourceID As FENSALIXDataColumn
    
    ''' <summary>
    ''' String column with MaxLength 128 and DBIsRequired true, the same limits as
    ''' ChildDataSourceLinkCaption.
    ''' </summary>
    Private columnParentDataSourceLinkCaption As FENSALIXDataColumn
    
    ''' <summary>
    ''' String column with MaxLength 500 and DBIsRequired false, the same limits as ChildKeyFields.
    ''' </summary>
    Private columnParentKeyFields As FENSALIXDataColumn
    
    ''' <summary>
    ''' Column typed as Object, so the DataTable stores any assigned value without converting it. It
    ''' has ColumnType 5 and DBIsRequired false.
    ''' </summary>
    Private columnPrintableItem As FENSALIXDataColumn
    
    ''' <summary>
    ''' String column with MaxLength 73 and ColumnType 5. Assigning a 74-character string raises
    ''' ArgumentException, while 73 characters are accepted.
    ''' </summary>
    Private columnReportAndLinkID As FENSALIXDataColumn
    
    ''' <summary>
    ''' Guid column that forms the second half of the primary key, with AllowDBNull false.
    ''' Uniqueness applies to the pair: rows (L1, R1) and (L1, R2) may both exist, but a second (L1,
    ''' R1) raises ConstraintException while constraints are enforced.
    ''' </summary>
    Private columnReportID As FENSALIXDataColumn
    
    ''' <summary>
    ''' Guid column with DBIsRequired false, resolved lazily by its getter.
    ''' </summary>
    Private columnReportIDToReplace As FENSALIXDataColumn
    
    ''' <summary>
    ''' String column with MaxLength 100 and DBIsRequired true.
    ''' </summary>
    Private columnReportName As FENSALIXDataColumn
    
    ''' <summary>
    ''' Integer column with DBIsRequired true. AllowDBNull is not changed for it, so it stays
    ''' nullable at the DataTable level.
    ''' </summary>
    Private columnReportSourceID As FENSALIXDataColumn
    
    ''' <summary>
    ''' String column with MaxLength 1000 and DBIsRequired false, the largest length limit in this
    ''' table.
    ''' </summary>
    Private columnScreenContext As FENSALIXDataColumn
    
    ''' <summary>
    ''' String column with no MaxLength set. The DataColumn default of -1 applies, so the table
    ''' places no limit on its length.
    ''' </summary>
    Private columnTooltip As FENSALIXDataColumn
    
    ''' <summary>
    ''' Only calls the base implementation, so column-change handling comes from the base class and
    ''' from ColumnChanged subscribers. Code added after this call would run after that handling.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub
    
    ''' <summary>
    ''' Friend, so only code in the same assembly can create the table. The base constructor
    ''' receives the table name before InitClass builds the columns, so the columns are added to a
    ''' table that already has its name.
    ''' </summary>
    Friend Sub New()
        MyBase.New("FENSALIX_vReportsWithDataSourceLinks")
        Me.InitClass
    End Sub
    
    ''' <summary>
    ''' Builds a new Guid from the same literal on each call, so callers must compare results by
    ''' value. This table-level identifier differs from any value stored in the DataSourceID column.
    ''' </summary>
    Public Overrides ReadOnly Property DataSourceID() As Global.System.Guid
        Get
            Return New Global.System.Guid("9057be7b-4fab-4b43-bd51-fc171172f910")
        End Get
    End Property
    
    ''' <summary>
    ''' Returns the cached field as it is, without checking that the column still belongs to this
    ''' table. CountOfMessagesColumn below works differently and re-resolves its column.
    ''' </summary>
    Public ReadOnly Property ChildDataSourceIDColumn() As FENSALIXDataColumn
        Get
            Return Me.columnChildDataSourceID
        End Get
    End Property
    
    Public ReadOnly Property ChildDataSourceLinkCaptionColumn() As FENSALIXDataColumn
        Get
            Return Me.columnChildDataSourceLinkCaption
        End Get
    End Property
    
    Public ReadOnly Property ChildKeyFieldsColumn() As FENSALIXDataColumn
        Get
            Return Me.columnChildKeyFields
        End Get
    End Property
    
    ''' <summary>
    ''' Lazy re-resolution: the cached field is returned only if it is set and its Table is this
    ''' instance. Otherwise FindColumn is called with the column name and true, and the result
    ''' replaces the field. For example, after a clone the field may point at the source table's
    ''' column, so the first read here rebinds it.
    ''' </summary>
    Public ReadOnly Property CountOfMessagesColumn() As FENSALIXDataColumn
        Get
            If ((Not (Me.columnCountOfMessages) Is Nothing)  _
                        AndAlso (Me.columnCountOfMessages.Table Is Me)) Then 
                Return Me.columnCountOfMessages
            End If
            Me.columnCountOfMessages = CType(Me.FindColumn("CountOfMessages", true),FENSALIXDataColumn)
            Return Me.columnCountOfMessages
        End Get
    End Property
    
    ''' <summary>
    ''' Returns the per-row DataSourceID column; the DataSourceID property above is unrelated to row
    ''' values.
    ''' </summary>
    Public ReadOnly Property DataSourceIDColumn() As FENSALIXDataColumn
        Get
            Return Me.columnDataSourceID
        End Get
    End Property
    
    ''' <summary>
    ''' One of the two primary-key columns; the other is exposed by ReportIDColumn.
    ''' </summary>
    Public ReadOnly Property DataSourceLinkIDColumn() As FENSALIXDataColumn
        Get
            Return Me.columnDataSourceLinkID
        End Get
    End Property
    
    Public ReadOnly Property DataSourceNameColumn() As FENSALIXDataColumn
        Get
            Return Me.columnDataSourceName
        End Get
    End Property
    
    Public ReadOnly Property IsChartColumn() As FENSALIXDataColumn
        Get
            Return Me.columnIsChart
        End Get
    End Property
    
    Public ReadOnly Property IsDocumentColumn() As FENSALIXDataColumn
        Get
            Return Me.columnIsDocument
        End Get
    End Property
    
    Public ReadOnly Property IsEmailColumn() As FENSALIXDataColumn
        Get
            Return Me.columnIsEmail
        End Get
    End Property
    
    Public ReadOnly Property IsEnvelopeColumn() As FENSALIXDataColumn
        Get
            Return Me.columnIsEnvelope
        End Get
    End Property
    
    Public ReadOnly Property IsExportColumn() As FENSALIXDataColumn
        Get
            Return Me.columnIsExport
        End Get
    End Property
    
    Public ReadOnly Property IsFixedColumn() As FENSALIXDataColumn
        Get
            Return Me.columnIsFixed
        End Get
    End Property
    
    Public ReadOnly Property IsGridColumn() As FENSALIXDataColumn
        Get
            Return Me.columnIsGrid
        End Get
    End Property
    
    ''' <summary>
    ''' Uses the same pattern as CountOfMessagesColumn: it returns the cached field while it belongs
    ''' to this table and otherwise looks the column up by name and caches it.
    ''' </summary>
    Public ReadOnly Property IsLinkedToDataSourceScreensColumn() As FENSALIXDataColumn
        Get
            If ((Not (Me.columnIsLinkedToDataSourceScreens) Is Nothing)  _
                        AndAlso (Me.columnIsLinkedToDataSourceScreens.Table Is Me)) Then 
                Return Me.columnIsLinkedToDataSourceScreens
            End If
            Me.columnIsLinkedToDataSourceScreens = CType(Me.FindColumn("IsLinkedToDataSourceScreens", true),FENSALIXDataColumn)
            Return Me.columnIsLinkedToDataSourceScreens
        End Get
    End Property
    
    Public ReadOnly Property IsMessageColumn() As FENSALIXDataColumn
        Get
            Return Me.columnIsMessage
        End Get
    End Property
    
    Public ReadOnly Property IsNotificationColumn() As FENSALIXDataColumn
        Get
            Return Me.columnIsNotification
        End Get
    End Property
    
    Public ReadOnly Property IsPaperColumn() As FENSALIXDataColumn
        Get
            Return Me.columnIsPaper
        End Get
    End Property
    
    Public ReadOnly Property IsReportColumn() As FENSALIXDataColumn
        Get
            Return Me.columnIsReport
        End Get
    End Property
    
    Public ReadOnly Property IsSMSColumn() As FENSALIXDataColumn
        Get
            Return Me.columnIsSMS
        End Get
    End Property
    
    Public ReadOnly Property IsTeamsColumn() As FENSALIXDataColumn
        Get
            Return Me.columnIsTeams
        End Get
    End Property
    
    Public ReadOnly Property LinkNameColumn() As FENSALIXDataColumn
        Get
            Return Me.columnLinkName
        End Get
    End Property
    
    Public ReadOnly Property ParentDataSourceIDColumn() As FENSALIXDataColumn
        Get
            Return Me.columnParentDataSourceID
        End Get
    End Property
    
    Public ReadOnly Property ParentDataSourceLinkCaptionColumn() As FENSALIXDataColumn
        Get
            Return Me.columnParentDataSourceLinkCaption
        End Get
    End Property
    
    Public ReadOnly Property ParentKeyFieldsColumn() As FENSALIXDataColumn
        Get
            Return Me.columnParentKeyFields
        End Get
    End Property
    
    ''' <summary>
    ''' Lazy getter for the Object-typed column. The name string passed to FindColumn must match the
    ''' name given in InitClass, or the lookup cannot find the column.
    ''' </summary>
    Public ReadOnly Property PrintableItemColumn() As FENSALIXDataColumn
        Get
            If ((Not (Me.columnPrintableItem) Is Nothing)  _
                        AndAlso (Me.columnPrintableItem.Table Is Me)) Then 
                Return Me.columnPrintableItem
            End If
            Me.columnPrintableItem = CType(Me.FindColumn("PrintableItem", true),FENSALIXDataColumn)
            Return Me.columnPrintableItem
        End Get
    End Property
    
    ''' <summary>
    ''' Lazy getter. Like the others of this kind, a later read after the field is rebound returns
    ''' the new column with no further lookup.
    ''' </summary>
    Public ReadOnly Property ReportAndLinkIDColumn() As FENSALIXDataColumn
        Get
            If ((Not (Me.columnReportAndLinkID) Is Nothing)  _
                        AndAlso (Me.columnReportAndLinkID.Table Is Me)) Then 
                Return Me.columnReportAndLinkID
            End If
            Me.columnReportAndLinkID = CType(Me.FindColumn("ReportAndLinkID", true),FENSALIXDataColumn)
            Return Me.columnReportAndLinkID
        End Get
    End Property
    
    ''' <summary>
    ''' Second primary-key column, returned without an ownership check.
    ''' </summary>
    Public ReadOnly Property ReportIDColumn() As FENSALIXDataColumn
        Get
            Return Me.columnReportID
        End Get
    End Property
    
    ''' <summary>
    ''' Lazy getter for the optional Guid column ReportIDToReplace.
    ''' </summary>
    Public ReadOnly Property ReportIDToReplaceColumn() As FENSALIXDataColumn
        Get
            If ((Not (Me.columnReportIDToReplace) Is Nothing)  _
                        AndAlso (Me.columnReportIDToReplace.Table Is Me)) Then 
                Return Me.columnReportIDToReplace
            End If
            Me.columnReportIDToReplace = CType(Me.FindColumn("ReportIDToReplace", true),FENSALIXDataColumn)
            Return Me.columnReportIDToReplace
        End Get
    End Property
    
    Public ReadOnly Property ReportNameColumn() As FENSALIXDataColumn
        Get
            Return Me.columnReportName
        End Get
    End Property
    
    Public ReadOnly Property ReportSourceIDColumn() As FENSALIXDataColumn
        Get
            Return Me.columnReportSourceID
        End Get
    End Property
    
    ''' <summary>
    ''' Lazy getter for ScreenContext, which uses the same ownership test as the getters above.
    ''' </summary>
    Public ReadOnly Property ScreenContextColumn() As FENSALIXDataColumn
        Get
            If ((Not (Me.columnScreenContext) Is Nothing)  _
                        AndAlso (Me.columnScreenContext.Table Is Me)) Then 
                Return Me.columnScreenContext
            End If
            Me.columnScreenContext = CType(Me.FindColumn("ScreenContext", true),FENSALIXDataColumn)
            Return Me.columnScreenContext
        End Get
    End Property
    
    ''' <summary>
    ''' Last of the seven lazy getters; the other 26 column properties return their fields directly.
    ''' </summary>
    Public ReadOnly Property TooltipColumn() As FENSALIXDataColumn
        Get
            If ((Not (Me.columnTooltip) Is Nothing)  _
                        AndAlso (Me.columnTooltip.Table Is Me)) Then 
                Return Me.columnTooltip
            End If
            Me.columnTooltip = CType(Me.FindColumn("Tooltip", true),FENSALIXDataColumn)
            Return Me.columnTooltip
        End Get
    End Property
    
    ''' <summary>
    ''' Rebinds the column fields to the columns that the base Columns collection holds, then
    ''' reapplies the metadata for each one. MaxLength and AllowDBNull are not reapplied here,
    ''' because they are ordinary DataColumn settings that stay on the column object.
    ''' </summary>
    Public Overrides Sub InitVars()
        ' ChildDataSourceID acts as the test for all fields. When InitClass calls this method,
        ' that column was just added here, so the test is false and the whole body is skipped. The
        ' body runs only when the field points at a column of another table.
        If (Me.columnChildDataSourceID.Table IsNot Me) Then
            ' The string indexer of DataColumnCollection returns Nothing for an unknown name, and
            ' CType of Nothing stays Nothing. That is why every lookup below is followed by a null
            ' check.
            Me.columnChildDataSourceID = CType(MyBase.Columns("ChildDataSourceID"),FENSALIXDataColumn)
            If (Not (Me.columnChildDataSourceID) Is Nothing) Then
                ' This Guid must equal the one passed to the constructor in InitClass. If the two
                ' ever differ, a rebound column would carry another identifier than a freshly
                ' built one.
                Me.columnChildDataSourceID.DataSourceColumnID = New Global.System.Guid("5406f22e-10ad-4fde-8fa1-262b7c09b4d8")
                ' ColumnType and DBIsRequired repeat the values set in InitClass for this column.
                ' Changing a column there also requires the same change here.
                Me.columnChildDataSourceID.ColumnType = CType(1,ColumnType)
                Me.columnChildDataSourceID.DBIsRequired = CType(false,Boolean)
            End If
            Me.columnChildDataSourceLinkCaption = CType(MyBase.Columns("ChildDataSourceLinkCaption"),FENSALIXDataColumn)
            If (Not (Me.columnChildDataSourceLinkCaption) Is Nothing) Then
                Me.columnChildDataSourceLinkCaption.DataSourceColumnID = New Global.System.Guid("92425d80-1dff-4c32-95d3-1d616f321f00")
                Me.columnChildDataSourceLinkCaption.ColumnType = CType(1,ColumnType)
                Me.columnChildDataSourceLinkCaption.DBIsRequired = CType(true,Boolean)
            End If
            Me.columnChildKeyFields = CType(MyBase.Columns("ChildKeyFields"),FENSALIXDataColumn)
            If (Not (Me.columnChildKeyFields) Is Nothing) Then
                Me.columnChildKeyFields.DataSourceColumnID = New Global.System.Guid("a2cf8052-1442-4f7b-aac7-2891e3842b83")
                Me.columnChildKeyFields.ColumnType = CType(1,ColumnType)
                Me.columnChildKeyFields.DBIsRequired = CType(false,Boolean)
            End If
            ' CountOfMessages gets ColumnType 5 here, as it does in InitClass. The three
            ' ColumnType 5 columns are CountOfMessages, PrintableItem and ReportAndLinkID.
            Me.columnCountOfMessages = CType(MyBase.Columns("CountOfMessages"),FENSALIXDataColumn)
            If (Not (Me.columnCountOfMessages) Is Nothing) Then
                Me.columnCountOfMessages.DataSourceColumnID = New Global.System.Guid("5247f257-c118-4253-9fd7-a5c81e8081c5")
                Me.columnCountOfMessages.ColumnType = CType(5,ColumnType)
                Me.columnCountOfMessages.DBIsRequired = CType(false,Boolean)
            End If
            Me.columnDataSourceID = CType(MyBase.Columns("DataSourceID"),FENSALIXDataColumn)
            If (Not (Me.columnDataSourceID) Is Nothing) Then
                Me.columnDataSourceID.DataSourceColumnID = New Global.System.Guid("5e3ae166-a946-4318-b1d2-5177bab2b31c")
                Me.columnDataSourceID.ColumnType = CType(1,ColumnType)
                Me.columnDataSourceID.DBIsRequired = CType(false,Boolean)
            End If
            ' Primary-key column. Only its metadata is refreshed here, because AllowDBNull = false
            ' was set on the column object itself in InitClass.
            Me.columnDataSourceLinkID = CType(MyBase.Columns("DataSourceLinkID"),FENSALIXDataColumn)
            If (Not (Me.columnDataSourceLinkID) Is Nothing) Then
                Me.columnDataSourceLinkID.DataSourceColumnID = New Global.System.Guid("fafe185f-0cd2-497a-be4e-2056918cbec9")
                Me.columnDataSourceLinkID.ColumnType = CType(1,ColumnType)
                Me.columnDataSourceLinkID.DBIsRequired = CType(true,Boolean)
            End If
            Me.columnDataSourceName = CType(MyBase.Columns("DataSourceName"),FENSALIXDataColumn)
            If (Not (Me.columnDataSourceName) Is Nothing) Then
                Me.columnDataSourceName.DataSourceColumnID = New Global.System.Guid("a4ca7e32-67cb-4b47-86d0-00ccf1b6f5a4")
                Me.columnDataSourceName.ColumnType = CType(1,ColumnType)
                Me.columnDataSourceName.DBIsRequired = CType(false,Boolean)
            End If
            Me.columnIsChart = CType(MyBase.Columns("IsChart"),FENSALIXDataColumn)
            If (Not (Me.columnIsChart) Is Nothing) Then
                Me.columnIsChart.DataSourceColumnID = New Global.System.Guid("50ff66f7-d398-427d-88db-2eadd7eabc6d")
                Me.columnIsChart.ColumnType = CType(1,ColumnType)
                Me.columnIsChart.DBIsRequired = CType(true,Boolean)
            End If
            Me.columnIsDocument = CType(MyBase.Columns("IsDocument"),FENSALIXDataColumn)
            If (Not (Me.columnIsDocument) Is Nothing) Then
                Me.columnIsDocument.DataSourceColumnID = New Global.System.Guid("7f7d83c5-94d1-4489-bfdf-6b57ab3b13ac")
                Me.columnIsDocument.ColumnType = CType(1,ColumnType)
                Me.columnIsDocument.DBIsRequired = CType(true,Boolean)
            End If
            Me.columnIsEmail = CType(MyBase.Columns("IsEmail"),FENSALIXDataColumn)
            If (Not (Me.columnIsEmail) Is Nothing) Then
                Me.columnIsEmail.DataSourceColumnID = New Global.System.Guid("910d0c9b-3a8c-459f-b8ed-8f33aa69eb45")
                Me.columnIsEmail.ColumnType = CType(1,ColumnType)
                Me.columnIsEmail.DBIsRequired = CType(true,Boolean)
            End If
            Me.columnIsEnvelope = CType(MyBase.Columns("IsEnvelope"),FENSALIXDataColumn)
            If (Not (Me.columnIsEnvelope) Is Nothing) Then
                Me.columnIsEnvelope.DataSourceColumnID = New Global.System.Guid("392ecedb-c10b-48e6-9a63-665e2839ea7f")
                Me.columnIsEnvelope.ColumnType = CType(1,ColumnType)
                Me.columnIsEnvelope.DBIsRequired = CType(true,Boolean)
            End If
            Me.columnIsExport = CType(MyBase.Columns("IsExport"),FENSALIXDataColumn)
            If (Not (Me.columnIsExport) Is Nothing) Then
                Me.columnIsExport.DataSourceColumnID = New Global.System.Guid("4d33c2b9-6068-4659-af13-610760e1e70c")
                Me.columnIsExport.ColumnType = CType(1,ColumnType)
                Me.columnIsExport.DBIsRequired = CType(true,Boolean)
            End If
            Me.columnIsFixed = CType(MyBase.Columns("IsFixed"),FENSALIXDataColumn)
            If (Not (Me.columnIsFixed) Is Nothing) Then
                Me.columnIsFixed.DataSourceColumnID = New Global.System.Guid("02355b66-c9a5-49a4-8712-de9b147009b6")
                Me.columnIsFixed.ColumnType = CType(1,ColumnType)
                Me.columnIsFixed.DBIsRequired = CType(true,Boolean)
            End If
            Me.columnIsGrid = CType(MyBase.Columns("IsGrid"),FENSALIXDataColumn)
            If (Not (Me.columnIsGrid) Is Nothing) Then
                Me.columnIsGrid.DataSourceColumnID = New Global.System.Guid("e76dc5c8-1c05-4f70-95ae-dc90998f11e0")
                Me.columnIsGrid.ColumnType = CType(1,ColumnType)
                Me.columnIsGrid.DBIsRequired = CType(true,Boolean)
            End If
            ' Only Is... flag rebound with DBIsRequired false, matching InitClass.
            Me.columnIsLinkedToDataSourceScreens = CType(MyBase.Columns("IsLinkedToDataSourceScreens"),FENSALIXDataColumn)
            If (Not (Me.columnIsLinkedToDataSourceScreens) Is Nothing) Then
                Me.columnIsLinkedToDataSourceScreens.DataSourceColumnID = New Global.System.Guid("41781322-d143-4121-92d1-fa2cfa635c2b")
                Me.columnIsLinkedToDataSourceScreens.ColumnType = CType(1,ColumnType)
                Me.columnIsLinkedToDataSourceScreens.DBIsRequired = CType(false,Boolean)
            End If
            Me.columnIsMessage = CType(MyBase.Columns("IsMessage"),FENSALIXDataColumn)
            If (Not (Me.columnIsMessage) Is Nothing) Then
                Me.columnIsMessage.DataSourceColumnID = New Global.System.Guid("d55e5ede-a9d4-4861-9c43-26a52139482b")
                Me.columnIsMessage.ColumnType = CType(1,ColumnType)
                Me.columnIsMessage.DBIsRequired = CType(true,Boolean)
            End If
            Me.columnIsNotification = CType(MyBase.Columns("IsNotification"),FENSALIXDataColumn)
            If (Not (Me.columnIsNotification) Is Nothing) Then
                Me.columnIsNotification.DataSourceColumnID = New Global.System.Guid("86efe16e-ab31-498c-a39b-df5fb79f4688")
                Me.columnIsNotification.ColumnType = CType(1,ColumnType)
                Me.columnIsNotification.DBIsRequired = CType(true,Boolean)
            End If
            Me.columnIsPaper = CType(MyBase.Columns("IsPaper"),FENSALIXDataColumn)
            If (Not (Me.columnIsPaper) Is Nothing) Then
                Me.columnIsPaper.DataSourceColumnID = New Global.System.Guid("a012a9b9-4161-4553-8966-94a05522643a")
                Me.columnIsPaper.ColumnType = CType(1,ColumnType)
                Me.columnIsPaper.DBIsRequired = CType(true,Boolean)
            End If
            Me.columnIsReport = CType(MyBase.Columns("IsReport"),FENSALIXDataColumn)
            If (Not (Me.columnIsReport) Is Nothing) Then
                Me.columnIsReport.DataSourceColumnID = New Global.System.Guid("a51fe571-b70e-4882-bc55-dd1d932cc73b")
                Me.columnIsReport.ColumnType = CType(1,ColumnType)
                Me.columnIsReport.DBIsRequired = CType(true,Boolean)
            End If
            Me.columnIsSMS = CType(MyBase.Columns("IsSMS"),FENSALIXDataColumn)
            If (Not (Me.columnIsSMS) Is Nothing) Then
                Me.columnIsSMS.DataSourceColumnID = New Global.System.Guid("77763ac8-59bf-49e8-924f-9485553d6774")
                Me.columnIsSMS.ColumnType = CType(1,ColumnType)
                Me.columnIsSMS.DBIsRequired = CType(true,Boolean)
            End If
            Me.columnIsTeams = CType(MyBase.Columns("IsTeams"),FENSALIXDataColumn)
            If (Not (Me.columnIsTeams) Is Nothing) Then
                Me.columnIsTeams.DataSourceColumnID = New Global.System.Guid("1334b838-97ed-42fb-9eb5-e84c6afe09b2")
                Me.columnIsTeams.ColumnType = CType(1,ColumnType)
                Me.columnIsTeams.DBIsRequired = CType(true,Boolean)
            End If
            Me.columnLinkName = CType(MyBase.Columns("LinkName"),FENSALIXDataColumn)
            If (Not (Me.columnLinkName) Is Nothing) Then
                Me.columnLinkName.DataSourceColumnID = New Global.System.Guid("c79e60eb-49de-4f74-9009-341ee7b9c563")
                Me.columnLinkName.ColumnType = CType(1,ColumnType)
                Me.columnLinkName.DBIsRequired = CType(true,Boolean)
            End If
            Me.columnParentDataSourceID = CType(MyBase.Columns("ParentDataSourceID"),FENSALIXDataColumn)
            If (Not (Me.columnParentDataSourceID) Is Nothing) Then
                Me.columnParentDataSourceID.DataSourceColumnID = New Global.System.Guid("6b78f959-5627-45a7-93ba-e14881869fac")
                Me.columnParentDataSourceID.ColumnType = CType(1,ColumnType)
                Me.columnParentDataSourceID.DBIsRequired = CType(false,Boolean)
            End If
            Me.columnParentDataSourceLinkCaption = CType(MyBase.Columns("ParentDataSourceLinkCaption"),FENSALIXDataColumn)
            If (Not (Me.columnParentDataSourceLinkCaption) Is Nothing) Then
                Me.columnParentDataSourceLinkCaption.DataSourceColumnID = New Global.System.Guid("71d1fb93-a696-4a04-b735-61681216279c")
                Me.columnParentDataSourceLinkCaption.ColumnType = CType(1,ColumnType)
                Me.columnParentDataSourceLinkCaption.DBIsRequired = CType(true,Boolean)
            End If
            Me.columnParentKeyFields = CType(MyBase.Columns("ParentKeyFields"),FENSALIXDataColumn)
            If (Not (Me.columnParentKeyFields) Is Nothing) Then
                Me.columnParentKeyFields.DataSourceColumnID = New Global.System.Guid("423468ae-5f04-47a6-be9f-ee8e4e1a1cd1")
                Me.columnParentKeyFields.ColumnType = CType(1,ColumnType)
                Me.columnParentKeyFields.DBIsRequired = CType(false,Boolean)
            End If
            ' Object-typed column with ColumnType 5. Its data type is fixed when the column is
            ' constructed and is not touched here.
            Me.columnPrintableItem = CType(MyBase.Columns("PrintableItem"),FENSALIXDataColumn)
            If (Not (Me.columnPrintableItem) Is Nothing) Then
                Me.columnPrintableItem.DataSourceColumnID = New Global.System.Guid("069b7030-5724-4d7a-93fa-40c80db81c4d")
                Me.columnPrintableItem.ColumnType = CType(5,ColumnType)
                Me.columnPrintableItem.DBIsRequired = CType(false,Boolean)
            End If
            Me.columnReportAndLinkID = CType(MyBase.Columns("ReportAndLinkID"),FENSALIXDataColumn)
            If (Not (Me.columnReportAndLinkID) Is Nothing) Then
                Me.columnReportAndLinkID.DataSourceColumnID = New Global.System.Guid("b4928e8e-0725-40ca-abc2-088fbe688073")
                Me.columnReportAndLinkID.ColumnType = CType(5,ColumnType)
                Me.columnReportAndLinkID.DBIsRequired = CType(false,Boolean)
            End If
            ' Second primary-key column, refreshed the same way as DataSourceLinkID.
            Me.columnReportID = CType(MyBase.Columns("ReportID"),FENSALIXDataColumn)
            If (Not (Me.columnReportID) Is Nothing) Then
                Me.columnReportID.DataSourceColumnID = New Global.System.Guid("871f9b79-7d37-42dc-a091-ad255a24fd08")
                Me.columnReportID.ColumnType = CType(1,ColumnType)
                Me.columnReportID.DBIsRequired = CType(true,Boolean)
            End If
            Me.columnReportIDToReplace = CType(MyBase.Columns("ReportIDToReplace"),FENSALIXDataColumn)
            If (Not (Me.columnReportIDToReplace) Is Nothing) Then
                Me.columnReportIDToReplace.DataSourceColumnID = New Global.System.Guid("169ec5eb-893d-4aec-92ab-2a3f857bd23e")
                Me.columnReportIDToReplace.ColumnType = CType(1,ColumnType)
                Me.columnReportIDToReplace.DBIsRequired = CType(false,Boolean)
            End If
            Me.columnReportName = CType(MyBase.Columns("ReportName"),FENSALIXDataColumn)
            If (Not (Me.columnReportName) Is Nothing) Then
                Me.columnReportName.DataSourceColumnID = New Global.System.Guid("d489017b-a624-4839-a111-b0bd44221498")
                Me.columnReportName.ColumnType = CType(1,ColumnType)
                Me.columnReportName.DBIsRequired = CType(true,Boolean)
            End If
            Me.columnReportSourceID = CType(MyBase.Columns("ReportSourceID"),FENSALIXDataColumn)
            If (Not (Me.columnReportSourceID) Is Nothing) Then
                Me.columnReportSourceID.DataSourceColumnID = New Global.System.Guid("6ea91f47-c8d8-48c1-8705-698d2f101f00")
                Me.columnReportSourceID.ColumnType = CType(1,ColumnType)
                Me.columnReportSourceID.DBIsRequired = CType(true,Boolean)
            End If
            Me.columnScreenContext = CType(MyBase.Columns("ScreenContext"),FENSALIXDataColumn)
            If (Not (Me.columnScreenContext) Is Nothing) Then
                Me.columnScreenContext.DataSourceColumnID = New Global.System.Guid("6b631370-bd74-41eb-88ab-f84591e1dea2")
                Me.columnScreenContext.ColumnType = CType(1,ColumnType)
                Me.columnScreenContext.DBIsRequired = CType(false,Boolean)
            End If
            ' Last column in the sequence. A column added to InitClass needs a matching block here
            ' as well, or its field is not rebound when this body runs.
            Me.columnTooltip = CType(MyBase.Columns("Tooltip"),FENSALIXDataColumn)
            If (Not (Me.columnTooltip) Is Nothing) Then
                Me.columnTooltip.DataSourceColumnID = New Global.System.Guid("32785c63-158d-46e4-b9e5-03e8313a1857")
                Me.columnTooltip.ColumnType = CType(1,ColumnType)
                Me.columnTooltip.DBIsRequired = CType(false,Boolean)
            End If
        End If
    End Sub
    
    ''' <summary>
    ''' Builds the schema in a fixed order: create and add each column, set its metadata, add the
    ''' primary-key constraint and then call InitVars. The constraint can only be added after both
    ''' of its columns are in Columns.
    ''' </summary>
    Private Sub InitClass()
        ' Set before any column exists. The lazy getters are the ones that cope with a cached
        ' column that is no longer in this table.
        Me.CanRemoveColumnsNotNeeded = true
        ' Arguments are the column name, the data type, Nothing, the XML mapping and the same Guid
        ' that InitVars reassigns. MappingType.Element makes the column a child element when the
        ' table is written as XML.
        Me.columnChildDataSourceID = New FENSALIXDataColumn("ChildDataSourceID", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("5406f22e-10ad-4fde-8fa1-262b7c09b4d8"))
        ' Each column is added right after it is built. From then on its Table is this instance,
        ' which is what makes the InitVars test false at the end of this method.
        MyBase.Columns.Add(Me.columnChildDataSourceID)
        Me.columnChildDataSourceID.ColumnType = CType(1,ColumnType)
        Me.columnChildDataSourceID.DBIsRequired = CType(false,Boolean)
        Me.columnChildDataSourceLinkCaption = New FENSALIXDataColumn("ChildDataSourceLinkCaption", GetType(String), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("92425d80-1dff-4c32-95d3-1d616f321f00"))
        MyBase.Columns.Add(Me.columnChildDataSourceLinkCaption)
        Me.columnChildDataSourceLinkCaption.ColumnType = CType(1,ColumnType)
        Me.columnChildDataSourceLinkCaption.DBIsRequired = CType(true,Boolean)
        ' Assigning a 129-character caption to a row raises ArgumentException; 128 characters
        ' pass.
        Me.columnChildDataSourceLinkCaption.MaxLength = 128
        Me.columnChildKeyFields = New FENSALIXDataColumn("ChildKeyFields", GetType(String), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("a2cf8052-1442-4f7b-aac7-2891e3842b83"))
        MyBase.Columns.Add(Me.columnChildKeyFields)
        Me.columnChildKeyFields.ColumnType = CType(1,ColumnType)
        Me.columnChildKeyFields.DBIsRequired = CType(false,Boolean)
        Me.columnChildKeyFields.MaxLength = 500
        ' Integer column, so values are converted to Int32 on assignment where the DataTable can
        ' do so.
        Me.columnCountOfMessages = New FENSALIXDataColumn("CountOfMessages", GetType(Integer), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("5247f257-c118-4253-9fd7-a5c81e8081c5"))
        MyBase.Columns.Add(Me.columnCountOfMessages)
        Me.columnCountOfMessages.ColumnType = CType(5,ColumnType)
        Me.columnCountOfMessages.DBIsRequired = CType(false,Boolean)
        Me.columnDataSourceID = New FENSALIXDataColumn("DataSourceID", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("5e3ae166-a946-4318-b1d2-5177bab2b31c"))
        MyBase.Columns.Add(Me.columnDataSourceID)
        Me.columnDataSourceID.ColumnType = CType(1,ColumnType)
        Me.columnDataSourceID.DBIsRequired = CType(false,Boolean)
        Me.columnDataSourceLinkID = New FENSALIXDataColumn("DataSourceLinkID", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("fafe185f-0cd2-497a-be4e-2056918cbec9"))
        MyBase.Columns.Add(Me.columnDataSourceLinkID)
        Me.columnDataSourceLinkID.ColumnType = CType(1,ColumnType)
        Me.columnDataSourceLinkID.DBIsRequired = CType(true,Boolean)
        ' Combined with the unique constraint below, every row needs a DataSourceLinkID.
        Me.columnDataSourceLinkID.AllowDBNull = false
        Me.columnDataSourceName = New FENSALIXDataColumn("DataSourceName", GetType(String), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("a4ca7e32-67cb-4b47-86d0-00ccf1b6f5a4"))
        MyBase.Columns.Add(Me.columnDataSourceName)
        Me.columnDataSourceName.ColumnType = CType(1,ColumnType)
        Me.columnDataSourceName.DBIsRequired = CType(false,Boolean)
        Me.columnDataSourceName.MaxLength = 128
        Me.columnIsChart = New FENSALIXDataColumn("IsChart", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("50ff66f7-d398-427d-88db-2eadd7eabc6d"))
        MyBase.Columns.Add(Me.columnIsChart)
        Me.columnIsChart.ColumnType = CType(1,ColumnType)
        Me.columnIsChart.DBIsRequired = CType(true,Boolean)
        Me.columnIsDocument = New FENSALIXDataColumn("IsDocument", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("7f7d83c5-94d1-4489-bfdf-6b57ab3b13ac"))
        MyBase.Columns.Add(Me.columnIsDocument)
        Me.columnIsDocument.ColumnType = CType(1,ColumnType)
        Me.columnIsDocument.DBIsRequired = CType(true,Boolean)
        Me.columnIsEmail = New FENSALIXDataColumn("IsEmail", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("910d0c9b-3a8c-459f-b8ed-8f33aa69eb45"))
        MyBase.Columns.Add(Me.columnIsEmail)
        Me.columnIsEmail.ColumnType = CType(1,ColumnType)
        Me.columnIsEmail.DBIsRequired = CType(true,Boolean)
        Me.columnIsEnvelope = New FENSALIXDataColumn("IsEnvelope", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("392ecedb-c10b-48e6-9a63-665e2839ea7f"))
        MyBase.Columns.Add(Me.columnIsEnvelope)
        Me.columnIsEnvelope.ColumnType = CType(1,ColumnType)
        Me.columnIsEnvelope.DBIsRequired = CType(true,Boolean)
        Me.columnIsExport = New FENSALIXDataColumn("IsExport", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("4d33c2b9-6068-4659-af13-610760e1e70c"))
        MyBase.Columns.Add(Me.columnIsExport)
        Me.columnIsExport.ColumnType = CType(1,ColumnType)
        Me.columnIsExport.DBIsRequired = CType(true,Boolean)
        Me.columnIsFixed = New FENSALIXDataColumn("IsFixed", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("02355b66-c9a5-49a4-8712-de9b147009b6"))
        MyBase.Columns.Add(Me.columnIsFixed)
        Me.columnIsFixed.ColumnType = CType(1,ColumnType)
        Me.columnIsFixed.DBIsRequired = CType(true,Boolean)
        Me.columnIsGrid = New FENSALIXDataColumn("IsGrid", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("e76dc5c8-1c05-4f70-95ae-dc90998f11e0"))
        MyBase.Columns.Add(Me.columnIsGrid)
        Me.columnIsGrid.ColumnType = CType(1,ColumnType)
        Me.columnIsGrid.DBIsRequired = CType(true,Boolean)
        Me.columnIsLinkedToDataSourceScreens = New FENSALIXDataColumn("IsLinkedToDataSourceScreens", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("41781322-d143-4121-92d1-fa2cfa635c2b"))
        MyBase.Columns.Add(Me.columnIsLinkedToDataSourceScreens)
        Me.columnIsLinkedToDataSourceScreens.ColumnType = CType(1,ColumnType)
        Me.columnIsLinkedToDataSourceScreens.DBIsRequired = CType(false,Boolean)
        Me.columnIsMessage = New FENSALIXDataColumn("IsMessage", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("d55e5ede-a9d4-4861-9c43-26a52139482b"))
        MyBase.Columns.Add(Me.columnIsMessage)
        Me.columnIsMessage.ColumnType = CType(1,ColumnType)
        Me.columnIsMessage.DBIsRequired = CType(true,Boolean)
        Me.columnIsNotification = New FENSALIXDataColumn("IsNotification", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("86efe16e-ab31-498c-a39b-df5fb79f4688"))
        MyBase.Columns.Add(Me.columnIsNotification)
        Me.columnIsNotification.ColumnType = CType(1,ColumnType)
        Me.columnIsNotification.DBIsRequired = CType(true,Boolean)
        Me.columnIsPaper = New FENSALIXDataColumn("IsPaper", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("a012a9b9-4161-4553-8966-94a05522643a"))
        MyBase.Columns.Add(Me.columnIsPaper)
        Me.columnIsPaper.ColumnType = CType(1,ColumnType)
        Me.columnIsPaper.DBIsRequired = CType(true,Boolean)
        Me.columnIsReport = New FENSALIXDataColumn("IsReport", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("a51fe571-b70e-4882-bc55-dd1d932cc73b"))
        MyBase.Columns.Add(Me.columnIsReport)
        Me.columnIsReport.ColumnType = CType(1,ColumnType)
        Me.columnIsReport.DBIsRequired = CType(true,Boolean)
        Me.columnIsSMS = New FENSALIXDataColumn("IsSMS", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("77763ac8-59bf-49e8-924f-9485553d6774"))
        MyBase.Columns.Add(Me.columnIsSMS)
        Me.columnIsSMS.ColumnType = CType(1,ColumnType)
        Me.columnIsSMS.DBIsRequired = CType(true,Boolean)
        Me.columnIsTeams = New FENSALIXDataColumn("IsTeams", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("1334b838-97ed-42fb-9eb5-e84c6afe09b2"))
        MyBase.Columns.Add(Me.columnIsTeams)
        Me.columnIsTeams.ColumnType = CType(1,ColumnType)
        Me.columnIsTeams.DBIsRequired = CType(true,Boolean)
        Me.columnLinkName = New FENSALIXDataColumn("LinkName", GetType(String), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("c79e60eb-49de-4f74-9009-341ee7b9c563"))
        MyBase.Columns.Add(Me.columnLinkName)
        Me.columnLinkName.ColumnType = CType(1,ColumnType)
        Me.columnLinkName.DBIsRequired = CType(true,Boolean)
        Me.columnLinkName.MaxLength = 500
        Me.columnParentDataSourceID = New FENSALIXDataColumn("ParentDataSourceID", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("6b78f959-5627-45a7-93ba-e14881869fac"))
        MyBase.Columns.Add(Me.columnParentDataSourceID)
        Me.columnParentDataSourceID.ColumnType = CType(1,ColumnType)
        Me.columnParentDataSourceID.DBIsRequired = CType(false,Boolean)
        Me.columnParentDataSourceLinkCaption = New FENSALIXDataColumn("ParentDataSourceLinkCaption", GetType(String), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("71d1fb93-a696-4a04-b735-61681216279c"))
        MyBase.Columns.Add(Me.columnParentDataSourceLinkCaption)
        Me.columnParentDataSourceLinkCaption.ColumnType = CType(1,ColumnType)
        Me.columnParentDataSourceLinkCaption.DBIsRequired = CType(true,Boolean)
        Me.columnParentDataSourceLinkCaption.MaxLength = 128
        Me.columnParentKeyFields = New FENSALIXDataColumn("ParentKeyFields", GetType(String), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("423468ae-5f04-47a6-be9f-ee8e4e1a1cd1"))
        MyBase.Columns.Add(Me.columnParentKeyFields)
        Me.columnParentKeyFields.ColumnType = CType(1,ColumnType)
        Me.columnParentKeyFields.DBIsRequired = CType(false,Boolean)
        Me.columnParentKeyFields.MaxLength = 500
        ' GetType(Object) lets any value be stored without conversion, unlike the typed columns
        ' around it.
        Me.columnPrintableItem = New FENSALIXDataColumn("PrintableItem", GetType(Object), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("069b7030-5724-4d7a-93fa-40c80db81c4d"))
        MyBase.Columns.Add(Me.columnPrintableItem)
        Me.columnPrintableItem.ColumnType = CType(5,ColumnType)
        Me.columnPrintableItem.DBIsRequired = CType(false,Boolean)
        Me.columnReportAndLinkID = New FENSALIXDataColumn("ReportAndLinkID", GetType(String), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("b4928e8e-0725-40ca-abc2-088fbe688073"))
        MyBase.Columns.Add(Me.columnReportAndLinkID)
        Me.columnReportAndLinkID.ColumnType = CType(5,ColumnType)
        Me.columnReportAndLinkID.DBIsRequired = CType(false,Boolean)
        ' Caps ReportAndLinkID at 73 characters on assignment.
        Me.columnReportAndLinkID.MaxLength = 73
        Me.columnReportID = New FENSALIXDataColumn("ReportID", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("871f9b79-7d37-42dc-a091-ad255a24fd08"))
        MyBase.Columns.Add(Me.columnReportID)
        Me.columnReportID.ColumnType = CType(1,ColumnType)
        Me.columnReportID.DBIsRequired = CType(true,Boolean)
        ' ReportID must be set on every row, just like DataSourceLinkID.
        Me.columnReportID.AllowDBNull = false
        Me.columnReportIDToReplace = New FENSALIXDataColumn("ReportIDToReplace", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("169ec5eb-893d-4aec-92ab-2a3f857bd23e"))
        MyBase.Columns.Add(Me.columnReportIDToReplace)
        Me.columnReportIDToReplace.ColumnType = CType(1,ColumnType)
        Me.columnReportIDToReplace.DBIsRequired = CType(false,Boolean)
        Me.columnReportName = New FENSALIXDataColumn("ReportName", GetType(String), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("d489017b-a624-4839-a111-b0bd44221498"))
        MyBase.Columns.Add(Me.columnReportName)
        Me.columnReportName.ColumnType = CType(1,ColumnType)
        Me.columnReportName.DBIsRequired = CType(true,Boolean)
        Me.columnReportName.MaxLength = 100
        ' Integer column flagged DBIsRequired true, with AllowDBNull left at its default.
        Me.columnReportSourceID = New FENSALIXDataColumn("ReportSourceID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("6ea91f47-c8d8-48c1-8705-698d2f101f00"))
        MyBase.Columns.Add(Me.columnReportSourceID)
        Me.columnReportSourceID.ColumnType = CType(1,ColumnType)
        Me.columnReportSourceID.DBIsRequired = CType(true,Boolean)
        Me.columnScreenContext = New FENSALIXDataColumn("ScreenContext", GetType(String), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("6b631370-bd74-41eb-88ab-f84591e1dea2"))
        MyBase.Columns.Add(Me.columnScreenContext)
        Me.columnScreenContext.ColumnType = CType(1,ColumnType)
        Me.columnScreenContext.DBIsRequired = CType(false,Boolean)
        ' Largest MaxLength in the table.
        Me.columnScreenContext.MaxLength = 1000
        ' The last column has no MaxLength line, so the default of -1 applies and Tooltip is
        ' unbounded.
        Me.columnTooltip = New FENSALIXDataColumn("Tooltip", GetType(String), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("32785c63-158d-46e4-b9e5-03e8313a1857"))
        MyBase.Columns.Add(Me.columnTooltip)
        Me.columnTooltip.ColumnType = CType(1,ColumnType)
        Me.columnTooltip.DBIsRequired = CType(false,Boolean)
        ' The true argument makes this the primary key, so the pair (DataSourceLinkID, ReportID)
        ' must be unique and non-null. Neither column is unique on its own, because the constraint
        ' spans both.
        Me.Constraints.Add(New Global.System.Data.UniqueConstraint("PK_FENSALIX_vReportsWithDataSourceLinks", New Global.System.Data.DataColumn() {Me.columnDataSourceLinkID, Me.columnReportID}, true))
        ' Every column now belongs to this table, so InitVars returns without rebinding anything.
        ' The call keeps the same entry point for cases where the fields are stale.
        Me.InitVars
    End Sub
    
    ''' <summary>
    ''' Makes every row this table creates a FENSALIX_vReportsWithDataSourceLinksRow. Casts of
    ''' Rows items to that type rely on this.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
        ' Passes the builder supplied by the DataTable's row creation through, so the new row is
        ' bound to this table's columns.
        Return New FENSALIX_vReportsWithDataSourceLinksRow(builder)
    End Function
    
    ''' <summary>
    ''' Scans the rows with FirstOrDefault and compares each DataSourceLinkID by value through the
    ''' boxed Guid's Equals. It returns Nothing when no row matches. Because the key also includes
    ''' ReportID, several rows can share one DataSourceLinkID; with rows (L1, R1) and (L1, R2),
    ''' searching for L1 returns whichever of them is enumerated first.
    ''' </summary>
    Public Function FindByDataSourceLinkID(ByVal DataSourceLinkID As Global.System.Guid) As FENSALIX_vReportsWithDataSourceLinksRow
        Return Me.FirstOrDefault(Function(row) row(Me.columnDataSourceLinkID).Equals(DataSourceLinkID))
    End Function
    
    ''' <summary>
    ''' Fixed identifier for the link from this table to FENSALIX_DataSource. Each call returns
    ''' a new Guid with the same value, so compare by value.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_vReportsWithDataSourceLinksToFENSALIX_DataSource() As Global.System.Guid
        Get
            Return New Global.System.Guid("545034a3-5acd-43d3-94ee-07069f9a2c85")
        End Get
    End Property
    
    ''' <summary>
    ''' Fixed identifier for the link from this table to FENSALIX_Report. It is compared by
    ''' value like the DataSource link above.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_vReportsWithDataSourceLinksToFENSALIX_Report() As Global.System.Guid
        Get
            ' Builds a new Guid on each call, just like the DataSource link. When comparing many
            ' rows, store it in a local once instead of calling the property repeatedly.
            Return New Global.System.Guid("5551565f-1c81-48d6-a19a-a0d7dc5377ef")
        End Get
    End Property
End Class

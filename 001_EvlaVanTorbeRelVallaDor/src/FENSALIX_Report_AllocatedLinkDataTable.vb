' Loads, saves and deletes report records, and defines the typed table that links a report to data
' source links. Loading widens the view with the report flag columns, runs the base load, then
' deletes rows the current user may not open, rows outside the current execution context and rows
' tied to a missing or disabled database, and finally accepts changes so only kept rows remain.
' Saving turns report names into file-name-safe text before the base save runs. The link table
' sets its ReportID from its parent report dataset, filters its lookup to links from the report's
' data source and gives warning rules for links without a usable key. Its generated base class
' builds the columns and the primary key.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess


''' <summary>
''' Adapter for report rows. It wraps the base load with report-specific filtering, wraps the base
''' save with name cleanup, and adds a delete routine that runs in its own transaction scope.
''' </summary>
Public Class FENSALIX_ReportDataTableAdapter
    Inherits DataAccess.FENSALIXDataTableAdapter


    ''' <summary>
    ''' The data passed in must be a FENSALIX_ReportDataTable, because the filtering after the base
    ''' load casts to it. Each removal is made with Delete and then committed by AcceptChanges at
    ''' the end, so the caller gets a table with no pending deletions.
    ''' </summary>
    Public Overrides Sub Load(ByVal data As FENSALIXDataTable, ByVal dataView As FENSALIXDataViewDataSet, ByVal cmd As DataAccess.FENSALIXDataCommandParameters, ByVal StartRowIndex As Integer?, ByVal MaximumNumberOfRows As Integer?)
        ' Set before MyBase.Load so that the base load reads the cleared limit for this call.
        data.RowLoadLimit = 0 'CAUTION: This means reports will never limit anyone to 10,000 records.

        ' Runs before the base load so that the view asks for the flag columns, IsMessage among
        ' them, which the permission pass below reads on each row.
        EnsureAllRequiredReportColumnsAreAdded(dataView)


        ' After this call the table holds the raw rows; everything below only removes rows and
        ' never adds any.
        MyBase.Load(data, dataView, cmd, StartRowIndex, MaximumNumberOfRows)

        ' data must be a FENSALIX_ReportDataTable. Any other table throws InvalidCastException
        ' here.
        Dim rpt As FENSALIX_ReportDataTable = CType(data, FENSALIX_ReportDataTable)

        'We will not check anything if both of these are set.
        If Not rpt.IgnoreReportPermissionsWhenLoading OrElse Not rpt.IgnoreReportScreenContextWhenLoading Then
            ' With no rows there is nothing to filter, so both checks are skipped.
            If data.Rows.Count > 0 Then
                'We don't want people that don't have permission to a report to at least see it in the listboxes. So we are going to check permissions here.
                Dim drRows() As DataRow = data.Select()
                ' Each selected row is cast to FENSALIX_ReportRow as the loop runs, which holds
                ' because the table is a report table.
                For Each r As FENSALIX_ReportRow In drRows
                    ' Report is the default kind. A row whose IsMessage is null counts as false
                    ' through GetValueOrDefault, so it is checked as a report.
                    Dim ReportObjectType As PermissionObjectType = PermissionObjectType.Report
                    If r.IsMessage.GetValueOrDefault Then
                        ReportObjectType = PermissionObjectType.Message
                    End If

                    ' The permission test runs first. A row that fails it is deleted and the
                    ' ElseIf is never reached, so each row is deleted at most once in this pass.
                    ' For example, a row with Ignore permissions false and no Open right is
                    ' removed even when its screen context would match.
                    If Not rpt.IgnoreReportPermissionsWhenLoading AndAlso
                        Not FENSALIXPermissionsLibrary.DoesUserHavePermission(data.GetCurrentUserName, r.ReportName, "Open",
                                                                     ReportObjectType, True, data.UserProps) Then

                        'If the user does not have permission to open report the remove it from the data table.
                        r.Delete()
                    ElseIf Not rpt.IgnoreReportScreenContextWhenLoading AndAlso
                        Not FENSALIXExecutionContext.ContainsAny(r.ScreenContext) Then

                        ' Reached only when the permission check passed or was ignored, and the
                        ' row's ScreenContext shares no entry with the current execution context.
                        r.Delete()
                    End If
                Next
            End If

        End If

        'DS-63 Check if report is linked to a database
        If Not rpt.IgnoreDisabledDatabaseCheckingWhenLoading AndAlso
            data.Rows.Count > 0 Then
            ' This pass runs even when the permission pass was skipped, unless its own ignore flag
            ' is set.
            For Each NR As FENSALIX_ReportRow In rpt.Select()
                ' Rows already deleted in the permission pass are skipped. Len returns 0 for
                ' Nothing, so a row with no linked database, whether null or empty, is always
                ' kept.
                If NR.RowState <> DataRowState.Deleted AndAlso Len(NR.LinkedReportDatabase) > 0 Then
                    ' The logical database name is looked up in the connection list. A name that
                    ' is not found gives Nothing and is treated the same as a disabled connection.
                    Dim Connect As FENSALIXDatabaseConnectInfo = FENSALIXDatabaseConnectInfoList.FindDatabaseConnectInfo(NR.LinkedReportDatabase)
                    If Connect Is Nothing OrElse Not Connect.IsEnabled Then
                        'If the database isn't enabled, delete the record(s)
                        NR.Delete()
                    End If
                End If
            Next
        End If

        ' Commits every Delete made above, so the deleted rows leave the table instead of staying
        ' as pending deletions that a later save would send to the database.
        data.AcceptChanges()
    End Sub
    ''' <summary>
    ''' Deletes the stored definition of one report. DeleteMainReportRow is passed to the stored
    ''' procedure and also decides whether an audit record is written. ReportRow is only used for
    ''' the audit record and may be Nothing.
    ''' </summary>
    Public Overridable Sub DeleteReportData(ReportID As Guid, DeleteMainReportRow As Boolean, ReportRow As FENSALIX_ReportRow)
        'BE17151-24
        ' This used to be called in the ReportSaveToDisk which was put into an update transaction causing
        ' deadlock issues. To prevent this the transaction is removed and the individual stored procedures are 
        ' then run in their own code transaction
        Using tranScope As New FENSALIXTransactionScope
            ' The stored procedure name, command type, table name and the adapter's UserProps
            ' build a single command. Only the two parameters below are added.
            Dim cmd As New DataAccess.FENSALIXDataCommandParameters("_FENSALIX_ReportDefinitionDelete", System.Data.CommandType.StoredProcedure, "_FENSALIX_Report", UserProps)
            cmd.AddParameter("@ReportID", ReportID)
            cmd.AddParameter("@DeleteReportRow", DeleteMainReportRow)
            ' Runs inside tranScope, together with the permission cleanup below, so both happen in
            ' the same scope and are ended by the single Complete call.
            DataCommandLibrary.CommandExecute(cmd)


            ' An adapter for permission object actions is made through the object factory with
            ' this adapter passed in, and its cleanup of stale report actions runs after the
            ' definition delete.
            FENSALIXObjectFactory.CreateObject(Of FENSALIX_Permission_ObjectActionDataTableAdapter)(Me).DeleteOldReportActions()


            ' An audit record needs all three conditions: the main row is being deleted, auditing
            ' is on for these tables, and a row was supplied to record.
            If DeleteMainReportRow AndAlso FENSALIXAuditTrail.RecordAuditTrailForCAFTables AndAlso ReportRow IsNot Nothing Then
                'Record their change to the report.
                tranScope.AuditTrail.AddAuditTrailRecord(ReportRow, AuditTrailChangeType.Delete, False)
            End If

            'The report columns are deleteted at an earlier point (ReportSaveToDisk) relating to report designer
            'These columns need to be deleted separately as they are two tables in FENSALIXReportDefinitionDataTableAdapter
            'that are deleted along with their parents

            tranScope.Complete()
        End Using



    End Sub
    ''' <summary>
    ''' Makes sure that in addition to the DB Columns, I am also adding all of the LinkedColumns which are FENSALIX_Report properties
    ''' </summary>
    ''' <param name="dataView"></param>
    ''' <remarks></remarks>
    Public Shared Sub EnsureAllRequiredReportColumnsAreAdded(dataView As FENSALIXDataViewDataSet)
        ' The two False arguments are passed the same way for every flag below, so each flag is
        ' added in the same manner.
        If Not dataView.Columns.ContainsColumn("IsFixed") Then  'DB Column
            'This is a linked column that I want
            dataView.Columns.EnsureColumnIsSelected(False, False, "IsFixed")
        End If
        If Not dataView.Columns.ContainsColumn("IsPaper") Then  'Property
            'This is a linked column that I want
            dataView.Columns.EnsureColumnIsSelected(False, False, "IsPaper")
        End If
        If Not dataView.Columns.ContainsColumn("IsChart") Then  'DB Column
            'This is a linked column that I want
            dataView.Columns.EnsureColumnIsSelected(False, False, "IsChart")
        End If
        If Not dataView.Columns.ContainsColumn("IsGrid") Then  'Property
            'This is a linked column that I want
            dataView.Columns.EnsureColumnIsSelected(False, False, "IsGrid")
        End If
        If Not dataView.Columns.ContainsColumn("IsExport") Then  'Property
            'This is a linked column that I want
            dataView.Columns.EnsureColumnIsSelected(False, False, "IsExport")
        End If
        If Not dataView.Columns.ContainsColumn("IsDocument") Then  'Property
            'This is a linked column that I want
            dataView.Columns.EnsureColumnIsSelected(False, False, "IsDocument")
        End If
        If Not dataView.Columns.ContainsColumn("IsEmail") Then  'Property
            'This is a linked column that I want
            dataView.Columns.EnsureColumnIsSelected(False, False, "IsEmail")
        End If
        If Not dataView.Columns.ContainsColumn("IsSMS") Then  'Property
            'This is a linked column that I want
            dataView.Columns.EnsureColumnIsSelected(False, False, "IsSMS")
        End If
        If Not dataView.Columns.ContainsColumn("IsEnvelope") Then  'Property
            'This is a linked column that I want
            dataView.Columns.EnsureColumnIsSelected(False, False, "IsEnvelope")
        End If
        ' IsMessage is the flag Load reads to choose between the Message and Report permission
        ' types.
        If Not dataView.Columns.ContainsColumn("IsMessage") Then  'Property
            'This is a linked column that I want
            dataView.Columns.EnsureColumnIsSelected(False, False, "IsMessage")
        End If
    End Sub

    ''' <summary>
    ''' Name cleanup happens only when validation has already run and found no broken rules. The
    ''' base save is called in every case.
    ''' </summary>
    Public Overrides Sub Save(ByVal data As FENSALIXDataTable, ByVal rows() As System.Data.DataRow)
        If data.HasValidationBeenDone AndAlso data.BrokenRules.IsAllValid Then

            'CAT.Net 4.5 - Hmmm... Why am I calling report name sanitize method in the data table adapter 
            For Each dr As DataRow In rows
                ' Rows of any other type are skipped by TryCast.
                Dim row As FENSALIX_ReportRow = TryCast(dr, FENSALIX_ReportRow)
                If row IsNot Nothing Then
                    ' Deleted and detached rows are left alone, since their names are not written.
                    If row.RowState = DataRowState.Added OrElse
                       row.RowState = DataRowState.Modified OrElse
                        row.RowState = DataRowState.Unchanged Then

                        ' The name is made safe for use as a file name, and the default text is
                        ' supplied for when the result would otherwise need one.
                        Dim strTemp$ = FENSALIXGeneralRegExLibrary.SanitizeStringForFileName(row.ReportName, "New Report")
                        ' The comparison ignores case, so a name that differs only in case from
                        ' its cleaned form is not rewritten. For example, "Sales" against "SALES"
                        ' keeps "Sales".
                        If Not String.Equals(row.ReportName, strTemp, StringComparison.OrdinalIgnoreCase) Then
                            row.ReportName = strTemp
                        End If
                    End If
                End If
            Next
            ' Validation is marked as done again after the name edits above.
            data.SetValidationAsDone()
        End If


        ' Runs whether or not the cleanup block ran.
        MyBase.Save(data, rows)
    End Sub

End Class
''' <summary>
''' Typed table of the links allocated to a report. Each row points at a data source link and at the
''' report it belongs to.
''' </summary>
Public Class FENSALIX_Report_AllocatedLinkDataTable
    Inherits baseFENSALIX_Report_AllocatedLinkDataTable

#Region "Standard Code"

    ''' <summary>
    ''' Creates the datatable, to create the base do not use new use FENSALIXObjectFactory.CreateBaseDataTable
    ''' </summary>
    ''' <remarks></remarks>
    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
    Public Sub New()
        ' The public constructor carries the Obsolete attribute, so direct callers get a warning
        ' that points them to FENSALIXObjectFactory.
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Creates the datatable, to create use FENSALIXObjectFactory.CreateBaseDataTable
    ''' I added this each time (I copy the entire region) but could not stop obsolete warning. But this was not a problem
    ''' with my other code.
    ''' </summary>
    ''' <param name="ThisOverloadIgnoresObsoleteWarning"></param>
    ''' <remarks></remarks>
    Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
        ' The Boolean is never read. It only makes a constructor signature that has no Obsolete
        ' attribute.
        MyBase.New()
    End Sub

    Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
        ' Passes the text straight to the base class and adds no extra handling.
        MyBase.JustBuiltSelectCommandText(CommandText)


    End Sub

#End Region

    Public Function AddFENSALIX_Report_AllocatedLinkRow(ByVal DataSourceLinkID As System.Guid) As FENSALIX_Report_AllocatedLinkRow
        ' Builds the row with the link ID already set and adds it to Rows in one step.
        Dim FENSALIX_Report_AllocatedLinkRow As FENSALIX_Report_AllocatedLinkRow = NewFENSALIX_Report_AllocatedLinkRow(DataSourceLinkID)
        Rows.Add(FENSALIX_Report_AllocatedLinkRow)
        Return FENSALIX_Report_AllocatedLinkRow
    End Function

    Public Function NewFENSALIX_Report_AllocatedLinkRow(ByVal DataSourceLinkID As System.Guid) As FENSALIX_Report_AllocatedLinkRow
        ' NewRow returns the typed row that NewRowFromBuilder creates in the base class, so the
        ' assignment below needs no cast.
        Dim FENSALIX_Report_AllocatedLinkRow As FENSALIX_Report_AllocatedLinkRow = NewRow()
        FENSALIX_Report_AllocatedLinkRow.DataSourceLinkID = DataSourceLinkID
        Return FENSALIX_Report_AllocatedLinkRow
    End Function

    ''' <summary>
    ''' ReportID is only filled when this table sits in a FENSALIXReportDataSet; otherwise it stays
    ''' empty.
    ''' </summary>
    Public Overrides Sub CustomDefaultValues(ByVal Row As FENSALIX_Report_AllocatedLinkRow)
        ' When the table sits in any other dataset, or in none, ds is Nothing and ReportID is not
        ' set here.
        Dim ds As FENSALIXReportDataSet = TryCast(Me.DataSet, FENSALIXReportDataSet)
        If ds IsNot Nothing Then
            Row.ReportID = ds.ReportID
        End If
    End Sub

    Public Overrides Function CreateLookup(ByVal Column As FENSALIXDataColumn, ByVal Row As FENSALIX_Report_AllocatedLinkRow, ByVal ViewFromGrid As FENSALIXDataViewDataSet, ByVal LookupDatabaseLogicalName As String) As FENSALIXLookup
        ' The base class builds the lookup first, and only the DataSourceLinkID case adjusts it
        ' afterwards.
        Dim ReturnLookup As FENSALIXLookup = MyBase.CreateLookup(Column, Row, ViewFromGrid, LookupDatabaseLogicalName)

        Select Case Column

            ' Lookup for picking a data source link. It is narrowed to links whose parent data
            ' source is the report's own data source.
            Case Me.DataSourceLinkIDColumn
                'This is the linked data source
                Dim LinkedDataSourceTable As FENSALIX_DataSource_LinkDataTable = TryCast(ReturnLookup.DataTable, FENSALIX_DataSource_LinkDataTable)
                ' The adjustments below change this view, which is the same view held by the
                ' returned lookup.
                Dim LookupViewFromGrid As FENSALIXDataViewDataSet = ReturnLookup.DataView

                Dim rpt As FENSALIXReportDataSet = TryCast(Me.DataSet, FENSALIXReportDataSet)
                ' Filtering needs a report dataset with a report row whose DataSourceID has a
                ' value. Otherwise every link stays listed.
                If rpt IsNot Nothing AndAlso rpt.ReportRow IsNot Nothing Then
                    If rpt.ReportRow.DataSourceID.HasValue Then
                        LookupViewFromGrid.Filters.SetColumnFilter(LinkedDataSourceTable.ParentDataSourceIDColumn, rpt.ReportRow.DataSourceID)
                    End If
                End If

                ' With a row to edit, the view is rebuilt as the database columns plus
                ' ChildDataSource and ChildKeyFields, which drops any other columns the grid had
                ' selected.
                If Row IsNot Nothing Then
                    LookupViewFromGrid.Columns.Clear()
                    LookupViewFromGrid.Columns.AddDBColumns()
                    'CAT.Net 4.5 - Only select the columns that are needed...
                    'Mainly because the code does a select distinct ChildDataSource on the lookup coming back and we can't do that if some columns have non-searchable columns like SystemFieldProperty (ClassProperty). We need to stop doing selects only columns that you are required for better code
                    LookupViewFromGrid.Columns.EnsureColumnsAreSelected(True, False, LinkedDataSourceTable.ChildDataSourceColumn, LinkedDataSourceTable.ChildKeyFieldsColumn)
                End If

            ' No extra handling for this column. The base lookup is returned unchanged.
            Case Me.ParentDataSourceIDColumn
        End Select

        Return ReturnLookup
    End Function

    Public Sub RemoveRowByDataSourceLinkID(DataSourceLinkID As Guid)
        ' Finds the single row with this link ID and passes it to RemoveRow.
        Dim Row As FENSALIX_Report_AllocatedLinkRow = FindByDataSourceLinkID(DataSourceLinkID)
        RemoveRow(Row)
    End Sub
    Public Function FindByDataSourceLinkID(DataSourceLinkID As Guid) As FENSALIX_Report_AllocatedLinkRow
        ' A row with a null DataSourceLinkID is compared through GetValueOrDefault.
        ' SingleOrDefault gives Nothing when no row matches and throws when more than one row
        ' matches.
        Return Me.SingleOrDefault(Function(r As FENSALIX_Report_AllocatedLinkRow) r.DataSourceLinkID.GetValueOrDefault = DataSourceLinkID)
    End Function

    Public Function ValidateLinkedDataSource(ReportDataSourceID As Guid, rowLink As FENSALIX_vDataSourceLinkRow) As FENSALIXBrokenRule
        ' Forwards the parent data source and caption from a view row. A null parent ID becomes
        ' its default value through GetValueOrDefault.
        Return ValidateLinkedDataSource(ReportDataSourceID, rowLink.ParentDataSourceID.GetValueOrDefault, rowLink.ParentCaption)
    End Function
    Public Function ValidateLinkedDataSource(ReportDataSourceID As Guid, rowLink As FENSALIX_Report_AllocatedLinkRow) As FENSALIXBrokenRule
        ' Same as the overload above, taking the values from an allocated link row instead.
        Return ValidateLinkedDataSource(ReportDataSourceID, rowLink.ParentDataSourceID.GetValueOrDefault, rowLink.ParentCaption)
    End Function
    ''' <summary>
    ''' Returns Nothing when the linked data source has a single primary key. Otherwise it returns a
    ''' warning-level rule that names the link by its description, so the caller can show the
    ''' warning without blocking a save.
    ''' </summary>
    Public Function ValidateLinkedDataSource(ReportDataSourceID As Guid, LinkedDataSourceID As Guid, LinkDescription As String) As FENSALIXBrokenRule
        Dim ReturnBrokenRule As FENSALIXBrokenRule = Nothing
        If Not FENSALIX_DataSourceDataTable.DataSourceHasSinglePrimaryKey(LinkedDataSourceID, UserProps) Then
            ReturnBrokenRule = New FENSALIXBrokenRule(String.Format("The linked application screen '{0}' uses a data source where no Primary Key(s) are defined. The report will error when run from this screen.", LinkDescription), EnforcementLevel.WarningEnforcement)
        End If

        Return ReturnBrokenRule
    End Function

    Public Overrides Function GetAdditionalDataSourcesForInvalidateCache() As String()
        ' Reuses the list of data sources the report table invalidates, so a change here clears
        ' the same caches as a report change.
        Return FENSALIX_ReportDataTable.GetReportsDataSourcesForInvalidateCache
    End Function

    ''' <summary>
    ''' Left empty so that this override replaces the base behaviour. Linked values come from the
    ''' full dataset load.
    ''' </summary>
    Public Overrides Sub DefaultValuesFromMetaData(ByVal Row As FENSALIXDataRow)
        'It seems that the columns are loaded in the full datset load
    End Sub

    ''' <summary>
    ''' Empty for the same reason as DefaultValuesFromMetaData, so no linked columns are filled row
    ''' by row.
    ''' </summary>
    Public Overrides Sub SetLinkedColumns(ByVal Row As FENSALIXDataRow, ByVal ColumnsAlreadyLoaded() As FENSALIXDataColumn, ByVal LinkedColumnsNeeded() As FENSALIXDataColumn)
        'It seems that the columns are loaded in the full datset load

    End Sub
End Class

''' <summary>
''' The debugger steps over the members of this generated table.
''' </summary>
<DebuggerStepThrough()>
Public Class baseFENSALIX_Report_AllocatedLinkDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_Report_AllocatedLinkRow, DataAccess.FENSALIXDataTableAdapter)

    ''' <summary>
    ''' Column fields. InitClass fills them, and InitVars binds them again when the table is a copy
    ''' whose columns belong to it.
    ''' </summary>
    Private columnChildCaption As FENSALIXDataColumn
    Private columnChildDataSourceID As FENSALIXDataColumn
    Private columnChildKeyFields As FENSALIXDataColumn
    Private columnDataSourceLinkID As FENSALIXDataColumn
    Private columnLastModifiedDate As FENSALIXDataColumn
    Private columnParentCaption As FENSALIXDataColumn
    Private columnParentDataSourceID As FENSALIXDataColumn
    Private columnParentKeyFields As FENSALIXDataColumn
    Private columnReportAllocatedLinkID As FENSALIXDataColumn
    Private columnReportID As FENSALIXDataColumn
    Private columnReportName As FENSALIXDataColumn

    ''' <summary>
    ''' Passes the event to the base class with no extra handling.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(ByVal e As DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    Friend Sub New()
        ' Sets the table name the base class uses, then builds the columns.
        MyBase.New("CCC_Report_AllocatedLink")
        InitClass()
    End Sub

    Public Overrides ReadOnly Property DataSourceID As Guid
        Get
            ' A fixed identifier for this table's data source, returned each time as a new Guid.
            Return New Guid("1c880261-1553-417c-b659-fa1799fae44d")
        End Get
    End Property

    Public ReadOnly Property ChildCaptionColumn As FENSALIXDataColumn
        Get
            Return columnChildCaption
        End Get
    End Property

    Public ReadOnly Property ChildDataSourceIDColumn As FENSALIXDataColumn
        Get
            ' Looked up again by name when the field is unset or points at another table's column,
            ' so a copied table still returns its own column. FindColumn is called with True.
            If columnChildDataSourceID Is Nothing OrElse columnChildDataSourceID.Table IsNot Me Then
                columnChildDataSourceID = FindColumn("ChildDataSourceID", True)
            End If
            Return columnChildDataSourceID
        End Get
    End Property

    Public ReadOnly Property ChildKeyFieldsColumn As FENSALIXDataColumn
        Get
            Return columnChildKeyFields
        End Get
    End Property

    Public ReadOnly Property DataSourceLinkIDColumn As FENSALIXDataColumn
        Get
            Return columnDataSourceLinkID
        End Get
    End Property

    Public ReadOnly Property LastModifiedDateColumn As FENSALIXDataColumn
        Get
            ' Same lazy lookup again by name as ChildDataSourceIDColumn.
            If columnLastModifiedDate Is Nothing OrElse columnLastModifiedDate.Table IsNot Me Then
                columnLastModifiedDate = FindColumn("LastModifiedDate", True)
            End If
            Return columnLastModifiedDate
        End Get
    End Property

    Public ReadOnly Property ParentCaptionColumn As FENSALIXDataColumn
        Get
            Return columnParentCaption
        End Get
    End Property

    Public ReadOnly Property ParentDataSourceIDColumn As FENSALIXDataColumn
        Get
            ' Same lazy lookup again by name. CreateLookup filters the linked table by this
            ' column.
            If columnParentDataSourceID Is Nothing OrElse columnParentDataSourceID.Table IsNot Me Then
                columnParentDataSourceID = FindColumn("ParentDataSourceID", True)
            End If
            Return columnParentDataSourceID
        End Get
    End Property

    Public ReadOnly Property ParentKeyFieldsColumn As FENSALIXDataColumn
        Get
            Return columnParentKeyFields
        End Get
    End Property

    Public ReadOnly Property ReportAllocatedLinkIDColumn As FENSALIXDataColumn
        Get
            Return columnReportAllocatedLinkID
        End Get
    End Property

    Public ReadOnly Property ReportIDColumn As FENSALIXDataColumn
        Get
            Return columnReportID
        End Get
    End Property

    Public ReadOnly Property ReportNameColumn As FENSALIXDataColumn
        Get
            Return columnReportName
        End Get
    End Property

    Public Overrides Sub InitVars()
        ' ChildCaption stands as the test for all eleven fields. Only when it belongs to another
        ' table, as in a copy, are every field bound to this table's column by name and its
        ' metadata set again. When InitClass calls this, the columns were just added to this
        ' table, so nothing runs.
        If columnChildCaption.Table IsNot Me Then
            columnChildCaption = CType(Columns("ChildCaption"), FENSALIXDataColumn)
            ' Each lookup by name is checked for Nothing before metadata is set, so a copy that
            ' lacks a column skips that column.
            If columnChildCaption IsNot Nothing Then
                columnChildCaption.DataSourceColumnID = New Guid("9e3ff26f-8404-4ae3-a3b1-4e18997ba23d")
                columnChildCaption.ColumnType = ColumnType.LinkedColumn
                columnChildCaption.DBIsRequired = False
            End If
            columnChildDataSourceID = CType(Columns("ChildDataSourceID"), FENSALIXDataColumn)
            If columnChildDataSourceID IsNot Nothing Then
                columnChildDataSourceID.DataSourceColumnID = New Guid("1bce123e-6ffd-4566-916e-7caa9ac10fbe")
                columnChildDataSourceID.ColumnType = ColumnType.LinkedColumn
                columnChildDataSourceID.DBIsRequired = False
            End If
            columnChildKeyFields = CType(Columns("ChildKeyFields"), FENSALIXDataColumn)
            If columnChildKeyFields IsNot Nothing Then
                columnChildKeyFields.DataSourceColumnID = New Guid("0fff8c8b-3480-4709-b052-0d7644360724")
                columnChildKeyFields.ColumnType = ColumnType.LinkedColumn
                columnChildKeyFields.DBIsRequired = False
            End If
            columnDataSourceLinkID = CType(Columns("DataSourceLinkID"), FENSALIXDataColumn)
            If columnDataSourceLinkID IsNot Nothing Then
                columnDataSourceLinkID.DataSourceColumnID = New Guid("125bd2af-280e-44df-8ba1-985a527ec9ce")
                ' DataSourceLinkID, LastModifiedDate, ReportAllocatedLinkID and ReportID are
                ' stored database columns. The other seven are linked columns.
                columnDataSourceLinkID.ColumnType = ColumnType.DBColumn
                columnDataSourceLinkID.DBIsRequired = True
            End If
            columnLastModifiedDate = CType(Columns("LastModifiedDate"), FENSALIXDataColumn)
            If columnLastModifiedDate IsNot Nothing Then
                columnLastModifiedDate.DataSourceColumnID = New Guid("a2b4b2ff-d58d-4cca-bf25-0988157e1336")
                columnLastModifiedDate.ColumnType = ColumnType.DBColumn
                columnLastModifiedDate.DBIsRequired = False
            End If
            columnParentCaption = CType(Columns("ParentCaption"), FENSALIXDataColumn)
            If columnParentCaption IsNot Nothing Then
                columnParentCaption.DataSourceColumnID = New Guid("9c91c293-9724-4243-b57e-c5edf8729286")
                columnParentCaption.ColumnType = ColumnType.LinkedColumn
                columnParentCaption.DBIsRequired = False
            End If
            columnParentDataSourceID = CType(Columns("ParentDataSourceID"), FENSALIXDataColumn)
            If columnParentDataSourceID IsNot Nothing Then
                columnParentDataSourceID.DataSourceColumnID = New Guid("0731a449-7913-4605-ae5f-64452640c83d")
                columnParentDataSourceID.ColumnType = ColumnType.LinkedColumn
                columnParentDataSourceID.DBIsRequired = False
            End If
            columnParentKeyFields = CType(Columns("ParentKeyFields"), FENSALIXDataColumn)
            If columnParentKeyFields IsNot Nothing Then
                columnParentKeyFields.DataSourceColumnID = New Guid("d36af50f-dcea-4c78-8148-0ef40c585f09")
                columnParentKeyFields.ColumnType = ColumnType.LinkedColumn
                columnParentKeyFields.DBIsRequired = False
            End If
            columnReportAllocatedLinkID = CType(Columns("ReportAllocatedLinkID"), FENSALIXDataColumn)
            If columnReportAllocatedLinkID IsNot Nothing Then
                columnReportAllocatedLinkID.DataSourceColumnID = New Guid("84be70f8-2f84-4d40-a66b-bc539550d1bc")
                columnReportAllocatedLinkID.ColumnType = ColumnType.DBColumn
                columnReportAllocatedLinkID.DBIsRequired = True
            End If
            columnReportID = CType(Columns("ReportID"), FENSALIXDataColumn)
            If columnReportID IsNot Nothing Then
                columnReportID.DataSourceColumnID = New Guid("385ecedc-b6a4-4f2e-8c2d-b00d05fe78e0")
                columnReportID.ColumnType = ColumnType.DBColumn
                columnReportID.DBIsRequired = True
            End If
            columnReportName = CType(Columns("ReportName"), FENSALIXDataColumn)
            If columnReportName IsNot Nothing Then
                columnReportName.DataSourceColumnID = New Guid("1204687c-75f0-43d8-9b51-1adbe5a2ad9e")
                columnReportName.ColumnType = ColumnType.LinkedColumn
                columnReportName.DBIsRequired = False
            End If
        End If
    End Sub

    Private Sub InitClass()
        ' Allows the base class to drop columns that a load does not need.
        CanRemoveColumnsNotNeeded = True
        ' Every column is created with its name, type and a fixed column identifier. The same
        ' identifier is used again in InitVars.
        columnChildCaption = New FENSALIXDataColumn("ChildCaption", GetType(String), Nothing, MappingType.Element, New Guid("9e3ff26f-8404-4ae3-a3b1-4e18997ba23d"))
        Columns.Add(columnChildCaption)
        columnChildCaption.ColumnType = ColumnType.LinkedColumn
        columnChildCaption.DBIsRequired = False
        ' MaxLength is set only on the four text columns: 128 for the captions, 500 for the key
        ' fields and 100 for ReportName.
        columnChildCaption.MaxLength = 128
        columnChildDataSourceID = New FENSALIXDataColumn("ChildDataSourceID", GetType(Guid), Nothing, MappingType.Element, New Guid("1bce123e-6ffd-4566-916e-7caa9ac10fbe"))
        Columns.Add(columnChildDataSourceID)
        columnChildDataSourceID.ColumnType = ColumnType.LinkedColumn
        columnChildDataSourceID.DBIsRequired = False
        columnChildKeyFields = New FENSALIXDataColumn("ChildKeyFields", GetType(String), Nothing, MappingType.Element, New Guid("0fff8c8b-3480-4709-b052-0d7644360724"))
        Columns.Add(columnChildKeyFields)
        columnChildKeyFields.ColumnType = ColumnType.LinkedColumn
        columnChildKeyFields.DBIsRequired = False
        columnChildKeyFields.MaxLength = 500
        columnDataSourceLinkID = New FENSALIXDataColumn("DataSourceLinkID", GetType(Guid), Nothing, MappingType.Element, New Guid("125bd2af-280e-44df-8ba1-985a527ec9ce"))
        Columns.Add(columnDataSourceLinkID)
        columnDataSourceLinkID.ColumnType = ColumnType.DBColumn
        columnDataSourceLinkID.DBIsRequired = True
        columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(DateTime), Nothing, MappingType.Element, New Guid("a2b4b2ff-d58d-4cca-bf25-0988157e1336"))
        Columns.Add(columnLastModifiedDate)
        columnLastModifiedDate.ColumnType = ColumnType.DBColumn
        columnLastModifiedDate.DBIsRequired = False
        columnParentCaption = New FENSALIXDataColumn("ParentCaption", GetType(String), Nothing, MappingType.Element, New Guid("9c91c293-9724-4243-b57e-c5edf8729286"))
        Columns.Add(columnParentCaption)
        columnParentCaption.ColumnType = ColumnType.LinkedColumn
        columnParentCaption.DBIsRequired = False
        columnParentCaption.MaxLength = 128
        columnParentDataSourceID = New FENSALIXDataColumn("ParentDataSourceID", GetType(Guid), Nothing, MappingType.Element, New Guid("0731a449-7913-4605-ae5f-64452640c83d"))
        Columns.Add(columnParentDataSourceID)
        columnParentDataSourceID.ColumnType = ColumnType.LinkedColumn
        columnParentDataSourceID.DBIsRequired = False
        columnParentKeyFields = New FENSALIXDataColumn("ParentKeyFields", GetType(String), Nothing, MappingType.Element, New Guid("d36af50f-dcea-4c78-8148-0ef40c585f09"))
        Columns.Add(columnParentKeyFields)
        columnParentKeyFields.ColumnType = ColumnType.LinkedColumn
        columnParentKeyFields.DBIsRequired = False
        columnParentKeyFields.MaxLength = 500
        columnReportAllocatedLinkID = New FENSALIXDataColumn("ReportAllocatedLinkID", GetType(Guid), Nothing, MappingType.Element, New Guid("84be70f8-2f84-4d40-a66b-bc539550d1bc"))
        Columns.Add(columnReportAllocatedLinkID)
        columnReportAllocatedLinkID.ColumnType = ColumnType.DBColumn
        columnReportAllocatedLinkID.DBIsRequired = True
        ' ReportAllocatedLinkID is the only column that refuses null values, as the key below
        ' requires.
        columnReportAllocatedLinkID.AllowDBNull = False
        columnReportID = New FENSALIXDataColumn("ReportID", GetType(Guid), Nothing, MappingType.Element, New Guid("385ecedc-b6a4-4f2e-8c2d-b00d05fe78e0"))
        Columns.Add(columnReportID)
        columnReportID.ColumnType = ColumnType.DBColumn
        columnReportID.DBIsRequired = True
        columnReportName = New FENSALIXDataColumn("ReportName", GetType(String), Nothing, MappingType.Element, New Guid("1204687c-75f0-43d8-9b51-1adbe5a2ad9e"))
        Columns.Add(columnReportName)
        columnReportName.ColumnType = ColumnType.LinkedColumn
        columnReportName.DBIsRequired = False
        columnReportName.MaxLength = 100
        ' The True argument makes this unique constraint the table's primary key, which lets
        ' Rows.Find in FindByReportAllocatedLinkID work.
        Constraints.Add(New UniqueConstraint("PK_FENSALIX_Report_AllocatedLink", New DataColumn() {columnReportAllocatedLinkID}, True))
        ' Called here only to keep one path through the code, since the fields already belong to
        ' this table.
        InitVars()
    End Sub

    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        ' Makes every row this table builds a FENSALIX_Report_AllocatedLinkRow, so the typed casts
        ' elsewhere hold.
        Return New FENSALIX_Report_AllocatedLinkRow(builder)
    End Function

    Public Function FindByReportAllocatedLinkID(ByVal ReportAllocatedLinkID As Guid) As FENSALIX_Report_AllocatedLinkRow
        ' Looks the row up by its primary key. Rows.Find returns Nothing when no row matches, and
        ' the cast of Nothing also gives Nothing.
        Return CType(Rows.Find(New Object() {ReportAllocatedLinkID}), FENSALIX_Report_AllocatedLinkRow)
    End Function

    Public Shared ReadOnly Property LinkFENSALIX_Report_AllocatedLinkToFENSALIX_Report As Guid
        Get
            ' A fixed identifier for the link from this table to the report table.
            Return New Guid("b1ed7add-878f-4661-bb9b-120241fc0025")
        End Get
    End Property
End Class

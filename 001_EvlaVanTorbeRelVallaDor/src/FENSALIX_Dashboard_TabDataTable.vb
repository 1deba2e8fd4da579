''' <summary>
''' Typed data table for dashboard tabs, in three classes. The outer class adds loaders and editing
''' helpers, the base class defines the nine columns with their metadata and the TabID primary key,
''' and the row class exposes each column as a typed property. Static loaders follow one pattern:
''' FENSALIXObjectFactory creates a fresh table, a FENSALIXDataViewDataSet is given columns, filters
''' and sort orders, and both go to TableAdapter.Load. Instance helpers such as UpdateTab and
''' DeleteTabs work only on rows already loaded, and record edits in m_TabsHaveChanges for callers
''' to read through TabsHaveChanges before saving. GetNewTabRowForUser and the list form of
''' CorrectUsersDashboardTabOrder instead write straight back through TableAdapter.Save.
''' </summary>
Public Class FENSALIX_Dashboard_TabDataTable
    Inherits baseFENSALIX_Dashboard_TabDataTable

#Region "Variables"
    ''' <summary>
    ''' Set to True by UpdateTab and DeleteTabs when they add, edit or remove rows. No code in this
    ''' class sets it back to False, so once True it stays True for the life of this table instance.
    ''' </summary>
    Private m_TabsHaveChanges As Boolean = False
#End Region

#Region "Methods"

    ''' <summary>
    ''' Marked obsolete so direct construction warns at compile time. Both constructors have empty
    ''' bodies; the schema still gets built because each implicitly calls the base constructor,
    ''' which runs InitClass.
    ''' </summary>
    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' The Boolean is never read. The different signature only gives FENSALIXObjectFactory a way to
    ''' construct the table without the obsolete warning.
    ''' </summary>
    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
        'This constructor is called from FENSALIXObjectFactory
    End Sub

    ''' <summary>
    ''' This function is called immediately after the SelectCommand CommandText has been built.  
    ''' </summary>
    ''' <param name="CommandText"></param>
    ''' <remarks>
    ''' This sub allows you to override this function and change the "CommandText" if you have to.  
    ''' Your sub should call this sub before the custom code in your sub.  
    ''' This way the DataTable will be filled with all columns.  
    ''' Then you can change this code to return the Column or Columns you want to be returned.
    ''' </remarks>
    Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
        ' Calling the base first keeps the full column list in CommandText; this override then
        ' adds nothing of its own.
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub

    Public Overrides Sub CustomDefaultValues(Row As FENSALIX_Dashboard_TabRow)
        ' Base defaults are applied first, then both required flags are forced to False, so a new
        ' tab starts unlocked and not marked as a template unless the caller changes it.
        MyBase.CustomDefaultValues(Row)

        Row.IsTabTemplate = False
        Row.IsLocked = False
    End Sub


    Public Overrides Sub AddColumnsForLoadingRowToEdit(View As FENSALIXDataViewDataSet)
        ' TabTemplateID is optional (DBIsRequired False), so it is marked selected before the base
        ' adds its columns; a row loaded for editing then carries the template link as well.
        View.Columns.EnsureColumnIsSelected(False, False, Me.TabTemplateIDColumn)
        MyBase.AddColumnsForLoadingRowToEdit(View)
    End Sub

    Public Shared Function FindTab(TabID As Guid) As FENSALIX_Dashboard_TabRow
        Dim ReturnValue As FENSALIX_Dashboard_TabRow
        ' Reads from the store, not from any table already in memory, so the returned row belongs
        ' to a new table that the caller must save separately.
        Dim TabDT As FENSALIX_Dashboard_TabDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Dashboard_TabDataTable)()

        Dim TabView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(TabDT)
        TabView.Columns.AddAllColumns(False, False)
        TabView.Filters.SetColumnFilter(TabDT.TabIDColumn, TabID)
        TabDT.TableAdapter.Load(TabDT, TabView)

        ' The primary key on TabID keeps the count at 0 or 1 here. An unknown TabID therefore
        ' yields Nothing rather than an exception.
        If TabDT.Rows.Count = 1 Then
            ReturnValue = TabDT(0)
        Else
            ReturnValue = Nothing
        End If

        Return ReturnValue
    End Function

    Public Shared Function GetTabDataTableForSystemUser(SystemUserID As Guid, CreateNewTabIfNoneExists As Boolean) As FENSALIX_Dashboard_TabDataTable
        Dim lstTabIDToDelete As New List(Of Guid)

        ' Only the five columns below are selected, so other row properties such as TabTemplateID
        ' or TemplateName are not filled by this load.
        Dim tblTab As FENSALIX_Dashboard_TabDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Dashboard_TabDataTable)()
        Dim View As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(tblTab)

        View.Columns.EnsureColumnsAreSelected(False, False,
                                              tblTab.TabIDColumn,
                                              tblTab.SystemUserIDColumn,
                                              tblTab.TabOrderColumn,
                                              tblTab.CaptionColumn,
                                              tblTab.IsLockedColumn)
        View.Filters.SetColumnFilter(tblTab.SystemUserIDColumn, SystemUserID)
        ' Existing sort orders are cleared first so TabOrder ascending is the only sort key,
        ' giving rows in display order 1, 2, 3 and so on.
        View.SortOrders.Clear()
        View.SortOrders.SetColumnSortOrder(SortDirection.Ascending, tblTab.TabOrderColumn)
        tblTab.TableAdapter.Load(tblTab, View)

        ' A default tab is created only when the caller asks for it and the user has no tabs.
        ' GetNewTabRowForUser saves at once, so the returned table then holds one row that is
        ' already stored.
        If CreateNewTabIfNoneExists AndAlso tblTab.Count = 0 Then
            tblTab.GetNewTabRowForUser(SystemUserID)
        End If

        Return tblTab
    End Function

    ''' <summary>
    ''' If a tab has changed then all tabs will be saved.  We will let the saved method decide what to do.
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property TabsHaveChanges As Boolean
        Get
            Return m_TabsHaveChanges
        End Get
    End Property

    ''' <summary>
    ''' Searches only the rows already in this table, not the store. The template link is set only
    ''' when exactly one row matches TabID; this method does not set m_TabsHaveChanges.
    ''' </summary>
    Public Sub UpdateOriginalTemplateForTab(TabID As Guid,
                                            OriginalTemplateID As Guid)

        Dim View As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(Me)
        View.Columns.AddAllColumns(False, True)
        View.Filters.SetColumnFilter(Me.TabIDColumn, TabID)
        Dim TabRows() As FENSALIX_Dashboard_TabRow = Me.Select(View)
        If (TabRows IsNot Nothing) AndAlso (TabRows.Length = 1) Then
            TabRows(0).OriginalTabTemplateID = OriginalTemplateID
        End If
    End Sub

    ''' <summary>
    ''' Updates the row in memory or adds a new one; nothing is saved here. If Select returns
    ''' Nothing or more than one row, the method changes nothing.
    ''' </summary>
    Public Sub UpdateTab(SystemUserID As Guid?,
                         TabID As Guid,
                         Caption As String,
                         TabOrder As Integer,
                         IsLocked As Boolean,
                         IsTabTemplate As Boolean)
        Dim TabRows() As FENSALIX_Dashboard_TabRow = Nothing
        Dim TabRow As FENSALIX_Dashboard_TabRow

        Dim View As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(Me)
        View.Columns.AddAllColumns(False, True)
        View.Filters.SetColumnFilter(Me.TabIDColumn, TabID)
        TabRows = Me.Select(View)

        ' With exactly one match, all four fields are written only if at least one differs.
        ' Example: a row holds "Sales", order 2, unlocked, not a template. Passing "Sales", 3,
        ' False, False writes all four and sets the flag; passing order 2 instead writes nothing
        ' and leaves the flag as it was.
        If (TabRows IsNot Nothing) AndAlso (TabRows.Length = 1) Then
            TabRow = TabRows(0)

            'Only update when something changed.
            If Not TabRow.Caption = Caption OrElse Not TabRow.TabOrder = TabOrder OrElse Not TabRow.IsLocked = IsLocked OrElse Not TabRow.IsTabTemplate = IsTabTemplate Then
                TabRow.Caption = Caption
                TabRow.TabOrder = TabOrder
                TabRow.IsLocked = IsLocked
                TabRow.IsTabTemplate = IsTabTemplate
                m_TabsHaveChanges = True
            End If
        ElseIf (TabRows IsNot Nothing) AndAlso (TabRows.Length = 0) Then
            Dim newTabRow As FENSALIX_Dashboard_TabRow
            'This tab is not in the database, create it
            newTabRow = Me.NewRowWithDefaults
            With newTabRow
                ' SystemUserID is written only when supplied; otherwise the new row keeps its
                ' default value for that column.
                If SystemUserID.HasValue Then
                    .SystemUserID = SystemUserID
                End If
                .TabID = TabID
                .Caption = Caption
                .TabOrder = TabOrder
                .IsLocked = IsLocked
                .IsTabTemplate = IsTabTemplate
            End With
            Me.Rows.Add(newTabRow)
            m_TabsHaveChanges = True
        End If
    End Sub

    ''' <summary>
    ''' For each ID, the matching in-memory rows are passed to DeleteRows. The change flag is set on
    ''' every pass, even when no row matched, so one unknown ID still marks the table changed. An
    ''' empty list runs no pass and leaves the flag untouched.
    ''' </summary>
    Public Sub DeleteTabs(lstTabIDToDelete As List(Of Guid))
        Dim TabRows() As FENSALIX_Dashboard_TabRow

        For Each TabID As Guid In lstTabIDToDelete
            Dim View As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(Me)
            View.Columns.AddAllColumns(False, True)
            View.Filters.SetColumnFilter(Me.TabIDColumn, TabID)
            TabRows = Me.Select(View)
            DeleteRows(TabRows)
            m_TabsHaveChanges = True
        Next
    End Sub

    Public Shared Function GetTabDataTableForTabID(TabID As Guid) As FENSALIX_Dashboard_TabDataTable

        ' Same load as FindTab, but it returns the whole table. An unknown TabID gives an empty
        ' table instead of Nothing.
        Dim tblTab As FENSALIX_Dashboard_TabDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Dashboard_TabDataTable)()
        Dim View As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(tblTab)
        View.Columns.AddAllColumns(False, False)
        View.Filters.SetColumnFilter(tblTab.TabIDColumn, TabID)
        tblTab.TableAdapter.Load(tblTab, View)

        Return tblTab
    End Function


    Public Shared Function GetTabDataTableForTabIDs(TabIDList As List(Of Guid)) As FENSALIX_Dashboard_TabDataTable

        Dim tblTab As FENSALIX_Dashboard_TabDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Dashboard_TabDataTable)()
        Dim View As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(tblTab)
        View.Columns.AddAllColumns(False, False)
        ' One in-list filter on TabID selects every tab whose ID is in TabIDList; the result is in
        ' whatever order the load returns.
        View.Filters.AddRow(LogicAndOr.And, tblTab.TabIDColumn, FilterOperator.OperatorInList, TabIDList, False)
        tblTab.TableAdapter.Load(tblTab, View)

        Return tblTab
    End Function

    ''' <summary>
    ''' Builds a new tab with a new Guid, caption "Tab 1" and order 1, whatever other rows the table
    ''' holds. The row is added and the whole table is passed to Save at once, so the row is stored
    ''' before this returns.
    ''' </summary>
    Public Function GetNewTabRowForUser(SystemUserID As Guid) As FENSALIX_Dashboard_TabRow
        Dim tabID As Guid = Guid.NewGuid
        Dim NewTabRow As FENSALIX_Dashboard_TabRow = Me.NewRowWithDefaults
        NewTabRow.TabID = tabID
        NewTabRow.SystemUserID = SystemUserID
        NewTabRow.Caption = "Tab 1"
        NewTabRow.TabOrder = 1
        NewTabRow.IsLocked = False
        NewTabRow.IsTabTemplate = False
        Me.AddRow(NewTabRow)

        Me.TableAdapter.Save(Me)

        Return NewTabRow
    End Function

    ''' <summary>
    ''' Counts the user's stored tabs and adds one. Example: three tabs gives 4. The TabOrder values
    ''' themselves are not read, so the result equals the highest order plus one only when orders
    ''' run 1..n without gaps, which CorrectUsersDashboardTabOrder produces.
    ''' </summary>
    Public Shared Function GetNextTabOrderForUser(SystemUserID As Guid) As Integer
        Dim tblTab As FENSALIX_Dashboard_TabDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Dashboard_TabDataTable)()
        Dim tabView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(tblTab)
        tabView.Columns.EnsureColumnsAreSelected(False, False, tblTab.TabIDColumn, tblTab.SystemUserIDColumn)
        tabView.Filters.AddRow(LogicAndOr.And, tblTab.SystemUserIDColumn, FilterOperator.OperatorEquals, SystemUserID, False)
        tblTab.TableAdapter.Load(tblTab, tabView)
        Dim NextTabOrderForEveryone As Integer = tblTab.Rows.Count() + 1

        Return NextTabOrderForEveryone
    End Function


    Public Shared Function GetTabIDFromTabTemplateID(ByVal LstSystemUserID As List(Of Guid), ByVal TabTemplateID As Guid?) As FENSALIX_Dashboard_TabDataTable
        ' The user IDs are turned into one string because the in-list filter on SystemUserID below
        ' takes that string form.
        Dim StrSystemUserID As String = FENSALIXDashboardLibrary.GetListOfUsersAsString(LstSystemUserID)

        Dim tblTab As FENSALIX_Dashboard_TabDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Dashboard_TabDataTable)()
        Dim View As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(tblTab)
        View.Columns.AddDBColumns(False, True)
        ' The template filter is added only when a template ID is given. With Nothing, the table
        ' holds every tab of the listed users; otherwise only tabs whose OriginalTabTemplateID
        ' equals it.
        If TabTemplateID.HasValue Then
            View.Filters.SetColumnFilter(tblTab.OriginalTabTemplateIDColumn, TabTemplateID, FilterOperator.OperatorEquals)
        End If
        View.Filters.SetColumnFilter(tblTab.SystemUserIDColumn, StrSystemUserID, FilterOperator.OperatorInList)
        tblTab.TableAdapter.Load(tblTab, View)

        Return tblTab
    End Function

    ''' <summary>
    ''' Corrects the order of the tabs by looping through all ordered tabs for each System User and correcting the tab order to eliminate gaps in the tab order numbers and duplicate tab order numbers.
    ''' </summary>
    ''' <param name="tblTab">FENSALIX_Dashboard_TabDataTable.  The table that holds the Dashboard tabs.</param>
    ''' <param name="SystemUserID">Guid.  This is the current system user Id.</param>
    ''' <remarks></remarks>
    Public Shared Sub CorrectUsersDashboardTabOrder(ByVal tblTab As FENSALIX_Dashboard_TabDataTable, ByVal SystemUserID As Guid)
        ' Renumbers one user's tabs in memory; it does not save, so the caller must. Rows are
        ' visited in ascending TabOrder and numbered 1, 2, 3 and so on. Example: orders 2, 2, 7
        ' become 1, 2, 3, removing both the duplicate and the gap.
        Dim View As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(tblTab)
        View.Columns.AddDBColumns(True, True)
        View.Filters.SetColumnFilter(tblTab.SystemUserIDColumn, SystemUserID, FilterOperator.OperatorEquals)
        View.SortOrders.Clear()
        View.SortOrders.SetColumnSortOrder(SortDirection.Ascending, tblTab.TabOrderColumn)
        Dim TabOrder As Integer = 1
        For Each UserTab As FENSALIX_Dashboard_TabRow In tblTab.Select(View)
            ' Only a row whose order is wrong is assigned, so rows already numbered correctly are
            ' not written to.
            If Not (UserTab.TabOrder = TabOrder) Then
                UserTab.TabOrder = TabOrder
            End If
            TabOrder = TabOrder + 1
        Next
    End Sub

    ''' <summary>
    ''' Corrects the order of the tabs by looping through all getting all tabs for all System Users in the list and then sending them to be checked for proper tab ordering.
    ''' </summary>
    ''' <param name="LstSystemUserID">List(Of Guid).  This is the list of SystemUserIds whose Dashboard Tabs are to be checked for correct tab ordering.</param>
    ''' <remarks></remarks>
    Public Shared Sub CorrectUsersDashboardTabOrder(ByVal LstSystemUserID As List(Of Guid))
        ' All listed users' tabs are loaded in one query, renumbered user by user in the same
        ' table, then saved once. A user ID listed twice is renumbered twice with the same result.
        Dim StrSystemUserID As String = FENSALIXDashboardLibrary.GetListOfUsersAsString(LstSystemUserID)

        Dim tblTab As FENSALIX_Dashboard_TabDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Dashboard_TabDataTable)()
        Dim View As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(tblTab)
        View.Columns.AddDBColumns(True, True)
        View.Filters.SetColumnFilter(tblTab.SystemUserIDColumn, StrSystemUserID, FilterOperator.OperatorInList)
        tblTab.TableAdapter.Load(tblTab, View)

        For Each SystemUserID As Guid In LstSystemUserID
            CorrectUsersDashboardTabOrder(tblTab, SystemUserID)
        Next

        tblTab.TableAdapter.Save(tblTab)
    End Sub

    ''' <summary>
    ''' Takes a string of tab IDs for the in-list filter. It finds the tab template rows linked to
    ''' those tabs and returns their TabTemplateIDs as one string.
    ''' </summary>
    Public Shared Function GetTabTemplateIDsForTabTemplatesToBeDeleted(ByVal TabIDs As String) As String
        Dim tblTabTemplate As FENSALIX_Dashboard_TabTemplateDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Dashboard_TabTemplateDataTable)()
        Dim View As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(tblTabTemplate)
        View.Columns.EnsureColumnsAreSelected(False, True, tblTabTemplate.TabTemplateIDColumn, tblTabTemplate.TabIDColumn)
        View.Filters.SetColumnFilter(tblTabTemplate.TabIDColumn, TabIDs, FilterOperator.OperatorInList)
        tblTabTemplate.Load(View)
        Dim TabTemplateIDs As String = ""
        ' With no matching template rows the value stays an empty string. Replace leaves it empty,
        ' so the caller gets "".
        If tblTabTemplate.Rows.Count > 0 Then
            TabTemplateIDs = FENSALIXDataSetLibrary.GetListFromColumn(tblTabTemplate.TabTemplateIDColumn, False, False)
        End If

        ' Each comma separator is widened to quote, comma, quote. Example: a list read as A,B
        ' comes back as A','B.
        TabTemplateIDs = TabTemplateIDs.Replace(",", "','")

        Return TabTemplateIDs
    End Function

#End Region

End Class

''' <summary>
''' DebuggerStepThrough makes the debugger step over every member of this schema class. The class
''' builds the columns, keeps typed references to them and maps new rows to
''' FENSALIX_Dashboard_TabRow.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()>
Public Class baseFENSALIX_Dashboard_TabDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_Dashboard_TabRow, FENSALIX_Dashboard_TabDataTableAdapter)

    ''' <summary>
    ''' Cached column references. Five are returned as stored, while the four optional ones are
    ''' checked and looked up again by name in their properties.
    ''' </summary>
    Private columnCaption As FENSALIXDataColumn
    Private columnIsLocked As FENSALIXDataColumn
    Private columnIsTabTemplate As FENSALIXDataColumn
    Private columnOriginalTabTemplateID As FENSALIXDataColumn
    Private columnSystemUserID As FENSALIXDataColumn
    Private columnTabID As FENSALIXDataColumn
    Private columnTabOrder As FENSALIXDataColumn
    Private columnTabTemplateID As FENSALIXDataColumn
    Private columnTemplateName As FENSALIXDataColumn

    Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    ''' <summary>
    ''' Friend limits construction to this assembly. Naming the table and building its columns here
    ''' means every instance, including those from the factory, starts with the full schema.
    ''' </summary>
    Friend Sub New()
        MyBase.New("FENSALIX_Dashboard_Tab")
        InitClass()
    End Sub

    ''' <summary>
    ''' A fixed Guid that is rebuilt on each read; every instance of the table reports the same
    ''' value.
    ''' </summary>
    Public Overrides ReadOnly Property DataSourceID() As Guid
        Get
            Return New Guid("d2accc5d-944d-4e1b-97bc-bf1cfd317450")
        End Get
    End Property

    Public ReadOnly Property CaptionColumn() As FENSALIXDataColumn
        Get
            Return columnCaption
        End Get
    End Property

    Public ReadOnly Property IsLockedColumn() As FENSALIXDataColumn
        Get
            Return columnIsLocked
        End Get
    End Property

    Public ReadOnly Property IsTabTemplateColumn() As FENSALIXDataColumn
        Get
            Return columnIsTabTemplate
        End Get
    End Property

    Public ReadOnly Property OriginalTabTemplateIDColumn() As FENSALIXDataColumn
        Get
            ' The column is looked up again by name when the cached field is Nothing or belongs to
            ' another table. Only the four optional columns (OriginalTabTemplateID, SystemUserID,
            ' TabTemplateID, TemplateName) get this check.
            If (columnOriginalTabTemplateID Is Nothing) OrElse (Not (columnOriginalTabTemplateID.Table Is Me)) Then
                columnOriginalTabTemplateID = Me.FindColumn("OriginalTabTemplateID", True)
            End If

            Return columnOriginalTabTemplateID
        End Get
    End Property

    Public ReadOnly Property SystemUserIDColumn() As FENSALIXDataColumn
        Get
            If (columnSystemUserID Is Nothing) OrElse (Not (columnSystemUserID.Table Is Me)) Then
                columnSystemUserID = Me.FindColumn("SystemUserID", True)
            End If

            Return columnSystemUserID
        End Get
    End Property

    Public ReadOnly Property TabIDColumn() As FENSALIXDataColumn
        Get
            Return columnTabID
        End Get
    End Property

    Public ReadOnly Property TabOrderColumn() As FENSALIXDataColumn
        Get
            Return columnTabOrder
        End Get
    End Property

    Public ReadOnly Property TabTemplateIDColumn() As FENSALIXDataColumn
        Get
            If (columnTabTemplateID Is Nothing) OrElse (Not (columnTabTemplateID.Table Is Me)) Then
                columnTabTemplateID = Me.FindColumn("TabTemplateID", True)
            End If

            Return columnTabTemplateID
        End Get
    End Property

    Public ReadOnly Property TemplateNameColumn() As FENSALIXDataColumn
        Get
            If (columnTemplateName Is Nothing) OrElse (Not (columnTemplateName.Table Is Me)) Then
                columnTemplateName = Me.FindColumn("TemplateName", True)
            End If

            Return columnTemplateName
        End Get
    End Property

    ''' <summary>
    ''' Does work only when the cached Caption column belongs to another table. During InitClass,
    ''' Caption was just added to this table, so the block is skipped. Since the check reads
    ''' columnCaption.Table, columnCaption must not be Nothing when this runs.
    ''' </summary>
    Public Overrides Sub InitVars()
        If Not (columnCaption.Table Is Me) Then
            ' Each field is bound again by name, and its source ID, column type and required flag
            ' are set again. MaxLength and AllowDBNull are not set here. A column that is absent
            ' leaves its field as Nothing, and the If that follows skips it.
            columnCaption = CType(MyBase.Columns("Caption"), FENSALIXDataColumn)
            If Not (columnCaption Is Nothing) Then
                columnCaption.DataSourceColumnID = New Guid("26ee62e1-aa65-4351-8687-8954c59694c5")
                columnCaption.ColumnType = ColumnType.DBColumn
                columnCaption.DBIsRequired = New Boolean?(True)
            End If

            columnIsLocked = CType(MyBase.Columns("IsLocked"), FENSALIXDataColumn)
            If Not (columnIsLocked Is Nothing) Then
                columnIsLocked.DataSourceColumnID = New Guid("0c78cb91-d8b8-43bf-80f3-40155708464f")
                columnIsLocked.ColumnType = ColumnType.DBColumn
                columnIsLocked.DBIsRequired = New Boolean?(True)
            End If

            columnIsTabTemplate = CType(MyBase.Columns("IsTabTemplate"), FENSALIXDataColumn)
            If Not (columnIsTabTemplate Is Nothing) Then
                columnIsTabTemplate.DataSourceColumnID = New Guid("0cb2f833-4890-4e3a-adba-b8146b2eccfd")
                columnIsTabTemplate.ColumnType = ColumnType.DBColumn
                columnIsTabTemplate.DBIsRequired = New Boolean?(True)
            End If

            columnOriginalTabTemplateID = CType(MyBase.Columns("OriginalTabTemplateID"), FENSALIXDataColumn)
            If Not (columnOriginalTabTemplateID Is Nothing) Then
                columnOriginalTabTemplateID.DataSourceColumnID = New Guid("41660d0b-d8a5-4341-8216-89fa2f5c52c9")
                columnOriginalTabTemplateID.ColumnType = ColumnType.DBColumn
                columnOriginalTabTemplateID.DBIsRequired = New Boolean?(False)
            End If

            columnSystemUserID = CType(MyBase.Columns("SystemUserID"), FENSALIXDataColumn)
            If Not (columnSystemUserID Is Nothing) Then
                columnSystemUserID.DataSourceColumnID = New Guid("3ecc918b-255c-434c-b901-9259d2d8aa3f")
                columnSystemUserID.ColumnType = ColumnType.DBColumn
                columnSystemUserID.DBIsRequired = New Boolean?(False)
            End If

            columnTabID = CType(MyBase.Columns("TabID"), FENSALIXDataColumn)
            If Not (columnTabID Is Nothing) Then
                columnTabID.DataSourceColumnID = New Guid("5c2d9fd9-54be-45b4-8f06-741c902dcb97")
                columnTabID.ColumnType = ColumnType.DBColumn
                columnTabID.DBIsRequired = New Boolean?(True)
            End If

            columnTabOrder = CType(MyBase.Columns("TabOrder"), FENSALIXDataColumn)
            If Not (columnTabOrder Is Nothing) Then
                columnTabOrder.DataSourceColumnID = New Guid("26383c9e-ef77-4700-acba-0345879cffb9")
                columnTabOrder.ColumnType = ColumnType.DBColumn
                columnTabOrder.DBIsRequired = New Boolean?(True)
            End If

            columnTabTemplateID = CType(MyBase.Columns("TabTemplateID"), FENSALIXDataColumn)
            If Not (columnTabTemplateID Is Nothing) Then
                columnTabTemplateID.DataSourceColumnID = New Guid("ee94f979-8ce4-40df-b803-987af8097dc4")
                columnTabTemplateID.ColumnType = ColumnType.DBColumn
                columnTabTemplateID.DBIsRequired = New Boolean?(False)
            End If

            columnTemplateName = CType(MyBase.Columns("TemplateName"), FENSALIXDataColumn)
            If Not (columnTemplateName Is Nothing) Then
                columnTemplateName.DataSourceColumnID = New Guid("10db941a-90af-4eab-9781-db3045a71e58")
                columnTemplateName.ColumnType = ColumnType.DBColumn
                columnTemplateName.DBIsRequired = New Boolean?(False)
            End If

        End If

    End Sub

    Private Sub InitClass()
        ' Column setup follows one pattern: create with name, type, no expression and element
        ' mapping, add to the table, then mark as a database column with its required flag.
        Me.CanRemoveColumnsNotNeeded = True
        columnCaption = New FENSALIXDataColumn("Caption", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("26ee62e1-aa65-4351-8687-8954c59694c5"))
        MyBase.Columns.Add(columnCaption)
        columnCaption.ColumnType = ColumnType.DBColumn
        columnCaption.DBIsRequired = New Boolean?(True)
        ' A string value longer than 25 characters is rejected by the column when assigned;
        ' TemplateName has the same limit.
        columnCaption.MaxLength = 25

        columnIsLocked = New FENSALIXDataColumn("IsLocked", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New Guid("0c78cb91-d8b8-43bf-80f3-40155708464f"))
        MyBase.Columns.Add(columnIsLocked)
        columnIsLocked.ColumnType = ColumnType.DBColumn
        columnIsLocked.DBIsRequired = New Boolean?(True)

        columnIsTabTemplate = New FENSALIXDataColumn("IsTabTemplate", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New Guid("0cb2f833-4890-4e3a-adba-b8146b2eccfd"))
        MyBase.Columns.Add(columnIsTabTemplate)
        columnIsTabTemplate.ColumnType = ColumnType.DBColumn
        columnIsTabTemplate.DBIsRequired = New Boolean?(True)

        columnOriginalTabTemplateID = New FENSALIXDataColumn("OriginalTabTemplateID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("41660d0b-d8a5-4341-8216-89fa2f5c52c9"))
        MyBase.Columns.Add(columnOriginalTabTemplateID)
        columnOriginalTabTemplateID.ColumnType = ColumnType.DBColumn
        columnOriginalTabTemplateID.DBIsRequired = New Boolean?(False)

        columnSystemUserID = New FENSALIXDataColumn("SystemUserID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("3ecc918b-255c-434c-b901-9259d2d8aa3f"))
        MyBase.Columns.Add(columnSystemUserID)
        columnSystemUserID.ColumnType = ColumnType.DBColumn
        columnSystemUserID.DBIsRequired = New Boolean?(False)

        columnTabID = New FENSALIXDataColumn("TabID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("5c2d9fd9-54be-45b4-8f06-741c902dcb97"))
        MyBase.Columns.Add(columnTabID)
        columnTabID.ColumnType = ColumnType.DBColumn
        columnTabID.DBIsRequired = New Boolean?(True)
        ' TabID is the only column that refuses nulls in memory, because it is the key used by the
        ' constraint below.
        columnTabID.AllowDBNull = False

        columnTabOrder = New FENSALIXDataColumn("TabOrder", GetType(System.Int32), Nothing, System.Data.MappingType.Element, New Guid("26383c9e-ef77-4700-acba-0345879cffb9"))
        MyBase.Columns.Add(columnTabOrder)
        columnTabOrder.ColumnType = ColumnType.DBColumn
        columnTabOrder.DBIsRequired = New Boolean?(True)

        columnTabTemplateID = New FENSALIXDataColumn("TabTemplateID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("ee94f979-8ce4-40df-b803-987af8097dc4"))
        MyBase.Columns.Add(columnTabTemplateID)
        columnTabTemplateID.ColumnType = ColumnType.DBColumn
        columnTabTemplateID.DBIsRequired = New Boolean?(False)

        columnTemplateName = New FENSALIXDataColumn("TemplateName", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("10db941a-90af-4eab-9781-db3045a71e58"))
        MyBase.Columns.Add(columnTemplateName)
        columnTemplateName.ColumnType = ColumnType.DBColumn
        columnTemplateName.DBIsRequired = New Boolean?(False)
        columnTemplateName.MaxLength = 25

        ' The final True makes TabID the primary key, which Rows.Find in FindByTabID needs. A
        ' second row with the same TabID in this table raises a constraint error.
        Me.Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_Dashboard_Tab", New System.Data.DataColumn() {columnTabID}, True))
        ' Called after every column exists. At this point Caption belongs to this table, so
        ' InitVars leaves the fields unchanged.
        InitVars()
    End Sub

    Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
        ' DataTable calls this for each new row, so every row of this table is a
        ' FENSALIX_Dashboard_TabRow with the typed properties below.
        Return New FENSALIX_Dashboard_TabRow(builder)
    End Function

    Public Function FindByTabID(ByVal TabID As Guid) As FENSALIX_Dashboard_TabRow
        ' A primary-key lookup in memory only, unlike FindTab, which queries the store. Rows.Find
        ' returns Nothing when no row has this TabID.
        Return CType(Me.Rows.Find(New Object() {TabID}), FENSALIX_Dashboard_TabRow)
    End Function

    ''' <summary>
    ''' Fixed Guids for the relations between this table and the tab template, system user and
    ''' widget tables. Each read builds a new Guid with the same value.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_Dashboard_TabTemplateToFENSALIX_Dashboard_Tab() As Guid
        Get
            Return New Guid("04749244-9975-47e5-87f4-f7adbc38f610")
        End Get
    End Property
    Public Shared ReadOnly Property LinkFENSALIX_Dashboard_TabToFENSALIX_Dashboard_TabTemplate() As Guid
        Get
            Return New Guid("0945828f-c56b-4b63-851b-d5ac06806ab2")
        End Get
    End Property
    Public Shared ReadOnly Property LinkFENSALIX_Dashboard_TabToFENSALIX_SystemUser() As Guid
        Get
            Return New Guid("546e58c7-71ea-4683-8954-4fed0d1c3111")
        End Get
    End Property
    Public Shared ReadOnly Property LinkFENSALIX_Dashboard_WidgetToFENSALIX_Dashboard_Tab() As Guid
        Get
            Return New Guid("93602fa8-6454-427f-baf1-3fd075d83d62")
        End Get
    End Property

End Class

''' <summary>
''' Represents strongly named DataRow class.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()>
Public Class FENSALIX_Dashboard_TabRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_Dashboard_TabDataTable)


    ''' <summary>
    ''' Called only through the table's NewRowFromBuilder, so rows come from the table, never from
    ''' direct construction.
    ''' </summary>
    Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
        MyBase.New(rb)
    End Sub

    Public Property Caption() As String
        Get
            ' Reads the raw item through GetItemData and converts it to the property type; setters
            ' go through SetRowItemData. Column references come from the table's properties, so
            ' the optional columns are looked up again when stale.
            Return FENSALIXDataTypeConverter.Convert(Of System.String)(GetItemData(Me.Table.CaptionColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.CaptionColumn, value)
        End Set
    End Property

    Public Property IsLocked() As Boolean?
        Get
            ' Typed Boolean? so a row can report a missing value, even though the column is marked
            ' required for the database.
            Return FENSALIXDataTypeConverter.Convert(Of System.Boolean?)(GetItemData(Me.Table.IsLockedColumn))
        End Get
        Set(ByVal value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsLockedColumn, value)
        End Set
    End Property

    Public Property IsTabTemplate() As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Boolean?)(GetItemData(Me.Table.IsTabTemplateColumn))
        End Get
        Set(ByVal value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsTabTemplateColumn, value)
        End Set
    End Property

    Public Property OriginalTabTemplateID() As Guid?
        Get
            ' Goes through the checking getter for OriginalTabTemplateID, so it reads from this
            ' table's own column even when the cached field was stale.
            Return FENSALIXDataTypeConverter.Convert(Of System.Guid?)(GetItemData(Me.Table.OriginalTabTemplateIDColumn))
        End Get
        Set(ByVal value As Guid?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.OriginalTabTemplateIDColumn, value)
        End Set
    End Property

    Public Property SystemUserID() As Guid?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Guid?)(GetItemData(Me.Table.SystemUserIDColumn))
        End Get
        Set(ByVal value As Guid?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.SystemUserIDColumn, value)
        End Set
    End Property

    Public Property TabID() As Guid?
        Get
            ' Typed Guid? although the column refuses nulls in memory (AllowDBNull False) as the
            ' primary key.
            Return FENSALIXDataTypeConverter.Convert(Of System.Guid?)(GetItemData(Me.Table.TabIDColumn))
        End Get
        Set(ByVal value As Guid?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.TabIDColumn, value)
        End Set
    End Property

    Public Property TabOrder() As Integer?
        Get
            ' Int32? mirrors the nullable pattern. CorrectUsersDashboardTabOrder and UpdateTab
            ' compare this value with plain Integer orders.
            Return FENSALIXDataTypeConverter.Convert(Of System.Int32?)(GetItemData(Me.Table.TabOrderColumn))
        End Get
        Set(ByVal value As Integer?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.TabOrderColumn, value)
        End Set
    End Property

    Public Property TabTemplateID() As Guid?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Guid?)(GetItemData(Me.Table.TabTemplateIDColumn))
        End Get
        Set(ByVal value As Guid?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.TabTemplateIDColumn, value)
        End Set
    End Property

    Public Property TemplateName() As String
        Get
            ' TemplateName has the same 25-character limit as Caption and is optional for the
            ' database.
            Return FENSALIXDataTypeConverter.Convert(Of System.String)(GetItemData(Me.Table.TemplateNameColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.TemplateNameColumn, value)
        End Set
    End Property

End Class

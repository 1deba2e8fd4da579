Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' A lookup is backed by a table but filtered by the ID(s) you want to use.
''' It contains extra properties that make it useful when performing lookups.
''' This class used to be called FENSALIXLookupDescription for a long time.
''' </summary>
''' <remarks></remarks>
<System.Runtime.Serialization.DataContract()>
 Public Class FENSALIXLookup
#Region "Private members"
    Private m_DataTable As FENSALIXDataTable
    Private m_DataView As FENSALIXDataViewDataSet 'would have liked to make this FENSALIXDataView, but that class is too tightly coupled to controls.
    Private m_ValueMember As String
    Private m_PreviousRowForLookup As FENSALIXDataRow = Nothing

#End Region

#Region "Constructors"
    Public Sub New(ByVal DataTable As FENSALIXDataTable, ByVal DataView As FENSALIXDataViewDataSet, ByVal LookupValueMember As String)
        Initialise(DataTable, DataView, LookupValueMember)
    End Sub

    Public Sub New(ByVal DataTable As FENSALIXDataTable, ByVal DataView As FENSALIXDataViewDataSet, ByVal LookupValueColumn As FENSALIXDataColumn)
        Initialise(DataTable, DataView, LookupValueColumn.ColumnName)
    End Sub

    Public Sub New(ByVal DataTable As FENSALIXDataTable, ByVal DataView As FENSALIXDataViewDataSet)
        'this constructor only works when the table's primary key is the column to use to lookup data to 
        '(NOTE: DataView MUST be created from the Table specified - I cannot currently easily check for that)
        FENSALIXCheck.CheckCondition(DataTable.PrimaryKey.Length = 1, "Must be exactly 1 column defined as primary key when a table is used as a lookup (Table: {0}, Actual PK column count:{1})", DataTable.TableName, DataTable.PrimaryKey.Length)
        Initialise(DataTable, DataView, DataTable.PrimaryKey(0).ColumnName)
    End Sub

    Private Sub Initialise(ByVal DataTable As FENSALIXDataTable, ByVal DataView As FENSALIXDataViewDataSet, ByVal LookupValueMember As String)
        m_DataTable = DataTable
        m_DataView = DataView
        m_ValueMember = LookupValueMember
        ' The value member and the primary key columns must be selected in the view. Otherwise
        ' rows loaded through this view would lack the columns that the key filter and
        ' RowPrimaryKey compare against.
        m_DataView.Columns.EnsureColumnIsSelected(False, False, LookupValueMember)
        m_DataView.Columns.EnsureColumnsAreSelected(False, False, DataTable.PrimaryKey)
    End Sub
#End Region

#Region "Properties"
    <System.Runtime.Serialization.DataMemberAttribute()>
    Public ReadOnly Property DataView() As FENSALIXDataViewDataSet
        Get
            Return m_DataView
        End Get
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property DataTable() As FENSALIXDataTable
        Get
            Return m_DataTable
        End Get
        Set(ByVal value As FENSALIXDataTable)
            m_DataTable = value
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>
    Public ReadOnly Property LookupValueMember() As String
        Get
            Return m_ValueMember
        End Get
    End Property

    Public ReadOnly Property LookupValueMemberColumn() As FENSALIXDataColumn
        Get
            Dim cName As String = Me.LookupValueMember
            Dim tbl As FENSALIXDataTable = DataTable
            Dim col As FENSALIXDataColumn = Nothing
            ' Len returns 0 for Nothing, so a missing name and an empty name are treated alike. A
            ' name not in the table gives Nothing.
            If Len(cName) > 0 AndAlso tbl.Columns.IndexOf(cName) >= 0 Then
                col = TryCast(tbl.Columns(cName), FENSALIXDataColumn)
            End If
            Return col
        End Get
    End Property
#End Region

#Region "Shared methods for Lookups"
    Public Shared Function GetDisplayLookupList(tblLookup As FENSALIXDataTable, Value As String) As String
        ' This constructor requires a single primary key column, so a table with a composite key
        ' fails the check.
        Dim dv As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(tblLookup, True)
        Dim Lookup As New FENSALIXLookup(tblLookup, dv)
        Return GetDisplayLookupList(Lookup, Value)
    End Function

    Public Shared Function GetDisplayLookupList(ByVal Lookup As FENSALIXLookup, ByVal Value As String) As String
        Return GetDisplayLookupList(col:=Nothing, Lookup:=Lookup, Value:=Value)
    End Function

    ''' <summary>
    ''' Gets the lookup text for a display-only lookup list control (i.e. gets the comma separated display values for the selected items)
    ''' </summary>
    ''' <param name="col">Info about column from control</param>
    ''' <param name="Value">Selected values</param>
    ''' <param name="AvailableColumns">where to get any lookup info we need</param>
    ''' <returns></returns>
    Public Shared Function GetDisplayLookupList(col As ICCCAvailableColumn, Value As String,
        AvailableColumns As ICCCAvailableColumnList) As String
        Dim Lookup As FENSALIXLookup = Nothing
        If col.LookupType.HasValue Then
            'Create Lookup
            Lookup = FENSALIXLookupFactory.GetLookupForControl(col.ColumnName, col.LookupDatabaseLogicalName, col.LookupDataSourceName, col.LookupDataSourceColumnName, Nothing, Nothing, AvailableColumns, Nothing, Nothing)
        End If
        ' Without a lookup (no lookup type, or none could be made) the value is shown as it is.
        If Lookup Is Nothing Then Return Value
        Return GetDisplayLookupList(col, Lookup, Value)
    End Function

    Public Sub Load()
        ' The table is filled through the lookup's view, so its filters decide which rows are
        ' loaded.
        Me.DataTable.Load(Me.DataView)
    End Sub

    Public Shared Function GetDisplayLookupList(col As ICCCAvailableColumn, Lookup As FENSALIXLookup, Value As String) As String
        'THEORY
        'There are 2 possibilities for what "Value" can be (keys or text)
        '1) If value is code-category, whole-number or UDF2point0, then it is the key (we don't need to do any lookup)
        '2) If the value is anything else, then it is the text the lookup table is expecting

        'If the Value given is the same as the lookup is expecting, then this means we do another lookup, but this time
        'valued by the value column in the description column (this time using LookupTable As value and grabbing the ValueMember column to use as the key in the lookup)

        'make sure we can get the proper lookup value
        Dim strLookupValueMember As String = Lookup.LookupValueMember
        ' If the lookup has no value member, the control's data source column name is used
        ' instead.
        If Len(strLookupValueMember) = 0 Then
            If col IsNot Nothing Then
                If Len(col.LookupDataSourceColumnName) <> 0 Then
                    strLookupValueMember = col.LookupDataSourceColumnName
                End If
            End If
        End If

        Dim Table As FENSALIXDataTable = Lookup.DataTable
        Dim LookupValueMember As FENSALIXDataColumn = Nothing
        If Len(strLookupValueMember) > 0 AndAlso Table.Columns.IndexOf(strLookupValueMember) >= 0 Then
            LookupValueMember = TryCast(Table.Columns(strLookupValueMember), FENSALIXDataColumn)
        End If
        ' As a last resort, a single-column primary key is used as the key column.
        If LookupValueMember Is Nothing AndAlso Table.PrimaryKey.Length = 1 Then
            LookupValueMember = TryCast(Table.PrimaryKey(0), FENSALIXDataColumn)
        End If

        If LookupValueMember IsNot Nothing Then
            ' If the value member is a description column, Value already holds the display text
            ' and only needs unescaping.
            If LookupValueMember.DataSourceColumnInfo.IsDescriptionColumn Then
                GetDisplayLookupList = FENSALIXStringEscapingLibrary.RemoveEscapingCharactersFromString(Value)
            Else
                ' Any exception in the lookup or load below is logged, and the raw Value is
                ' returned.
                Try
                    ' An empty Value returns "" before any database load is attempted.
                    If Len(Value) = 0 Then
                        Return ""
                    End If

                    'first, see if we already have the data for this in the lookup we already have
                    Dim strText As String = Nothing
                    ' An empty table is not searched; the database load below handles it.
                    If Table.Rows.Count > 0 Then
                        strText = BuildDisplayLookupListText(Value, LookupValueMember, Table)
                    End If
                    If Len(strText) = 0 Then
                        'possibly the table did not load all the data - try again - note that this is a special
                        'case because the display list text is dependent on the given ID's which will most likely
                        'be different based on each individual client data
                        'use a clone so that existing data can be kept.
                        Select Case FENSALIXFieldLibrary.GetControlType(col)
                            Case FENSALIXFieldType.IDTier1Combo, FENSALIXFieldType.IDTier2Combo
                                ' As a heirarchy should only pass children of the previous tier, we really only need to load an extra layer of data. 
                                ' A more appropriate method to display lookup text might be warranted, for now, check that the lookup (Passed or generated) is keyed on Primary Key.
                                Dim SubLookupTable As FENSALIXDataTable = Table
                                ' A lookup keyed on a single primary key loads straight into its
                                ' own table, so the fetched rows stay available for later calls.
                                ' Otherwise a clone keeps the existing rows unchanged.
                                If Not Lookup.LookupIsOnSinglePrimaryKeyColumn Then
                                    SubLookupTable = DirectCast(Table.Clone(), FENSALIXDataTable)
                                End If

                                Dim dvDS As FENSALIXDataViewDataSet = Lookup.DataView
                                If dvDS Is Nothing Then
                                    dvDS = FENSALIXDataViewDataSet.CreateDataViewDefault(SubLookupTable, True)
                                Else
                                    ' The view is copied so the key filter added below does not
                                    ' change the lookup's own view.
                                    dvDS = dvDS.Copy()
                                End If
                                ' Value is passed whole as an IN filter, so every comma-separated
                                ' key is fetched in one load.
                                dvDS.Filters.SetColumnFilter(LookupValueMember, Value, FilterOperator.OperatorInList)
                                Dim DSC As FENSALIX_DataSource_ColumnRow = FENSALIXDataSourceDataSet.FindDataSourceColumn(col)
                                Dim UDF2P0LookupTable As FENSALIX_UserDefinedFieldLookupValuesDataTable = TryCast(Table, FENSALIX_UserDefinedFieldLookupValuesDataTable)
                                ' A user-defined field lookup table holds values for many fields,
                                ' so it is also filtered to this control's data source column.
                                If UDF2P0LookupTable IsNot Nothing AndAlso DSC IsNot Nothing Then
                                    dvDS.Filters.SetColumnFilter(UDF2P0LookupTable.DataSourceColumnNameColumn, DSC.DataSourceColumnName)
                                End If
                                SubLookupTable.TableAdapter.Load(SubLookupTable, dvDS)

                                strText = BuildDisplayLookupListText(Value, LookupValueMember, SubLookupTable)
                            Case Else
                                'try again - note that this is a special
                                'case because the display list text is dependent on the given ID's which will most likely
                                'be different based on each individual client data
                                'use a clone so that existing data can be kept.

                                Dim SubLookupTable As FENSALIXDataTable = DirectCast(Table.Clone(), FENSALIXDataTable)
                                Dim dvDS As FENSALIXDataViewDataSet = Lookup.DataView
                                If dvDS Is Nothing Then
                                    dvDS = FENSALIXDataViewDataSet.CreateDataViewDefault(SubLookupTable, True)
                                Else
                                    dvDS = dvDS.Copy()
                                End If
                                dvDS.Filters.SetColumnFilter(LookupValueMember, Value, FilterOperator.OperatorInList)
                                Dim DSC As FENSALIX_DataSource_ColumnRow = FENSALIXDataSourceDataSet.FindDataSourceColumn(col)
                                Dim UDF2P0LookupTable As FENSALIX_UserDefinedFieldLookupValuesDataTable = TryCast(Table, FENSALIX_UserDefinedFieldLookupValuesDataTable)
                                If UDF2P0LookupTable IsNot Nothing AndAlso DSC IsNot Nothing Then
                                    dvDS.Filters.SetColumnFilter(UDF2P0LookupTable.DataSourceColumnNameColumn, DSC.DataSourceColumnName)
                                End If
                                SubLookupTable.TableAdapter.Load(SubLookupTable, dvDS)

                                strText = BuildDisplayLookupListText(Value, LookupValueMember, SubLookupTable)
                        End Select

                    End If
                    ' If no description is found even after loading, the stored keys are shown as
                    ' they are.
                    If Len(strText) = 0 Then
                        'still blank!
                        Return Value
                    Else
                        Return strText
                    End If
                Catch ex As Exception
                    FENSALIXApplicationLoggingLibrary.WriteException(ex)
                    Return Value
                End Try
            End If
        Else

            ' Without a key column nothing can be matched, so the raw value is shown.
            Return Value
        End If
    End Function

    Private Shared Function BuildDisplayLookupListText(SelectedItems As String, LookupColumn As FENSALIXDataColumn, ByVal t As FENSALIXDataTable) As String
        ' The capacity is sized from the input length.
        Dim sb As New Text.StringBuilder(Len(SelectedItems))
        'Write the selects for both the top level first
        Dim SQLWriter As CCCSQLLanguageWriter = CCCSQLLanguageWriter.CreateSQLWriterForADONET()

        ' The comma-separated selected values become an IN list typed by the key column, for
        ' example "[ID] IN (3,1)".
        Dim strWhere As String = SQLWriter.SQLLanguageFormatter.FormatFilterInListValue(LookupColumn.DataType, SelectedItems, True, Nothing, True)
        strWhere = SQLWriter.SQLLanguageFormatter.FormatDBObjectName(LookupColumn.ColumnName) & " IN " & strWhere

        ' Rows are ordered by the description columns, not by the order of the keys in
        ' SelectedItems. So "3,1" may come back as "Blue,Red".
        Dim strOrderBy As String = ""
        For Each descriptionColumn As FENSALIX_DataSource_ColumnRow In t.DataSourceDefinition.Columns.GetDescriptionColumns
            If Len(strOrderBy) > 0 Then
                strOrderBy &= ", "
            End If

            strOrderBy &= SQLWriter.SQLLanguageFormatter.FormatDBObjectName(descriptionColumn.DataSourceColumnName)
        Next

        Dim dRows As DataRow() = t.Select(strWhere, strOrderBy)
        For Each row As FENSALIXDataRow In dRows
            If sb.Length > 0 Then
                sb.Append(",")
            End If

            Dim strDesc As String = row.GetRowDescription()

            ' The result is comma-joined, so a comma inside a description is replaced with a
            ' space. For example, "Smith, J" becomes "Smith  J".
            strDesc = strDesc.Replace(",", " ")
            sb.Append(strDesc)
        Next

        ' If no row matches, this is an empty string, which callers treat as not found.
        Return sb.ToString()
    End Function



    ''' <summary>
    ''' Gets the text to display for a a lookup based on the primary key given
    ''' Also loads the lookup data if not found.
    ''' </summary>
    ''' <param name="Lookup">The lookup to find the ID in - The lookup should contain LoadAll / LoadAllIfSmall = True in their designer properties</param>
    ''' <param name="PKValueForLookup">The PK (linked) value to find in the lookup</param>
    ''' <param name="BoundColumnName">The column to grab the value from on the main entry screen if lookup does not contain or cannot find a row</param>
    ''' <param name="MainDataRow">The main data row for the main entry screen (use for looking up data not in a lookup)</param>
    ''' <returns></returns>
    Public Shared Function GetTextForLookup(Lookup As FENSALIXLookup, PKValueForLookup As Object, BoundColumnName As String, ByVal MainDataRow As DataRow) As String
        Dim Text As String = Nothing
        ' A blank key gives "". The three-argument overload returns Nothing for the same input.
        If IsBlank(PKValueForLookup) Then
            Text = ""
        Else
            'find the text in the lookup - then go back to the db if we cant
            Text = GetTextForLookup(Lookup, PKValueForLookup, False)
            If Len(Text) = 0 Then
                'Try to get from row for main form

                'Get the text from the dependent row on the main form
                'NOTE: I just realised that LookupBoundColumn is empty for a lot of lookups.  
                'That is because lookups are usually created to facilitate a relationship between 2 tables,
                'and the lookups are tied in to the BINDINGS of the table components (or controls, 
                'as the table adapters on them need a lookup to refill them) - in this case, the
                'lookuptextcol is populated.
                'BUT, when using the lookup as a way of showing related data in the bottom tabs of a screen,
                'the lookup BoundCol is populated.  For main-form purposes, both are the same thing - the 
                'column to grab the text from the main screen data.

                'to find the main form column for the form, search through all the columns in the lookup's
                'link details, checking the VALUES column for the lookup's boundcol - when found, use the
                'corresponding link column to grab the value from the main data row.
                Dim FK As DataColumn = FindMainColumnForLookup(BoundColumnName, MainDataRow, Lookup)
                ' If no link column in the main table refers to this lookup, the lookup itself is
                ' loaded.
                If FK IsNot Nothing Then
                    Dim PK As DataColumn = MainDataRow.Table.Columns(BoundColumnName)
                    ' The main row's link text is trusted only while its bound key still equals
                    ' the requested key. Otherwise the text could describe a different record.
                    If FENSALIXDataTypeConverter.IsEqual(GetRowItemData(MainDataRow, PK), PKValueForLookup) Then
                        Text = FENSALIXDataTypeConverter.Convert(Of String)(GetRowItemData(MainDataRow, FK))
                        ' A blank link value means the main row had no linked row to follow, so
                        ' the lookup is loaded without its data filters.
                        If IsBlank(Text) Then
                            'main dataRow did not have row to follow the FK down to (Most likely blank)
                            'try again without data filters
                            Text = GetTextForLookup(Lookup, PKValueForLookup, True)
                        End If
                    Else
                        'main row DID not have row to follow - try without the row
                        Text = GetTextForLookup(Lookup, PKValueForLookup, True)
                    End If
                Else
                    Text = GetTextForLookup(Lookup, PKValueForLookup, True)
                End If
            End If
        End If
        Return Text
    End Function

    Public Shared Function GetTextForLookup(Lookup As FENSALIXLookup, PKValueForLookup As Object, AllowLoadLookup As Boolean) As String
        Dim Text As String = Nothing
        ' A missing lookup or a blank key returns Nothing, not "".
        If IsBlank(PKValueForLookup) OrElse Lookup Is Nothing Then
            Text = Nothing
        Else
            Dim Table As FENSALIXDataTable = Lookup.DataTable
            Dim dv As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(Lookup.DataTable)

            Dim lookupRow As FENSALIXDataRow = Lookup.GetRowForLookup(PKValueForLookup, AllowLoadLookup)

            If lookupRow IsNot Nothing Then
                Text = GetTextForLookup(Lookup, lookupRow)
            End If
        End If
        Return Text
    End Function

    Public Function GetRowForLookup(PKValueForLookup As Object, AllowLoadLookup As Boolean) As FENSALIXDataRow
        Dim lookupRow As FENSALIXDataRow = Nothing
        ' The cached row is reused only while it is still attached and its primary key equals the
        ' requested value. Clearing the table detaches the row, so the Detached test drops a
        ' cached row after a full reload.
        If m_PreviousRowForLookup IsNot Nothing AndAlso m_PreviousRowForLookup.RowState <> DataRowState.Detached AndAlso
                FENSALIXDataTypeConverter.IsEqual(PKValueForLookup, m_PreviousRowForLookup.RowPrimaryKey) Then
            lookupRow = m_PreviousRowForLookup
        End If
        If lookupRow Is Nothing Then
            'Ok, ask the lookup itself to return a row for the given primary key.
            lookupRow = GetRowForLookup(Me, PKValueForLookup, AllowLoadLookup)

            ' The result is cached even when it is Nothing. A later call with the same key then
            ' misses the cache and searches again.
            m_PreviousRowForLookup = lookupRow
        End If
        Return lookupRow
    End Function

    Public ReadOnly Property AllowReloadData As Boolean
        Get
            ' A lookup with no table never allows reloading.
            Return DataTable IsNot Nothing AndAlso DataTable.AllowReloadData
        End Get
    End Property
    ''' <summary>
    ''' Estimated row count required to load all data rather than just by key.
    ''' Note EstimatedRowCount on datasourecerow is normally set, so perhaps it is the best way to get it, when you can.
    ''' </summary>
    ''' <returns></returns>
    Public Property EstimatedRowCountToLoadAllData As Integer = 100

    Public ReadOnly Property ShouldReloadData() As Boolean
        Get
            If AllowReloadData Then
                'Added to allow certain small lookups such as Document Delivery to use filters
                Dim DSR As FENSALIX_DataSourceRow = DataTable.DataSourceDefinitionRow
                Dim LoadAllData As Boolean = False
                If DSR.EstimatedRowCount.HasValue Then
                    ' For example, an estimate of 80 with the default threshold of 100 loads all
                    ' rows. An estimate of 500, or no estimate at all, loads only the requested
                    ' key.
                    If DSR.EstimatedRowCount.Value <= EstimatedRowCountToLoadAllData Then
                        LoadAllData = True
                    End If
                End If
                If LoadAllData Then
                    'There is no point trying to load a partial lookup
                    Return False
                Else
                    Return True
                End If
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property LookupIsOnSinglePrimaryKeyColumn() As Boolean
        Get
            ' True only when the table has one primary key column and the value member's source
            ' column is flagged as the primary key. A value member that is not a column of the
            ' table gives False.
            Return Me.DataTable.PrimaryKey.Length = 1 AndAlso Me.LookupValueMemberColumn IsNot Nothing AndAlso Me.LookupValueMemberColumn.DataSourceColumnInfo IsNot Nothing AndAlso Me.LookupValueMemberColumn.DataSourceColumnInfo.IsPrimaryKey
        End Get
    End Property

    ''' <summary>
    ''' Gets a real row object that can be used with the ID value
    ''' I have moved this here from datatable because it basically is a whole lotta lookup logic
    ''' I think this is superior than trying to fully populate the cells with a value before a user changes a lookup
    ''' </summary>
    ''' <param name="Lookup"></param>
    ''' <param name="PKValueForLookup"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetRowForLookup(Lookup As FENSALIXLookup, PKValueForLookup As Object, AllowLoadLookup As Boolean) As FENSALIXDataRow

        Dim row As FENSALIXDataRow = Nothing
        If Lookup IsNot Nothing AndAlso Lookup.DataTable IsNot Nothing AndAlso IsBlank(PKValueForLookup) = False Then
            'Should Apply to either SPK or PK on lookup, but will not work on Multicolumn PK Datatables (Or even original lookup table) 
            Dim Table As FENSALIXDataTable = Lookup.DataTable
            Dim dv As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(Table)

            Try
                'Find a row based on the ID
                dv.Filters.SetColumnFilter(Lookup.LookupValueMemberColumn, PKValueForLookup)
            Catch ex As Exception
                FENSALIXApplicationLoggingLibrary.WriteExceptionToEventLog(ex, "Error trying to find row for an ID from a Lookup (1)")
            End Try

            ' Select is skipped on an empty table; row stays Nothing so the load below can run.
            If Table.Rows.Count > 0 Then
                Try
                    row = TryCast(Table.Select(dv).FirstOrDefault(), FENSALIXDataRow)
                Catch ex As Exception
                    FENSALIXApplicationLoggingLibrary.WriteExceptionToEventLog(ex, "Error trying to find row for an ID from a Lookup (2)")
                End Try
            End If

            If AllowLoadLookup Then
                ' A lookup is queried only if reloading is allowed or the table has never been
                ' loaded. A loaded table that does not allow reloading is only searched in memory.
                If Lookup.AllowReloadData OrElse Lookup.DataTable.HasLoadedData = False Then
                    If row Is Nothing Then
                        ' True means load just the row for this key into a clone. False means the
                        ' table is small enough, or not reloadable, so the whole table is loaded
                        ' instead.
                        If Lookup.ShouldReloadData Then
                            ' Task 1410 : If overridden then just load this row.
                            Dim dvCopy As FENSALIXDataViewDataSet = Lookup.DataView.Copy()
                            ' When the value member is the single primary key, the key alone picks
                            ' the row, so the view's fixed filters are removed as well. User
                            ' filters are always removed.
                            If Lookup.LookupIsOnSinglePrimaryKeyColumn Then
                                dvCopy.Filters.RemoveAllNonUserExpressions()
                            End If
                            dvCopy.Filters.RemoveAllUserExpressions()

                            ' The row is loaded into a clone so the rows already in the lookup
                            ' table are kept. The returned row then belongs to the clone, not to
                            ' Lookup.DataTable.
                            Dim t As FENSALIXDataTable = TryCast(Table.Clone, FENSALIXDataTable)

                            Try
                                '2019-08-14 Flagging Generic Lookup as User Editable to force Bug 799 workaround 
                                dvCopy.Filters.SetColumnFilter(Lookup.LookupValueMemberColumn, PKValueForLookup).IsUserEditable = True
                                t.Load(dvCopy)
                            Catch ex As Exception
                                FENSALIXApplicationLoggingLibrary.WriteExceptionToEventLog(ex, "Error trying to load row for an ID from a Lookup (3)")
                            End Try

                            'could possibly get more than 1 row in the table here!
                            row = TryCast(t.Select(dv).FirstOrDefault(), FENSALIXDataRow)
                        Else
                            ' The table is cleared before a full load so the rows are not added
                            ' twice. This also detaches any cached row.
                            If Lookup.AllowReloadData Then
                                Lookup.DataTable.Clear()
                            End If
                            'load entire table
                            Lookup.Load()
                            'try getting row again ^_^
                            Try
                                ' After the full load, the original key-filtered view is applied
                                ' to the refilled table.
                                row = TryCast(Table.Select(dv).FirstOrDefault(), FENSALIXDataRow)
                            Catch ex As Exception
                                FENSALIXApplicationLoggingLibrary.WriteExceptionToEventLog(ex, "Error trying to find row for an ID from a Lookup (4)")
                            End Try
                        End If
                    End If
                End If
            End If
        End If
        Return row
    End Function


    Public Shared Function GetTextForLookup(Lookup As FENSALIXLookup, RowFromLookup As FENSALIXDataRow) As String
        'here we need to decide what text to show.
        'In theory, this will show the appropriate data based on the (linked) ID that user selects.  
        'Now, what about when that data is a text key? ie code-tables, where whole-numbers also fall into this
        'In this particular example, the the ID the user selects is stored like this:
        'ID : 1
        'text type column : 1
        'description column : "Label"

        'What we need to do is find the first VISIBLE column in the dataview and use that value to display.
        'it might be a linked ID (ie lookup) and display the label text, but we want to show the "1" value in this situation.
        Dim Text As String = Nothing
        If RowFromLookup IsNot Nothing Then
            ' The text comes from the first visible view column in view order. For a code table,
            ' this shows the stored code such as "1" rather than its label.
            Dim visColumns() As FENSALIX_DataView_ColumnRow = (From r In Lookup.DataView.Columns.SelectOrdered Where r.IsVisible).ToArray
            ' A detached row, or a view with no visible column, gives "".
            If visColumns.Length > 0 AndAlso RowFromLookup.RowState <> DataRowState.Detached Then
                Dim visColName As String = visColumns(0).DataViewColumnName
                Text = FENSALIXDataTypeConverter.Convert(Of String)(RowFromLookup(visColName))
            Else
                Text = ""
            End If
        Else
            'We DID try to find the row earlier, but there is no way we will be able to find it later.
            Text = ""
        End If
        Return Text
    End Function

    ''' <summary>
    ''' Finds the column in the main form that we should read the foreign key from for our lookup. Associated with comments on Page 6, 02-Oct-2011 of book.
    ''' </summary>
    ''' <param name="BoundColumnName">Being lazy here : BoundColumnName is always the column name of the PK column to find in the lookup</param>
    ''' <param name="MainDataRow">Main data row from main entry screen</param>
    ''' <returns>null if search failed, otherwise the column from main entry screen to read the foreign key from</returns>
    ''' <remarks></remarks>
    Public Shared Function FindMainColumnForLookup(BoundColumnName As String, MainDataRow As DataRow, Lookup As FENSALIXLookup) As DataColumn
        'now for each column in the lookup link details,
        'if the LinkColumnToUseFromLookup = columnname (of viewdata) then find a column in the main table named the same
        'and read the data from that column (otherwise give up!)
        Dim ret As DataColumn = Nothing

        ' Any missing argument makes the search fail and return Nothing.
        If Len(BoundColumnName) > 0 AndAlso MainDataRow IsNot Nothing AndAlso Lookup IsNot Nothing Then
            'find the visible view column (it is the one used to find the text for
            'the lookup)
            Dim ViewCol As FENSALIX_DataView_ColumnRow() = (From r In Lookup.DataView.Columns.SelectOrdered Where r.IsVisible).ToArray

            ' Only the first visible view column is matched, because it is the column whose text
            ' the lookup shows.
            If ViewCol.Length > 0 AndAlso MainDataRow.RowState <> DataRowState.Detached Then
                'take the first (in viewcolumnno order) - there should only be 1
                Dim ViewColName As String = ViewCol(0).DataViewColumnName

                'loop through the data source's columns to find ones where the link details refer to the lookup
                For Each dc As System.Data.DataColumn In MainDataRow.Table.Columns
                    Dim cc As FENSALIXDataColumn = TryCast(dc, FENSALIXDataColumn)
                    Dim dsc As FENSALIX_DataSource_ColumnRow = Nothing
                    If (cc IsNot Nothing) Then
                        dsc = FENSALIXDataSourceDataSet.FindDataSourceColumn(cc.DataSourceColumnInfo)
                    End If
                    'if the column refers to the lookup, then we are definitely interested in it as a source for the Lookup - however,
                    'we want the value as the view column text represents, not the DB value.
                    'therefore, Lookup.DataView must be configured to return the value AND the text
                    'for the 'ValueMember' column (ie the Primary Key column)

                    If (cc IsNot Nothing) AndAlso (dsc IsNot Nothing) AndAlso
                            dsc.ColumnType = ColumnType.LinkedColumn AndAlso
                            dsc.LinkColumnToUseFromLinkedTable = ViewColName AndAlso
                            dsc.LinkLinkedTable = Lookup.DataTable.TableName Then

                        ' It must also take its key from BoundColumnName. The first column meeting
                        ' all of these conditions is returned.
                        If dsc.LinkKeyColumnFromThisDataSource = BoundColumnName Then
                            ret = dc
                            'found the column to read the FK from, exit loop
                            Exit For
                        End If
                    End If
                Next
            End If
        End If
        'ret is null if search failed
        Return ret
    End Function
#End Region
End Class

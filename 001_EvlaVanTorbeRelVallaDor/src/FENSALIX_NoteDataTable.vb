Imports EvlaVan.TorbeRel.VallaDor.DataAccess
Imports EvlaVan.TorbeRel.VallaDor.BusinessObjects
Imports System
Imports System.Text
Imports System.Linq

''' <summary>
''' Note Data Table
''' </summary>
Public Class FENSALIX_NoteDataTable
    Inherits baseFENSALIX_NoteDataTable

#Region "Class Definition"

    ''' <summary>
    ''' Backing field for OnlyLoadRowsUserHasPermissionsFor. It starts False, and Clone copies it by
    ''' hand because it belongs only to this subclass.
    ''' </summary>
    Private m_OnlyLoadRowsUserHasPermissionsFor As Boolean = False
    ''' <summary>
    ''' Legacy Access for SubClassing
    ''' </summary>
    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")> _
    Public Sub New()
        ' Plain base construction. The Obsolete attribute makes direct callers get a warning so
        ' that they go through FENSALIXObjectFactory instead.
        MyBase.New()
    End Sub
    ''' <summary>
    ''' The Boolean argument is ignored. It only gives subclasses a constructor they can chain to
    ''' without setting off the Obsolete warning on the parameterless one.
    ''' </summary>
    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Forwards the built SELECT text to the base unchanged, so a subclass can override here to see
    ''' the SQL.
    ''' </summary>
    Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub

    Public Property OnlyLoadRowsUserHasPermissionsFor() As Boolean
        Get
            Return m_OnlyLoadRowsUserHasPermissionsFor
        End Get
        Set(ByVal value As Boolean)
            m_OnlyLoadRowsUserHasPermissionsFor = value
        End Set
    End Property
    ''' <summary>
    ''' The cast requires the base Clone to return an instance of this class. The permission flag is
    ''' copied after the base clone because it is a field of this subclass only.
    ''' </summary>
    Public Overrides Function Clone() As Global.System.Data.DataTable
        Dim NewTable As FENSALIX_NoteDataTable = CType(MyBase.Clone, FENSALIX_NoteDataTable)
        'Copy new references
        NewTable.OnlyLoadRowsUserHasPermissionsFor = Me.OnlyLoadRowsUserHasPermissionsFor
        Return NewTable
    End Function

#End Region

#Region "RowChanged Logic"


#End Region

#Region "Row Change Rules"


#End Region

#Region "Column Changed Logic"


#End Region

#Region "Default Values on New Row"
    ''' <summary>
    ''' Stamps the creator and creation time when the row is created. The three flags start as
    ''' False, not null, so later HasValue checks see a definite value.
    ''' </summary>
    Public Overrides Sub CustomDefaultValues(Row As FENSALIX_NoteRow)
        Row.CreatedBy = GetCurrentUserName
        Row.CreatedDate = FENSALIXDateTimeLibrary.Now
        Row.IsAlert = False
        Row.IsConfidential = False
        Row.IsComplete = False
    End Sub
#End Region

#Region "Indicators"


#End Region

#Region "NoteDataLoader"

#Region "Advanced Lookup Requirements"

    ''' <summary>
    ''' Method to control which rows are loaded into the DataTable
    ''' </summary>
    ''' <param name="View"></param>
    ''' <param name="row"></param>
    ''' <remarks>The Current _Audit DataTable does not provide for a way to stored which DataSource a piece of data was added against, therefore there is no difference in theQuery between Sources </remarks>
    Public Overloads Sub UpdateDataViewForDataRow(ByVal View As FENSALIXDataViewDataSet, ByVal row As FENSALIXDataRow, UserName As String, SystemUserID As Guid)
        ' Passes Nothing for RelatedRows, which sends UpdateDataViewCore down its simple path:
        ' filter on this row's data source and key only.
        UpdateDataViewForDataRow(View, row, UserName, SystemUserID, Nothing)
    End Sub

    ''' <summary>
    ''' Method to control which rows are loaded into the DataTable
    ''' </summary>
    ''' <param name="View"></param>
    ''' <param name="row"></param>
    ''' <remarks>The Current _Audit DataTable does not provide for a way to stored which DataSource a piece of data was added against, therefore there is no difference in theQuery between Sources </remarks>
    Public Overloads Sub UpdateDataViewForDataRow(ByVal View As FENSALIXDataViewDataSet, ByVal row As FENSALIXDataRow, UserName As String, SystemUserID As Guid, RelatedRows() As FENSALIXDataRow)
        ' A row is required on this path; UpdateDataViewForAllNotes is the entry point that
        ' deliberately passes no row.
        FENSALIXCheck.CheckNotNothing(row, NameOf(row))
        UpdateDataViewCore(View, row, UserName, SystemUserID, RelatedRows)
    End Sub


    ''' <summary>
    ''' Method to control which rows are loaded into the DataTable
    ''' </summary>
    ''' <param name="View"></param>
    ''' <remarks>The Current _Audit DataTable does not provide for a way to stored which DataSource a piece of data was added against, therefore there is no difference in theQuery between Sources </remarks>
    Public Overloads Sub UpdateDataViewForAllNotes(ByVal View As FENSALIXDataViewDataSet, UserName As String, SystemUserID As Guid)
        ' With both row and RelatedRows Nothing, UpdateDataViewCore adds no data-source or key
        ' filter. Only the user's own expressions remain, so the view covers all notes they allow.
        UpdateDataViewCore(View, Nothing, UserName, SystemUserID, Nothing)
    End Sub


    Protected Overridable Sub UpdateDataViewCore(v As FENSALIXDataViewDataSet, row As FENSALIXDataRow, UserName As String, SystemUserID As Guid, RelatedRows() As FENSALIXDataRow)

        ' Clearing first makes the view reusable: the filters of a previously targeted row are
        ' dropped before new ones are added, while user-entered expressions survive.
        ' GetHasAlertNotes depends on this because it keeps one view across calls.
        v.Filters.RemoveAllNonUserExpressions()

        Dim DataRows() As FENSALIXDataRow = RelatedRows

        ' Without related rows, the data-source and key filters are set column by column. If row
        ' is also Nothing, nothing is added.
        If DataRows Is Nothing Then
            If row IsNot Nothing Then
                v.Filters.SetColumnFilter(DataSourceIDColumn, row.Table.DataSourceID)
                v.Filters.SetColumnFilter(RowPrimaryKeyValueColumn, row.RowPrimaryKey)
            End If
        Else
            ' With related rows, the filter becomes one outer bracket of ORed pairs. For example,
            ' row on source A with key 5 plus a related row on source B with key 7 gives
            ' ((DataSourceID=A And Key=7...) wait, precisely ((DataSourceID=A And Key=5) Or
            ' (DataSourceID=B And Key=7)). Inside each pair, And ties the two columns; the Or on
            ' its first term links it to the previous pair.
            v.Filters.StartBracketBlock()
            If row IsNot Nothing Then
                v.Filters.StartBracketBlock()
                v.Filters.AddRow(LogicAndOr.[Or], DataSourceIDColumn, FilterOperator.OperatorEquals, row.Table.DataSourceID, False)
                v.Filters.AddRow(LogicAndOr.[And], RowPrimaryKeyValueColumn, FilterOperator.OperatorEquals, row.RowPrimaryKey, False)
                v.Filters.EndBracketBlock()
            End If

            For Each vRow As FENSALIXDataRow In DataRows
                v.Filters.StartBracketBlock()
                v.Filters.AddRow(LogicAndOr.[Or], DataSourceIDColumn, FilterOperator.OperatorEquals, vRow.Table.DataSourceID, False)
                v.Filters.AddRow(LogicAndOr.[And], RowPrimaryKeyValueColumn, FilterOperator.OperatorEquals, vRow.RowPrimaryKey, False)
                v.Filters.EndBracketBlock()
            Next
            v.Filters.EndBracketBlock()
        End If

    End Sub

    ''' <summary>
    ''' Counts alert notes on the server instead of loading them. m_vNotesSummary is ByRef so the
    ''' view is created once and the caller keeps it for later calls.
    ''' </summary>
    Public Function GetHasAlertNotes(ByRef m_vNotesSummary As FENSALIXDataViewDataSet, currentRow As FENSALIXDataRow, RelatedRows() As FENSALIXDataRow) As Boolean

        Dim NoteTable As FENSALIX_NoteDataTable = Me
        If m_vNotesSummary Is Nothing Then
            m_vNotesSummary = FENSALIXDataViewDataSet.CreateDataView(Me)
        End If
        NoteTable.UpdateDataViewForDataRow(m_vNotesSummary, currentRow, FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing), FENSALIX_SystemUserDataTable.CurrentSystemUserID, RelatedRows)
        ' This must come after UpdateDataViewForDataRow, because that call strips non-user
        ' expressions first and would otherwise remove this IsAlert filter.
        m_vNotesSummary.Filters.SetColumnFilter(NoteTable.IsAlertColumn, True)
        ' Ensures that every column named in the filters is part of the view before SQL is
        ' generated from it.
        m_vNotesSummary.EnsureAllReferencedColumnsAreAdded(NoteTable.TableAdapter.SQLLanguageWriter)
        'Setup Connection
        Dim DB As FENSALIXDatabaseConnectInfo = NoteTable.GetDBInfoQueryWillBeExecutedUsing
        ' Two connection descriptions are kept apart: where the query executes and where the data
        ' lives. Both are passed to command building and execution.
        Dim DataDB As FENSALIXDatabaseConnectInfo = NoteTable.GetDBInfoDataWillComeFrom
        'Get only Totals
        Dim CentralCommand As FENSALIXDataCommandParameters = NoteTable.TableAdapter.BuildGrandTotalsCommand(CType(NoteTable, FENSALIXDataTable), m_vNotesSummary, DataDB, DB, Nothing, Nothing)
        'Get Totals Data Table
        Dim dt As New FENSALIXDataTable(NoteTable.DataSourceDefinition)
        ' The grand-totals command fills dt with summary rows, from which the _RecordCount column
        ' is read.
        NoteTable.TableAdapter.DataCommandLibrary.CommandExecuteFillDataTable(CentralCommand, dt, DataDB, DB)
        'Add Totals and return them
        Dim countIsAlert As Integer? 'Initialize to Nothing i.e. unknown
        ' Only a single totals row is trusted. Any other row count leaves the count as Nothing.
        If dt IsNot Nothing AndAlso dt.Rows.Count = 1 Then
            countIsAlert = CInt(dt.Rows(0)("_RecordCount"))
        End If
        ' A count of 3 gives True. A count of 0, or an unknown count treated as 0 by
        ' GetValueOrDefault, gives False.
        Dim blnHasAlertNotes As Boolean = countIsAlert.GetValueOrDefault > 0

        Return blnHasAlertNotes

    End Function

    Public Function SelectOrderedAlerts() As FENSALIX_NoteRow()
        Dim t As FENSALIX_NoteDataTable = Me
        ' Works only on rows already loaded into this table. A null IsAlert counts as False, and a
        ' null CreatedDate sorts as Date.MinValue, so such rows come last.
        Return (From r As FENSALIX_NoteRow In t Where r.IsAlert.GetValueOrDefault Order By r.CreatedDate.GetValueOrDefault Descending).ToArray
    End Function

    Public Function SelectOrdered() As FENSALIX_NoteRow()
        Dim t As FENSALIX_NoteDataTable = Me
        ' Same newest-first ordering as SelectOrderedAlerts, over every loaded row.
        Return (From r As FENSALIX_NoteRow In t Order By r.CreatedDate.GetValueOrDefault Descending).ToArray
    End Function


#End Region

#End Region

#Region "Helper Funtions"
    ''' <summary>
    ''' Builds one note in a freshly made table and saves it at once. A linked note stores the
    ''' linked row's DataSourceID and its single key value as a string, which is the same pair that
    ''' UpdateDataViewCore filters on and DeleteForRelatedDataCore matches. Without a LinkedRow, the
    ''' key and description stay empty and DataSourceID is Guid.Empty.
    ''' </summary>
    Public Shared Sub AddNewNote(ByVal Note As String, ByVal IsAlert As Boolean, ByVal IsConfidential As Boolean, ByVal LinkedRow As FENSALIXDataRow,
                                 ByVal Colour As Integer?, AssignedToSystemUserID As Nullable(Of Guid),
                                 ByVal IsTODO As Boolean, ByVal DueDate As Date?,
                                 ByVal IsCompleted As Boolean, ByVal CompleteDate As Date?, Categories As String)
        Dim strRowPrimaryKeyValue As String = ""
        Dim strRowDescription As String = ""
        Dim vDataSourceID As Guid = Guid.Empty

        If LinkedRow IsNot Nothing Then
            ' Exactly one primary key column is required, because only one key value string is
            ' stored per note.
            FENSALIXCheck.CheckCondition(LinkedRow.Table.PrimaryKey.Length <> 0, "There is no primary key defined on the LinkedRow")
            FENSALIXCheck.CheckCondition(LinkedRow.Table.PrimaryKey.Length <= 1, "There is more than 1 primary key defined on the LinkedRow - Multiple PKs are not yet supported")

            vDataSourceID = LinkedRow.Table.DataSourceID
            strRowDescription = LinkedRow.GetRowDescription
            strRowPrimaryKeyValue = LinkedRow(LinkedRow.Table.PrimaryKey(0)).ToString
        End If
        Dim NoteDataTable As FENSALIX_NoteDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_NoteDataTable)(Nothing)
        Dim Row As FENSALIX_NoteRow = CType(NoteDataTable.NewRowWithDefaults(), FENSALIX_NoteRow)
        Row.Note = Note
        Row.IsAlert = IsAlert
        Row.IsConfidential = IsConfidential
        Row.RowPrimaryKeyValue = strRowPrimaryKeyValue
        ' The linked row's description is cut to at most 255 characters before it is stored.
        Row.RowDescription = FENSALIXStringLibrary.TruncateText(255, strRowDescription, True)
        Row.DataSourceID = vDataSourceID
        Row.Colour = Colour
        Row.AssignedToSystemUserID = AssignedToSystemUserID

        'Task Data
        If IsTODO Then
            Row.DueDate = DueDate
            Row.IsComplete = IsCompleted
            If IsCompleted Then
                Row.CompleteDate = CompleteDate
            End If
        Else
            Row.IsComplete = False
        End If
        Row.Categories = Categories

        ' The row must be in the table before Save, because Save persists the table's pending
        ' rows. Each call therefore makes its own database round trip.
        NoteDataTable.Rows.Add(Row)
        NoteDataTable.TableAdapter.Save(NoteDataTable)
    End Sub
    Public Shared Sub AddNewNote(ByVal Note As String)
        ' Plain unlinked note: not an alert, not confidential, no colour, no assignee, not a task.
        AddNewNote(Note, False, False, Nothing, Nothing, Nothing, False, Nothing, False, Nothing, Nothing)
    End Sub
    Public Shared Sub AddNewNote(ByVal Note As String, AssignedToSystemUserID As Nullable(Of Guid), ByVal IsTODO As Boolean, ByVal DueDate As Date?)
        ' Unlinked note that may be assigned and made a task; it is never marked completed.
        AddNewNote(Note, False, False, Nothing, Nothing, AssignedToSystemUserID, IsTODO, DueDate, False, Nothing, Nothing)
    End Sub
    Public Shared Sub AddNewNote(ByVal Note As String, ByVal LinkedRow As FENSALIXDataRow, AssignedToSystemUserID As Nullable(Of Guid), ByVal IsTODO As Boolean, ByVal DueDate As Date?)
        ' Like the previous overload, but tied to LinkedRow through AddNewNote's key checks.
        AddNewNote(Note, False, False, LinkedRow, Nothing, AssignedToSystemUserID, IsTODO, DueDate, False, Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' Alert wins over confidential in the heading, so a row that is both reads "Alert ". The
    ''' header date uses a fixed dd/MM/yyyy HH:mm pattern, while the status lines use CStr, which
    ''' follows the current culture.
    ''' </summary>
    Public Overridable Function GetNoteTextForRow(ByVal row As FENSALIX_NoteRow) As String
        Dim s As New StringBuilder
        If row.IsAlert.HasValue AndAlso row.IsAlert.Value Then
            s.Append("Alert ")
        ElseIf row.IsConfidential.HasValue AndAlso row.IsConfidential.Value Then
            s.Append("Confidential Note ")
        Else
            s.Append("Note ")
        End If
        ' Len returns 0 for a Nothing string, so a null DataSource simply omits the "for" clause.
        If Len(row.DataSource) > 0 Then
            s.AppendFormat("for '{0}' ", row.DataSource)
        End If
        s.AppendLine(String.Format("by {0} on {1:dd/MM/yyyy HH:mm}", row.CreatedBy, row.CreatedDate))
        s.AppendLine(row.Note)
        'Only add if row is completed or there is a due date
        If row.DueDate.HasValue OrElse (row.IsComplete.HasValue AndAlso row.IsComplete.Value) Then
            If row.IsComplete.HasValue AndAlso row.IsComplete.Value Then
                If row.CompleteDate.HasValue Then
                    s.AppendLine("Completed: " & CStr(row.CompleteDate.Value))
                Else
                    s.AppendLine("Completed")
                End If
            ElseIf row.DueDate.HasValue Then
                s.AppendLine("TODO: " & CStr(row.DueDate.Value))
            Else
                s.AppendLine("TODO") 'This outcome should never occur
            End If
        End If
        ' The separator lets several notes' texts be joined into one block and still be told
        ' apart.
        s.AppendLine("----------------------------")
        Return s.ToString()
    End Function
    ''' <summary>
    ''' Overrides the base to leave the row unchanged; notes fill in no linked columns.
    ''' </summary>
    Public Overrides Sub SetLinkedColumns(Row As FENSALIXDataRow, ColumnsAlreadyLoaded() As FENSALIXDataColumn, LinkedColumnsNeeded() As FENSALIXDataColumn)

    End Sub

#End Region

#Region "Delete for Related Data: Enable / Disable"


    ''' <summary>
    ''' Shared by every instance. Auto defers the decision to FENSALIXFeatures.
    ''' </summary>
    Private Shared m_blnEnableDeleteForRelatedData As AutoBoolean = AutoBoolean.Auto
    Public Shared Property EnableDeleteForRelatedData As AutoBoolean
        Get
            Return m_blnEnableDeleteForRelatedData
        End Get
        Set(ByVal value As AutoBoolean)
            m_blnEnableDeleteForRelatedData = value
        End Set
    End Property

#End Region

#Region "DeleteForRelatedData"


    ''' <summary>
    ''' Explicit True or False wins; Auto falls back to DeletedRelatedDataByDefault.
    ''' </summary>
    Private Shared Function ShouldDeleteRelatedData() As Boolean
        If m_blnEnableDeleteForRelatedData = AutoBoolean.False Then Return False
        If m_blnEnableDeleteForRelatedData = AutoBoolean.True Then Return True
        Return FENSALIXFeatures.DeletedRelatedDataByDefault
    End Function

    ''' <summary>
    ''' Called with rows of other tables. When enabled, it removes the notes linked to them; when
    ''' disabled, it does nothing.
    ''' </summary>
    Public Shared Sub DeleteForRelatedData(ByVal rows() As DataRow)
        If ShouldDeleteRelatedData() Then
            FENSALIXObjectFactory.CreateObject(Of FENSALIX_NoteDataTable)().DeleteForRelatedDataCore(rows)
        End If
    End Sub

    Protected Overridable Sub DeleteForRelatedDataCore(ByVal rows() As DataRow)
        Dim vFENSALIX_NoteDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_NoteDataTable)(Me)
        ' Matches notes by the RowPrimaryKeyValue and DataSourceID columns, which are the pair
        ' AddNewNote writes when a note is linked.
        FENSALIXRelatedDataLibrary.DeleteRelatedData(rows, vFENSALIX_NoteDataTable, vFENSALIX_NoteDataTable.RowPrimaryKeyValueColumn, vFENSALIX_NoteDataTable.DataSourceIDColumn, False)
    End Sub

#End Region

End Class

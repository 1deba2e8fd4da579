Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' Used to track the current position in some data for a message/document combiner
''' Note this should be used with the NEW DataView object soley for generating a document/collateral message
''' </summary>
Public Class FENSALIXDataTableNavigator
    Implements IDisposable

    Private m_DocumentData As DataView
    Private m_intCurrentPostion As Integer

    Private _ReportDataLoader As CCCbaseReportDataLoader
    Public ReadOnly Property DocumentData() As DataView
        Get
            Return m_DocumentData
        End Get
    End Property

    Public Property ReportDataLoader() As CCCbaseReportDataLoader
        Get
            Return _ReportDataLoader
        End Get
        Set(ByVal value As CCCbaseReportDataLoader)
            _ReportDataLoader = value
        End Set
    End Property

    Private Sub New(ByVal Data As DataView, ReportDataLoader As CCCbaseReportDataLoader)
        m_DocumentData = Data
        ' -1 is the state before the first row; MoveNext must be called before CurrentRow without
        ' the ignore flag.
        m_intCurrentPostion = -1
        Me.ReportDataLoader = ReportDataLoader
    End Sub

    Private m_blnIsOuterData As Boolean
    Public Property IsOuterData() As Boolean
        Get
            Return m_blnIsOuterData
        End Get
        Set(ByVal value As Boolean)
            m_blnIsOuterData = value
        End Set
    End Property

    ''' <summary>
    ''' Create a navigator for all the rows in the dataview
    ''' </summary>
    ''' <param name="Data"></param>
    ''' <param name="ReportDataLoader"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function CreateNavigatorForAllRecords(ByVal Data As DataView, ReportDataLoader As CCCbaseReportDataLoader) As FENSALIXDataTableNavigator
        FENSALIXCheck.CheckNotNothing(Data, "Data")
        Return New FENSALIXDataTableNavigator(Data, ReportDataLoader)
    End Function

    ''' <summary>
    ''' Create a navigator for all the rows in the dataview
    ''' </summary>
    ''' <param name="Data"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function CreateNavigatorForGroupings(ByVal Data As DataView, ReportDataLoader As CCCbaseReportDataLoader, ByVal GroupingColumns() As DataColumn) As FENSALIXDataTableNavigator
        FENSALIXCheck.CheckNotNothing(Data, "Data")
        FENSALIXCheck.CheckNotNothing(GroupingColumns, "GroupingColumns")
        FENSALIXCheck.CheckCondition(GroupingColumns.Length > 0, "GroupingColumns.Length >0")
        Dim objNav As New FENSALIXDataTableNavigator(Data, ReportDataLoader)
        objNav.GenerateGroupingData(GroupingColumns)
        Return objNav
    End Function


    ''' <summary>
    ''' Create a navigator which contains a single row.
    ''' This copies the structure of the row's data table (via clone) and loads the row into it,
    ''' so that the data table only contains the one row
    ''' </summary>
    ''' <param name="ReportDataLoader"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function CreateNavigatorForSingleRow(ByVal Row As DataRow, ReportDataLoader As CCCbaseReportDataLoader) As FENSALIXDataTableNavigator
        FENSALIXCheck.CheckNotNothing(Row, "Row")
        'MUST use clone and not copy, copy will also copy the rows. Using clone does NOT copy rows.
        Dim tblNew As DataTable = Row.Table.Clone()

        FENSALIXDataSetLibrary.LoadDataRow(tblNew, Row, True, Nothing)
        Dim objView As New DataView(tblNew, "", "", DataViewRowState.CurrentRows)
        Return New FENSALIXDataTableNavigator(objView, ReportDataLoader)
    End Function

    Private m_aColumnGroupings() As DataColumn
    ' Not certain if there is a function to sort data by multiple columns 
    ' so instead all of the possible orderings are computed and stored
    Private m_lstOrderedGroupValues As New List(Of String)

    Friend Sub GenerateGroupingData(ByVal GroupingColumns() As DataColumn)
        m_aColumnGroupings = GroupingColumns
        m_lstOrderedGroupValues.Clear()
        For Each objRowView As DataRowView In m_DocumentData
            ' The key is the filter text itself, so rows share a group only when their values
            ' produce the same text. Non-blank values are lower-cased first, so 'ABC' and 'abc'
            ' fall in one group. This reads GroupingColumns, so the field must be assigned before
            ' the loop.
            Dim strKey As String = GetFilterForRow(objRowView.Row, Me.GroupingColumns)
            If Not m_lstOrderedGroupValues.Contains(strKey) Then
                m_lstOrderedGroupValues.Add(strKey)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Use this to get a navigator for rows within a sub-report/section if its data is grouped
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetChildDataNavigatorForCurrentGroupings() As FENSALIXDataTableNavigator
        If IsOuterData Then
            Return CreateNavigatorForAllRecords(m_DocumentData, ReportDataLoader)
        End If
        If GroupingColumns IsNot Nothing AndAlso GroupingColumns.Length > 0 Then
            ' Before the first MoveNext, CurrentRow(True) falls back to row 0, so an empty view
            ' throws here. The existing row filter is wrapped in parentheses so an OR inside it
            ' cannot escape the AND, and the sort is carried over.
            Dim strFilter As String = GetFilterForRow(Me.CurrentRow(True), Me.GroupingColumns)
            Dim strExisting As String = m_DocumentData.RowFilter
            If Len(strExisting) > 0 Then
                strFilter &= " AND (" & strExisting & ")"
            End If
            Dim objView As New DataView(m_DocumentData.Table, strFilter, m_DocumentData.Sort, DataViewRowState.CurrentRows)
            Return New FENSALIXDataTableNavigator(objView, ReportDataLoader)
        Else
            Return CreateNavigatorForSingleRow(Me.CurrentRow(True), ReportDataLoader)
        End If
    End Function

    Public Function GetGroupedDataNavigatorForCurrentGroupings() As FENSALIXDataTableNavigator
        Dim objNav As FENSALIXDataTableNavigator = GetChildDataNavigatorForCurrentGroupings()
        If IsOuterData Then
            ' CreateNavigatorForAllRecords does not set the flag, so it is copied here.
            objNav.IsOuterData = True
        ElseIf GroupingColumns IsNot Nothing Then
            ' Regroups the child by the same columns so that its MoveNext steps by group.
            objNav.GenerateGroupingData(Me.GroupingColumns)
        End If
        Return objNav
    End Function

    Public Function GetCurrentRows() As DataRow()
        If GroupingColumns IsNot Nothing AndAlso GroupingColumns.Count > 0 Then
            Dim strFilter As String = GetFilterForRow(Me.CurrentRow, Me.GroupingColumns)
            ' ToTable copies only the rows the view shows, so the existing row filter applies
            ' before this one. The returned rows belong to that new table, and changes to them do
            ' not reach DocumentData.
            Return Me.DocumentData.ToTable.Select(strFilter)
        Else
            Return New DataRow() {Me.CurrentRow}
        End If
    End Function


    ''' <summary>
    ''' Create a data navigator for a child report in the current data context
    ''' Note: Only works if the name resolution of a sub-report can work based on
    ''' a single key value (in many cases these will be the case)
    ''' </summary>
    ''' <param name="SubReportName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetDataNavigatorForSubReport(ByVal ParentReportName As String, ByVal SubReportName As String) As FENSALIXDataTableNavigator
        Dim objReportDataItem As FENSALIXReportDataItem = Me.ReportDataLoader.SubReportDataCollection.FindReportDataItem(ParentReportName, SubReportName)
        If objReportDataItem IsNot Nothing Then
            If objReportDataItem.Data IsNot Nothing Then
                Dim objRows() As DataRow = GetCurrentRows()
                ' When the data is grouped, every row of the current group is passed as the linked
                ' parent rows.
                Dim data As DataView = ReportDataLoader.GetFilteredSubReportDataForLinkedParentRow(objReportDataItem, objRows, False)
                Dim objNewNavigator As FENSALIXDataTableNavigator = New FENSALIXDataTableNavigator(data, Me.ReportDataLoader)
                ' Marked as outer so that MoveNext steps over the sub-report data once, and child
                ' navigators taken from it cover all of its rows.
                objNewNavigator.IsOuterData = True
                Return objNewNavigator
            Else
                Throw New FENSALIXTechnicalException("Unable to find report data item for sub report '" & SubReportName & "'. Please check that a sub report is valid and is the correct type of Report/Message.")

            End If
        Else
            Throw New FENSALIXTechnicalException("Unable to find report data item for sub report '" & SubReportName & "'. Please check that a sub report exists with that name.")
        End If
    End Function

    Private Shared m_SQLwriter As CCCSQLLanguageWriter = CCCSQLLanguageWriter.CreateSQLWriterForADONET

    Public Shared Function GetFilterForRow(ByVal Row As DataRow, ByVal Columns() As DataColumn) As String
        Dim objBuilder As New Text.StringBuilder
        For Each objColumn As DataColumn In Columns
            If objBuilder.Length > 0 Then
                objBuilder.Append(" AND ")
            End If
            Dim objValue As String = FENSALIXDataTypeConverter.Convert(Of String)(FENSALIXDataSetLibrary.GetRowItemData(Row, objColumn))
            Dim objOperator As FilterOperator
            ' Blank values use the is-blank operator, and other values are compared lower-cased.
            ' There is one clause per column, joined by ' AND ' in column order, so keys are only
            ' comparable when built from the same column array.
            If FENSALIXBlankLibrary.IsBlank(objValue) Then
                objOperator = FilterOperator.OperatorIsBlank
            Else
                objOperator = FilterOperator.OperatorEquals
                objValue = objValue.ToLower()
            End If
            Dim objCol As FENSALIXDataColumn = TryCast(objColumn, FENSALIXDataColumn)
            Dim objAvailableColumn As ICCCAvailableColumn = Nothing
            If objCol IsNot Nothing Then
                objAvailableColumn = objCol.GetAvailableColumn()
            End If
            objBuilder.Append(m_SQLwriter.GetWhereClause(objColumn.ColumnName, objColumn.DataType, objAvailableColumn, objOperator, objValue, ColumnType.HardCodedValue, Nothing))
        Next
        Return objBuilder.ToString
    End Function

    Public Property CurrentPosition() As Integer
        Get
            Return m_intCurrentPostion
        End Get
        Set(ByVal value As Integer)
            m_intCurrentPostion = value
        End Set
    End Property

    Public ReadOnly Property CurrentRow() As DataRow
        Get
            Return Me.CurrentRow(False)
        End Get
    End Property

    Public ReadOnly Property CurrentRow(ByVal IgnoreCheckValidRow As Boolean) As DataRow
        Get
            If IgnoreCheckValidRow = False Then
                ' Only the -1 start state is rejected here. Callers must also stop at EndOfData,
                ' where the position equals Count and there is no row.
                FENSALIXCheck.CheckCondition(Me.m_intCurrentPostion <> -1, "Current position is not yet pointing at the beginning of the data")
                Return m_DocumentData.Item(m_intCurrentPostion).Row
            Else
                ' Lets grouping values be read before the first MoveNext by using the first row;
                ' an empty view throws.
                If Me.m_intCurrentPostion = -1 Then
                    Return m_DocumentData.Item(0).Row
                Else
                    Return m_DocumentData.Item(m_intCurrentPostion).Row
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Return the row index in the data
    ''' </summary>
    ''' <param name="RowIndex"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetRow(ByVal RowIndex As Integer) As DataRow
        Return m_DocumentData.Item(RowIndex).Row
    End Function

    ''' <summary>
    ''' Gets all key values (possibly more than one if there are dependent sub-reports)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetKeyValues() As String()
        Dim lstKeys As New List(Of String)
        Dim objRow As DataRow = Me.CurrentRow(True)
        If Me.GroupingColumns IsNot Nothing Then
            ' One string per grouping column, in column order and not lower-cased as
            ' GetFilterForRow does. The list is empty when no grouping columns are set.
            For Each objColumn As DataColumn In Me.GroupingColumns
                Dim objKey As Object = FENSALIXDataSetLibrary.GetRowItemData(objRow, objColumn)
                lstKeys.Add(FENSALIXDataTypeConverter.Convert(Of String)(objKey))
            Next
        End If
        Return lstKeys.ToArray
    End Function
    ''' <summary>
    ''' Gets the first key value (and will be the only key value if there are no sub reports)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetSingleKeyValue() As String
        Dim strKeys() As String = GetKeyValues()
        If strKeys.Length > 0 Then
            Return strKeys(0)
        Else
            Return Nothing
        End If
    End Function

    Public ReadOnly Property EndOfData() As Boolean
        Get
            ' True only after MoveNext has stepped past the last row; an empty view reports False
            ' until MoveNext is called.
            Return m_intCurrentPostion >= m_DocumentData.Count
        End Get
    End Property
    ''' <summary>
    ''' Only use this flag to detect the final record if you do not need to report/document
    ''' on this row as part of the message
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property HasReachedFinalRecord() As Boolean
        Get
            ' Before the first MoveNext the index is -1, so this is False whenever there is at
            ' least one row. For an ungrouped empty view it is -1 >= -1, which is True at once.
            If Me.IsDataGrouped Then
                Return Me.GetPositionInGroupedData() >= m_lstOrderedGroupValues.Count - 1
            Else
                Return m_intCurrentPostion >= m_DocumentData.Count - 1
            End If
        End Get
    End Property

    Public ReadOnly Property StartOfData() As Boolean
        Get
            Return (m_intCurrentPostion = -1)
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return m_DocumentData.Count
        End Get
    End Property
    Public ReadOnly Property MessageCount() As Integer
        Get
            If Me.IsDataGrouped Then
                Return m_lstOrderedGroupValues.Count
            Else
                Return Me.Count
            End If
        End Get
    End Property

    Public ReadOnly Property GroupingColumns() As DataColumn()
        Get
            Return m_aColumnGroupings
        End Get
    End Property
    Public ReadOnly Property IsDataGrouped() As Boolean
        Get
            ' Grouping is judged by the key list, not by GroupingColumns. Grouping an empty view
            ' leaves the list empty, so MoveNext steps by row even though GroupingColumns is set.
            Return m_lstOrderedGroupValues.Count > 0
        End Get
    End Property

    Private Function GetPositionInGroupedData() As Integer
        If IsDataGrouped Then
            ' Returns -1 before the start and the group count after the end, so MoveNext's next
            ' index is 0 at the start and never valid past the end.
            If Me.CurrentPosition = -1 Then
                Return -1
            ElseIf Me.EndOfData Then
                Return m_lstOrderedGroupValues.Count
            Else
                Dim strKey As String = GetFilterForRow(Me.CurrentRow(False), Me.GroupingColumns)
                Return m_lstOrderedGroupValues.IndexOf(strKey)
            End If
        Else
            Return Me.CurrentPosition
        End If
    End Function

    Public Function MoveNext() As Boolean
        ' Outer data is stepped over once as a whole. The first call moves to row 0 and returns
        ' True, and the next call sets the position to Count and returns False, however many rows
        ' there are.
        If Me.IsOuterData Then
            If Me.CurrentPosition = -1 Then
                Me.CurrentPosition += 1
                Return True
            Else
                m_intCurrentPostion = m_DocumentData.Count
                Return False
            End If
        ElseIf Me.IsDataGrouped Then
            Dim intPos As Integer = Me.GetPositionInGroupedData
            If intPos < m_lstOrderedGroupValues.Count - 1 Then
                Dim strKey As String = m_lstOrderedGroupValues.Item(intPos + 1)
                For idx As Integer = 0 To m_DocumentData.Count - 1
                    ' Group keys were recorded in view order, so the first row matching the next
                    ' key is that group's first row. Rows of a group need not be adjacent, and the
                    ' cursor jumps from one group's first row to the next.
                    If String.Equals(GetFilterForRow(m_DocumentData.Item(idx).Row, GroupingColumns), strKey, StringComparison.OrdinalIgnoreCase) Then
                        Me.CurrentPosition = idx
                        Exit For
                    End If
                Next
                Return True
            Else
                m_intCurrentPostion = m_DocumentData.Count
                Return False
            End If
        Else
            If Me.EndOfData = False Then
                Me.CurrentPosition += 1
                Return Not EndOfData
            Else
                Return False
            End If
        End If
    End Function



#Region "IDisposable Support"
    Private disposedValue As Boolean = False ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            ' Only the view reference is released; neither the view nor ReportDataLoader is
            ' disposed.
            m_DocumentData = Nothing
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class

''' <summary>
''' Maps column values of type K to rows of type R. The map is built on the first Find and kept in
''' step through the table's row events. Each key should belong to one row.
''' </summary>
Public Class FENSALIXDataTableIndex(Of R As DataRow, K)

#Region " Constructors "
  Public Sub New(tbl As DataTable, col As DataColumn)
    Me.m_tbl = tbl
    Me.m_col = col
  End Sub
  Public Sub New(tbl As DataTable, col As DataColumn, IsCaseSensitive As Boolean)
    Me.New(tbl, col)
    Me.IsCaseSensitive = IsCaseSensitive
  End Sub
#End Region

  'The table that the index is in
  Private WithEvents m_tbl As DataTable
  'The column to index on.
  Private m_col As DataColumn
  'The index
  Private m_Index As Dictionary(Of K, R)

  'Is the index case sensetive
  Private m_IsCaseSensitive As Boolean = True

  ''' <summary>
  ''' Hidden from IntelliSense. This is the live dictionary, and it is Nothing until the first
  ''' Find on a non-empty table.
  ''' </summary>
  <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
  Public ReadOnly Property Index As Dictionary(Of K, R)
    Get
      Return Me.m_Index
    End Get
  End Property

#Region " Monitor the table object for changes "
  Private Sub m_tbl_RowChanged(sender As Object, e As DataRowChangeEventArgs) Handles m_tbl.RowChanged

    If Me.IndexIsValid Then
      If e.Action = DataRowAction.Add Then
        If Not Me.m_Index Is Nothing Then
          Dim row As R = DirectCast(e.Row, R)
          ' A null key, or a key that another row already has, cannot be indexed, so the index
          ' no longer reflects the table.
          If row.IsNull(Me.m_col) Then
            Me.IndexIsValid = False
          Else
            Dim KeyValue As K = Me.GetKeyValue(row)
            If Me.m_Index.ContainsKey(KeyValue) Then
              Me.IndexIsValid = False
            Else
              Me.m_Index.Add(KeyValue, row)
            End If
          End If
        End If
      ElseIf e.Action = DataRowAction.Change Then
        Dim row As R = DirectCast(e.Row, R)
        ' A row still in the Added state has no Original version, so its old key cannot be
        ' looked up and removed.
        If row.RowState = DataRowState.Added Then
          'The field has been re-added to the row. Discard the index
          Me.IndexIsValid = False
        ElseIf row.RowState = DataRowState.Modified Then
          'This is only interisting if the column value has changed.
          If FENSALIXDataSetLibrary.HasColumnValueChanged(row, Me.m_col) Then
            'Get the original value.
            Dim objOriginalValue = row(m_col, DataRowVersion.Original)
            ' A DBNull original value becomes Nothing, so no removal is attempted for it.
            If FENSALIXBlankLibrary.IsNull(objOriginalValue) Then
              objOriginalValue = Nothing
            End If
            Dim oldValue As K = objOriginalValue
            'Remove the old value from the index.
            If oldValue IsNot Nothing Then
              If Not Me.IsCaseSensitive Then
                oldValue = Me.MakeValueCaseInsensitive(oldValue)
              End If
              Me.m_Index.Remove(oldValue)
            End If
            'Add the row.
            Me.m_Index(Me.GetKeyValue(row)) = row
          End If
        End If

      ElseIf e.Action = DataRowAction.Delete Then
        Dim row As R = DirectCast(e.Row, R)
        Me.m_Index.Remove(Me.GetKeyValue(row))
      End If
    End If
  End Sub

  ''' <summary>
  ''' RowDeleting fires before the row is marked deleted, so its current value can still be read
  ''' to remove the entry.
  ''' </summary>
  Private Sub m_tbl_RowDeleting(sender As Object, e As DataRowChangeEventArgs) Handles m_tbl.RowDeleting

    If Me.IndexIsValid Then
      If Not Me.m_Index Is Nothing Then
        Dim row As R = DirectCast(e.Row, R)
        Me.m_Index.Remove(Me.GetKeyValue(row))
      End If
    End If

  End Sub

  ''' <summary>
  ''' The whole index is dropped and rebuilt on the next Find.
  ''' </summary>
  Private Sub m_tbl_TableCleared(sender As Object, e As DataTableClearEventArgs) Handles m_tbl.TableCleared
    If Not Me.m_Index Is Nothing Then
      Me.m_Index = Nothing
    End If
    Me.m_blnIndexIsValid = False
  End Sub
#End Region

  ''' <summary>
  ''' Is the index case sensetive
  ''' </summary>
  Public Property IsCaseSensitive() As Boolean
    Get
      Return Me.m_IsCaseSensitive
    End Get
    Set(ByVal value As Boolean)
      Me.m_IsCaseSensitive = value
    End Set
  End Property

#Region " Find a given row value"
  Private Function GetKeyValue(row As R) As K
    Dim keyvalue As K = FENSALIXDataSetLibrary.GetRowItemData(row, Me.m_col)
    If Not Me.IsCaseSensitive Then
      keyvalue = Me.MakeValueCaseInsensitive(keyvalue)
    End If
    Return keyvalue
  End Function
  Private Function MakeValueCaseInsensitive(Value As K) As K
    Dim strvalue As String = FENSALIXDataTypeConverter.Convert(Of String)(Value)
    ' Len of Nothing or "" is 0, so empty values pass through unchanged. "AbC" becomes "abc". A
    ' non-string K must survive a string round trip.
    If Len(strvalue) > 0 Then
      strvalue = strvalue.ToLower
    End If
    Return FENSALIXDataTypeConverter.Convert(Of K)(strvalue)
  End Function
  Private Sub EnsureIndexIsBuilt()
    'Ensure that the index is built.
    If (Me.m_Index Is Nothing) AndAlso (Me.m_tbl.Rows.Count > 0) Then
      Me.m_Index = New Dictionary(Of K, R)
      ' This only excludes other code that locks the same table object.
      SyncLock Me.m_tbl
        Dim arrows() As DataRow = Me.m_tbl.Select
        For Each dr As DataRow In arrows
          Dim row As R = DirectCast(dr, R)
          ' Rows with a null key are left out of the index.
          If Not row.IsNull(Me.m_col) Then
            Dim KeyValue As K = Me.GetKeyValue(row)
            Me.m_Index(KeyValue) = row
          End If
        Next
      End SyncLock
      Me.m_blnIndexIsValid = True
    End If
    If Not Me.m_Index Is Nothing Then
      ' Select() skips deleted rows, but Rows.Count includes them. The count check also fails on
      ' null keys, and on duplicate keys where the last row overwrote the earlier one. For
      ' example, 5 rows with two sharing a key give 4 entries, so the index is invalid. Once
      ' False, this stays False until the table is cleared or a caller sets IndexIsValid.
      Me.m_blnIndexIsValid = (Me.m_blnIndexIsValid AndAlso (Me.m_Index.Count = Me.m_tbl.Rows.Count))
    End If
  End Sub

  ''' <summary>
  ''' Does the index reflect the table.
  ''' </summary>
  Public Property IndexIsValid() As Boolean
    Get
      Return Me.m_blnIndexIsValid
    End Get
    Set(ByVal value As Boolean)
      Me.m_blnIndexIsValid = value
    End Set
  End Property
  Private m_blnIndexIsValid As Boolean

  ''' <summary>
  ''' Try #1: find it in the index. Quick!
  ''' </summary>
  Public Function Find(KeyValue As K) As R

    'Ensure that the index has been built.
    Me.EnsureIndexIsBuilt()

    Find = Nothing 'The result.
    ' A Nothing key never matches. The check runs after the build so that the build still
    ' happens.
    If KeyValue Is Nothing OrElse Me.m_tbl.Rows.Count = 0 Then
      Find = Nothing
    Else
      'The index is built and we will try to find it using the index.
      If Me.IndexIsValid Then
        'If we are, in fact, case insensitive, make KeyValue lower case.
        If Not Me.IsCaseSensitive Then
          KeyValue = Me.MakeValueCaseInsensitive(KeyValue)
        End If
        'Use the index to try and find it.
        Me.m_Index.TryGetValue(KeyValue, Find)
        'Is the row the correct row? (Paranoia, but we need to be sure.)
        If Not Find Is Nothing Then
          ' If the row's current key no longer equals the search key, the entry is stale. The
          ' index is marked invalid and a full scan is used.
          If Not Object.Equals(Me.GetKeyValue(Find), KeyValue) Then
            Me.IndexIsValid = False
            Find = Me.SlowFind(KeyValue)
          End If
        End If
      Else
        Find = Me.SlowFind(KeyValue)
      End If
    End If

  End Function

  ''' <summary>
  ''' Try #2: do it the slow way, but build an index so next time everything is quick!
  ''' </summary>
  Private Function SlowFind(KeyValue As K) As R

    'Looking for it the slow way, for a string... maybe case insensitive.
    If Not Me.IsCaseSensitive AndAlso GetType(K) Is GetType(String) Then

      ' Strings are compared with OrdinalIgnoreCase against the value in each row's chosen
      ' version.
      Dim arrvalues() As DataRow = Me.m_tbl.Select
      For Each dr As DataRow In arrvalues
        Dim row As R = DirectCast(dr, R)
        Dim rv As DataRowVersion = FENSALIXDataSetLibrary.GetAppropriateRowversion(row)
        Dim objvalue = row(Me.m_col, rv)
        Dim Compare As String = FENSALIXDataTypeConverter.Convert(Of String)(objvalue)
        If String.Equals(FENSALIXDataTypeConverter.Convert(Of String)(KeyValue), Compare, StringComparison.OrdinalIgnoreCase) Then
          'Found the row, return it.
          Return row
        End If
      Next

    Else 'The normal, slow way....

      Dim arrvalues() As DataRow = Me.m_tbl.Select
      For Each dr As DataRow In arrvalues
        Dim row As R = DirectCast(dr, R)
        Dim rv As DataRowVersion = FENSALIXDataSetLibrary.GetAppropriateRowversion(row)
        Dim objvalue = row(Me.m_col, rv)
        ' Object.Equals needs matching types. An Integer key 1 does not equal a Long column
        ' value 1.
        If Object.Equals(KeyValue, objvalue) Then
          'Found the row return it.
          Return row
        End If
      Next

    End If

    'We have conclusively determined that the row does not exist. Return nothing.
    Return Nothing
  End Function

#End Region

End Class

''' <summary>
''' Class to track audit trail changes for saved data records
''' ensure to populate all parameters
''' </summary>
Public Class FENSALIXAuditRow
  ''' <summary>
  ''' Each instance gets a new ActionLogRowID; the saving context, user name and API link ID are
  ''' copied from Table only when one is given, otherwise they stay Nothing.
  ''' </summary>
  Public Sub New(TableName As String, RowPrimaryKeyValue As String, DataSourceID As Guid, RowDescription As String, RowWhereClause As String, ChangeType As AuditTrailChangeType, alsorecordlog As Boolean, Optional Table As FENSALIXDataTable = Nothing)
    Me.TableName = TableName
    Me.ActionLogRowID = Guid.NewGuid
    Me.RowDescription = RowDescription
    Me.ChangeType = ChangeType
    Me.DataSourceID = DataSourceID
    Me.RowPrimaryKeyValue = RowPrimaryKeyValue
    Me.RowWhereClause = RowWhereClause
    Me.AlsoRecordLog = alsorecordlog
    If Not Table Is Nothing Then
      Me.ForSavingDataContext = Table.ForSavingDataContext
      Me.ForSavingDataUserName = Table.ForSavingDataUserName
      Me.AuditTrailAPILinkID = Table.AuditTrailAPILinkID
    End If
  End Sub

  ''' <summary>
  ''' The list is created on first use, so a row with no values keeps m_Values as Nothing, which
  ''' HasRowValues and GetRowValues both handle.
  ''' </summary>
  Public Sub AddValue(ColumnName As String, OldValue As String, NewValue As String, OldValueDescription As String, NewValueDescription As String)
    If Me.m_Values Is Nothing Then Me.m_Values = New List(Of AuditRowValue)

    ' Each of the four strings longer than 1000 characters is replaced by a fixed note, so a
    ' 1500-character old value is stored as that note; Len of Nothing is 0, so null values pass
    ' through unchanged.
    If Len(OldValue) > 1000 Then
      OldValue = "(Actual value not recorded as it was too large)"
    End If

    If Len(NewValue) > 1000 Then
      NewValue = "(Actual value not recorded as it was too large)"
    End If

    If Len(OldValueDescription) > 1000 Then
      OldValueDescription = "(Actual value not recorded as it was too large)"
    End If

    If Len(NewValueDescription) > 1000 Then
      NewValueDescription = "(Actual value not recorded as it was too large)"
    End If

    Me.m_Values.Add(New AuditRowValue(ColumnName, OldValue, NewValue, OldValueDescription, NewValueDescription))
  End Sub


  Public ReadOnly Property HasRowValues() As Boolean
    Get
      Return Me.m_Values IsNot Nothing AndAlso Me.m_Values.Count > 0
    End Get
  End Property

  ''' <summary>
  ''' Returns an empty array rather than Nothing, and ToArray gives a new array, so callers cannot
  ''' change the stored list through it.
  ''' </summary>
  Public Function GetRowValues() As AuditRowValue()
    If Me.m_Values Is Nothing Then
      Return New AuditRowValue() {}
    Else
      Return Me.m_Values.ToArray
    End If
  End Function


  Public ReadOnly Property ChangeInfo As String
    Get
      ChangeInfo = ""
      ' A ChangeType other than Delete, Insert or Update leaves ChangeInfo empty, as does an
      ' Update with no recorded values.
      Select Case ChangeType
        Case AuditTrailChangeType.Delete
          ChangeInfo = "Record Deleted"
        Case AuditTrailChangeType.Insert
          ChangeInfo = "Record Created"
        Case AuditTrailChangeType.Update
          If Me.HasRowValues Then
            Dim result As New System.Text.StringBuilder
            result.Append("Record Updated: ")
            For Each Item In Me.m_Values
              ' Each column change starts on its own line after the "Record Updated: " header.
              result.Append(vbNewLine)
              Dim DisplayOldValue As String

              'even though we CanDeCode the value, the calling system will always
              'decode it. This is to prevent code being inserted into  audit trail
              If Len(Item.OldValueDescription) > 0 AndAlso
                Not String.Equals(Item.OldValueDescription, Item.OldValue, StringComparison.OrdinalIgnoreCase) Then
                ' The description is shown only when present and different from the value ignoring
                ' case: old value "3" with description "Red" shows as '3' (Red), while "red" with
                ' "Red" shows as 'red'.
                DisplayOldValue = "'" & Item.OldValue & "' (" & Item.OldValueDescription & ")"
              Else
                DisplayOldValue = "'" & Item.OldValue & "'"
              End If

              Dim DisplayNewValue As String
              If Len(Item.NewValueDescription) > 0 AndAlso
                Not String.Equals(Item.NewValueDescription, Item.NewValue, StringComparison.OrdinalIgnoreCase) Then
                DisplayNewValue = "'" & Item.NewValue & "' (" & Item.NewValueDescription & ")"
              Else
                DisplayNewValue = "'" & Item.NewValue & "'"
              End If

              result.AppendFormat("{0}: Changed from {1} to {2}",
                                  Item.ColumnName,
                                  DisplayOldValue,
                                  DisplayNewValue)
            Next
            ChangeInfo = result.ToString
          Else
            ChangeInfo = ""
          End If
      End Select
    End Get
  End Property
  Private m_Values As List(Of AuditRowValue)


  Public Class AuditRowValue
    Public Sub New(ColumnName As String, OldValue As String, NewValue As String, OldValueDescription As String, NewValueDescription As String)
      Me.ColumnName = ColumnName
      Me.OldValue = OldValue
      Me.NewValue = NewValue
      Me.OldValueDescription = OldValueDescription
      Me.NewValueDescription = NewValueDescription
    End Sub
    Public ReadOnly ColumnName As String
    Public ReadOnly OldValue, NewValue As String
    ''' <summary>
    ''' Unlike the other value fields, the two descriptions are writable after construction.
    ''' </summary>
    Public OldValueDescription As String
    Public NewValueDescription As String
  End Class


  Public ReadOnly TableName As String
  Public ReadOnly RowDescription As String
  Public ReadOnly RowWhereClause As String
  Public ReadOnly ChangeType As AuditTrailChangeType
  Public ReadOnly ActionLogRowID As Guid
  Public ReadOnly RowPrimaryKeyValue As String
  Public ReadOnly DataSourceID As Guid
  Public ReadOnly AlsoRecordLog As Boolean
  ''' <summary>
  ''' These three are filled from the table in the constructor; the fields after them are not set
  ''' anywhere in this class.
  ''' </summary>
  Public ForSavingDataContext As String
  Public ForSavingDataUserName As String
  Public AuditTrailAPILinkID As Guid?

  Public UserProps As FENSALIXUserProps
  Public ModifiedBy As String
  Public ModifiedOn As Date?
  Public ProductName As String
  Public Context As String

End Class

Public Class FENSALIXAuditRowList
  Inherits List(Of FENSALIXAuditRow)

  Public Sub New()

  End Sub

  Public Property LogComments As String = Nothing

  Public ReadOnly Property CountOfValues As Integer
    Get
      ' The total starts at the Integer default of 0 and adds each row's value count, so a row
      ' without values adds 0.
      For Each Item As FENSALIXAuditRow In Me
        CountOfValues += Item.GetRowValues.Length
      Next
    End Get
  End Property

  Public ReadOnly Property CountOfTables As Integer
    Get
      ' Names are compared exactly, so table names differing only in case are counted separately.
      Dim tlist As New List(Of String)

      For Each row As FENSALIXAuditRow In Me
        If Not tlist.Contains(row.TableName) Then
          tlist.Add(row.TableName)
        End If
      Next

      Return tlist.Count

    End Get
  End Property


End Class

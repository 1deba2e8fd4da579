Imports System.Text.RegularExpressions

''' <summary>
''' Holds a range of FullText whose StartPosition and EndPosition are both inclusive, so a range
''' from 2 to 4 covers 3 characters.
''' </summary>
Public Class FENSALIXStringLocation

  Private m_intStart As Integer
  Private m_intEnd As Integer
  Private m_strFullText As String
  Private m_TextAtLocation As String

  Public Sub New(ByVal FullText As String, ByVal StartPosition As Integer, ByVal EndPosition As Integer)
    m_strFullText = FullText
    m_intStart = StartPosition
    m_intEnd = EndPosition
  End Sub

  Public ReadOnly Property GetTextAtLocation As String
    Get
      ' The text is read once and cached. The range must lie inside FullText or Substring
      ' throws.
      If m_TextAtLocation Is Nothing Then
        m_TextAtLocation = m_strFullText.Substring(m_intStart, (m_intEnd - m_intStart) + 1)
      End If
      Return m_TextAtLocation
    End Get
  End Property

  Public ReadOnly Property GetTextBeforeLocation As String
    Get
      If StartPosition > 0 Then
        Return m_strFullText.Substring(0, StartPosition)
      Else
        Return ""
      End If
    End Get
  End Property

  Public ReadOnly Property GetTextAfterLocation As String
    Get
      ' When EndPosition is the last character, Substring(Length) returns an empty string, so
      ' nothing follows.
      If EndPosition < m_strFullText.Length Then
        Return m_strFullText.Substring(EndPosition + 1)
      Else
        Return ""
      End If
    End Get
  End Property

  Public ReadOnly Property StartPosition As Integer
    Get
      Return m_intStart
    End Get
  End Property

  Public ReadOnly Property EndPosition As Integer
    Get
      Return m_intEnd
    End Get
  End Property

  Public ReadOnly Property FullText As String
    Get
      Return m_strFullText
    End Get
  End Property

  Public Overrides Function ToString() As String
    Return Me.GetTextAtLocation & " (" & Me.StartPosition.ToString() & " to " & Me.EndPosition.ToString() & ")"
  End Function

End Class


''' <summary>
''' A plain-text range with inclusive ends, so 3 to 7 has Length 5. Start may not exceed end, so
''' it always covers at least one character.
''' </summary>
Public Class FENSALIXPlainTextLocation

  Private m_intStartIndex As Integer
  Private m_intEndIndex As Integer

  Public Sub New(ByVal intStartIndex As Integer, ByVal intEndIndex As Integer)
    FENSALIXCheck.CheckCondition(intStartIndex <= intEndIndex, "The StartIndex must be less or equal to the EndIndex")
    m_intStartIndex = intStartIndex
    m_intEndIndex = intEndIndex
  End Sub

  Public ReadOnly Property Length As Integer
    Get
      Return Me.EndIndex - Me.StartIndex + 1
    End Get
  End Property

  Public ReadOnly Property StartIndex As Integer
    Get
      Return m_intStartIndex
    End Get
  End Property

  Public ReadOnly Property EndIndex As Integer
    Get
      Return m_intEndIndex
    End Get
  End Property

End Class


''' <summary>
''' Ranges keyed by start index and kept in start order, with at most one range for each start.
''' </summary>
Public Class FENSALIXRegExSortedList

#Region " Variable Declarations "

  Private m_Indexes As New SortedList(Of Integer, Integer)

#End Region

#Region " Constructor "

  Public Sub New()
    Me.Clear()
  End Sub

#End Region

#Region " Properties "

  Default Public ReadOnly Property StartIndex(ByVal i As Integer) As Integer
    Get
      FENSALIXCheck.CheckWithinRange(0, Me.m_Indexes.Count - 1, i, "StartIndex")
      Return Me.m_Indexes.Keys(i)
    End Get
  End Property

  Public ReadOnly Property EndIndex(ByVal i As Integer) As Integer
    Get
      FENSALIXCheck.CheckWithinRange(0, Me.m_Indexes.Count - 1, i, "EndIndex")
      Return Me.m_Indexes.Values(i)
    End Get
  End Property

  Public ReadOnly Property Count As Integer
    Get
      Return Me.m_Indexes.Count
    End Get
  End Property

#End Region

#Region " Methods "

  Public Sub Clear()
    Me.m_Indexes.Clear()
  End Sub

  Public Sub AddItem(ByVal intStartIndex As Integer, ByVal intEndIndex As Integer)

    FENSALIXCheck.CheckCondition(intStartIndex <= intEndIndex, "StartIndex must be lower than (or equal to) the EndIndex")

    Dim intIndex As Integer = Me.m_Indexes.IndexOfKey(intStartIndex)

    If intIndex >= 0 Then
      ' The start index supplied is already in the list
      ' Ensure that the new end index is not lower than the original end index
      Dim intOriginalStartIndex As Integer = Me.StartIndex(intIndex)
      Dim intOriginalEndIndex As Integer = Me.EndIndex(intIndex)
      ' A repeated start keeps the larger of the two end indexes. The second AddItem call finds
      ' the key gone, so the recursion is only one level deep.
      If intEndIndex > intOriginalEndIndex Then intOriginalEndIndex = intEndIndex
      ' Delete the original indexes
      Me.DeleteItem(intIndex)
      ' Re-add the indexes recursively so the end index is checked.
      Me.AddItem(intOriginalStartIndex, intOriginalEndIndex)

    Else
      ' The start index is not in the list so add it and go one
      Me.m_Indexes.Add(intStartIndex, intEndIndex)
    End If

  End Sub

  ''' <summary>
  ''' The pattern must not match empty text. A Length of 0 gives an end one below the start, which
  ''' AddItem's condition check rejects.
  ''' </summary>
  Public Sub AddItem(ByVal ItemMatch As Match)
    FENSALIXCheck.CheckNotNothing(ItemMatch, "ItemMatch")
    Me.AddItem(ItemMatch.Index, ItemMatch.Index + ItemMatch.Length - 1)
  End Sub

  Public Sub DeleteItem(ByVal i As Integer)
    FENSALIXCheck.CheckWithinRange(0, Me.m_Indexes.Count - 1, i, "i")
    Me.m_Indexes.RemoveAt(i)
  End Sub

  Public Sub RemoveOverlappingIndexes()

    ' Loops through the current indexes.
    ' If an EndIndex overlaps another start or end index then the
    ' earliest start index and latest end index is found
    ' and made into a new index pair.
    ' The repeats until no overlapping indexes are found.
    For intIndex_1 As Integer = 0 To Me.Count - 2
      ' The outer limit was fixed when the loop began. After a deletion, passes beyond the new
      ' Count do nothing because this inner range is then empty.
      For intIndex_2 As Integer = intIndex_1 + 1 To Me.Count - 1
        ' The list is in start order, so StartIndex(intIndex_2) is never below
        ' StartIndex(intIndex_1). This branch drops a range lying wholly inside the earlier one.
        If Me.StartIndex(intIndex_2) <= Me.EndIndex(intIndex_1) AndAlso Me.EndIndex(intIndex_2) <= Me.EndIndex(intIndex_1) Then
          Me.DeleteItem(intIndex_2)
          intIndex_1 = -1 ' The outer loop will add 1 and the looping will start again from 0
          Exit For
        ElseIf Me.StartIndex(intIndex_2) <= Me.EndIndex(intIndex_1) AndAlso Me.EndIndex(intIndex_2) > Me.EndIndex(intIndex_1) Then
          Dim intNewStartIndex As Integer = Me.StartIndex(intIndex_1)
          Dim intNewEndIndex As Integer = Me.EndIndex(intIndex_2)
          ' intIndex_2 is always above intIndex_1 here, so after deleting intIndex_1 the second
          ' range sits at intIndex_2 - 1.
          Me.DeleteItem(intIndex_1)
          If intIndex_1 > intIndex_2 Then
            Me.DeleteItem(intIndex_2)
          Else
            Me.DeleteItem(intIndex_2 - 1)
          End If
          Me.AddItem(intNewStartIndex, intNewEndIndex)
          intIndex_1 = -1 ' The outer loop will add 1 and the looping will start again from 0
          Exit For
        End If
      Next
    Next

  End Sub

#End Region

End Class

''' <summary>
''' Returns the parts of a text not covered by any match of the added patterns.
''' </summary>
Public Class FENSALIXTextExtractor

#Region " Variable Declarations "

  Private m_RegEx As New List(Of Regex)

#End Region

#Region " Constructor "

  Public Sub New()
    ClearRegularExpressions()
  End Sub

#End Region

#Region " Methods "

  Private Function GetIndexList(ByVal strRawText As String) As FENSALIXRegExSortedList

    Dim RegExResultList As New FENSALIXRegExSortedList

    ' Matches from all patterns go into one list, and equal start indexes keep the longest end.
    For Each r As Regex In m_RegEx

      Dim RegExMatches As MatchCollection = Nothing

      ' See if we can apply the regular expression to the raw text and if we can get it - if not, then pick it up
      Try
        RegExMatches = r.Matches(strRawText)
      Catch ex As System.Exception
        FENSALIXCheck.CheckCondition(False, String.Format("Could not execute regular expression '{0}', Error Message: {1}", r.ToString, ex.Message))
      End Try

      For Each item As Match In RegExMatches
        RegExResultList.AddItem(item)
      Next

    Next

    Return RegExResultList

  End Function

  Public Sub ClearRegularExpressions()
    m_RegEx.Clear()
  End Sub

  Public Sub AddRegularExpressions(ByVal ParamArray Expressions() As Regex)
    FENSALIXCheck.CheckCondition(Expressions.Length > 0, "There must be at least 1 regular expression")
    For intArgument As Integer = 0 To Expressions.Length - 1
      FENSALIXCheck.CheckCondition(Expressions(intArgument) IsNot Nothing, "Regular Expression cannot be Nothing")
      m_RegEx.Add(Expressions(intArgument))
    Next
  End Sub

  Public Function GetPlainTextMappingTable(ByVal strText As String) As FENSALIXPlainTextLocation()

    FENSALIXCheck.CheckCondition(m_RegEx.Count > 0, "There must be at least 1 regular expression")

    Dim RegExResultList As FENSALIXRegExSortedList = Me.GetIndexList(strText)
    ' Merged first so the gap loop below sees sorted ranges that never overlap.
    RegExResultList.RemoveOverlappingIndexes()

    Dim PlainText As New List(Of FENSALIXPlainTextLocation)

    ' Set the starting character at one to be back that set by the first EndIndex
    Dim intStartOfText As Integer = 0

    ' Loop through the indexes to work out all ranges when the text is not found
    For intIndex As Integer = 0 To RegExResultList.Count - 1

      ' For a 10-character text with matches 2..4 and 7..8 this yields 0..1 and 5..6, and the
      ' final step adds 9..9.
      If RegExResultList.StartIndex(intIndex) > intStartOfText Then

        PlainText.Add(New FENSALIXPlainTextLocation(intStartOfText, RegExResultList.StartIndex(intIndex) - 1))
        intStartOfText = RegExResultList.EndIndex(intIndex) + 1

      ElseIf RegExResultList.EndIndex(intIndex) + 1 > intStartOfText Then

        ' A match starting at or before the current position only moves the start past its end,
        ' never back.
        intStartOfText = RegExResultList.EndIndex(intIndex) + 1

      End If

    Next

    ' A text ending in a match adds nothing here, and an empty text gives an empty array.
    If intStartOfText <= strText.Length - 1 Then
      PlainText.Add(New FENSALIXPlainTextLocation(intStartOfText, strText.Length - 1))
    End If

    Return PlainText.ToArray

  End Function


  ''' <summary>
  ''' Joins the unmatched parts in order, dropping every matched range.
  ''' </summary>
  Public Function GetPlainText(ByVal strText As String) As String

    Dim MappingTable() As FENSALIXPlainTextLocation = Me.GetPlainTextMappingTable(strText)
    Dim s As New System.Text.StringBuilder
    For intIndex As Integer = 0 To MappingTable.Length - 1
      s.Append(strText.Substring(MappingTable(intIndex).StartIndex, MappingTable(intIndex).EndIndex - MappingTable(intIndex).StartIndex + 1))
    Next
    Return s.ToString()

  End Function

#End Region

End Class

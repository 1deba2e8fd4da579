' Source-column matcher for database imports: Initialise loads the column names returned by
' FindColumnList on a CCCOLEDBConnectionLibrary, and each call to
' FindBestMatchingColumnAndRemoveFromList takes one name out, so one source column is never handed
' to two destinations.
#Region " CCCAutoGuessOLEDBColumnList "

Public Class CCCAutoGuessOLEDBColumnList

    Private m_lstColumns As New List(Of String)

    Public Sub Initialise(ByVal OLEDBColLib As CCCOLEDBConnectionLibrary)
        CCCCheck.CheckNotNothing(OLEDBColLib, NameOf(OLEDBColLib))
        Dim strColumnList() As String
        m_lstColumns.Clear()
        strColumnList = OLEDBColLib.FindColumnList()

        ' FindColumnList may return Nothing or an empty array, which leaves the list empty so
        ' every later match returns Nothing.
        If strColumnList IsNot Nothing AndAlso strColumnList.Length > 0 Then
            For Each strColumn As String In strColumnList
                m_lstColumns.Add(strColumn)
            Next
        End If
    End Sub

    ''' <summary>
    ''' A score of 100 (case-insensitive exact match) beats 75 (fuzzy match), and the strict
    ''' greater-than keeps the earliest column on a tie.
    ''' </summary>
    Public Function FindBestMatchingColumnAndRemoveFromList(ByVal strDestinationColumnName As String) As String
        Dim intMaxScore As Integer? = Nothing
        Dim intMatchingIndex As Integer? = Nothing
        For Index As Integer = 0 To m_lstColumns.Count - 1
            Dim intScore As Integer = CCCAutoGuessColumnsLibrary.GetMatchScore(strDestinationColumnName, m_lstColumns(Index))
            If intScore > 0 AndAlso (Not intMaxScore.HasValue OrElse intScore > intMaxScore.Value) Then
                intMaxScore = intScore
                intMatchingIndex = Index
            End If
        Next
        If intMatchingIndex.HasValue Then
            FindBestMatchingColumnAndRemoveFromList = m_lstColumns(intMatchingIndex.Value)
            m_lstColumns.RemoveAt(intMatchingIndex.Value)
        Else
            FindBestMatchingColumnAndRemoveFromList = Nothing
        End If
    End Function

End Class

#End Region

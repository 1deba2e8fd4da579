#Region " CCCAutoGuessColumnList "

''' <summary>
''' Destination columns still free for auto-matching. Each match removes its column, so no
''' column is assigned twice.
''' </summary>
Public Class CCCAutoGuessColumnList

    Private m_lstColumns As New List(Of CCC_DataView_ColumnRow)

    Public Sub Initialise(ByVal DataSourceID As System.Guid)
        Dim dtlstDataViewColumns As CCC_DataView_ColumnDataTable

        dtlstDataViewColumns = CCCDataSourceDataSet.GetAvailableColumnsFromDataSource(CCCMetaData.GetDataSource(DataSourceID).Columns.SelectOrdered(), True, Nothing)

        ' Cleared first, so calling Initialise again replaces the list.
        m_lstColumns.Clear()
        For Each dvcr As CCC_DataView_ColumnRow In dtlstDataViewColumns
            m_lstColumns.Add(dvcr)
        Next
    End Sub

    ''' <summary>
    ''' Returns the DataViewColumnName of the best match, or Nothing when nothing scores above
    ''' 0.
    ''' </summary>
    Public Function FindBestMatchingColumnAndRemoveFromList(ByVal strSourceColumnName As String) As String
        Dim intMaxScore As Integer? = Nothing
        Dim intMatchingIndex As Integer? = Nothing
        For Index As Integer = 0 To m_lstColumns.Count - 1
            Dim intScore As Integer = CCCAutoGuessColumnsLibrary.GetMatchScore(strSourceColumnName, m_lstColumns(Index).DataViewColumnName)

            ' Column name matches score double so they are preferred over caption matches
            If intScore > 0 Then
                intScore = intScore * 2
            Else
                intScore = CCCAutoGuessColumnsLibrary.GetMatchScore(strSourceColumnName, m_lstColumns(Index).Caption)
            End If

            ' Strictly greater, so on a tie the earliest column in the list is kept.
            If intScore > 0 AndAlso (Not intMaxScore.HasValue OrElse intScore > intMaxScore.Value) Then
                intMaxScore = intScore
                intMatchingIndex = Index
            End If
        Next
        If intMatchingIndex.HasValue Then
            FindBestMatchingColumnAndRemoveFromList = m_lstColumns(intMatchingIndex.Value).DataViewColumnName
            m_lstColumns.RemoveAt(intMatchingIndex.Value)
        Else
            FindBestMatchingColumnAndRemoveFromList = Nothing
        End If
    End Function

End Class

#End Region

#Region " CCCAutoGuessColumnsLibrary "

''' <summary> This library is used to readily calculate whether columns are similar.</summary>
Public Class CCCAutoGuessColumnsLibrary

    ''' <summary> Returns whether the two strings match - should be case insensitive.</summary>
    Private Shared Function DoesMatchFuzzy(ByVal strValue1 As String, ByVal strValue2 As String) As Boolean
        Dim DoesMatch As Boolean
        If Len(strValue1) > 0 AndAlso Len(strValue2) > 0 Then
            strValue1 = CCCSQLRegExLibrary.RemoveColumnSpecialCharsRegEx.Replace(strValue1, "")
            strValue2 = CCCSQLRegExLibrary.RemoveColumnSpecialCharsRegEx.Replace(strValue2, "")
            DoesMatch = (String.Compare(strValue1, strValue2, True) = 0)
        Else
            DoesMatch = False
        End If
        Return DoesMatch
    End Function

    ''' <summary>Works out how strongly the two column names match where 0 is to be considered a NO match. For efficiency reasons the higher the matching score would imply the closer a match to a potential MatchScore=0 if not a match.</summary>
    Public Shared Function GetMatchScore(ByVal strSourceColumnName As String, ByVal strDestinationColumnName As String) As Integer
        If String.Compare(strSourceColumnName, strDestinationColumnName, True) = 0 Then
            GetMatchScore = 100
        ElseIf DoesMatchFuzzy(strSourceColumnName, strDestinationColumnName) Then
            GetMatchScore = 75
        Else
            GetMatchScore = 0
        End If
    End Function

End Class

#End Region

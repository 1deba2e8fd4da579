Imports System.Data.OleDb

Public Class CCCOLEDBReaderColumnInfo
    ''' <summary>
    ''' Creates a new instance of this object and intialises the list to empty. Use Initialise to initialise this list.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' Field initialisers run before this body, so the list is already empty. This Clear
        ' changes nothing.
        m_lstColumnList.Clear()
    End Sub

    Private m_lstColumnList As New List(Of String)


    ''' <summary>
    ''' Gets a list of columns from the datareader object passed in. 
    ''' The datareader should be open but not read yet (very first time it is read).
    ''' </summary>
    ''' <param name="rdr"></param>
    ''' <remarks></remarks>
    Public Sub Initialise(ByVal rdr As OleDbDataReader)
        ' Cleared first so calling Initialise again replaces the names rather than appending to
        ' them.
        m_lstColumnList.Clear()
        CCCCheck.CheckNotNothing(rdr, "OleDbDataReader")
        For i As Integer = 0 To rdr.FieldCount - 1
            m_lstColumnList.Add(rdr.GetName(i))
        Next
        ' Sorting only affects ToArray order. DoesColumnExist scans every entry, so lookups do not
        ' depend on it.
        m_lstColumnList.Sort()
    End Sub
    ''' <summary>
    ''' Checks if the specified Column name exists in the list passed to this object, using a IgnoreCase comparison
    ''' </summary>
    ''' <param name="strColumnName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DoesColumnExist(ByVal strColumnName As String) As Boolean
        For Each strColInList As String In m_lstColumnList
            ' Ordinal ignore-case match, so "NAME" finds "Name".
            If String.Equals(strColumnName, strColInList, StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Converts the list of columns to a string array
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ToArray() As String()
        Return m_lstColumnList.ToArray()
    End Function

End Class

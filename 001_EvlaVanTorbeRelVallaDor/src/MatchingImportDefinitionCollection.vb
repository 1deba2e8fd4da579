' Holds the import definitions found to match, together with an optional index of the one to use
' by default. The constructor checks that a given default index is below the number of imports; a
' Nothing array counts as zero, so any default index is then rejected.
Imports EvlaVan.Runtime.BusinessLogic._LiveListBase
Public Class MatchingImportDefinitionCollection
    Private m_intIndexOfDefaultImport As Integer?
    Private m_MatchingImports() As CCCFileImportDefinitionDataSet = Nothing
    Public Sub New(ByVal intIndexOfDefaultImport As Integer?, ByVal MatchingImports() As CCCFileImportDefinitionDataSet)
        MyBase.New()
        If intIndexOfDefaultImport.HasValue Then
            Dim intMatchingImportSize As Integer = 0
            If MatchingImports IsNot Nothing Then
                intMatchingImportSize = MatchingImports.Length
            End If
            CCCCheck.CheckCondition(intIndexOfDefaultImport.Value < intMatchingImportSize, "intIndexOfDefaultImport is set and out of range")
        End If

        m_intIndexOfDefaultImport = intIndexOfDefaultImport
        m_MatchingImports = MatchingImports
    End Sub
    Public ReadOnly Property IndexOfDefaultImport() As Integer?
        Get
            Return m_intIndexOfDefaultImport
        End Get
    End Property
    Public ReadOnly Property Count As Integer
        Get
            ' A Nothing array is reported as zero items rather than failing.
            If m_MatchingImports IsNot Nothing Then
                Return m_MatchingImports.Length
            Else
                Return 0
            End If
        End Get
    End Property
    Default Public ReadOnly Property Item(ByVal i As Integer) As CCCFileImportDefinitionDataSet
        Get
            ' Both checks fail for an empty collection, and any index outside 0 to Count - 1 fails
            ' the second.
            CCCCheck.CheckCondition(Me.Count > 0, "No items")
            CCCCheck.CheckWithinRange(0, Me.Count - 1, i, "i")
            Return m_MatchingImports(i)
        End Get
    End Property
    Public Function ToArray() As CCCFileImportDefinitionDataSet()
        ' Returns the stored array itself, which may be Nothing, so callers share it with this
        ' collection.
        Return m_MatchingImports
    End Function
End Class

' Tracks a sync's progress over its child data links. Each link keeps its current record, starting
' at 1, and its own completion flag; IsOnFirstPass starts True.
Imports System.Collections.Generic

Namespace DataAccess
    
    Public Class FENSALIXSyncState
        
        Public Property ChildDataLinks() As List(Of FENSALIXSyncStateChildData) = New List(Of FENSALIXSyncStateChildData)
        Public Property IsOnFirstPass() As Boolean = True
        
        ''' <summary>
        ''' Returns False at the first incomplete link. An empty list counts as complete, so it
        ''' returns True.
        ''' </summary>
        Public Function GetIsAllChildDataComplete() As Boolean
            For Each ChildDataLink As FENSALIXSyncStateChildData In ChildDataLinks
                If Not (ChildDataLink.IsComplete) Then
                    Return False
                End If
            Next
            Return True
        End Function
    End Class
    
    Public Class FENSALIXSyncStateChildData
        
        Public Property CurrentRecord() As Integer = 1
        Public Property Link() As FENSALIX_DataSource_LinkRow
        Public Property IsComplete() As Boolean = False
    End Class
End Namespace

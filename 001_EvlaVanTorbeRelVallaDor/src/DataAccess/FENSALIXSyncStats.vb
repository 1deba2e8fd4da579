' Accumulates row counts per table name across a sync; MainRowCount is set separately and is not
' touched by AddOrUpdateStat.
Imports System.Collections.Generic

Namespace DataAccess
    
    Public Class FENSALIXSyncStats
        
        Public Property MainRowCount() As Integer
        Public Property ChildDataRowCount() As Dictionary(Of String, Integer) = New Dictionary(Of String, Integer)
        
        ''' <summary>
        ''' Repeated tables add to their running total: calls for "Orders" with 5 rows and then 3
        ''' rows leave 8 stored.
        ''' </summary>
        Public Sub AddOrUpdateStat(ByVal Table As FENSALIXDataTable)
            
            Dim strTableName As String = Table.TableName
            Dim intThisTableRowCount As Integer = Table.Rows.Count
            If (ChildDataRowCount.ContainsKey(strTableName)) Then
                ChildDataRowCount(strTableName) += intThisTableRowCount
            Else
                ChildDataRowCount.Add(strTableName, intThisTableRowCount)
            End If
        End Sub
    End Class
End Namespace

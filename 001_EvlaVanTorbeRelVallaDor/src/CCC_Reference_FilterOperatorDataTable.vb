' Adds helpers to the filter operator table that prune and search rows by their _Operator text.
' The two Remove methods walk the rows returned by Select and drop those whose text matches fixed
' operator names. FindByFilterOperator matches an enum value by its name, ignoring case.
Imports System.Drawing.Image
Public Class CCC_Reference_FilterOperatorDataTable
    Inherits baseCCC_Reference_FilterOperatorDataTable

    <Obsolete("Use CCCObjectFactory to create this DataTable")>
    Public Sub New()
        MyBase.New()
    End Sub

    Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
        MyBase.New()
    End Sub

    Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub

    Public Sub RemoveNonAdvancedOperators()
        ' Rows named OperatorExists or OperatorNotExists are removed; a second call finds none
        ' left to remove.
        For Each row As CCC_Reference_FilterOperatorRow In Me.Select
            Select Case row._Operator
                Case "OperatorExists", "OperatorNotExists"
                    Me.RemoveRow(row)
            End Select
        Next
    End Sub

    Public Sub RemoveCustomSQL()
        ' Only rows whose text is OperatorNone are removed; every other operator stays.
        For Each row As CCC_Reference_FilterOperatorRow In Me.Select
            Select Case row._Operator
                Case "OperatorNone"
                    Me.RemoveRow(row)
            End Select
        Next
    End Sub

    Public Function FindByFilterOperator(_Operator As FilterOperator) As CCC_Reference_FilterOperatorRow
        For Each row As CCC_Reference_FilterOperatorRow In Me.Select
            ' The enum name is compared with case ignored, so FilterOperator.OperatorEquals finds
            ' a row whose text is "operatorequals". The first match wins, and Nothing is returned
            ' when none matches.
            If String.Compare(row._Operator, _Operator.ToString, True) = 0 Then
                Return row
            End If
        Next
        Return Nothing
    End Function


    Public Overrides Sub DefaultValuesFromMetaData(Row As CCCDataRow)
    End Sub

    Public Overrides Sub SetLinkedColumns(Row As CCCDataRow, ColumnsAlreadyLoaded() As CCCDataColumn, LinkedColumnsNeeded() As CCCDataColumn)
    End Sub

End Class

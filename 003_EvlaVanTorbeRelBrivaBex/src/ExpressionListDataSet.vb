''' <summary>
''' The function lists of the expression editors (the functionsADONET, functionsSQL and
''' AggfunctionsSQL resources): one row per function with its name, the text inserted and a
''' description.
''' </summary>
Public Class ExpressionListDataSet
    Inherits DataSet

    Public Sub New()
        MyBase.New("ExpressionListDataSet")
        Tables.Add(New DataTableExpressionsDataTable)
    End Sub

    Public Class DataTableExpressionsDataTable
        Inherits DataTable

        Public Sub New()
            MyBase.New("DataTableExpressions")
            Columns.Add("ExpressionName", GetType(String))
            Columns.Add("Expression", GetType(String))
            Columns.Add("ExpressionDescription", GetType(String))
        End Sub

        Public ReadOnly Property ExpressionNameColumn As DataColumn
            Get
                Return Columns("ExpressionName")
            End Get
        End Property

        Public ReadOnly Property ExpressionColumn As DataColumn
            Get
                Return Columns("Expression")
            End Get
        End Property

        Public ReadOnly Property ExpressionDescriptionColumn As DataColumn
            Get
                Return Columns("ExpressionDescription")
            End Get
        End Property
    End Class

End Class

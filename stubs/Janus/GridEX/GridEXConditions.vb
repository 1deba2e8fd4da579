' Stands in for the Janus WinForms controls (not served): filter and format conditions, sort keys and groups of a GridEX.
Namespace Windows.GridEX

    Public Class GridEXFilterCondition

        Private ReadOnly m_Conditions As New List(Of KeyValuePair(Of LogicalOperator, GridEXFilterCondition))

        Public Sub New()
        End Sub

        Public Sub New(column As GridEXColumn, conditionOperator As ConditionOperator, value1 As Object)
            Me.New(column, conditionOperator, value1, Nothing)
        End Sub

        Public Sub New(column As GridEXColumn, conditionOperator As ConditionOperator, value1 As Object, value2 As Object)
            Me.Column = column
            Me.ConditionOperator = conditionOperator
            Me.Value1 = value1
            Me.Value2 = value2
        End Sub

        Public Property Column As GridEXColumn
        Public Property ConditionOperator As ConditionOperator
        Public Property Value1 As Object
        Public Property Value2 As Object

        Public Sub AddCondition(condition As GridEXFilterCondition)
            Me.AddCondition(LogicalOperator.And, condition)
        End Sub

        Public Sub AddCondition(logicalOperator As LogicalOperator, condition As GridEXFilterCondition)
            If condition IsNot Nothing Then m_Conditions.Add(New KeyValuePair(Of LogicalOperator, GridEXFilterCondition)(logicalOperator, condition))
        End Sub

        ''' <summary>True where the row meets this condition and those added to it.</summary>
        Public Function Evaluate(row As GridEXRow) As Boolean
            Dim result = True
            If Me.Column IsNot Nothing Then result = Test(row.Cells(Me.Column).Value)
            For Each kv In m_Conditions
                If kv.Key = LogicalOperator.Or Then
                    result = result OrElse kv.Value.Evaluate(row)
                Else
                    result = result AndAlso kv.Value.Evaluate(row)
                End If
            Next
            Return result
        End Function

        Private Function Test(value As Object) As Boolean
            Dim isNull = value Is Nothing OrElse TypeOf value Is DBNull
            Select Case Me.ConditionOperator
                Case ConditionOperator.IsNull : Return isNull
                Case ConditionOperator.NotIsNull : Return Not isNull
                Case ConditionOperator.IsEmpty : Return isNull OrElse Convert.ToString(value) = ""
                Case ConditionOperator.NotIsEmpty : Return Not (isNull OrElse Convert.ToString(value) = "")
                Case ConditionOperator.IsOneOf, ConditionOperator.NotIsOneOf
                    Dim found = False
                    Dim list = TryCast(Me.Value1, IEnumerable)
                    If list IsNot Nothing AndAlso Not TypeOf Me.Value1 Is String Then
                        For Each v In list
                            If Compare(value, v) = 0 Then found = True : Exit For
                        Next
                    Else
                        found = Compare(value, Me.Value1) = 0
                    End If
                    Return If(Me.ConditionOperator = ConditionOperator.IsOneOf, found, Not found)
            End Select
            If isNull Then Return Me.ConditionOperator = ConditionOperator.Equal AndAlso (Me.Value1 Is Nothing OrElse TypeOf Me.Value1 Is DBNull)
            Dim text = Convert.ToString(value)
            Dim v1 = Convert.ToString(Me.Value1)
            Select Case Me.ConditionOperator
                Case ConditionOperator.Equal : Return Compare(value, Me.Value1) = 0
                Case ConditionOperator.NotEqual : Return Compare(value, Me.Value1) <> 0
                Case ConditionOperator.GreaterThan : Return Compare(value, Me.Value1) > 0
                Case ConditionOperator.GreaterThanOrEqualTo : Return Compare(value, Me.Value1) >= 0
                Case ConditionOperator.LessThan : Return Compare(value, Me.Value1) < 0
                Case ConditionOperator.LessThanOrEqualTo : Return Compare(value, Me.Value1) <= 0
                Case ConditionOperator.Between : Return Compare(value, Me.Value1) >= 0 AndAlso Compare(value, Me.Value2) <= 0
                Case ConditionOperator.NotBetween : Return Not (Compare(value, Me.Value1) >= 0 AndAlso Compare(value, Me.Value2) <= 0)
                Case ConditionOperator.Contains : Return text.IndexOf(v1, StringComparison.CurrentCultureIgnoreCase) >= 0
                Case ConditionOperator.NotContains : Return text.IndexOf(v1, StringComparison.CurrentCultureIgnoreCase) < 0
                Case ConditionOperator.BeginsWith : Return text.StartsWith(v1, StringComparison.CurrentCultureIgnoreCase)
                Case ConditionOperator.EndsWith : Return text.EndsWith(v1, StringComparison.CurrentCultureIgnoreCase)
                Case ConditionOperator.Like : Return text Like v1.Replace("%", "*")
            End Select
            Return False
        End Function

        Private Shared Function Compare(a As Object, b As Object) As Integer
            If b Is Nothing OrElse TypeOf b Is DBNull Then Return If(a Is Nothing OrElse TypeOf a Is DBNull, 0, 1)
            Try
                If TypeOf a Is IComparable AndAlso a.GetType() IsNot b.GetType() Then b = Convert.ChangeType(b, a.GetType())
                If TypeOf a Is String Then Return String.Compare(CStr(a), CStr(b), StringComparison.CurrentCultureIgnoreCase)
                Return DirectCast(a, IComparable).CompareTo(b)
            Catch ex As Exception
                Return String.Compare(Convert.ToString(a), Convert.ToString(b), StringComparison.CurrentCultureIgnoreCase)
            End Try
        End Function

        ''' <summary>The condition as a DataView row filter ("" where a part cannot be expressed).</summary>
        Friend Function ToRowFilter(table As GridEXTable) As String
            Dim text = ""
            If Me.Column IsNot Nothing Then text = Me.OwnFilter()
            For Each kv In m_Conditions
                Dim other = kv.Value.ToRowFilter(table)
                If other = "" Then Continue For
                text = If(text = "", "(" & other & ")", text & If(kv.Key = LogicalOperator.Or, " OR ", " AND ") & "(" & other & ")")
            Next
            Return text
        End Function

        Private Function OwnFilter() As String
            Dim f = "[" & If(String.IsNullOrEmpty(Me.Column.DataMember), Me.Column.Key, Me.Column.DataMember) & "]"
            Select Case Me.ConditionOperator
                Case ConditionOperator.IsNull : Return f & " IS NULL"
                Case ConditionOperator.NotIsNull : Return f & " IS NOT NULL"
                Case ConditionOperator.IsEmpty : Return "ISNULL(CONVERT(" & f & ", 'System.String'), '') = ''"
                Case ConditionOperator.NotIsEmpty : Return "ISNULL(CONVERT(" & f & ", 'System.String'), '') <> ''"
                Case ConditionOperator.Equal : Return If(Me.Value1 Is Nothing OrElse TypeOf Me.Value1 Is DBNull, f & " IS NULL", f & " = " & Lit(Me.Value1))
                Case ConditionOperator.NotEqual : Return f & " <> " & Lit(Me.Value1)
                Case ConditionOperator.GreaterThan : Return f & " > " & Lit(Me.Value1)
                Case ConditionOperator.GreaterThanOrEqualTo : Return f & " >= " & Lit(Me.Value1)
                Case ConditionOperator.LessThan : Return f & " < " & Lit(Me.Value1)
                Case ConditionOperator.LessThanOrEqualTo : Return f & " <= " & Lit(Me.Value1)
                Case ConditionOperator.Between : Return f & " >= " & Lit(Me.Value1) & " AND " & f & " <= " & Lit(Me.Value2)
                Case ConditionOperator.NotBetween : Return "NOT (" & f & " >= " & Lit(Me.Value1) & " AND " & f & " <= " & Lit(Me.Value2) & ")"
                Case ConditionOperator.Contains : Return "CONVERT(" & f & ", 'System.String') LIKE '*" & Esc(Me.Value1) & "*'"
                Case ConditionOperator.NotContains : Return "NOT CONVERT(" & f & ", 'System.String') LIKE '*" & Esc(Me.Value1) & "*'"
                Case ConditionOperator.BeginsWith : Return "CONVERT(" & f & ", 'System.String') LIKE '" & Esc(Me.Value1) & "*'"
                Case ConditionOperator.EndsWith : Return "CONVERT(" & f & ", 'System.String') LIKE '*" & Esc(Me.Value1) & "'"
                Case ConditionOperator.Like : Return "CONVERT(" & f & ", 'System.String') LIKE " & Lit(Convert.ToString(Me.Value1))
                Case ConditionOperator.IsOneOf, ConditionOperator.NotIsOneOf
                    Dim items As New List(Of String)
                    Dim list = TryCast(Me.Value1, IEnumerable)
                    If list IsNot Nothing AndAlso Not TypeOf Me.Value1 Is String Then
                        For Each v In list
                            items.Add(Lit(v))
                        Next
                    Else
                        items.Add(Lit(Me.Value1))
                    End If
                    If items.Count = 0 Then Return If(Me.ConditionOperator = ConditionOperator.IsOneOf, "1 = 0", "")
                    Return If(Me.ConditionOperator = ConditionOperator.NotIsOneOf, "NOT ", "") & f & " IN (" & String.Join(", ", items.ToArray()) & ")"
            End Select
            Return ""
        End Function

        Private Shared Function Esc(v As Object) As String
            Dim s = Convert.ToString(v).Replace("'", "''")
            Return s.Replace("[", "[[]").Replace("*", "[*]").Replace("%", "[%]")
        End Function

        Private Shared Function Lit(v As Object) As String
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return "NULL"
            If TypeOf v Is Boolean Then Return If(CBool(v), "TRUE", "FALSE")
            If TypeOf v Is Date Then Return "#" & CDate(v).ToString("MM/dd/yyyy HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "#"
            If TypeOf v Is [Enum] Then Return Convert.ToInt64(v).ToString(Globalization.CultureInfo.InvariantCulture)
            If TypeOf v Is IConvertible AndAlso Not TypeOf v Is String AndAlso Not TypeOf v Is Char Then Return Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)
            Return "'" & Convert.ToString(v).Replace("'", "''") & "'"
        End Function

    End Class

    Public Class GridEXFormatCondition
        Inherits GridEXFilterCondition

        Public Sub New()
        End Sub

        Public Sub New(column As GridEXColumn, conditionOperator As ConditionOperator, value1 As Object)
            MyBase.New(column, conditionOperator, value1)
        End Sub

        Public Sub New(column As GridEXColumn, conditionOperator As ConditionOperator, value1 As Object, value2 As Object)
            MyBase.New(column, conditionOperator, value1, value2)
        End Sub

        Public Property Key As String
        Public Property Enabled As Boolean = True
        Public Property TargetColumn As GridEXColumn
        Public Property FormatStyle As New GridEXFormatStyle()

        ''' <summary>A condition made of others: it applies where that filter holds.</summary>
        Public Property FilterCondition As GridEXFilterCondition

        Public Function EvaluateRow(row As GridEXRow) As Boolean
            If Me.FilterCondition IsNot Nothing AndAlso Not Me.FilterCondition.Evaluate(row) Then Return False
            Return Me.Evaluate(row)
        End Function

        Public Function Clone() As GridEXFormatCondition
            Return DirectCast(Me.MemberwiseClone(), GridEXFormatCondition)
        End Function
    End Class

    Public Class GridEXSortKey
        Public Sub New()
        End Sub

        Public Sub New(column As GridEXColumn, sortOrder As SortOrder)
            Me.Column = column
            Me.SortOrder = sortOrder
        End Sub

        Public Property Column As GridEXColumn
        Public Property SortOrder As SortOrder = SortOrder.Ascending
    End Class

    Public Class GridEXGroup
        Public Sub New()
        End Sub

        Public Sub New(column As GridEXColumn)
            Me.Column = column
        End Sub

        Public Sub New(column As GridEXColumn, sortOrder As SortOrder)
            Me.Column = column
            Me.SortOrder = sortOrder
        End Sub

        Public Sub New(column As GridEXColumn, sortOrder As SortOrder, interval As GroupInterval)
            Me.New(column, sortOrder)
            Me.GroupInterval = interval
        End Sub

        Public Sub New(customGroup As GridEXCustomGroup)
            Me.CustomGroup = customGroup
        End Sub

        Public Property Column As GridEXColumn
        Public Property CustomGroup As GridEXCustomGroup
        Public Property SortOrder As SortOrder = SortOrder.Ascending
        Public Property GroupPrefix As String
        Public Property GroupInterval As GroupInterval
        Public Property HeaderCaption As String
        Public Property AllowRemove As InheritableBoolean
        Public Property GroupFormatMode As FormatMode

        Public ReadOnly Property Index As Integer
            Get
                If Me.Column Is Nothing OrElse Me.Column.Table Is Nothing Then Return -1
                Return Me.Column.Table.Groups.IndexOf(Me)
            End Get
        End Property

        Public Function Clone() As GridEXGroup
            Return DirectCast(Me.MemberwiseClone(), GridEXGroup)
        End Function
    End Class

    Public Class GridEXCustomGroup
        Public Sub New()
        End Sub

        Public Property Key As String
        Public Property CustomGroupType As CustomGroupType
        Public Property GroupRows As New System.Collections.ObjectModel.Collection(Of GridEXCustomGroupRow)
        Public Property Columns As New List(Of GridEXColumn)
        Public Property CompositeColumns As GridEXColumn()
    End Class

    Public Class GridEXCustomGroupRow
        Public Sub New()
        End Sub

        Public Sub New(groupCaption As String, condition As GridEXFilterCondition)
            Me.GroupCaption = groupCaption
            Me.Condition = condition
        End Sub

        Public Property GroupCaption As String
        Public Property Condition As GridEXFilterCondition
    End Class

    Public Class GridEXGroupHeaderTotal
        Public Sub New()
        End Sub

        Public Sub New(column As GridEXColumn, aggregateFunction As AggregateFunction)
            Me.Column = column
            Me.AggregateFunction = aggregateFunction
        End Sub

        Public Property Key As String
        Public Property Column As GridEXColumn
        Public Property AggregateFunction As AggregateFunction
        Public Property TotalFormatString As String
        Public Property TotalFormatMode As FormatMode
        Public Property ColumnAlign As Object
        Public Property FormatStyle As New GridEXFormatStyle()
    End Class

    Public Class GridEXSelectedItem
        Private ReadOnly m_Grid As GridEX

        Friend Sub New(grid As GridEX, position As Integer)
            m_Grid = grid
            Me.Position = position
        End Sub

        Public ReadOnly Property Position As Integer

        Public ReadOnly Property Table As GridEXTable
            Get
                Return m_Grid.RootTable
            End Get
        End Property

        Public ReadOnly Property RowType As RowType
            Get
                Return m_Grid.GetRow(Me.Position).RowType
            End Get
        End Property

        Public Function GetRow() As GridEXRow
            Return m_Grid.GetRow(Me.Position)
        End Function
    End Class

    ''' <summary>The selected rows of a GridEX, in grid order; read live from the grid.</summary>
    Public Class GridEXSelectedItemCollection
        Implements IEnumerable

        Private ReadOnly m_Grid As GridEX

        Friend Sub New(grid As GridEX)
            m_Grid = grid
        End Sub

        Private Function Positions() As List(Of Integer)
            Dim list = m_Grid.SelectedRows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) r.Index).ToList()
            If list.Count = 0 AndAlso m_Grid.CurrentCell IsNot Nothing AndAlso Not m_Grid.MultiSelect Then list.Add(m_Grid.CurrentCell.RowIndex)
            list.Sort()
            Return list
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return Me.Positions().Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As GridEXSelectedItem
            Get
                Return New GridEXSelectedItem(m_Grid, Me.Positions()(index))
            End Get
        End Property

        Public Sub Add(position As Integer)
            If position >= 0 AndAlso position < m_Grid.Rows.Count Then m_Grid.Rows(position).Selected = True
        End Sub

        Public Sub Clear()
            m_Grid.ClearSelection()
        End Sub

        Public Sub SelectAll()
            m_Grid.SelectAll()
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Me.Positions().Select(Function(p) New GridEXSelectedItem(m_Grid, p)).GetEnumerator()
        End Function
    End Class

    ''' <summary>A saved grid layout. The layout strings of the lost resource files are not read back.</summary>
    Public Class GridEXLayout
        Public Property LayoutString As String
        Public Property Key As String
        Public Property Description As String
    End Class

End Namespace

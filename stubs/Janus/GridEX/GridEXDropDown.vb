' Stands in for the Janus WinForms controls (not served): GridEXDropDown, the grid shown by a MultiColumnCombo or by a grid's drop-down column (its cells, DropDownCell).
Namespace Windows.GridEX

    Public Class GridEXDropDown
        Inherits GridEX

        ''' <summary>The columns of the list (its single table).</summary>
        Public Shadows ReadOnly Property Columns As GridEXColumnCollection
            Get
                Return Me.RootTable.Columns
            End Get
        End Property

        Public ReadOnly Property Groups As GridEXGroupCollection
            Get
                Return Me.RootTable.Groups
            End Get
        End Property

        Public ReadOnly Property SortKeys As GridEXSortKeyCollection
            Get
                Return Me.RootTable.SortKeys
            End Get
        End Property

        ''' <summary>The combo this list drops from (Nothing for a grid's drop-down).</summary>
        Friend Property Combo As EditControls.MultiColumnCombo

        ''' <summary>
        ''' Unbound mode: adds a row of values. A combo's list that has no columns (its design-time layout is lost) takes
        ''' the combo's ValueMember and DisplayMember as its columns, in that order, only the DisplayMember shown.
        ''' </summary>
        Public Shadows Function AddItem(ParamArray values As Object()) As GridEXRow
            If Me.RootTable.Columns.Count = 0 AndAlso Me.Combo IsNot Nothing Then
                For Each Key In {Me.Combo.ValueMember, Me.Combo.DisplayMember}.Where(Function(k) k <> "").Distinct()
                    Me.RootTable.Columns.Add(Key).Visible = (Key = Me.Combo.DisplayMember)
                Next
            End If
            Return MyBase.AddItem(values)
        End Function

        ''' <summary>The field of the list a column linked to it keeps, and the one its cells show.</summary>
        Public Property ValueMember As String
        Public Property DisplayMember As String

        Public Property RowHeight As Integer
            Get
                Return Me.RowTemplate.Height
            End Get
            Set(value As Integer)
                If value > 0 Then Me.RowTemplate.Height = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' A cell of a column linked to a drop-down: it shows the text of its value's item and keeps the value of the item
    ''' picked, as a Janus drop-down column does (Mono's combo cell shows the value and keeps the text).
    ''' </summary>
    Friend Class DropDownCell
        Inherits DataGridViewComboBoxCell

        Private Function Find(Value As Object, FromMember As String, ToMember As String) As Object
            Dim list = TryCast(ListBindingHelper.GetList(Me.DataSource), IList)
            If list Is Nothing Then Return Nothing
            Dim props = ListBindingHelper.GetListItemProperties(list)
            Dim FromProp = props.Find(FromMember, True), ToProp = props.Find(ToMember, True)
            If FromProp Is Nothing OrElse ToProp Is Nothing Then Return Nothing
            For Each o In list
                If Object.Equals(FromProp.GetValue(o), Value) Then Return ToProp.GetValue(o)
            Next
            Return Nothing
        End Function

        Protected Overrides Function GetFormattedValue(value As Object, rowIndex As Integer, ByRef cellStyle As DataGridViewCellStyle, valueTypeConverter As TypeConverter, formattedValueTypeConverter As TypeConverter, context As DataGridViewDataErrorContexts) As Object
            Return MyBase.GetFormattedValue(If(Find(value, Me.ValueMember, Me.DisplayMember), value), rowIndex, cellStyle, valueTypeConverter, formattedValueTypeConverter, context)
        End Function

        ' The list opens on the cell's own item (Mono's editor opens on the first).
        Public Overrides Sub InitializeEditingControl(rowIndex As Integer, initialFormattedValue As Object, dataGridViewCellStyle As DataGridViewCellStyle)
            MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
            Dim Combo = TryCast(Me.DataGridView.EditingControl, ComboBox)
            If Combo IsNot Nothing Then Combo.SelectedIndex = Combo.FindStringExact(Convert.ToString(initialFormattedValue))
        End Sub

        Public Overrides Function ParseFormattedValue(formattedValue As Object, cellStyle As DataGridViewCellStyle, formattedValueTypeConverter As TypeConverter, valueTypeConverter As TypeConverter) As Object
            Return If(Find(formattedValue, Me.DisplayMember, Me.ValueMember), MyBase.ParseFormattedValue(formattedValue, cellStyle, formattedValueTypeConverter, valueTypeConverter))
        End Function
    End Class

    ''' <summary>A grid's drop-downs, found by name; one its (lost) design-time layout named is made when first asked for.</summary>
    Public Class GridEXDropDownCollection
        Inherits List(Of GridEXDropDown)

        Default Public Overloads ReadOnly Property Item(Name As String) As GridEXDropDown
            Get
                Dim Found = Me.FirstOrDefault(Function(d) d.Name = Name)
                If Found Is Nothing Then
                    Found = New GridEXDropDown With {.Name = Name}
                    Me.Add(Found)
                End If
                Return Found
            End Get
        End Property
    End Class

End Namespace

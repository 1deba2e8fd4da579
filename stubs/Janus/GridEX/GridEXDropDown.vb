' Stands in for the Janus WinForms controls (not served): GridEXDropDown, the grid shown by a MultiColumnCombo.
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

        Public Property RowHeight As Integer
            Get
                Return Me.RowTemplate.Height
            End Get
            Set(value As Integer)
                If value > 0 Then Me.RowTemplate.Height = value
            End Set
        End Property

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

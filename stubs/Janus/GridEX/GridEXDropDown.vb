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

        Public Property RowHeight As Integer
            Get
                Return Me.RowTemplate.Height
            End Get
            Set(value As Integer)
                If value > 0 Then Me.RowTemplate.Height = value
            End Set
        End Property

    End Class

End Namespace

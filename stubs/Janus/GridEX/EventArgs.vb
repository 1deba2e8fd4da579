' Stands in for the Janus WinForms controls (not served): the event arguments and handlers of the GridEX.
Namespace Windows.GridEX

    Public Delegate Sub ColumnActionEventHandler(sender As Object, e As ColumnActionEventArgs)
    Public Delegate Sub RowActionEventHandler(sender As Object, e As RowActionEventArgs)
    Public Delegate Sub EditingCellEventHandler(sender As Object, e As EditingCellEventArgs)
    Public Delegate Sub UpdatingCellEventHandler(sender As Object, e As UpdatingCellEventArgs)
    Public Delegate Sub SizingColumnEventHandler(sender As Object, e As SizingColumnEventArgs)
    Public Delegate Sub RowCheckStateChangingEventHandler(sender As Object, e As RowCheckStateChangingEventArgs)
    Public Delegate Sub RowCheckStateChangeEventHandler(sender As Object, e As RowCheckStateChangeEventArgs)
    Public Delegate Sub InitCustomEditEventHandler(sender As Object, e As InitCustomEditEventArgs)
    Public Delegate Sub EndCustomEditEventHandler(sender As Object, e As EndCustomEditEventArgs)
    Public Delegate Sub FetchCellToolTipTextEventHandler(sender As Object, e As FetchCellToolTipTextEventArgs)
    Public Delegate Sub DrawGridAreaEventHandler(sender As Object, e As DrawGridAreaEventArgs)

    Public Class ColumnActionEventArgs
        Inherits EventArgs

        Public Sub New(column As GridEXColumn)
            Me.Column = column
        End Sub

        Public ReadOnly Property Column As GridEXColumn
    End Class

    Public Class RowActionEventArgs
        Inherits EventArgs

        Public Sub New(row As GridEXRow)
            Me.Row = row
        End Sub

        Public ReadOnly Property Row As GridEXRow
    End Class

    Public Class RowLoadEventArgs
        Inherits EventArgs

        Public Sub New(row As GridEXRow)
            Me.Row = row
        End Sub

        Public ReadOnly Property Row As GridEXRow
    End Class

    Public Class RowCheckStateChangeEventArgs
        Inherits RowActionEventArgs

        Public Sub New(row As GridEXRow)
            MyBase.New(row)
        End Sub
    End Class

    Public Class RowCheckStateChangingEventArgs
        Inherits CancelEventArgs

        Public Sub New(row As GridEXRow, checkState As Boolean)
            Me.Row = row
            Me.CheckState = checkState
        End Sub

        Public ReadOnly Property Row As GridEXRow
        Public ReadOnly Property CheckState As Boolean
    End Class

    Public Class EditingCellEventArgs
        Inherits CancelEventArgs

        Public Sub New(column As GridEXColumn, value As Object)
            Me.Column = column
            Me.Value = value
        End Sub

        Public ReadOnly Property Column As GridEXColumn
        Public Property Value As Object
        Public Property EditControl As Control
    End Class

    Public Class UpdatingCellEventArgs
        Inherits CancelEventArgs

        Public Sub New(column As GridEXColumn, initialValue As Object, value As Object)
            Me.Column = column
            Me.InitialValue = initialValue
            Me.Value = value
        End Sub

        Public ReadOnly Property Column As GridEXColumn
        Public ReadOnly Property InitialValue As Object
        Public Property Value As Object
    End Class

    Public Class SizingColumnEventArgs
        Inherits CancelEventArgs

        Public Sub New(column As GridEXColumn, proposedWidth As Integer)
            Me.Column = column
            Me.ProposedWidth = proposedWidth
        End Sub

        Public ReadOnly Property Column As GridEXColumn
        Public Property ProposedWidth As Integer
    End Class

    Public Class InitCustomEditEventArgs
        Inherits CancelEventArgs

        Public Sub New(row As GridEXRow, column As GridEXColumn, value As Object, editChar As Char)
            Me.Row = row
            Me.Column = column
            Me.Value = value
            Me.EditChar = editChar
        End Sub

        Public ReadOnly Property Row As GridEXRow
        Public ReadOnly Property Column As GridEXColumn
        Public ReadOnly Property Value As Object
        Public ReadOnly Property EditChar As Char
        Public Property EditControl As Control
    End Class

    Public Class EndCustomEditEventArgs
        Inherits EventArgs

        Public Sub New(row As GridEXRow, column As GridEXColumn, editControl As Control, value As Object)
            Me.Row = row
            Me.Column = column
            Me.EditControl = editControl
            Me.Value = value
        End Sub

        Public ReadOnly Property Row As GridEXRow
        Public ReadOnly Property Column As GridEXColumn
        Public ReadOnly Property EditControl As Control
        Public Property Value As Object
        Public Property DataChanged As Boolean
    End Class

    Public Class FetchCellToolTipTextEventArgs
        Inherits EventArgs

        Public Sub New(cell As GridEXCell, text As String)
            Me.Cell = cell
            Me.ToolTipText = text
        End Sub

        Public ReadOnly Property Cell As GridEXCell
        Public Property ToolTipText As String

        Public ReadOnly Property Row As GridEXRow
            Get
                Return Me.Cell.Row
            End Get
        End Property

        Public ReadOnly Property Column As GridEXColumn
            Get
                Return Me.Cell.Column
            End Get
        End Property

        Friend ReadOnly Property Text As String
            Get
                Return Me.ToolTipText
            End Get
        End Property
    End Class

    Public Class DrawGridAreaEventArgs
        Inherits EventArgs

        Public Sub New(graphics As Graphics, bounds As Rectangle, gridArea As GridArea, row As GridEXRow, column As GridEXColumn, backBrush As Brush)
            Me.Graphics = graphics
            Me.Bounds = bounds
            Me.GridArea = gridArea
            Me.Row = row
            Me.Column = column
            Me.BackBrush = backBrush
        End Sub

        Public ReadOnly Property Graphics As Graphics
        Public ReadOnly Property Bounds As Rectangle
        Public ReadOnly Property GridArea As GridArea
        Public ReadOnly Property Row As GridEXRow
        Public ReadOnly Property Column As GridEXColumn
        Public ReadOnly Property BackBrush As Brush
        Public Property Handled As Boolean
        Public Property BackColor As Color
        Public Property ForeColor As Color
        Public Property Font As Font

        Public ReadOnly Property Table As GridEXTable
            Get
                Return If(Me.Row Is Nothing, Nothing, Me.Row.Table)
            End Get
        End Property

        ''' <summary>Fills the area with its background brush.</summary>
        Public Sub PaintBackground()
            Me.Graphics.FillRectangle(Me.BackBrush, Me.Bounds)
        End Sub
    End Class

End Namespace

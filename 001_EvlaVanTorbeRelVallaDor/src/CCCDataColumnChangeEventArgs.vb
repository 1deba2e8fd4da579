''' <summary>
''' Wraps a DataColumnChangeEventArgs so that its column is exposed as a CCCDataColumn, its row as
''' R, and its proposed value through CCCBlankLibrary.NoNull with Nothing as the fallback.
''' </summary>
Public Class CCCDataColumnChangeEventArgs(Of R As CCCDataRow)
    Inherits EventArgs

    Private m_args As DataColumnChangeEventArgs

    Public Sub New(ByVal args As DataColumnChangeEventArgs)
        m_args = args
    End Sub

    Public ReadOnly Property Column() As CCCDataColumn
        Get
            Return CType(m_args.Column, CCCDataColumn)
        End Get
    End Property

    Public ReadOnly Property Row() As R
        Get
            Return CType(CObj(m_args.Row), R)
        End Get
    End Property

    Public ReadOnly Property ProposedValue() As Object
        Get
            Return CCCBlankLibrary.NoNull(m_args.ProposedValue, Nothing)
        End Get
    End Property
End Class

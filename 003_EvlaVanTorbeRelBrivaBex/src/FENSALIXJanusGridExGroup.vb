' Janus GridEX group that carries one extra flag, IsCustomGroup, alongside the base grouping
' settings. Each constructor passes its arguments straight to the matching GridEXGroup constructor
' and starts the flag at False, even the one built from a GridEXCustomGroup, so callers must set
' the flag themselves.
Imports Janus.Windows.GridEX

Public Class FENSALIXJanusGridExGroup
    Inherits GridEXGroup

    Public Sub New()
        MyBase.new()

        Me.m_IsCustomGroup = False
    End Sub
    Public Sub New(ByVal Column As Janus.Windows.GridEX.GridEXColumn)
        MyBase.new(Column)
        Me.m_IsCustomGroup = False
    End Sub
    Public Sub New(ByVal CustomGroup As Janus.Windows.GridEX.GridEXCustomGroup)
        MyBase.new(CustomGroup)
        Me.m_IsCustomGroup = False
    End Sub
    Public Sub New(ByVal Column As Janus.Windows.GridEX.GridEXColumn, ByVal SortOrder As Janus.Windows.GridEX.SortOrder)
        MyBase.new(Column, SortOrder)
        Me.m_IsCustomGroup = False
    End Sub

    Public Sub New(ByVal Column As Janus.Windows.GridEX.GridEXColumn, ByVal SortOrder As Janus.Windows.GridEX.SortOrder, ByVal Interval As Janus.Windows.GridEX.GroupInterval)
        MyBase.new(Column, SortOrder, Interval)

        Me.m_IsCustomGroup = False

    End Sub

    Public Property IsCustomGroup() As Boolean
        Get
            Return Me.m_IsCustomGroup
        End Get
        Set(ByVal Value As Boolean)
            Me.m_IsCustomGroup = Value
        End Set
    End Property
    ''' <summary>
    ''' Backing field for IsCustomGroup; only the constructors and the property touch it.
    ''' </summary>
    Private m_IsCustomGroup As Boolean

End Class

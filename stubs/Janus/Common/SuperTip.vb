' Stands in for the Janus WinForms controls (not served): JanusSuperTip (shown as a plain ToolTip), its settings
' and VisualStyleManager.
Namespace Windows.Common

    Public Class SuperTipSettings
        Public Property Text As String
        Public Property HeaderText As String
        Public Property FooterText As String
        Public Property Image As Image
        Public Property ImageListProvider As Object
    End Class

    Public Class JanusSuperTip
        Inherits Component

        Private ReadOnly m_ToolTip As New ToolTip()

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            Me.New()
            container.Add(Me)
        End Sub

        Public Property ImageList As ImageList
        Public Property OfficeColorScheme As OfficeColorScheme

        Public Property AutoPopDelay As Integer
            Get
                Return m_ToolTip.AutoPopDelay
            End Get
            Set(value As Integer)
                m_ToolTip.AutoPopDelay = value
            End Set
        End Property

        Public Property ShowAlways As Boolean
            Get
                Return m_ToolTip.ShowAlways
            End Get
            Set(value As Boolean)
                m_ToolTip.ShowAlways = value
            End Set
        End Property

        Public Sub ClearToolTipArea()
            m_ToolTip.RemoveAll()
        End Sub

        Public Sub SetSuperTip(control As Control, settings As SuperTipSettings)
            If settings Is Nothing Then
                m_ToolTip.SetToolTip(control, Nothing)
                Return
            End If
            Dim text = String.Join(Environment.NewLine & Environment.NewLine, New String() {settings.HeaderText, settings.Text, settings.FooterText}.Where(Function(s) Not String.IsNullOrEmpty(s)).ToArray())
            m_ToolTip.SetToolTip(control, text)
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then m_ToolTip.Dispose()
            MyBase.Dispose(disposing)
        End Sub

    End Class

    Public NotInheritable Class VisualStyleManager
        Private Sub New()
        End Sub

        Public Shared Property Windows7RendererEnabled As Boolean
    End Class

End Namespace

''' <summary>
''' Janus command-bar command that mirrors a BrivaBex ICCCCommand. Setting Command, and each
''' PropertiesChanged event from that command, reruns SetProperties. SetProperties copies the
''' command's icon, name, description, and enabled and visible state onto the UICommand.
''' </summary>
Public Class FENSALIXMenuCommandJanus
    Inherits Janus.Windows.UI.CommandBars.UICommand

    ''' <summary>
    ''' WithEvents, so replacing the command unhooks the old one's PropertiesChanged handler.
    ''' </summary>
    Private WithEvents m_cmd As BrivaBex.ICCCCommand

    Public Sub New(ByVal Command As BrivaBex.ICCCCommand)
        Me.Command = Command
        Me.CommandType = Janus.Windows.UI.CommandBars.CommandType.Command
        Me.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.TextImage
    End Sub

    Public Property Command() As BrivaBex.ICCCCommand
        Get
            Return m_cmd
        End Get
        Set(ByVal value As BrivaBex.ICCCCommand)
            m_cmd = value
            SetProperties()
        End Set
    End Property
    Private Sub m_cmd_PropertiesChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_cmd.PropertiesChanged
        SetProperties()
    End Sub

    Protected Overridable Sub SetProperties()
        If Me.DesignMode Then
            Me.Text = Me.Name
            Return
        End If
        ' Without an owner or table, the command is hidden and nothing else is copied.
        If m_cmd Is Nothing OrElse m_cmd.Owner Is Nothing OrElse m_cmd.Table Is Nothing Then
            Me.Visible = Janus.Windows.UI.InheritableBoolean.False
            Return
        End If

        Try
            'Set the photo
            Me.Image = m_cmd.Icon
            Me.Text = VallaDor.FENSALIXBlankLibrary.NoBlank(m_cmd.GetCommandName(), "")
            Me.ToolTipText = VallaDor.FENSALIXBlankLibrary.NoBlank(m_cmd.GetCommandDescription(), "")
            Dim keyList As List(Of System.Windows.Forms.Keys) = m_cmd.GetShortCutKeys()
            Dim isEnabled As Boolean = m_cmd.GetIsEnabled()
            If m_cmd.Owner IsNot Nothing Then
                ' The owner's TemporarilyDisableAllCommands flag overrides the command's own
                ' enabled state. For example, enabled True with the flag set gives False.
                isEnabled = isEnabled And Not m_cmd.Owner.GetCommands(False).TemporarilyDisableAllCommands
            End If

            If isEnabled Then
                Me.Enabled = Janus.Windows.UI.InheritableBoolean.True
            Else
                Me.Enabled = Janus.Windows.UI.InheritableBoolean.False
            End If
            If m_cmd.GetIsVisible() Then
                Me.Visible = Janus.Windows.UI.InheritableBoolean.True
            Else
                Me.Visible = Janus.Windows.UI.InheritableBoolean.False
            End If

        Catch ex As Exception
            'just ignore it - the control may no longer be in the tree
        End Try

    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
        ' Clearing the WithEvents field after the base dispose removes the PropertiesChanged
        ' handler, so the disposed command is no longer updated.
        m_cmd = Nothing
    End Sub
End Class

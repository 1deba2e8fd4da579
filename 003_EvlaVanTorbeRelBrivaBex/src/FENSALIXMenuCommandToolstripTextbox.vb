''' <summary>
''' A menu text box for a command that takes a value: the box shows the command's Value, and Enter
''' stores the typed text as the Value and runs the command.
''' </summary>
Public Class FENSALIXMenuCommandToolstripTextbox
    Inherits ToolStripTextBox
    Implements ICCCCommandButton

    Private WithEvents m_cmd As BrivaBex.ICCCCommandWithValue

    Public Sub New(ByVal Command As BrivaBex.ICCCCommandWithValue)
        m_cmd = Command
        SetProperties()
    End Sub

    Private Sub m_cmd_PropertiesChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_cmd.PropertiesChanged
        SetProperties()
    End Sub

    Public Sub SetProperties() Implements ICCCCommandButton.SetProperties
        If m_cmd Is Nothing OrElse m_cmd.Owner Is Nothing Then
            Me.Visible = False
            Return
        End If
        Me.ToolTipText = VallaDor.FENSALIXBlankLibrary.NoBlank(m_cmd.GetCommandDescription(), "")
        Me.Text = Convert.ToString(m_cmd.Value)
        Me.Enabled = m_cmd.GetIsEnabled()
        Me.Visible = m_cmd.GetIsVisible()
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        If e.KeyCode = Keys.Enter AndAlso m_cmd IsNot Nothing Then
            m_cmd.Value = Me.Text
            m_cmd.Execute(Me.Control)
            e.Handled = True
        End If
    End Sub

End Class

''' <summary>
''' Context-menu item that mirrors a BrivaBex ICCCCommand and runs it when clicked. SetProperties
''' runs when Command is set, on each PropertiesChanged from the command, and when the owning
''' context menu opens (called through ICCCCommandButton). It copies icon, text, tooltip, the first
''' usable shortcut, and enabled, visible and checked state onto the item.
''' </summary>
Public Class FENSALIXMenuCommandToolstrip
    Inherits ToolStripMenuItem
    Implements ICCCCommandButton

    ''' <summary>
    ''' WithEvents, so assigning a new command moves the PropertiesChanged handler to it.
    ''' </summary>
    Private WithEvents m_cmd As BrivaBex.ICCCCommand

    Public Sub New(ByVal Command As BrivaBex.ICCCCommand)
        Me.Command = Command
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

    Public Overridable Sub SetProperties() Implements ICCCCommandButton.SetProperties
        If Me.DesignMode Then
            Me.Text = Me.Name
            Return
        End If
        ' An item whose command has no owner or table is hidden, and nothing else is set.
        If m_cmd Is Nothing OrElse m_cmd.Owner Is Nothing OrElse m_cmd.Table Is Nothing Then
            Me.Visible = False
            Return
        End If

        Try
            'Set the photo
            Me.Image = m_cmd.Icon
            Me.Text = VallaDor.FENSALIXBlankLibrary.NoBlank(m_cmd.GetCommandName(), "")
            Me.ToolTipText = VallaDor.FENSALIXBlankLibrary.NoBlank(m_cmd.GetCommandDescription(), "")
            Dim keyList As List(Of System.Windows.Forms.Keys) = m_cmd.GetShortCutKeys()
            AssignKeysAsShortcut(keyList)
            Dim isEnabled As Boolean = m_cmd.GetIsEnabled()
            If m_cmd.Owner IsNot Nothing Then
                ' The owner's TemporarilyDisableAllCommands flag disables the item even when the
                ' command itself is enabled.
                isEnabled = isEnabled And Not m_cmd.Owner.GetCommands(False).TemporarilyDisableAllCommands
            End If

            If isEnabled Then
                Me.Enabled = True
            Else
                Me.Enabled = False
            End If
            If m_cmd.GetIsVisible() Then
                Me.Visible = True
            Else
                Me.Visible = False

            End If

            ' Only commands implementing ICCCCommandChecked drive Checked; other items keep their
            ' current Checked value.
            Dim cmdchecked As BrivaBex.ICCCCommandChecked = TryCast(m_cmd, BrivaBex.ICCCCommandChecked)
            If cmdchecked IsNot Nothing Then
                Me.Checked = cmdchecked.Checked
            End If

        Catch ex As Exception
            'just ignore it - the control may no longer be in the tree
        End Try

    End Sub

    ''' <summary>
    ''' Only the first key that ShouldKeyBeUsedAsShortcut accepts is tried; later keys are ignored
    ''' even if that assignment throws. For example, [Delete, Ctrl+D] sets Ctrl+D.
    ''' </summary>
    Protected Overridable Sub AssignKeysAsShortcut(ByVal keys As List(Of Keys))
        If keys.Count > 0 Then
            For Each Key As Keys In keys
                'stuce the keys in a try/catch block in case there are different enumerated keys available on different platforms
                If Me.ShouldKeyBeUsedAsShortcut(Key) Then
                    Try
                        ' The ShortcutKeys setter rejects combinations it does not accept; the
                        ' error is swallowed and the item keeps its previous shortcut.
                        Me.ShortcutKeys = Key
                    Catch ex As Exception
                    End Try
                    Exit For
                End If
            Next
        End If
    End Sub

    Protected Overridable Function ShouldKeyBeUsedAsShortcut(ByVal Key As System.Windows.Forms.Keys) As Boolean
        Select Case Key
            Case System.Windows.Forms.Keys.Delete
                'Never do a delete as a shortcut, as it can accidentally be hit on grids
                Return False
            Case System.Windows.Forms.Keys.Enter
                Return False
            ' Matches only the exact Ctrl+Alt+Period combination; Ctrl+Period alone is still
            ' allowed.
            Case System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.OemPeriod
                Return False
            Case Else
                Return True
        End Select
    End Function

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
        ' Clearing the WithEvents field unhooks PropertiesChanged, so a disposed item is no longer
        ' updated.
        m_cmd = Nothing
    End Sub

    Private Sub FENSALIXMenuCommandToolstrip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Click
        ' The command acts for its owner (e.g. the grid whose menu this is), as a button passes itself.
        m_cmd.Execute(TryCast(m_cmd.Owner, Control))
    End Sub
End Class

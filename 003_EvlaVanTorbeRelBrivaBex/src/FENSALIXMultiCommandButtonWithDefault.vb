' Adds a default command to the multi-command button: a plain click runs that command, while the
' drop-down lists every command, with the default marked. The button's text, tooltip, icon,
' visibility and enabled state come from the default command and are refreshed by
' SetDefaultCommandProperties whenever the command, the custom text or TextIsHidden changes.
' SetCommands fills the command list, and SetProperties rebuilds the Janus drop-down from it.
' Popup and Closed set a flag while the menu is open, and rebuilding is skipped until the menu
' closes. Design time and run time take separate paths, chosen by IsDesignTime.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXMultiCommandButtonWithDefault

    ''' <summary>
    ''' WithEvents, so the button refreshes when the default command raises PropertiesChanged.
    ''' </summary>
    Private WithEvents m_DefaultCmd As ICCCCommand
    Private m_strCustomButtonText As String
    Private m_blnTextIsHidden As Boolean

    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property DefaultCommand As ICCCCommand
        Get
            Return m_DefaultCmd
        End Get
        Set(value As ICCCCommand)
            m_DefaultCmd = value
            SetDefaultCommandProperties()
        End Set
    End Property

    <System.ComponentModel.Description("Custom text for the button control. If not specified then the Text displayed on the Button will be set by the command assigned to this control.")>
    Public Property Text As String
        Get
            Return m_strCustomButtonText
        End Get
        Set(value As String)
            m_strCustomButtonText = value
            SetDefaultCommandProperties()
        End Set
    End Property

    <System.ComponentModel.Description("If True, the button does not display the text from the command, only the icon")>
    <System.ComponentModel.DefaultValue(False)>
    Public Property TextIsHidden As Boolean
        Get
            Return m_blnTextIsHidden
        End Get
        Set(value As Boolean)
            m_blnTextIsHidden = value
            SetDefaultCommandProperties()
        End Set
    End Property

    Protected Overridable Sub DefaultCommandClicked()
        Dim FENSALIXCommandControl = Me
        ' The default command runs only if the button is enabled and visible, a command is set,
        ' and the drop-down is not showing. A click made while the menu is open therefore does not
        ' also run the default.
        If FENSALIXCommandControl.Enabled AndAlso FENSALIXCommandControl.Visible AndAlso m_DefaultCmd IsNot Nothing AndAlso (FENSALIXCommandControl.DropDownContextMenu Is Nothing OrElse Not FENSALIXCommandControl.DropDownContextMenu.IsVisible) Then
            Try
                FENSALIXTrace.TraceMessage("Executing Default Command")
                m_DefaultCmd.Execute(Me)
            Catch ex As System.Exception
                ' When optimising for debugging, the exception is rethrown; otherwise it is shown
                ' to the user against the containing form.
                If FENSALIXEnvironmentLibrary.ShouldOptimiseForDebugging Then Throw
                BrivaBex.FENSALIXMessagePresentation.ShowExceptionMessage(ex, Me.FindForm, Me)
            End Try
        End If
    End Sub

    Private Sub FENSALIXMultiCommandButtonWithDefault_Click(sender As Object, e As EventArgs) Handles MyBase.Click
        DefaultCommandClicked()
    End Sub

    Private Sub m_DefaultCmd_PropertiesChanged(sender As Object, e As EventArgs) Handles m_DefaultCmd.PropertiesChanged
        SetDefaultCommandProperties()
    End Sub

    Protected Overridable Sub SetDefaultCommandProperties()
        If IsDesignTime() Then
            Try
                ' At design time, the control's name is shown unless a CCCbaseCommand supplies its
                ' own name, icon and state.
                MyBase.Text = Me.Name
                Dim mc As CCCbaseCommand = TryCast(m_DefaultCmd, CCCbaseCommand)
                If mc IsNot Nothing Then
                    MyBase.Text = mc.CommandName
                    Me.Image = mc.Icon
                    Me.Visible = mc.IsVisible
                    Me.Enabled = mc.IsEnabled
                End If
                If m_blnTextIsHidden Then MyBase.Text = Nothing
            Catch ex As Exception
                ' ignore design time exception
            End Try
        Else


            ' At run time, a command without an owner or table hides and disables the button, and
            ' the text, tooltip and icon steps are skipped.
            If m_DefaultCmd Is Nothing OrElse m_DefaultCmd.Owner Is Nothing OrElse m_DefaultCmd.Table Is Nothing Then
                Me.Visible = False
                Me.Enabled = False
                Exit Sub
            End If
            SetText()
            SetToolTipText()
            SetIcon()


            Dim GetIsVis As Boolean = m_DefaultCmd.GetIsVisible
            ' A hidden command always leaves the button disabled, whatever its own enabled state.
            Dim GetIsEn As Boolean = GetIsVis AndAlso m_DefaultCmd.GetIsEnabled


            ' In WinForms, Visible reads False while the parent is hidden, so it is only compared
            ' and set when there is no parent or the parent is visible.
            If Me.Parent Is Nothing OrElse (Me.Parent.Visible AndAlso Me.Visible <> GetIsVis) Then
                Me.Visible = GetIsVis
            End If

            If Me.m_DefaultCmd.Owner IsNot Nothing Then
                ' While the owner's list has TemporarilyDisableAllCommands set, the button is
                ' disabled even if the command is enabled.
                If Me.m_DefaultCmd.Owner.GetCommands(False).TemporarilyDisableAllCommands Then
                    GetIsEn = False
                End If
            End If
            ' Uses the same guard as visibility, because Enabled also reads False under a disabled
            ' parent.
            If Me.Parent Is Nothing OrElse (Me.Parent.Enabled AndAlso Me.Enabled <> GetIsEn) Then
                Me.Enabled = GetIsEn
            End If
        End If
    End Sub

    Protected Overridable Sub SetText()
        ' Priority: hidden text gives no text, then non-empty custom text, then the command's
        ' name. Len of Nothing is 0, so unset custom text falls through to the command name.
        If m_blnTextIsHidden = True Then
            MyBase.Text = Nothing
        ElseIf Len(m_strCustomButtonText) > 0 Then
            MyBase.Text = m_strCustomButtonText
        Else
            MyBase.Text = m_DefaultCmd.GetCommandName()
        End If
    End Sub

    Protected Overridable Sub SetToolTipText()
        Dim sToolTipText As String = m_DefaultCmd.GetCommandDescription
        Dim sShortCutKeys As String = GetShortCutKeysText(m_DefaultCmd.GetShortCutKeys)
        ' Example: description "Save record" with Control+S gives "Save record ", a line break,
        ' then "(Shortcut Keys: Ctl+S)".
        If Len(sShortCutKeys) > 0 Then sToolTipText &= " " & vbCrLf & "(Shortcut Keys: " & sShortCutKeys & ")"
        If m_blnTextIsHidden Then
            ' With the text hidden, the tooltip is the only place the command name appears, so it
            ' is put on the first line.
            sToolTipText = m_DefaultCmd.GetCommandName & vbCrLf & sToolTipText
        End If
        Me.ToolTipText = sToolTipText.Replace("&", "") ' Ampersand looks silly in a tooltip
    End Sub

    Protected Overridable Sub SetIcon()
        Me.Image = m_DefaultCmd.Icon
        ' The image is 16 by 16 at standard scale, enlarged by the appearance library's scaling.
        Me.ImageSize = New System.Drawing.Size(BrivaBexStandardAppearanceLibrary.GetScaledValue(16), BrivaBexStandardAppearanceLibrary.GetScaledValue(16))
    End Sub

    Protected Shared Function GetShortCutKeyText(ShortCutKey As System.Windows.Forms.Keys) As String
        ' Zero means no key, so Nothing is returned and callers skip it.
        If ShortCutKey = 0 Then Return Nothing
        ' KeyEventArgs splits the combined value into KeyCode and the Shift, Alt and Control
        ' flags.
        Dim ke As New System.Windows.Forms.KeyEventArgs(ShortCutKey)
        Dim s As String
        Select Case ke.KeyCode
            Case Windows.Forms.Keys.OemPeriod
                s = "."
            Case Windows.Forms.Keys.Next
                s = "Page dn"
            Case Windows.Forms.Keys.Prior
                s = "Page up"
            Case Windows.Forms.Keys.Escape
                s = "Esc"
            Case Else
                s = ke.KeyCode.ToString


        End Select
        ' Each prefix goes in front of the text so far, so the order is Ctl+Alt+Shift+key. For
        ' example, Control or Shift or N gives "Ctl+Shift+N".
        If ke.Shift Then s = "Shift+" & s
        If ke.Alt Then s = "Alt+" & s
        If ke.Control Then s = "Ctl+" & s
        Return s
    End Function

    Protected Shared Function GetShortCutKeysText(ShortCutKeys As List(Of System.Windows.Forms.Keys)) As String
        Dim sb As New System.Text.StringBuilder
        ' Keys that produce no text are skipped, and the rest are joined with " , ". For example,
        ' Ctl+S and F5 give "Ctl+S , F5".
        For Each ik In ShortCutKeys
            Dim s As String = GetShortCutKeyText(ik)
            If Len(s) > 0 Then
                If sb.Length > 0 Then sb.Append(" , ")
                sb.Append(s)
            End If
        Next
        Return sb.ToString
    End Function

    Private m_cmds As New FENSALIXCommandList
    Private WithEvents m_cmdList As FENSALIXCommandList
    Private m_Owner As ICCCCommandOwner


    Sub SetCommands(ByVal Owner As ICCCCommandOwner, ByVal Commands As IEnumerable(Of ICCCCommand))
        m_Owner = Owner
        ' This overload reads the owner's list with GetCommands(False) and keeps every command.
        ' The three-argument overload uses GetCommands(True) and can drop system commands.
        m_cmdList = Owner.GetCommands(False)
        m_cmds.Clear()
        For Each cmd In Commands
            m_cmds.Add(cmd)
        Next
        SetProperties()
    End Sub

    Sub SetCommands(ByVal Owner As ICCCCommandOwner, ByVal Commands As IEnumerable(Of ICCCCommand), ByVal ExcludeSystemCommands As Boolean)
        m_Owner = Owner
        m_cmdList = Owner.GetCommands(True)
        m_cmds.Clear()
        For Each cmd In Commands
            If Not (ExcludeSystemCommands AndAlso cmd.IsSystemCommand) Then
                m_cmds.Add(cmd)
            End If
        Next
        SetProperties()
    End Sub

    ''' <summary>
    ''' Set only when this class creates the drop-down itself; its Popup, Closed, Closing and
    ''' CommandClick events are tracked only for that menu.
    ''' </summary>
    Private WithEvents m_ContextMenu As Janus.Windows.UI.CommandBars.UIContextMenu

    Protected Overridable Sub SetProperties()
        ' Rebuilding while the menu is open would dispose items that are on screen, so change
        ' events that arrive then are ignored.
        If m_blnIsContextMenuOpen Then Exit Sub
        If DropDownContextMenu Is Nothing Then
            m_ContextMenu = New Janus.Windows.UI.CommandBars.UIContextMenu
            DropDownContextMenu = m_ContextMenu
            DropDownContextMenu.ShowToolTips = Janus.Windows.UI.InheritableBoolean.True
        End If

        Dim oUICommands As New List(Of Janus.Windows.UI.CommandBars.UICommand)
        ' The items are copied out before removal, because the collection cannot be changed while
        ' it is being enumerated.
        For Each oUICommand As Janus.Windows.UI.CommandBars.UICommand In DropDownContextMenu.Commands
            oUICommands.Add(oUICommand)
        Next

        For Each oUICommand In oUICommands
            DropDownContextMenu.Commands.Remove(oUICommand)
            oUICommand.Dispose()
        Next

        For Each Cmd In m_cmds
            Dim mc As New FENSALIXMenuCommandJanus(Cmd)
            ' The command that is also the DefaultCommand is marked as the menu's default item;
            ' the check compares references.
            If Cmd Is DefaultCommand Then
                mc.DefaultItem = Janus.Windows.UI.InheritableBoolean.True
            End If
            DropDownContextMenu.Commands.Add(mc)
        Next
        BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(Me)
        ' Removing the handler before adding it keeps exactly one subscription across repeated
        ' rebuilds.
        RemoveHandler DropDownContextMenu.CommandClick, AddressOf CommandClicked
        AddHandler DropDownContextMenu.CommandClick, AddressOf CommandClicked
    End Sub


    Protected Sub CommandClicked(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        Dim mc As FENSALIXMenuCommandJanus = TryCast(e.Command, FENSALIXMenuCommandJanus)
        Dim Cmd As ICCCCommand = Nothing
        If mc IsNot Nothing Then Cmd = mc.Command
        If Cmd IsNot Nothing Then
            ' The command must still be visible and enabled at click time; the button is passed as
            ' its source.
            If Cmd.GetIsVisible AndAlso Cmd.GetIsEnabled Then Cmd.Execute(Me)
        End If
    End Sub

    Private Sub m_cmdList_CollectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_cmdList.CollectionChanged
        SetProperties()
    End Sub

    Private Sub m_cmdList_PropertiesChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_cmdList.PropertiesChanged
        ' Unlike the plain multi-command button, property changes on the owner's list also rebuild
        ' the menu.
        SetProperties()
    End Sub

    Public Function GetCommands(EnsureCommandsAreSetup As Boolean) As FENSALIXCommandList
        Return m_cmds
    End Function

    Private m_blnContextMenuItemWasClicked As Boolean = False
    Private m_blnIsContextMenuOpen As Boolean = False

    Private Sub m_ContextMenu_Closing(sender As Object, e As Janus.Windows.UI.CommandBars.CommandClosingEventArgs) Handles m_ContextMenu.Closing
        ' Records whether the menu closed because a command was chosen rather than being
        ' dismissed.
        If e.Command IsNot Nothing Then
            m_blnContextMenuItemWasClicked = True
        Else
            m_blnContextMenuItemWasClicked = False
        End If
    End Sub

    Private Sub m_ContextMenu_CommandClick(sender As Object, e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles m_ContextMenu.CommandClick
        If e.Command IsNot Nothing Then
            m_blnContextMenuItemWasClicked = True
        End If
    End Sub

    Private Sub m_ContextMenu_Closed(sender As Object, e As EventArgs) Handles m_ContextMenu.Closed
        m_blnIsContextMenuOpen = False
    End Sub

    Private Sub m_ContextMenu_Popup(sender As Object, e As EventArgs) Handles m_ContextMenu.Popup
        m_blnIsContextMenuOpen = True
    End Sub

    Public ReadOnly Property IsDesignTime As Boolean
        Get
            Dim cf As CCCbaseForm = TryCast(Me.FindForm, CCCbaseForm)
            If cf Is Nothing Then
                ' Asks the containing CCCbaseForm when there is one; otherwise, for example before
                ' the control is placed on a form, it falls back to the environment-wide setting.
                Return FENSALIXEnvironmentLibrary.IsDesignTime
            Else
                Return cf.IsDesignTime
            End If
        End Get
    End Property

End Class

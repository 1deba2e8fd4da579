' Provides a drop-down button that lists several commands, a menu strip item bound to one command,
' and event-argument types that carry a command. SetCommands stores the chosen commands and calls
' SetProperties, which rebuilds the Janus context menu with one item per command. When an item is
' clicked, CommandClicked maps it back to its command and runs it. The button also watches the
' owner's command list and rebuilds the menu whenever that collection changes. The menu item
' copies its command's enabled and visible state and runs the command when clicked.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXCommandEventArgs
    Inherits EventArgs
    ''' <summary>
    ''' The command the event concerns, set once by the constructor.
    ''' </summary>
    Public Command As ICCCCommand
    Public Sub New(ByVal Cmd As ICCCCommand)

Command = Cmd
End Sub
End Class

Public Class FENSALIXCommandCancelEventArgs
    Inherits FENSALIXCommandEventArgs
    ''' <summary>
    ''' Starts False; a handler can set it to True to ask the raiser to skip the command.
    ''' </summary>
    Public Cancel As Boolean
    Public Sub New(ByVal Cmd As ICCCCommand)
        MyBase.New(Cmd)
    End Sub
End Class

<System.ComponentModel.Description("Button that can be associated with multiple Command objects")>
Public Class FENSALIXMultiCommandButton
    Inherits FENSALIXButton

    Private m_cmds As New FENSALIXCommandList
    Private WithEvents m_cmdList As FENSALIXCommandList
    Private m_Owner As ICCCCommandOwner

    Public Sub New()
        MyBase.new()
        ' The button shows only the commands icon and a drop-down arrow, so the text is cleared.
        Me.Text = Nothing
        MyBase.ToolTipText = "Use Drop down command list to execute commands"
        MyBase.ButtonStyle = Janus.Windows.EditControls.ButtonStyle.DropDown
        MyBase.StandardButtonSize = BrivaBex.StandardButtonSize.RegularNarrow
    End Sub


    Sub SetCommands(ByVal Owner As ICCCCommandOwner, ByVal Commands As IEnumerable(Of ICCCCommand))
        ' This overload keeps system commands.
        SetCommands(Owner, Commands, False)
    End Sub

    Sub SetCommands(ByVal Owner As ICCCCommandOwner, ByVal Commands As IEnumerable(Of ICCCCommand), ByVal ExcludeSystemCommands As Boolean)
        m_Owner = Owner
        ' m_cmdList is declared WithEvents, so assigning the owner's list here hooks its
        ' CollectionChanged handler, and the menu is then rebuilt whenever the owner's commands
        ' change.
        m_cmdList = Owner.GetCommands(True)
        ' Clearing first lets repeated calls replace the list rather than add to it.
        m_cmds.Clear()
        For Each cmd In Commands
            ' A command is dropped only when exclusion is requested and it is a system command.
            If Not (ExcludeSystemCommands AndAlso cmd.IsSystemCommand) Then
                m_cmds.Add(cmd)
            End If
        Next
        SetProperties()
    End Sub

    Protected Overridable Sub SetProperties()
        Me.Image = BrivaBexResourcesLibrary.CommandsSmall

        If DropDownContextMenu Is Nothing Then
            DropDownContextMenu = New Janus.Windows.UI.CommandBars.UIContextMenu
            DropDownContextMenu.ShowToolTips = Janus.Windows.UI.InheritableBoolean.True
        End If

        ' The items are copied out first because the collection cannot be changed while it is
        ' being enumerated.
        Dim oUICommands As New List(Of Janus.Windows.UI.CommandBars.UICommand)
        For Each oUICommand As Janus.Windows.UI.CommandBars.UICommand In DropDownContextMenu.Commands
            oUICommands.Add(oUICommand)
        Next

        For Each oUICommand In oUICommands
            DropDownContextMenu.Commands.Remove(oUICommand)
            ' Each old menu item is disposed as well as removed, so a rebuild does not leave
            ' unused items behind.
            oUICommand.Dispose()
        Next

        For Each Cmd In m_cmds
            Dim mc As New FENSALIXMenuCommandJanus(Cmd)
            DropDownContextMenu.Commands.Add(mc)
        Next
        BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(Me)
        ' Removing the handler before adding it keeps exactly one subscription, however many times
        ' the menu is rebuilt.
        RemoveHandler DropDownContextMenu.CommandClick, AddressOf CommandClicked
        AddHandler DropDownContextMenu.CommandClick, AddressOf CommandClicked
    End Sub


    Protected Sub CommandClicked(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        Dim mc As FENSALIXMenuCommandJanus = TryCast(e.Command, FENSALIXMenuCommandJanus)
        Dim Cmd As ICCCCommand = Nothing
        ' Items that are not FENSALIXMenuCommandJanus leave Cmd as Nothing and are ignored.
        If mc IsNot Nothing Then Cmd = mc.Command
        If Cmd IsNot Nothing Then
            ' The state is checked again at click time, because the command may have changed since
            ' the menu was built.
            If Cmd.GetIsVisible AndAlso Cmd.GetIsEnabled Then Cmd.Execute(Me)
        End If
    End Sub

    Private Sub m_cmdList_CollectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_cmdList.CollectionChanged
        SetProperties()
    End Sub

    Private Sub m_cmdList_PropertiesChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_cmdList.PropertiesChanged
    End Sub

    Public Function GetCommands(EnsureCommandsAreSetup As Boolean) As FENSALIXCommandList
        Return m_cmds
    End Function

End Class

Public Class FENSALIXToolStripMenuItem
    Inherits ToolStripMenuItem

    Public WithEvents m_Command As ICCCCommand

    Public Sub New(Command As ICCCCommand)
        ' The caption and image come from the command when the item is created.
        MyBase.new(Command.GetCommandName, Command.Icon)
        Me.Command = Command
        Dim ShortCutKeys = Command.GetShortCutKeys
        ' Only the first shortcut key is used; a command with no keys gets no shortcut.
        If ShortCutKeys.Count > 0 Then
            Dim SCK = ShortCutKeys.Item(0)
            ' Enter is never assigned as a shortcut.
            If Not SCK = System.Windows.Forms.Keys.Enter Then
                Try
                    ' If the menu item rejects a key value, the exception is caught and the item
                    ' keeps no shortcut.
                    Me.ShortcutKeys = SCK
                Catch ex As Exception
                End Try
            End If
        End If

    End Sub

    Public Property Command As ICCCCommand
        Get
            Return m_Command
        End Get
        Set(value As ICCCCommand)
            ' m_Command is WithEvents, so assigning it moves the PropertiesChanged subscription to
            ' the new command before the state is copied.
            m_Command = value
            SetButtons()
        End Set
    End Property

    Protected Overrides Sub OnClick(e As EventArgs)
        MyBase.OnClick(e)
        ' The command runs after the base click handling, with Nothing as its source control.
        Command.Execute(Nothing)
    End Sub

    Private Sub Command_PropertiesChanged(sender As Object, e As EventArgs) Handles m_Command.PropertiesChanged
        SetButtons()
    End Sub

    Public Sub SetButtons()
        If m_Command IsNot Nothing Then
            Me.Enabled = m_Command.GetIsEnabled
            Me.Visible = m_Command.GetIsVisible
        Else
            ' With no command, the item is disabled and its visibility is left as it was.
            Me.Enabled = False
        End If
    End Sub

End Class

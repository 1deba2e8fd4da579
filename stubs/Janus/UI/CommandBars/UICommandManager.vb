' Stands in for the Janus WinForms controls (not served): UICommandManager, UICommandBar, UIRebar, UIContextMenu and
' UICommandCategory. Bars are ToolStrips and context menus ContextMenuStrips built from the commands; a click raises
' the command's Click and the manager's CommandClick.
Namespace Windows.UI.CommandBars

    Public Class UICommandManager
        Inherits Component
        Implements ISupportInitialize

        Public Event CommandClick As CommandEventHandler
        ''' <summary>Raised when the value of a text-box or combo command is changed by the user.</summary>
        Public Event CommandControlValueChanged As CommandEventHandler
        ''' <summary>Raised when the mouse rests on a command's item.</summary>
        Public Event CommandMouseHover As CommandEventHandler

        Public Sub New()
            Me.Commands = New UICommandCollection(Me)
        End Sub

        Public Sub New(container As IContainer)
            Me.New()
            container.Add(Me)
        End Sub

        Public ReadOnly Property Commands As UICommandCollection
        Public ReadOnly Property CommandBars As New List(Of UICommandBar)
        Public ReadOnly Property ContextMenus As New UIContextMenuCollection(Me)
        Public ReadOnly Property Categories As New UICommandCategoryCollection()
        Public Property ContainerControl As Control
        Public Property TopRebar As UIRebar
        Public Property BottomRebar As UIRebar
        Public Property LeftRebar As UIRebar
        Public Property RightRebar As UIRebar
        Public Property ImageList As ImageList
        Public Property VisualStyle As VisualStyle
        Public Property Id As Guid
        Public Property EditContextMenu As New UIContextMenu()
        Public Property AllowClose As InheritableBoolean
        Public Property AllowCustomize As InheritableBoolean
        Public Property AllowMerge As Boolean
        Public Property AlwaysShowFullMenus As Boolean
        Public Property DaysForInfrequency As Integer
        Public Property LockCommandBars As Boolean
        Public Property ShowAddRemoveButton As InheritableBoolean
        Public Property ShowCustomizeButton As InheritableBoolean
        Public Property ShowQuickCustomizeMenu As Boolean
        Public Property ShowShortcutInToolTips As Boolean
        Public Property ShowToolTipOnMenus As Boolean
        Public Property UseThemes As Boolean

        Friend Sub RaiseCommandClick(command As UICommand)
            RaiseEvent CommandClick(Me, New CommandEventArgs(command))
        End Sub

        Friend Sub RaiseCommandControlValueChanged(command As UICommand)
            RaiseEvent CommandControlValueChanged(Me, New CommandEventArgs(command))
        End Sub

        Friend Sub RaiseCommandMouseHover(command As UICommand)
            RaiseEvent CommandMouseHover(Me, New CommandEventArgs(command))
        End Sub

        ''' <summary>The manager's own command of that key, or the command itself.</summary>
        Friend Function Resolve(command As UICommand) As UICommand
            Dim own = Me.Commands(command.Key)
            Return If(own, command)
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            For Each bar In Me.CommandBars
                bar.CommandManager = Me
                bar.Rebuild()
            Next
        End Sub

        ''' <summary>Builds ToolStrip items for commands (a command with child commands becomes a sub menu).</summary>
        Friend Shared Function BuildItems(commands As UICommandCollection, manager As UICommandManager, asMenu As Boolean) As ToolStripItem()
            Dim items As New List(Of ToolStripItem)
            For Each c In commands
                Dim cmd = If(manager Is Nothing, c, manager.Resolve(c))
                If c.Visible = InheritableBoolean.False OrElse cmd.Visible = InheritableBoolean.False Then Continue For
                Dim item As ToolStripItem
                Select Case cmd.CommandType
                    Case CommandType.Separator
                        item = If(asMenu, CType(New ToolStripSeparator(), ToolStripItem), New ToolStripSeparator())
                    Case CommandType.TextBox
                        Dim tb As New ToolStripTextBox() With {.Text = Convert.ToString(cmd.ControlValue)}
                        AddHandler tb.TextChanged, Sub(s, e)
                                                       cmd.ControlValue = tb.Text
                                                       If manager IsNot Nothing Then manager.RaiseCommandControlValueChanged(cmd)
                                                   End Sub
                        item = tb
                    Case CommandType.ComboBoxCommand, CommandType.UIComboBox
                        Dim cb As New ToolStripComboBox() With {.Text = Convert.ToString(cmd.ControlValue)}
                        AddHandler cb.TextChanged, Sub(s, e)
                                                       cmd.ControlValue = cb.Text
                                                       If manager IsNot Nothing Then manager.RaiseCommandControlValueChanged(cmd)
                                                   End Sub
                        item = cb
                    Case Else
                        Dim text = If(cmd.Text, c.Text)
                        Dim image = If(cmd.Image, c.Image)
                        If image Is Nothing AndAlso manager IsNot Nothing AndAlso manager.ImageList IsNot Nothing AndAlso cmd.ImageIndex >= 0 AndAlso cmd.ImageIndex < manager.ImageList.Images.Count Then image = manager.ImageList.Images(cmd.ImageIndex)
                        If asMenu OrElse cmd.Commands.Count > 0 Then
                            Dim mi As New ToolStripMenuItem(text, image)
                            mi.Checked = cmd.Checked = InheritableBoolean.True
                            If cmd.Commands.Count > 0 Then
                                mi.DropDownItems.AddRange(BuildItems(cmd.Commands, manager, True))
                            End If
                            item = mi
                        Else
                            Dim b As New ToolStripButton(text, image) With {.Checked = cmd.Checked = InheritableBoolean.True}
                            If cmd.CommandStyle = CommandStyle.ImageOnly OrElse cmd.CommandStyle = CommandStyle.Image Then b.DisplayStyle = ToolStripItemDisplayStyle.Image
                            If cmd.CommandStyle = CommandStyle.Text Then b.DisplayStyle = ToolStripItemDisplayStyle.Text
                            item = b
                        End If
                        If cmd.Commands.Count = 0 Then
                            AddHandler item.Click, Sub(s, e)
                                                       c.CommandManager = If(c.CommandManager, manager)
                                                       c.PerformClick()
                                                   End Sub
                        End If
                End Select
                item.ToolTipText = cmd.ToolTipText
                If manager IsNot Nothing Then AddHandler item.MouseHover, Sub(s, e) manager.RaiseCommandMouseHover(cmd)
                item.Enabled = cmd.Enabled <> InheritableBoolean.False AndAlso c.Enabled <> InheritableBoolean.False
                item.Tag = cmd
                items.Add(item)
            Next
            Return items.ToArray()
        End Function

    End Class

    Public Class UICommandCategory
        Public Sub New()
        End Sub

        Public Sub New(categoryName As String)
            Me.CategoryName = categoryName
        End Sub

        Public Property CategoryName As String
        Public Property Name As String
    End Class

    Public Class UICommandCategoryCollection
        Inherits System.Collections.ObjectModel.Collection(Of UICommandCategory)

        Public Sub AddRange(categories As UICommandCategory())
            For Each c In categories
                Me.Add(c)
            Next
        End Sub
    End Class

    Public Class UIContextMenuCollection
        Inherits System.Collections.ObjectModel.Collection(Of UIContextMenu)

        Private ReadOnly m_Manager As UICommandManager

        Friend Sub New(manager As UICommandManager)
            m_Manager = manager
        End Sub

        Public Sub AddRange(menus As UIContextMenu())
            For Each m In menus
                Me.Add(m)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As UIContextMenu)
            MyBase.InsertItem(index, item)
            If item.CommandManager Is Nothing Then item.CommandManager = m_Manager
        End Sub
    End Class

    ''' <summary>A command bar, shown as a ToolStrip (a menu bar where its commands have child commands).</summary>
    Public Class UICommandBar
        Inherits ToolStrip
        Implements System.ComponentModel.ISupportInitialize

        ' The designer brackets its settings with these; nothing waits on them here.
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Public Sub New()
            MyBase.New()
            Me.Commands = New UICommandCollection(Me)
            Me.GripStyle = ToolStripGripStyle.Hidden
        End Sub

        Public ReadOnly Property Commands As UICommandCollection
        Public Property CommandManager As UICommandManager
        Public Property Key As String
        Public Property CommandsStyle As CommandStyle
        Public Property FormatStyle As New UIFormatStyle()
        Public Property FloatingLocation As Point
        Public Property FloatingSize As Size
        Public Property AllowClose As InheritableBoolean
        Public Property AllowCustomize As InheritableBoolean
        Public Property AllowMerge As InheritableBoolean
        Public Property FullRow As Boolean
        Public Property LockCommandBar As InheritableBoolean
        Public Property MergeRowOrder As Integer
        Public Property RowIndex As Integer
        Public Property ShowAddRemoveButton As InheritableBoolean
        Public Property ShowCustomizeButton As InheritableBoolean
        Public Property UseThemes As Boolean
        Public Property Wrappable As InheritableBoolean
        Public Property VisualStyle As VisualStyle
        Public Property CommandsStateStyles As New UIStateStyles()

        Public Sub Open()
            Me.Visible = True
        End Sub

        Public Sub Close()
            Me.Visible = False
        End Sub

        Public Sub Rebuild()
            Me.Items.Clear()
            Me.Items.AddRange(UICommandManager.BuildItems(Me.Commands, Me.CommandManager, False))
        End Sub

    End Class

    ''' <summary>The band that holds command bars on one side of a form.</summary>
    Public Class UIRebar
        Inherits FlowLayoutPanel
        Implements System.ComponentModel.ISupportInitialize

        ' The designer brackets its settings with these; nothing waits on them here.
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Public Sub New()
            Me.AutoSize = True
            Me.AutoSizeMode = AutoSizeMode.GrowAndShrink
        End Sub

        Public Property CommandManager As UICommandManager
        Public Property UseThemes As Boolean
        Public Property VisualStyle As VisualStyle
        Public Property FormatStyle As New UIFormatStyle()

        Public ReadOnly Property CommandBars As New List(Of UICommandBar)
    End Class

    ''' <summary>A context menu of commands; shown as a ContextMenuStrip built from its commands.</summary>
    Public Class UIContextMenu
        Inherits Component
        Implements System.ComponentModel.ISupportInitialize

        ' The designer brackets its settings with these; nothing waits on them here.
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Private m_Strip As ContextMenuStrip

        Public Event CommandClick As CommandEventHandler
        Public Event Popup As EventHandler
        Public Event Closing As CommandClosingEventHandler
        Public Event Closed As EventHandler

        Public Sub New()
            Me.Commands = New UICommandCollection(Me)
        End Sub

        Public Sub New(container As IContainer)
            Me.New()
            container.Add(Me)
        End Sub

        Public ReadOnly Property Commands As UICommandCollection
        Public Property CommandManager As UICommandManager
        Public Property Key As String
        Public Property UseThemes As Boolean
        Public Property VisualStyle As VisualStyle
        Public Property Animation As DropDownAnimation
        Public Property PopupSettings As New Global.Janus.Windows.UI.UIPopupSettings()
        Public Property ShowToolTips As Boolean

        Public ReadOnly Property IsVisible As Boolean
            Get
                Return m_Strip IsNot Nothing AndAlso m_Strip.Visible
            End Get
        End Property

        Public Sub SetUseJanusEditMenu(control As Control, value As Boolean)
        End Sub

        Public Sub Show(control As Control)
            Me.Show(control, control.PointToClient(Control.MousePosition))
        End Sub

        Public Sub Show(control As Control, position As Point)
            RaiseEvent Popup(Me, EventArgs.Empty)
            If m_Strip IsNot Nothing Then m_Strip.Dispose()
            m_Strip = New ContextMenuStrip()
            Dim items = UICommandManager.BuildItems(Me.Commands, Me.CommandManager, True)
            m_Strip.Items.AddRange(items)
            ' A click on an item reaches this menu's CommandClick as well as the manager's; the menu's is given the menu's own
            ' command of that key (as Janus gives it), where the item holds the manager's.
            For Each it In AllItems(m_Strip.Items)
                Dim cmd = TryCast(it.Tag, UICommand)
                If cmd Is Nothing OrElse cmd.Commands.Count > 0 Then Continue For
                Dim own = If(Me.Commands.Contains(cmd), cmd, If(Me.Commands.FirstOrDefault(Function(o) o.Key = cmd.Key), cmd))
                AddHandler it.Click, Sub(s, e) RaiseEvent CommandClick(Me, New CommandEventArgs(own))
            Next
            AddHandler m_Strip.Closing, Sub(s, e)
                                            Dim args As New CommandClosingEventArgs(Nothing)
                                            RaiseEvent Closing(Me, args)
                                            e.Cancel = args.Cancel
                                        End Sub
            AddHandler m_Strip.Closed, Sub(s, e) RaiseEvent Closed(Me, EventArgs.Empty)
            m_Strip.Show(control, position)
        End Sub

        Private Shared Function AllItems(items As ToolStripItemCollection) As List(Of ToolStripItem)
            Dim list As New List(Of ToolStripItem)
            For Each it As ToolStripItem In items
                list.Add(it)
                Dim mi = TryCast(it, ToolStripMenuItem)
                If mi IsNot Nothing Then list.AddRange(AllItems(mi.DropDownItems))
            Next
            Return list
        End Function

        Public Sub Close()
            If m_Strip IsNot Nothing Then m_Strip.Close()
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing AndAlso m_Strip IsNot Nothing Then m_Strip.Dispose()
            MyBase.Dispose(disposing)
        End Sub

    End Class

End Namespace

' Stands in for the Janus WinForms controls (not served): UICommand and UICommandCollection, the commands of menus and tool bars.
Namespace Windows.UI.CommandBars

    Public Delegate Sub CommandEventHandler(sender As Object, e As CommandEventArgs)
    Public Delegate Sub CommandClosingEventHandler(sender As Object, e As CommandClosingEventArgs)

    Public Class CommandEventArgs
        Inherits EventArgs

        Public Sub New(command As UICommand)
            Me.Command = command
        End Sub

        Public ReadOnly Property Command As UICommand
    End Class

    Public Class CommandClosingEventArgs
        Inherits CancelEventArgs

        Public Sub New(command As UICommand)
            Me.Command = command
        End Sub

        Public ReadOnly Property Command As UICommand
    End Class

    <DesignTimeVisible(False), ToolboxItem(False)>
    Public Class UICommand
        Inherits Component

        Public Event Click As CommandEventHandler

        Public Sub New()
            Me.New("")
        End Sub

        Public Sub New(key As String)
            Me.Key = key
            Me.Commands = New UICommandCollection(Me)
        End Sub

        Public Sub New(key As String, text As String)
            Me.New(key)
            Me.Text = text
        End Sub

        Public Property Key As String
        Public Property Name As String
        Public Property Text As String
        Public Property ToolTipText As String
        Public Property CategoryName As String
        Public Property CommandType As CommandType = CommandType.Command
        Public Property CommandStyle As CommandStyle
        Public Property Image As Image
        Public Property ImageIndex As Integer = -1
        Public Property ImageReplaceableColor As Color
        Public Property Shortcut As Shortcut
        Public Property ControlValue As Object
        Public Property ControlWidth As Integer
        Public Property IsEditableControl As InheritableBoolean
        Public Property MergeType As CommandMergeType
        Public Property FrequencyMode As FrequencyMode
        Public Property Size As Size
        Public Property Tag As Object
        Public Property Checked As InheritableBoolean = InheritableBoolean.False
        Public Property Enabled As InheritableBoolean = InheritableBoolean.True
        Public Property Visible As InheritableBoolean = InheritableBoolean.True
        Public ReadOnly Property Commands As UICommandCollection
        Public Property DefaultItem As InheritableBoolean
        Public Property DropDownButtonStyle As DropDownButtonStyle
        Public Property PopupSettings As New Global.Janus.Windows.UI.UIPopupSettings()

        Public Property IsChecked As Boolean
            Get
                Return Me.Checked = InheritableBoolean.True
            End Get
            Set(value As Boolean)
                Me.Checked = If(value, InheritableBoolean.True, InheritableBoolean.False)
            End Set
        End Property

        ''' <summary>A text-box command's value as a text box: the ControlValue is its text.</summary>
        Public Function GetTextBox() As TextBox
            Dim tb As New TextBox() With {.Text = Convert.ToString(Me.ControlValue)}
            AddHandler tb.TextChanged, Sub(s, e) Me.ControlValue = tb.Text
            Return tb
        End Function

        Public Function GetUIComboBox() As Janus.Windows.EditControls.UIComboBox
            Dim cb As New Janus.Windows.EditControls.UIComboBox()
            AddHandler cb.SelectedIndexChanged, Sub(s, e) Me.ControlValue = cb.SelectedValue
            Return cb
        End Function

        Public Sub InvokeOnClick()
            Me.PerformClick()
        End Sub

        ''' <summary>The manager, menu or bar holding this command.</summary>
        Public Property CommandManager As UICommandManager

        Public Property IsEnabled As Boolean
            Get
                Return Me.Enabled <> InheritableBoolean.False
            End Get
            Set(value As Boolean)
                Me.Enabled = If(value, InheritableBoolean.True, InheritableBoolean.False)
            End Set
        End Property

        ''' <summary>Runs the command as a click: raises its Click and the manager's CommandClick.</summary>
        Public Sub PerformClick()
            Dim target = Me
            If Me.CommandManager IsNot Nothing AndAlso Me.CommandManager.Commands(Me.Key) IsNot Nothing Then target = Me.CommandManager.Commands(Me.Key)
            If target.CommandType = CommandType.ToggleButton Then target.Checked = If(target.Checked = InheritableBoolean.True, InheritableBoolean.False, InheritableBoolean.True)
            Me.OnClick(New CommandEventArgs(target))
            If target IsNot Me Then target.OnClick(New CommandEventArgs(target))
            If Me.CommandManager IsNot Nothing Then Me.CommandManager.RaiseCommandClick(target)
        End Sub

        Protected Overridable Sub OnClick(e As CommandEventArgs)
            RaiseEvent Click(Me, e)
        End Sub

        Public Overrides Function ToString() As String
            Return Me.Key
        End Function

    End Class

    Public Class UICommandCollection
        Inherits System.Collections.ObjectModel.Collection(Of UICommand)

        Private ReadOnly m_Owner As Object

        Public Sub New()
        End Sub

        Friend Sub New(owner As Object)
            m_Owner = owner
        End Sub

        Default Public Overloads ReadOnly Property Item(key As String) As UICommand
            Get
                For Each c In Me
                    If String.Equals(c.Key, key, StringComparison.OrdinalIgnoreCase) Then Return c
                Next
                Return Nothing
            End Get
        End Property

        Public Sub AddRange(commands As UICommand())
            For Each c In commands
                Me.Add(c)
            Next
        End Sub

        Public Overloads Function Add(key As String) As UICommand
            Dim c As New UICommand(key)
            Me.Add(c)
            Return c
        End Function

        Public Overloads Function Add(key As String, text As String) As UICommand
            Dim c As New UICommand(key, text)
            Me.Add(c)
            Return c
        End Function

        Public Overloads Function Contains(key As String) As Boolean
            Return Me.Item(key) IsNot Nothing
        End Function

        Public Overloads Sub Remove(key As String)
            Dim c = Me.Item(key)
            If c IsNot Nothing Then Me.Remove(c)
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As UICommand)
            MyBase.InsertItem(index, item)
            Dim m = TryCast(m_Owner, UICommandManager)
            If m IsNot Nothing Then item.CommandManager = m
        End Sub

    End Class

End Namespace

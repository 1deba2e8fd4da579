' Stands in for the Janus WinForms controls (not served): UIComboBox and its items, UIGroupBox and UIProgressBar.
Imports Janus.Windows.UI

Namespace Windows.EditControls

    Public Class UIComboBoxItem
        Public Sub New()
        End Sub

        Public Sub New(text As String)
            Me.Text = text
            Me.Value = text
        End Sub

        Public Sub New(text As String, value As Object)
            Me.Text = text
            Me.Value = value
        End Sub

        Public Sub New(value As Object, text As String, image As Image)
            Me.Text = text
            Me.Value = value
            Me.Image = image
        End Sub

        Public Property Text As String
        Public Property Value As Object
        Public Property Image As Image
        Public Property Tag As Object
        Public Property IsSeparator As Boolean
        ''' <summary>The item's position in the combo it was added to, or -1.</summary>
        Public ReadOnly Property Index As Integer
            Get
                Return If(m_Owner Is Nothing, -1, m_Owner.Items.IndexOf(Me))
            End Get
        End Property
        Friend m_Owner As UIComboBox
        Public Property FormatStyle As New UIFormatStyle()

        Public Overrides Function ToString() As String
            Return Me.Text
        End Function
    End Class

    ''' <summary>The base of the combo boxes.</summary>
    Public MustInherit Class UIComboBase
        Inherits System.Windows.Forms.ComboBox

        Private m_ComboStyle As ComboStyle = ComboStyle.Combo
        Private m_BorderStyle As Janus.Windows.UI.BorderStyle

        Public Property StateStyles As New UIStateStyles()
        Public Property ControlAppearance As New UIControlAppearance()
        Public Property UseThemes As Boolean
        Public Property VisualStyle As VisualStyle
        Public Property HoverMode As HoverMode
        Public Property FlatBorderColor As Color
        Public Property AutoScaleMode As AutoScaleMode
        Public Property [ReadOnly] As Boolean

        Public Property ComboStyle As ComboStyle
            Get
                Return m_ComboStyle
            End Get
            Set(value As ComboStyle)
                m_ComboStyle = value
                Me.DropDownStyle = If(value = ComboStyle.DropDownList, ComboBoxStyle.DropDownList, ComboBoxStyle.DropDown)
            End Set
        End Property

        Public Shadows Property BorderStyle As Janus.Windows.UI.BorderStyle
            Get
                Return m_BorderStyle
            End Get
            Set(value As Janus.Windows.UI.BorderStyle)
                m_BorderStyle = value
                Me.FlatStyle = If(value = Janus.Windows.UI.BorderStyle.Flat, FlatStyle.Flat, FlatStyle.Standard)
            End Set
        End Property

        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            If Me.ReadOnly Then e.Handled = True
            MyBase.OnKeyPress(e)
        End Sub

        ''' <summary>Raised before the list drops down; Cancel keeps it closed.</summary>
        Public Event DroppingDown As CancelEventHandler

        Private m_InDropList As Boolean

        ''' <summary>
        ''' Shows the drop-down list. A derived combo overrides this to show its own list instead of
        ''' the built-in one.
        ''' </summary>
        Protected Overridable Sub DropListControl(setCapture As Boolean)
            m_InDropList = True
            Try
                Me.DroppedDown = True
            Finally
                m_InDropList = False
            End Try
        End Sub

        Private Function HasOwnDropList() As Boolean
            Return Me.GetType().GetMethod("DropListControl", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).DeclaringType IsNot GetType(UIComboBase)
        End Function

        Protected Overrides Sub OnDropDown(e As EventArgs)
            If Not m_InDropList Then
                Dim args As New CancelEventArgs()
                RaiseEvent DroppingDown(Me, args)
                If args.Cancel OrElse Me.ReadOnly Then
                    Me.BeginInvoke(New MethodInvoker(Sub() Me.DroppedDown = False))
                    Return
                End If
                If HasOwnDropList() Then
                    ' The built-in list closes and the derived control's own list shows instead.
                    Me.BeginInvoke(New MethodInvoker(Sub()
                                                         Me.DroppedDown = False
                                                         Me.DropListControl(True)
                                                     End Sub))
                    Return
                End If
            End If
            MyBase.OnDropDown(e)
        End Sub
    End Class

    ''' <summary>A combo box of UIComboBoxItems: SelectedValue is the chosen item's Value, or the bound ValueMember.</summary>
    Public Class UIComboBox
        Inherits UIComboBase

        Public Sub New()
            Me.DisplayMember = ""
        End Sub

        ''' <summary>Whether the combo holds text of its own (as opposed to an empty value).</summary>
        Public Property HasText As Boolean

        ''' <summary>
        ''' Whether picking an item moves the bound list's current position to it; a bound
        ''' ComboBox's currency manager already follows the selection.
        ''' </summary>
        Public Property SelectInDataSource As Boolean = True

        ''' <summary>True where typed text matches no item.</summary>
        Public ReadOnly Property NotInList As Boolean
            Get
                Return Me.Text <> "" AndAlso Me.FindStringExact(Me.Text) < 0
            End Get
        End Property

        ''' <summary>The font of the drop-down list; the list shows in the combo's font when unset.</summary>
        Public Property DropListFont As Font

        ''' <summary>The edit part of the combo: the combo itself, which takes the text and mouse.</summary>
        Public ReadOnly Property TextBox As Control
            Get
                Return Me
            End Get
        End Property

        Public Shadows ReadOnly Property Items As New UIComboBoxItemCollection(Me)

        Public Shadows Property SelectedItem As UIComboBoxItem
            Get
                If Me.DataSource IsNot Nothing Then Return Nothing
                Return TryCast(MyBase.SelectedItem, UIComboBoxItem)
            End Get
            Set(value As UIComboBoxItem)
                MyBase.SelectedItem = value
            End Set
        End Property

        <Bindable(True)>
        Public Shadows Property SelectedValue As Object
            Get
                If Me.DataSource IsNot Nothing Then Return MyBase.SelectedValue
                Dim it = Me.SelectedItem
                Return If(it Is Nothing, Nothing, it.Value)
            End Get
            Set(value As Object)
                If Me.DataSource IsNot Nothing Then
                    MyBase.SelectedValue = value
                    Return
                End If
                For i = 0 To MyBase.Items.Count - 1
                    Dim it = TryCast(MyBase.Items(i), UIComboBoxItem)
                    If it IsNot Nothing AndAlso (Object.Equals(it.Value, value) OrElse (value IsNot Nothing AndAlso it.Value IsNot Nothing AndAlso Convert.ToString(it.Value) = Convert.ToString(value) AndAlso it.Value.GetType() IsNot value.GetType())) Then
                        Me.SelectedIndex = i
                        Return
                    End If
                Next
                Me.SelectedIndex = -1
            End Set
        End Property

        Public Property Value As Object
            Get
                Return Me.SelectedValue
            End Get
            Set(value As Object)
                Me.SelectedValue = value
            End Set
        End Property

        Friend ReadOnly Property BaseItems As ComboBox.ObjectCollection
            Get
                Return MyBase.Items
            End Get
        End Property

        ''' <summary>Raised when another item is chosen.</summary>
        Public Event SelectedItemChanged As EventHandler

        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            If Me.DataSource Is Nothing Then Me.OnSelectedValueChanged(e)
            RaiseEvent SelectedItemChanged(Me, e)
        End Sub

    End Class

    Public Class UIComboBoxItemCollection
        Inherits System.Collections.CollectionBase
        Implements IEnumerable

        Private ReadOnly m_Combo As UIComboBox

        Friend Sub New(combo As UIComboBox)
            m_Combo = combo
        End Sub

        Public Shadows ReadOnly Property Count As Integer
            Get
                Return m_Combo.BaseItems.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As UIComboBoxItem
            Get
                Return TryCast(m_Combo.BaseItems(index), UIComboBoxItem)
            End Get
        End Property

        Public Function Add(item As UIComboBoxItem) As Integer
            item.m_Owner = m_Combo
            Return m_Combo.BaseItems.Add(item)
        End Function

        Public Function Add(text As String) As UIComboBoxItem
            Dim it As New UIComboBoxItem(text)
            it.m_Owner = m_Combo
            m_Combo.BaseItems.Add(it)
            Return it
        End Function


        ''' <summary>Adds any object: shown by its ToString, the object itself as the value.</summary>
        Public Function Add(value As Object) As UIComboBoxItem
            Dim it = TryCast(value, UIComboBoxItem)
            If it Is Nothing Then it = New UIComboBoxItem(Convert.ToString(value), value)
            it.m_Owner = m_Combo
            m_Combo.BaseItems.Add(it)
            Return it
        End Function

        ''' <summary>Adds an item shown as text, holding value (every caller passes the text first).</summary>
        Public Function Add(text As String, value As Object) As UIComboBoxItem
            Dim it As New UIComboBoxItem(text, value)
            it.m_Owner = m_Combo
            m_Combo.BaseItems.Add(it)
            Return it
        End Function

        Public Sub AddRange(items As UIComboBoxItem())
            m_Combo.BaseItems.AddRange(items)
        End Sub

        Public Sub Insert(index As Integer, item As UIComboBoxItem)
            m_Combo.BaseItems.Insert(index, item)
        End Sub

        Public Sub Remove(item As UIComboBoxItem)
            m_Combo.BaseItems.Remove(item)
        End Sub

        Public Shadows Sub RemoveAt(index As Integer)
            m_Combo.BaseItems.RemoveAt(index)
        End Sub

        Public Shadows Sub Clear()
            m_Combo.BaseItems.Clear()
        End Sub

        ''' <summary>Clear through the CollectionBase clears the combo's items.</summary>
        Protected Overrides Sub OnClear()
            m_Combo.BaseItems.Clear()
        End Sub

        Public Function Contains(item As UIComboBoxItem) As Boolean
            Return m_Combo.BaseItems.Contains(item)
        End Function

        ''' <summary>True when an item holds the value, or shows it as its text.</summary>
        Public Function Contains(value As Object) As Boolean
            For Each it As UIComboBoxItem In m_Combo.BaseItems
                If Object.Equals(it.Value, value) OrElse String.Equals(it.Text, Convert.ToString(value)) Then Return True
            Next
            Return False
        End Function

        Public Function IndexOf(item As UIComboBoxItem) As Integer
            Return m_Combo.BaseItems.IndexOf(item)
        End Function

        Public Shadows Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_Combo.BaseItems.GetEnumerator()
        End Function
    End Class

    Public Class UIGroupBox
        Inherits System.Windows.Forms.GroupBox

        Implements System.ComponentModel.ISupportInitialize


        ' The designer brackets its settings with these; nothing waits on them here.

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit

        End Sub


        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit

        End Sub

        Public Property BorderColor As Color
        Public Property UseThemes As Boolean
        Public Property VisualStyle As VisualStyle
        Public Property FrameStyle As Object
        Public Property FormatStyle As New UIFormatStyle()
        Public Property Image As Image
    End Class

    Public Class UIProgressBar
        Inherits System.Windows.Forms.ProgressBar

        Public Property ProgressFormatStyle As New UIFormatStyle()
        Public Property UseThemes As Boolean
        Public Property VisualStyle As VisualStyle
        Public Property ShowPercentage As Boolean
    End Class

End Namespace

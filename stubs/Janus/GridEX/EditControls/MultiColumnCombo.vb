' Stands in for the Janus WinForms controls (not served): MultiColumnCombo, a combo whose list is a grid
' (GridEXDropDown) of the bound records; Value is the ValueMember of the chosen record, the text its DisplayMember.
Namespace Windows.GridEX.EditControls

    Public Class MultiColumnCombo
        Inherits EditBase

        Implements System.ComponentModel.ISupportInitialize


        ' The designer brackets its settings with these; nothing waits on them here.

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit

        End Sub


        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit

        End Sub

        Private ReadOnly m_DropDown As New ToolStripDropDown() With {.AutoSize = False, .Padding = Padding.Empty}
        Private ReadOnly m_List As New GridEXDropDown()
        Private m_Value As Object
        Private m_ComboStyle As ComboStyle = ComboStyle.Combo
        Private m_Setting As Boolean

        Public Event ValueChanged As EventHandler
        Public Event SelectedValueChanged As EventHandler
        Public Event DropDown As EventHandler
        Public Event Closed As EventHandler

        Public Sub New()
            Me.ButtonStyle = EditButtonStyle.DropDown
            m_List.Dock = DockStyle.Fill
            m_List.Combo = Me
            ' The list lives in a drop-down that is not shown yet: its own binding context lets it hold rows already.
            m_List.BindingContext = New BindingContext()
            m_List.ReadOnly = True
            m_List.ColumnAutoResize = True
            ' The list at its drop-down's top left (centred, Mono places it by the grid's first height, its rows below the edge).
            Dim host As New ToolStripControlHost(m_List) With {.AutoSize = False, .Margin = Padding.Empty, .Padding = Padding.Empty, .ControlAlign = ContentAlignment.TopLeft}
            m_DropDown.Items.Add(host)
            AddHandler m_List.CellClick, Sub(s, e) If e.RowIndex >= 0 Then Me.PickRow(e.RowIndex)
            AddHandler m_List.KeyDown, AddressOf ListKeyDown
            AddHandler m_DropDown.Closed, Sub(s, e) RaiseEvent Closed(Me, EventArgs.Empty)
        End Sub

        ''' <summary>The grid of the drop-down list.</summary>
        Public ReadOnly Property DropDownList As GridEXDropDown
            Get
                Return m_List
            End Get
        End Property

        Public Property DesignTimeLayout As GridEXLayout
        Public Property SettingsKey As String
        Public Property HoverMode As HoverMode
        Public Property DisplayMember As String = ""
        Public Property ValueMember As String = ""
        Public Property DropDownWidth As Integer

        Public Property ComboStyle As ComboStyle
            Get
                Return m_ComboStyle
            End Get
            Set(value As ComboStyle)
                m_ComboStyle = value
                Me.TextBox.ReadOnly = (value = ComboStyle.DropDownList) OrElse Me.ReadOnly
            End Set
        End Property

        Public Property DataSource As Object
            Get
                Return m_List.DataSource
            End Get
            Set(value As Object)
                m_List.DataSource = value
                Me.ShowValue()
            End Set
        End Property

        Public Property DataMember As String
            Get
                Return m_List.DataMember
            End Get
            Set(value As String)
                m_List.DataMember = value
            End Set
        End Property

        Public Sub SetDataBinding(dataSource As Object, dataMember As String)
            m_List.SetDataBinding(dataSource, dataMember)
            Me.ShowValue()
        End Sub

        ''' <summary>The ValueMember of the chosen record (DBNull/Nothing where none is chosen).</summary>
        <Bindable(True)>
        Public Property Value As Object
            Get
                Return m_Value
            End Get
            Set(value As Object)
                Me.SetValue(value)
            End Set
        End Property

        Public Property SelectedValue As Object
            Get
                Return m_Value
            End Get
            Set(value As Object)
                Me.SetValue(value)
            End Set
        End Property

        Public Property SelectedIndex As Integer
            Get
                Return Me.IndexOfValue(m_Value)
            End Get
            Set(value As Integer)
                If value < 0 OrElse value >= m_List.RowCount Then
                    Me.SetValue(Nothing)
                Else
                    Me.SetValue(Me.ValueOfRow(value))
                End If
            End Set
        End Property

        ''' <summary>The bound item of the chosen record (a DataRowView for a DataTable).</summary>
        Public Property SelectedItem As Object
            Get
                Dim i = Me.SelectedIndex
                If i < 0 Then Return Nothing
                Return m_List.GetRow(i).DataRow
            End Get
            Set(value As Object)
                Dim r = If(value Is Nothing, Nothing, m_List.GetRow(value))
                Me.SetValue(If(r Is Nothing, Nothing, Me.ValueOfRow(r.Position)))
            End Set
        End Property

        Public Property DroppedDown As Boolean
            Get
                Return m_DropDown.Visible
            End Get
            Set(value As Boolean)
                If value Then Me.OpenList() Else m_DropDown.Close()
            End Set
        End Property

        ' Its own: a DropDownList's text box is read only, yet its list still opens.
        Public Overrides Property [ReadOnly] As Boolean
            Get
                Return m_ReadOnly
            End Get
            Set(value As Boolean)
                m_ReadOnly = value
                MyBase.ReadOnly = value
                Me.TextBox.ReadOnly = value OrElse m_ComboStyle = ComboStyle.DropDownList
                Me.EditButton.Enabled = Not value
            End Set
        End Property

        Private m_ReadOnly As Boolean

        Private Function ValueOfRow(position As Integer) As Object
            Dim item = m_List.GetRow(position).DataRow
            Return Member(item, Me.ValueMember)
        End Function

        Private Shared Function Member(item As Object, name As String) As Object
            If item Is Nothing Then Return Nothing
            If String.IsNullOrEmpty(name) Then Return item
            Dim p = TypeDescriptor.GetProperties(item).Find(name, True)
            If p Is Nothing Then Return Nothing
            Return p.GetValue(item)
        End Function

        Private Function IndexOfValue(v As Object) As Integer
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return -1
            For i = 0 To m_List.RowCount - 1
                Dim rv = Me.ValueOfRow(i)
                If Object.Equals(rv, v) OrElse (rv IsNot Nothing AndAlso Not TypeOf rv Is DBNull AndAlso String.Equals(Convert.ToString(rv), Convert.ToString(v))) Then Return i
            Next
            Return -1
        End Function

        Private Sub SetValue(v As Object)
            Dim changed = Not Object.Equals(v, m_Value)
            m_Value = v
            Me.ShowValue()
            If changed Then Me.OnValueChanged(EventArgs.Empty)
        End Sub

        Private Sub ShowValue()
            m_Setting = True
            Try
                Dim i = Me.IndexOfValue(m_Value)
                If i >= 0 Then
                    Me.TextBox.Text = Convert.ToString(Member(m_List.GetRow(i).DataRow, Me.DisplayMember))
                    m_List.MoveTo(i)
                ElseIf m_Value Is Nothing OrElse TypeOf m_Value Is DBNull Then
                    Me.TextBox.Text = ""
                End If
            Finally
                m_Setting = False
            End Try
        End Sub

        Private Sub PickRow(position As Integer)
            m_DropDown.Close()
            Me.SetValue(Me.ValueOfRow(position))
        End Sub

        Private Sub ListKeyDown(sender As Object, e As KeyEventArgs)
            If e.KeyCode = Keys.Enter AndAlso m_List.Row >= 0 Then
                Me.PickRow(m_List.Row)
                e.Handled = True
            ElseIf e.KeyCode = Keys.Escape Then
                m_DropDown.Close()
            End If
        End Sub

        Protected Overrides Sub OnButtonClick(editButton As EditButton)
            MyBase.OnButtonClick(editButton)
            If Not Me.ReadOnly Then Me.OpenList()
        End Sub

        Protected Overridable Sub OnValueChanged(e As EventArgs)
            RaiseEvent ValueChanged(Me, e)
            RaiseEvent SelectedValueChanged(Me, e)
        End Sub

        Protected Overridable Sub OnDropDown(e As EventArgs)
            RaiseEvent DropDown(Me, e)
        End Sub

        Private Sub OpenList()
            Me.OnDropDown(EventArgs.Empty)
            Dim w = If(Me.DropDownWidth > 0, Me.DropDownWidth, Me.Width)
            Dim h = Math.Min(Math.Max(m_List.RowCount, 1), 10) * m_List.RowTemplate.Height + If(m_List.ColumnHeadersVisible, m_List.ColumnHeadersHeight, 0) + 4
            ' Columns wider than the list take a horizontal scroll bar below the rows, not over them.
            If CType(m_List, DataGridView).Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).Sum(Function(c) c.Width) + If(m_List.RowHeadersVisible, m_List.RowHeadersWidth, 0) > w Then h += SystemInformation.HorizontalScrollBarHeight
            m_DropDown.Items(0).Size = New Size(w, h)
            m_DropDown.Size = New Size(w, h)
            m_DropDown.Show(Me, New Point(0, Me.Height))
            m_List.Focus()
        End Sub

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            If m_Setting OrElse m_ComboStyle = ComboStyle.DropDownList Then Return
            ' Typing picks the first record whose display text matches.
            For i = 0 To m_List.RowCount - 1
                If String.Equals(Convert.ToString(Member(m_List.GetRow(i).DataRow, Me.DisplayMember)), Me.TextBox.Text, StringComparison.CurrentCultureIgnoreCase) Then
                    Dim v = Me.ValueOfRow(i)
                    If Not Object.Equals(v, m_Value) Then
                        m_Value = v
                        Me.OnValueChanged(EventArgs.Empty)
                    End If
                    Return
                End If
            Next
        End Sub

        ''' <summary>True where text is typed that matches no record (nor the chosen record's display text).</summary>
        Public ReadOnly Property NotInList As Boolean
            Get
                Dim i = Me.IndexOfValue(m_Value)
                Return Me.TextBox.Text <> "" AndAlso (i < 0 OrElse Not String.Equals(Convert.ToString(Member(m_List.GetRow(i).DataRow, Me.DisplayMember)), Me.TextBox.Text, StringComparison.CurrentCultureIgnoreCase))
            End Get
        End Property

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If Not e.Handled AndAlso (e.KeyCode = Keys.F4 OrElse (e.Alt AndAlso e.KeyCode = Keys.Down)) AndAlso Not Me.ReadOnly Then
                Me.OpenList()
                e.Handled = True
            End If
        End Sub

    End Class

End Namespace

' Stands in for the Janus WinForms controls (not served): GridEXColumn, one column of a GridEX table.
Namespace Windows.GridEX

    Public Class GridEXColumn

        Private m_Caption As String
        Private m_Visible As Boolean = True
        Private m_Width As Integer = 100
        Private m_Position As Integer = -1
        Private m_FormatString As String = ""
        Private m_EditType As EditType = EditType.TextBox

        Public Sub New()
            Me.New("")
        End Sub

        Public Sub New(key As String)
            Me.Key = key
            Me.DataMember = key
        End Sub

        Public Sub New(key As String, columnType As ColumnType)
            Me.New(key)
            Me.ColumnType = columnType
        End Sub

        Public Sub New(key As String, columnType As ColumnType, editType As EditType)
            Me.New(key, columnType)
            m_EditType = editType
        End Sub

        Public Property Key As String
        Public Property DataMember As String
        Public Property Table As GridEXTable
        Public Property Tag As Object
        Public Property Type As Type
        Public Property BoundMode As ColumnBoundMode = ColumnBoundMode.Bound
        Public Property ColumnType As ColumnType = ColumnType.Text
        Public Property CellToolTip As CellToolTip
        Public Property ToolTipText As String
        Public Property ButtonStyle As ButtonStyle = ButtonStyle.NoButton
        Public Property ButtonText As String
        Public Property DefaultValue As Object
        Public Property AggregateFunction As AggregateFunction
        Public Property TotalFormatString As String
        Public Property AllowSize As Boolean = True
        Public Property AllowSort As Boolean = True
        Public Property AllowGroup As Boolean = True
        Public Property Selectable As Boolean = True
        Public Property HasValueList As Boolean
        Public Property ValueList As New GridEXValueListItemCollection()
        Public Property WordWrap As Boolean
        Public Property MaxLength As Integer
        Public Property CellStyle As New GridEXFormatStyle()
        Public Property HeaderStyle As New GridEXFormatStyle()
        Public Property TextAlignment As TextAlignment = TextAlignment.Near
        Public Property HeaderAlignment As TextAlignment = TextAlignment.Near
        Public Property FormatMode As FormatMode
        Public Property ActAsSelector As Boolean
        Public Property AllowDrag As Boolean = True
        Public Property AllowRemove As InheritableBoolean
        Public Property TopMargin As Integer
        Public Property BottomMargin As Integer
        Public Property ButtonDisplayMode As Object
        Public Property CellToolTipText As String
        Public Property DataTypeCode As TypeCode
        Public Property HeaderToolTip As String
        Public Property InputMask As String
        Public Property LineAlignment As TextAlignment
        Public Property MaxLines As Integer
        Public Property MinLines As Integer
        Public Property OwnerDrawnMode As Object
        Public Property TotalFormatMode As FormatMode

        Public Property Caption As String
            Get
                Return If(m_Caption, Me.Key)
            End Get
            Set(value As String)
                m_Caption = value
                Me.Update(Sub(dc) dc.HeaderText = Me.Caption)
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return m_Visible
            End Get
            Set(value As Boolean)
                m_Visible = value
                Me.Update(Sub(dc) dc.Visible = value)
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return m_Width
            End Get
            Set(value As Integer)
                m_Width = value
                Me.Update(Sub(dc) dc.Width = Math.Max(value, dc.MinimumWidth))
            End Set
        End Property

        Friend Sub SetWidthSilently(value As Integer)
            m_Width = value
        End Sub

        Public Property Position As Integer
            Get
                Return m_Position
            End Get
            Set(value As Integer)
                m_Position = value
                Me.Update(Sub(dc) dc.DisplayIndex = Math.Max(0, Math.Min(value, dc.DataGridView.Columns.Count - 1)))
            End Set
        End Property

        Friend Sub SetPositionSilently(value As Integer)
            m_Position = value
        End Sub

        Public Property FormatString As String
            Get
                Return m_FormatString
            End Get
            Set(value As String)
                m_FormatString = If(value, "")
                Me.Update(Sub(dc) dc.DataGridView.InvalidateColumn(dc.Index))
            End Set
        End Property

        ''' <summary>The drop-down whose list the column's cells offer: its list as bound now, and again whenever it is bound anew.</summary>
        Public Property DropDown As GridEXDropDown
            Get
                Return m_DropDown
            End Get
            Set(value As GridEXDropDown)
                m_DropDown = value
                If value IsNot Nothing Then AddHandler value.DataSourceChanged, Sub() Me.Update(AddressOf SetDropDownList)
            End Set
        End Property
        Private m_DropDown As GridEXDropDown

        ' The column's cells take the drop-down's list as it is bound now (Mono's combo column gives its list to new cells only).
        Private Sub SetDropDownList(dc As DataGridViewColumn)
            If Not TypeOf dc Is DataGridViewComboBoxColumn OrElse m_DropDown.DataSource Is Nothing Then Return
            DirectCast(dc, DataGridViewComboBoxColumn).DataSource = m_DropDown.DataSource
            For Each r As DataGridViewRow In dc.DataGridView.Rows
                DirectCast(r.Cells(dc.Index), DataGridViewComboBoxCell).DataSource = m_DropDown.DataSource
            Next
        End Sub

        Public Property EditType As EditType
            Get
                Return m_EditType
            End Get
            Set(value As EditType)
                m_EditType = value
                Me.Update(Sub(dc) dc.ReadOnly = Me.IsReadOnly OrElse (dc.DataGridView IsNot Nothing AndAlso dc.DataGridView.ReadOnly))
            End Set
        End Property

        Friend ReadOnly Property IsReadOnly As Boolean
            Get
                Return m_EditType = EditType.NoEdit OrElse Not Me.Selectable
            End Get
        End Property

        Public ReadOnly Property Index As Integer
            Get
                If Me.Table Is Nothing Then Return -1
                Return Me.Table.Columns.IndexOf(Me)
            End Get
        End Property

        Public ReadOnly Property GridEX As GridEX
            Get
                Return If(Me.Table Is Nothing, Nothing, Me.Table.GridEX)
            End Get
        End Property

        Private Sub Update(action As Action(Of DataGridViewColumn))
            If Me.GridEX Is Nothing Then Return
            Dim dc = Me.GridEX.DgvColumnOf(Me)
            If dc IsNot Nothing Then action(dc)
        End Sub

        Friend Sub ApplyTo(dc As DataGridViewColumn)
            dc.HeaderText = Me.Caption
            dc.Visible = m_Visible
            dc.Width = Math.Max(m_Width, dc.MinimumWidth)
            dc.ReadOnly = Me.IsReadOnly
            dc.Resizable = If(Me.AllowSize, DataGridViewTriState.True, DataGridViewTriState.False)
            dc.DefaultCellStyle.Alignment = ToAlignment(Me.TextAlignment)
            dc.DefaultCellStyle.WrapMode = If(Me.WordWrap, DataGridViewTriState.True, DataGridViewTriState.NotSet)
            If Me.CellStyle IsNot Nothing Then Me.CellStyle.ApplyTo(dc.DefaultCellStyle)
        End Sub

        Friend Shared Function ToAlignment(a As TextAlignment) As DataGridViewContentAlignment
            Select Case a
                Case TextAlignment.Center : Return DataGridViewContentAlignment.MiddleCenter
                Case TextAlignment.Far : Return DataGridViewContentAlignment.MiddleRight
                Case Else : Return DataGridViewContentAlignment.MiddleLeft
            End Select
        End Function

        Public Overrides Function ToString() As String
            Return Me.Key
        End Function

    End Class

    Public Class GridEXValueListItem
        Public Sub New()
        End Sub

        Public Sub New(value As Object, text As String)
            Me.Value = value
            Me.Text = text
        End Sub

        Public Sub New(value As Object, text As String, imageIndex As Integer)
            Me.New(value, text)
            Me.ImageIndex = imageIndex
        End Sub

        Public Property ImageIndex As Integer = -1

        Public Property Value As Object
        Public Property Text As String

        Public Overrides Function ToString() As String
            Return Me.Text
        End Function
    End Class

    Public Class GridEXValueListItemCollection
        Inherits System.Collections.ObjectModel.Collection(Of GridEXValueListItem)

        Public Overloads Function Add(value As Object, text As String) As GridEXValueListItem
            Dim item As New GridEXValueListItem(value, text)
            Me.Add(item)
            Return item
        End Function

        ''' <summary>Fills the list from a data source: one item per record, value and text taken from the members named.</summary>
        Public Sub PopulateValueList(dataSource As Object, valueMember As String, displayMember As String)
            Me.Clear()
            Dim list = TryCast(ListBindingHelper.GetList(dataSource), IList)
            If list Is Nothing Then Return
            Dim props = ListBindingHelper.GetListItemProperties(list)
            Dim vp = props.Find(valueMember, True)
            Dim tp = props.Find(displayMember, True)
            For Each o In list
                Me.Add(If(vp Is Nothing, o, vp.GetValue(o)), Convert.ToString(If(tp Is Nothing, o, tp.GetValue(o))))
            Next
        End Sub
    End Class

End Namespace

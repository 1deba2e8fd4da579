' Stands in for the Janus WinForms controls (not served): UITab and UITabPage on the WinForms TabControl.
' A page whose TabVisible is False is taken out of the TabControl and put back in its place when shown again.
Namespace Windows.UI.Tab

    Public Delegate Sub TabEventHandler(sender As Object, e As TabEventArgs)
    Public Delegate Sub TabCancelEventHandler(sender As Object, e As TabCancelEventArgs)

    Public Class TabEventArgs
        Inherits EventArgs

        Public Sub New(page As UITabPage)
            Me.Page = page
        End Sub

        Public Sub New(page As UITabPage, previousPage As UITabPage)
            Me.Page = page
            Me.PreviousPage = previousPage
        End Sub

        Public ReadOnly Property Page As UITabPage
        Public ReadOnly Property PreviousPage As UITabPage
    End Class

    Public Class TabCancelEventArgs
        Inherits CancelEventArgs

        Public Sub New(page As UITabPage)
            Me.Page = page
        End Sub

        Public ReadOnly Property Page As UITabPage
    End Class

    Public Class UITab
        Inherits TabControl
        Implements ISupportInitialize

        Private ReadOnly m_Pages As New List(Of UITabPage)
        Private m_Moving As Boolean
        Private m_Last As UITabPage

        Public Event SelectedTabChanged As TabEventHandler
        Public Event ChangingSelectedTab As TabCancelEventHandler

        Public Sub New()
            Me.TabPages = New UITabPageCollection(Me)
        End Sub

        ''' <summary>The space kept inside the control's edges (a control's padding, not the tab header's).</summary>
        Public Shadows Property Padding As System.Windows.Forms.Padding
            Get
                Return CType(Me, Control).Padding
            End Get
            Set(value As System.Windows.Forms.Padding)
                CType(Me, Control).Padding = value
            End Set
        End Property

        Public Shadows ReadOnly Property TabPages As UITabPageCollection
        Public Property VisualStyle As TabVisualStyle
        Public Property UseThemes As Boolean
        Public Property FirstTabOffset As Integer
        Public Property TabStripAlignment As TabStripAlignment
        Public Property PageBorder As PageBorder
        Public Property ShowCloseButton As Boolean
        Public Property FlatBorderColor As Color
        Public Property ShowFocusRectangle As Boolean
        Public Property SettingsKey As String
        Public Property PanelFormatStyle As New UIFormatStyle()
        Public Property TabStripFormatStyle As New UIFormatStyle()
        Public Property TabsStateStyles As New UIStateStyles()

        ''' <summary>False hides the tab strip: only the selected page shows.</summary>
        Public Property ShowTabs As Boolean
            Get
                Return Me.Appearance <> TabAppearance.FlatButtons OrElse Me.ItemSize.Height > 1
            End Get
            Set(value As Boolean)
                If value Then
                    Me.Appearance = TabAppearance.Normal
                    Me.SizeMode = TabSizeMode.Normal
                    Me.ItemSize = New Size(0, 18)
                Else
                    Me.Appearance = TabAppearance.FlatButtons
                    Me.SizeMode = TabSizeMode.Fixed
                    Me.ItemSize = New Size(0, 1)
                End If
            End Set
        End Property

        Friend ReadOnly Property AllPages As List(Of UITabPage)
            Get
                Return m_Pages
            End Get
        End Property

        Public Shadows Property SelectedTab As UITabPage
            Get
                Return TryCast(MyBase.SelectedTab, UITabPage)
            End Get
            Set(value As UITabPage)
                If value IsNot Nothing AndAlso value.TabVisible Then MyBase.SelectedTab = value
            End Set
        End Property

        Friend Sub AddPage(page As UITabPage)
            If Not m_Pages.Contains(page) Then m_Pages.Add(page)
            If page.TabVisible AndAlso Not MyBase.TabPages.Contains(page) Then
                m_Moving = True
                MyBase.TabPages.Add(page)
                m_Moving = False
            End If
        End Sub

        Friend Sub RemovePage(page As UITabPage)
            m_Pages.Remove(page)
            If MyBase.TabPages.Contains(page) Then MyBase.TabPages.Remove(page)
        End Sub

        ''' <summary>Shows or hides a page's tab, keeping its place among the pages.</summary>
        Friend Sub SetPageVisible(page As UITabPage, visible As Boolean)
            m_Moving = True
            Try
                If visible Then
                    If MyBase.TabPages.Contains(page) Then Return
                    Dim index = 0
                    For Each p In m_Pages
                        If p Is page Then Exit For
                        If MyBase.TabPages.Contains(p) Then index += 1
                    Next
                    MyBase.TabPages.Insert(index, page)
                ElseIf MyBase.TabPages.Contains(page) Then
                    Dim wasSelected = MyBase.SelectedTab Is page
                    MyBase.TabPages.Remove(page)
                    If wasSelected Then Me.OnSelectedIndexChanged(EventArgs.Empty)
                End If
            Finally
                m_Moving = False
            End Try
        End Sub

        Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            Dim p = TryCast(e.Control, UITabPage)
            If p Is Nothing OrElse m_Moving Then Return
            If Not m_Pages.Contains(p) Then m_Pages.Add(p)
            ' A page hidden before it was added keeps its place but shows no tab.
            If Not p.TabVisible Then Me.SetPageVisible(p, False)
        End Sub

        Protected Overrides Sub OnSelecting(e As TabControlCancelEventArgs)
            MyBase.OnSelecting(e)
            Dim args As New TabCancelEventArgs(TryCast(e.TabPage, UITabPage))
            RaiseEvent ChangingSelectedTab(Me, args)
            e.Cancel = args.Cancel
        End Sub

        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            Dim page = Me.SelectedTab
            If page Is m_Last Then Return
            Dim previous = m_Last
            m_Last = page
            RaiseEvent SelectedTabChanged(Me, New TabEventArgs(page, previous))
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

    End Class

    ''' <summary>All the pages of a UITab, shown or hidden, in their order.</summary>
    Public Class UITabPageCollection
        Implements IEnumerable

        Private ReadOnly m_Tab As UITab

        Friend Sub New(tab As UITab)
            m_Tab = tab
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return m_Tab.AllPages.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As UITabPage
            Get
                Return m_Tab.AllPages(index)
            End Get
        End Property

        Default Public ReadOnly Property Item(key As String) As UITabPage
            Get
                Return m_Tab.AllPages.FirstOrDefault(Function(p) String.Equals(p.Key, key, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(p.Name, key, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property

        Public Sub Add(page As UITabPage)
            m_Tab.AddPage(page)
        End Sub

        Public Sub AddRange(pages As UITabPage())
            For Each p In pages
                m_Tab.AddPage(p)
            Next
        End Sub

        Public Sub Remove(page As UITabPage)
            m_Tab.RemovePage(page)
        End Sub

        Public Sub RemoveAt(index As Integer)
            m_Tab.RemovePage(m_Tab.AllPages(index))
        End Sub

        Public Sub Clear()
            For Each p In m_Tab.AllPages.ToArray()
                m_Tab.RemovePage(p)
            Next
        End Sub

        Public Function Contains(page As UITabPage) As Boolean
            Return m_Tab.AllPages.Contains(page)
        End Function

        Public Function Contains(key As String) As Boolean
            Return Item(key) IsNot Nothing
        End Function

        Public Function IndexOf(page As UITabPage) As Integer
            Return m_Tab.AllPages.IndexOf(page)
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_Tab.AllPages.ToArray().GetEnumerator()
        End Function
    End Class

    Public Class UITabPage
        Inherits TabPage

        Private m_TabVisible As Boolean = True
        Private m_Owner As UITab

        Public Sub New()
            MyBase.New()
            Me.UseVisualStyleBackColor = False
        End Sub

        Public Sub New(text As String)
            MyBase.New(text)
        End Sub

        Public Property Key As String
        Public Property Image As Image
        Public Property PanelFormatStyle As New UIFormatStyle()
        Public Property TabVisualStyle As TabVisualStyle
        Public Property VisualStyle As TabVisualStyle
        Public Property AutoScaleMode As AutoScaleMode

        Public Property TabVisible As Boolean
            Get
                Return m_TabVisible
            End Get
            Set(value As Boolean)
                m_TabVisible = value
                Dim tab = If(TryCast(Me.Parent, UITab), m_Owner)
                If tab IsNot Nothing Then
                    m_Owner = tab
                    tab.SetPageVisible(Me, value)
                End If
            End Set
        End Property

        Public Property Selected As Boolean
            Get
                Dim tab = TryCast(Me.Parent, UITab)
                Return tab IsNot Nothing AndAlso tab.SelectedTab Is Me
            End Get
            Set(value As Boolean)
                Dim tab = TryCast(Me.Parent, UITab)
                If value AndAlso tab IsNot Nothing Then tab.SelectedTab = Me
            End Set
        End Property

        Protected Overrides Sub OnParentChanged(e As EventArgs)
            MyBase.OnParentChanged(e)
            Dim tab = TryCast(Me.Parent, UITab)
            If tab IsNot Nothing Then m_Owner = tab
        End Sub

    End Class

End Namespace

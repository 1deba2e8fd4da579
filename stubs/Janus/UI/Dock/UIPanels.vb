' Stands in for the Janus WinForms controls (not served): the docking panels UIPanelBase, UIPanel, UIPanelGroup
' and UIPanelInnerContainer, on WinForms panels. Dragging, floating and auto-hide are not rebuilt (an auto-hiding panel
' is drawn docked, and slides out on the user's first click into it).
Namespace Windows.UI.Dock

    Public Delegate Sub PanelActionEventHandler(sender As Object, e As PanelActionEventArgs)

    Public Class PanelActionEventArgs
        Inherits EventArgs

        Public Sub New(panel As UIPanelBase)
            Me.Panel = panel
        End Sub

        Public ReadOnly Property Panel As UIPanelBase
    End Class

    Public Class GroupSelectedPanelChangedEventArgs
        Inherits PanelActionEventArgs

        Public Sub New(group As UIPanelGroup, panel As UIPanelBase)
            MyBase.New(panel)
            Me.Group = group
        End Sub

        Public ReadOnly Property Group As UIPanelGroup
    End Class

    Public Class UIPanelBase
        Inherits Panel

        Private m_CaptionVisible As InheritableBoolean = InheritableBoolean.Default
        Protected ReadOnly CaptionLabel As New Label() With {.Dock = DockStyle.Top, .Height = 20, .TextAlign = ContentAlignment.MiddleLeft, .Visible = False}

        Public Sub New()
            Me.Controls.Add(Me.CaptionLabel)
        End Sub

        ''' <summary>Janus writes -1 for a side without a limit; WinForms writes 0.</summary>
        Public Shadows Property MaximumSize As Size
            Get
                Return MyBase.MaximumSize
            End Get
            Set(value As Size)
                MyBase.MaximumSize = New Size(Math.Max(value.Width, 0), Math.Max(value.Height, 0))
            End Set
        End Property

        Public Shadows Property MinimumSize As Size
            Get
                Return MyBase.MinimumSize
            End Get
            Set(value As Size)
                MyBase.MinimumSize = New Size(Math.Max(value.Width, 0), Math.Max(value.Height, 0))
            End Set
        End Property

        Public Property Id As Guid
        Public Property Image As Image
        Public Property Manager As UIPanelManager
        Public Property ActiveCaptionMode As ActiveCaptionMode
        Public Property AllowPanelDrag As InheritableBoolean
        Public Property AllowPanelDrop As InheritableBoolean
        Public Property AllowResize As InheritableBoolean
        Public Property AutoHide As Boolean
        Public Property AutoHideButtonVisible As InheritableBoolean
        Public Property BorderPanel As InheritableBoolean
        Public Property CloseButtonVisible As InheritableBoolean
        Public Property InnerAreaStyle As PanelInnerAreaStyle
        Public Property CaptionStyle As PanelCaptionStyle
        Public Property CaptionFormatStyle As New UIFormatStyle()
        Public Property ActiveCaptionFormatStyle As New UIFormatStyle()
        Public Property InfoTextFormatStyle As New UIFormatStyle()
        Public Property TabStateStyles As New UIStateStyles()
        Public Property FloatingLocation As Point
        Public Property DockSize As Integer
        Friend Property Group As UIPanelGroup

        Public Property CaptionVisible As InheritableBoolean
            Get
                Return m_CaptionVisible
            End Get
            Set(value As InheritableBoolean)
                m_CaptionVisible = value
                Me.UpdateCaption()
            End Set
        End Property

        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(value As String)
                MyBase.Text = value
                Me.CaptionLabel.Text = value
                If TypeOf Me.Parent Is TabPage Then Me.Parent.Text = value
                Me.UpdateCaption()
            End Set
        End Property

        Protected Sub UpdateCaption()
            Me.CaptionLabel.Visible = m_CaptionVisible = InheritableBoolean.True AndAlso Not String.IsNullOrEmpty(Me.Text)
        End Sub

        ''' <summary>Auto-hide is not rebuilt, so a panel left to auto-hide is drawn docked: the user's first click into it
        ''' (the focus entering it) is its sliding out, which Janus reports.</summary>
        Protected Overrides Sub OnEnter(e As EventArgs)
            MyBase.OnEnter(e)
            If Me.AutoHide AndAlso Me.Manager IsNot Nothing Then Me.Manager.RaisePanelAutoHideActiveChanged(Me)
        End Sub

        ''' <summary>Closes the panel: hides it.</summary>
        Public Sub Close()
            Me.Visible = False
        End Sub

    End Class

    Public Class UIPanelInnerContainer
        Inherits Panel
    End Class

    Public Class UIPanel
        Inherits UIPanelBase

        Implements System.ComponentModel.ISupportInitialize


        ' The designer brackets its settings with these; nothing waits on them here.

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit

        End Sub


        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit

        End Sub

        Private m_Inner As UIPanelInnerContainer

        Private m_Closed As Boolean

        ''' <summary>A closed panel is hidden; opening it shows it again. It is open while its form is not yet shown.</summary>
        Public Property Closed As Boolean
            Get
                Return m_Closed
            End Get
            Set(value As Boolean)
                m_Closed = value
                Me.Visible = Not value
                If Me.Group IsNot Nothing Then Me.Group.LayoutPanels()
            End Set
        End Property

        Public Property InnerContainerFormatStyle As New UIFormatStyle()
        Public Property LargeImage As Image

        Public ReadOnly Property ParentGroup As UIPanelGroup
            Get
                Dim p = Me.Parent
                While p IsNot Nothing AndAlso Not TypeOf p Is UIPanelGroup
                    p = p.Parent
                End While
                Return DirectCast(p, UIPanelGroup)
            End Get
        End Property

        ''' <summary>Shows the panel and, in a tab group, selects its tab.</summary>
        Public Sub Activate()
            Me.Visible = True
            If Me.ParentGroup IsNot Nothing Then Me.ParentGroup.SelectedPanel = Me
            Me.Focus()
        End Sub

        Public Property InnerContainer As UIPanelInnerContainer
            Get
                Return m_Inner
            End Get
            Set(value As UIPanelInnerContainer)
                m_Inner = value
                If value IsNot Nothing Then
                    value.Dock = DockStyle.Fill
                    If value.Parent IsNot Me Then Me.Controls.Add(value)
                    value.BringToFront()
                End If
            End Set
        End Property

    End Class

    ''' <summary>A group of panels: shown as tabs (GroupStyle Tab) or stacked top to bottom.</summary>
    Public Class UIPanelGroup
        Inherits UIPanelBase
        Implements System.ComponentModel.ISupportInitialize

        ' The designer brackets its settings with these; nothing waits on them here.
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        ' One row, scrolled by its arrows: Mono's rows of tabs put the second tab beside the first past the edge, cutting captions.
        Private ReadOnly m_Tabs As New PanelTabs() With {.Dock = System.Windows.Forms.DockStyle.Fill, .Visible = False}

        ' Mono's strip, scrolled past its selected tab, keeps that tab placed at its left edge, and scrolls to it when the next
        ' tab is clicked (the strip naming another panel than the one shown): the tabs are placed for the new one first.
        Private Class PanelTabs
            Inherits TabControl
            Protected Overrides Sub OnSelecting(e As TabControlCancelEventArgs)
                MyBase.OnSelecting(e)
                If Not e.Cancel Then Me.UpdateTabSelection(False)
            End Sub
        End Class
        Private m_GroupStyle As PanelGroupStyle = PanelGroupStyle.Tab
        Private m_Selected As UIPanelBase

        Public Event SelectedPanelChanged As PanelActionEventHandler

        Public Sub New()
            Me.Panels = New UIPanelCollection(Me)
            Me.Controls.Add(m_Tabs)
            AddHandler m_Tabs.SelectedIndexChanged, Sub(s, e)
                                                        If m_Tabs.SelectedTab IsNot Nothing AndAlso m_Tabs.SelectedTab.Controls.Count > 0 Then Me.SelectedPanel = TryCast(m_Tabs.SelectedTab.Controls(0), UIPanelBase)
                                                    End Sub
        End Sub

        Public ReadOnly Property Panels As UIPanelCollection
        Public Property StaticGroup As Boolean
        Public Property AutoHideActive As Boolean
        Public Property DockStyle As PanelDockStyle
        Public Property SplitterSize As Integer
        Public Property ShowOutlookNavigatorConfigureMenu As Boolean

        Public Property GroupStyle As PanelGroupStyle
            Get
                Return m_GroupStyle
            End Get
            Set(value As PanelGroupStyle)
                m_GroupStyle = value
                Me.LayoutPanels()
            End Set
        End Property

        Public Property SelectedPanel As UIPanelBase
            Get
                Return m_Selected
            End Get
            Set(value As UIPanelBase)
                If value Is m_Selected Then Return
                m_Selected = value
                Me.ShowSelectedTab()
                RaiseEvent SelectedPanelChanged(Me, New PanelActionEventArgs(value))
                If Me.Manager IsNot Nothing Then Me.Manager.RaiseGroupSelectedPanelChanged(Me, value)
            End Set
        End Property

        ''' <summary>Brings the selected panel's tab to the front, where it has one.</summary>
        Private Sub ShowSelectedTab()
            If m_Selected IsNot Nothing AndAlso m_Tabs.TabPages.Contains(TryCast(m_Selected.Parent, TabPage)) Then m_Tabs.SelectedTab = DirectCast(m_Selected.Parent, TabPage)
        End Sub

        ''' <summary>Places the member panels: tiled (the longest filling the rest, the others keeping their lengths
        ''' on either side of it), or a captioned tab each for the open ones (Tab and the other styles).</summary>
        Friend Sub LayoutPanels()
            Me.SuspendLayout()
            ' Hidden first, so the focus doesn't move into it while its pages go (Mono's TabControl reads a stale selected tab).
            m_Tabs.Visible = False
            m_Tabs.TabPages.Clear()
            Dim list = Me.Panels.Cast(Of UIPanelBase)().ToList()
            If m_GroupStyle <> PanelGroupStyle.HorizontalTiles AndAlso m_GroupStyle <> PanelGroupStyle.VerticalTiles AndAlso list.Count > 1 Then
                For Each p In list
                    Dim page As New TabPage(p.Text)
                    p.Dock = System.Windows.Forms.DockStyle.Fill
                    page.Controls.Add(p)
                    If Not (TypeOf p Is UIPanel AndAlso DirectCast(p, UIPanel).Closed) Then m_Tabs.TabPages.Add(page)
                Next
                Me.ShowSelectedTab()
                m_Tabs.Visible = True
                m_Tabs.BringToFront()
            Else
                Dim fill = list.LastOrDefault(Function(p) p.DockSize = list.Max(Function(q) q.DockSize))
                ' Docked outermost first: those before the filling one from the top (left), those after from the bottom (right).
                For Each p In list.TakeWhile(Function(q) q IsNot fill).Concat(list.SkipWhile(Function(q) q IsNot fill).Skip(1).Reverse()).Concat({fill})
                    If p Is Nothing Then Exit For
                    If p.Parent IsNot Me Then Me.Controls.Add(p)
                    Dim before = list.IndexOf(p) < list.IndexOf(fill)
                    If p Is fill Then
                        p.Dock = System.Windows.Forms.DockStyle.Fill
                    ElseIf m_GroupStyle = PanelGroupStyle.VerticalTiles Then
                        p.Dock = If(before, System.Windows.Forms.DockStyle.Left, System.Windows.Forms.DockStyle.Right)
                        If p.DockSize > 0 Then p.Width = p.DockSize
                    Else
                        p.Dock = If(before, System.Windows.Forms.DockStyle.Top, System.Windows.Forms.DockStyle.Bottom)
                        If p.DockSize > 0 Then p.Height = p.DockSize
                    End If
                    p.BringToFront()
                Next
            End If
            Me.CaptionLabel.SendToBack()
            Me.ResumeLayout()
            If m_Selected Is Nothing AndAlso list.Count > 0 Then m_Selected = list(0)
        End Sub

    End Class

    Public Class UIPanelCollection
        Inherits System.Collections.ObjectModel.Collection(Of UIPanelBase)

        Private ReadOnly m_Owner As Object

        Friend Sub New(owner As Object)
            m_Owner = owner
        End Sub

        Default Public Overloads ReadOnly Property Item(key As String) As UIPanelBase
            Get
                Return Me.FirstOrDefault(Function(p) String.Equals(p.Name, key, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(p.Text, key, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property

        Protected Overrides Sub InsertItem(index As Integer, item As UIPanelBase)
            MyBase.InsertItem(index, item)
            Dim g = TryCast(m_Owner, UIPanelGroup)
            If g IsNot Nothing Then
                item.Manager = g.Manager
                item.Group = g
                g.LayoutPanels()
            End If
            Dim m = TryCast(m_Owner, UIPanelManager)
            If m IsNot Nothing Then m.PanelAdded(item)
        End Sub

        Public Sub AddRange(panels As UIPanelBase())
            For Each p In panels
                Me.Add(p)
            Next
        End Sub
    End Class

End Namespace

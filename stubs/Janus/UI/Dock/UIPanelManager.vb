' Stands in for the Janus WinForms controls (not served): UIPanelManager, which docks its panels in its container
' from the panel information the designer gives, and its tabbed MDI (UIMdiTabGroup, UIMdiChildTab): each MDI child
' form gets a tab on a strip at the top of the MDI parent and fills the MDI area.
Namespace Windows.UI.Dock

    Public Delegate Sub GroupSelectedPanelChangedEventHandler(sender As Object, e As GroupSelectedPanelChangedEventArgs)
    Public Delegate Sub MdiTabMouseEventHandler(sender As Object, e As MdiTabMouseEventArgs)

    Public Class MdiTabMouseEventArgs
        Inherits MouseEventArgs

        Public Sub New(tab As UIMdiChildTab, e As MouseEventArgs)
            MyBase.New(e.Button, e.Clicks, e.X, e.Y, e.Delta)
            Me.Tab = tab
        End Sub

        Public ReadOnly Property Tab As UIMdiChildTab
    End Class

    Public Class PanelPadding
        Public Property Left As Integer
        Public Property Top As Integer
        Public Property Right As Integer
        Public Property Bottom As Integer

        Public Property All As Integer
            Get
                Return If(Me.Left = Me.Top AndAlso Me.Top = Me.Right AndAlso Me.Right = Me.Bottom, Me.Left, -1)
            End Get
            Set(value As Integer)
                Me.Left = value : Me.Top = value : Me.Right = value : Me.Bottom = value
            End Set
        End Property
    End Class

    Public Class PanelSettings
        Public Property ActiveCaptionFormatStyle As New UIFormatStyle()
        Public Property CaptionFormatStyle As New UIFormatStyle()
        Public Property DarkCaptionFormatStyle As New UIFormatStyle()
        Public Property LightCaptionFormatStyle As New UIFormatStyle()
        Public Property InfoTextFormatStyle As New UIFormatStyle()
        Public Property InnerContainerFormatStyle As New UIFormatStyle()
        Public Property TabStateStyles As New UIStateStyles()
        Public Property BorderCaptionColor As Color
        Public Property BorderPanelColor As Color
        Public Property CaptionHeight As Integer
        Public Property ImageSize As Size
        Public Property LargeImageSize As Size
        Public Property MinimumSize As Size
        Public Property ActiveCaptionMode As ActiveCaptionMode
        Public Property CaptionStyle As PanelCaptionStyle
        Public Property CaptionDoubleClickAction As CaptionDoubleClickAction
        Public Property PanelVisualStyle As PanelVisualStyle
        Public Property AutoHideButtonVisible As Boolean
        Public Property BorderCaption As Boolean
        Public Property BorderPanel As Boolean
        Public Property CaptionVisible As Boolean
        Public Property CloseButtonVisible As Boolean
    End Class

    Public Class TabbedMdiSettings
        Public Property TabStateStyles As New UIStateStyles()
        Public Property TabStripFormatStyle As New UIFormatStyle()
        Public Property GroupOrientation As MdiGroupOrientation = MdiGroupOrientation.Vertical
        Public Property ScrollButtons As TabScrollButtons
        Public Property ShowCloseButton As Boolean
        Public Property ShowCloseButtonOnSelectedTab As Boolean
        Public Property UseThemes As Boolean
        Public Property VisualStyle As PanelVisualStyle
        Public Property AllowDrag As Boolean
        Public Property BorderColor As Color
        Public Property DockingStyleMode As DockingStyleMode
    End Class

    Public Class UIPanelManager
        Inherits Component
        Implements ISupportInitialize

        Private Class DockInfo
            Public Id As Guid
            Public ParentId As Guid
            Public DockStyle As PanelDockStyle = PanelDockStyle.Fill
            Public GroupStyle As PanelGroupStyle
            Public HasGroupStyle As Boolean
            Public Size As Size
            Public Length As Integer
            Public Visible As Boolean = True
        End Class

        Private ReadOnly m_Info As New Dictionary(Of Guid, DockInfo)
        Private m_Container As Control
        Private m_TabbedMdi As Boolean
        Private ReadOnly m_Groups As New List(Of UIMdiTabGroup)
        Private m_Strip As ToolStrip

        Public Event GroupSelectedPanelChanged As GroupSelectedPanelChangedEventHandler
        Public Event MdiTabMouseDown As MdiTabMouseEventHandler
        Public Event PanelAutoHideActiveChanged As PanelActionEventHandler

        Public Sub New()
            Me.Panels = New UIPanelCollection(Me)
        End Sub

        Public Sub New(container As IContainer)
            Me.New()
            container.Add(Me)
        End Sub

        Public ReadOnly Property Panels As UIPanelCollection
        Public Property DefaultPanelSettings As New PanelSettings()
        Public Property TabbedMdiSettings As New TabbedMdiSettings()
        Public Property PanelPadding As New PanelPadding()
        Public Property TabStripFormatStyle As New UIFormatStyle()
        Public Property AllowAutoHideAnimation As Boolean
        Public Property AllowPanelDrag As Boolean
        Public Property AllowPanelDrop As Boolean
        Public Property BackColorResizeBar As Color
        Public Property BackColorSplitter As Color
        Public Property BackColorGradientSplitter As Color
        Public Property BackColorGradientResizeBar As Color
        Public Property BackColorGradientAutoHideStrip As Color
        Public Property BackColorAutoHideStrip As Color
        Public Property BuiltInTextsData As String
        Public Property DockingStyleMode As DockingStyleMode
        Public Property ShowAutoHidePanelsOnClick As Boolean
        Public Property SplitterSize As Integer
        Public Property Tag As Object
        Public Property UseThemes As Boolean
        Public Property VisualStyle As PanelVisualStyle

        Public Property ContainerControl As Control
            Get
                Return m_Container
            End Get
            Set(value As Control)
                If m_Container IsNot Nothing Then RemoveHandler m_Container.ControlAdded, AddressOf ContainerControlAdded
                m_Container = value
                If value IsNot Nothing Then AddHandler value.ControlAdded, AddressOf ContainerControlAdded
                Me.HookMdi()
            End Set
        End Property

        ''' <summary>A control docked to fill the container, added after the panels, takes the room they leave.</summary>
        Private Sub ContainerControlAdded(sender As Object, e As ControlEventArgs)
            If e.Control.Dock = DockStyle.Fill AndAlso Not TypeOf e.Control Is UIPanelBase Then e.Control.BringToFront()
        End Sub

        Public Property TabbedMdi As Boolean
            Get
                Return m_TabbedMdi
            End Get
            Set(value As Boolean)
                m_TabbedMdi = value
                Me.HookMdi()
            End Set
        End Property

        Friend Sub PanelAdded(panel As UIPanelBase)
            panel.Manager = Me
            Dim g = TryCast(panel, UIPanelGroup)
            If g IsNot Nothing Then
                For Each p As UIPanelBase In g.Panels
                    p.Manager = Me
                Next
            End If
        End Sub

        Friend Sub RaiseGroupSelectedPanelChanged(group As UIPanelGroup, panel As UIPanelBase)
            RaiseEvent GroupSelectedPanelChanged(Me, New GroupSelectedPanelChangedEventArgs(group, panel))
        End Sub

        Friend Sub RaisePanelAutoHideActiveChanged(panel As UIPanelBase)
            RaiseEvent PanelAutoHideActiveChanged(Me, New PanelActionEventArgs(panel))
        End Sub

#Region "Panel information from the designer"

        Public Sub BeginPanelInfo()
            m_Info.Clear()
        End Sub

        Public Sub AddDockPanelInfo(id As Guid, dockStyle As PanelDockStyle, size As Size, visible As Boolean)
            m_Info(id) = New DockInfo With {.Id = id, .DockStyle = dockStyle, .Size = size, .Visible = visible}
        End Sub

        Public Sub AddDockPanelInfo(id As Guid, groupStyle As PanelGroupStyle, dockStyle As PanelDockStyle, showCaption As Boolean, size As Size, visible As Boolean)
            m_Info(id) = New DockInfo With {.Id = id, .GroupStyle = groupStyle, .HasGroupStyle = True, .DockStyle = dockStyle, .Size = size, .Visible = visible}
        End Sub

        Public Sub AddDockPanelInfo(id As Guid, parentId As Guid, length As Integer, visible As Boolean)
            m_Info(id) = New DockInfo With {.Id = id, .ParentId = parentId, .Length = length, .Visible = visible}
        End Sub

        Public Sub AddFloatingPanelInfo(id As Guid, location As Point, size As Size, visible As Boolean)
        End Sub

        Public Sub AddFloatingPanelInfo(id As Guid, parentId As Guid, length As Integer, visible As Boolean)
        End Sub

        Public Sub AddFloatingPanelInfo(id As Guid, groupStyle As PanelGroupStyle, showCaption As Boolean, location As Point, size As Size, visible As Boolean)
        End Sub

        ''' <summary>Docks the panels in the container as the information says; the Fill panel takes the rest.</summary>
        Public Sub EndPanelInfo()
            If m_Container Is Nothing Then Return
            m_Container.SuspendLayout()
            Dim fills As New List(Of Control)
            For Each p As UIPanelBase In Me.Panels
                Dim info As DockInfo = Nothing
                m_Info.TryGetValue(p.Id, info)
                Dim g = TryCast(p, UIPanelGroup)
                If g IsNot Nothing Then
                    For Each child As UIPanelBase In g.Panels
                        Dim ci As DockInfo = Nothing
                        If m_Info.TryGetValue(child.Id, ci) Then
                            child.DockSize = ci.Length
                            child.Visible = ci.Visible
                        End If
                    Next
                    If info IsNot Nothing AndAlso info.HasGroupStyle AndAlso g.GroupStyle = PanelGroupStyle.Tab Then g.GroupStyle = info.GroupStyle
                    ' The designer gives each member of a tiled group its length; a tab's members have none (-1).
                    If g.GroupStyle = PanelGroupStyle.Tab AndAlso g.Panels.Count > 1 AndAlso g.Panels.All(Function(c) c.DockSize > 0) Then g.GroupStyle = PanelGroupStyle.HorizontalTiles
                    g.LayoutPanels()
                End If
                If p.Parent IsNot m_Container Then m_Container.Controls.Add(p)
                Dim ds = If(info Is Nothing, PanelDockStyle.Fill, info.DockStyle)
                Select Case ds
                    Case PanelDockStyle.Top : p.Dock = DockStyle.Top : p.Height = info.Size.Height
                    Case PanelDockStyle.Bottom : p.Dock = DockStyle.Bottom : p.Height = info.Size.Height
                    Case PanelDockStyle.Left : p.Dock = DockStyle.Left : p.Width = info.Size.Width
                    Case PanelDockStyle.Right : p.Dock = DockStyle.Right : p.Width = info.Size.Width
                    Case Else : p.Dock = DockStyle.Fill : fills.Add(p)
                End Select
                If info IsNot Nothing Then p.Visible = info.Visible
                ' A group with no panels shows nothing and takes no room.
                If g IsNot Nothing AndAlso g.Panels.Count = 0 Then p.Visible = False
                p.SendToBack()
            Next
            For Each f In fills
                f.BringToFront()
            Next
            m_Container.ResumeLayout()
        End Sub

#End Region

#Region "Tabbed MDI"

        Public ReadOnly Property MdiTabGroups As UIMdiTabGroup()
            Get
                Me.SyncMdiTabs()
                Return m_Groups.Where(Function(g) g.Tabs.Count > 0 OrElse g Is m_Groups(0)).ToArray()
            End Get
        End Property

        Private Sub HookMdi()
            Dim f = TryCast(m_Container, Form)
            If Not m_TabbedMdi OrElse f Is Nothing OrElse m_Strip IsNot Nothing Then Return
            If m_Groups.Count = 0 Then m_Groups.Add(New UIMdiTabGroup(Me))
            m_Strip = New ToolStrip() With {.Dock = DockStyle.Top, .GripStyle = ToolStripGripStyle.Hidden}
            f.Controls.Add(m_Strip)
            ' Each child is a tab filling the MDI area, without a border of its own.
            AddHandler f.MdiChildActivate, Sub(s, e)
                                               Dim child = f.ActiveMdiChild
                                               If child IsNot Nothing Then
                                                   child.FormBorderStyle = FormBorderStyle.None
                                                   child.Dock = DockStyle.Fill
                                               End If
                                               Me.SyncMdiTabs()
                                           End Sub
        End Sub

        ''' <summary>Puts a tab for each open MDI child in a group and drops the tabs of closed ones; redraws the strip.</summary>
        Friend Sub SyncMdiTabs()
            If m_Groups.Count = 0 Then m_Groups.Add(New UIMdiTabGroup(Me))
            Dim f = TryCast(m_Container, Form)
            Dim children = If(f Is Nothing OrElse Not f.IsMdiContainer, New Form() {}, f.MdiChildren)
            For Each g In m_Groups
                g.Tabs.RemoveAll(Function(t) Not children.Contains(t.Form))
            Next
            For Each c In children
                If Not m_Groups.Any(Function(g) g.Tabs.Any(Function(t) t.Form Is c)) Then
                    m_Groups(0).Tabs.Add(New UIMdiChildTab(c, m_Groups(0)))
                    AddHandler c.FormClosed, Sub(s, e) f.BeginInvoke(New MethodInvoker(AddressOf Me.SyncMdiTabs))
                End If
            Next
            If m_Strip Is Nothing Then Return
            m_Strip.Items.Clear()
            For Each g In m_Groups
                If m_Strip.Items.Count > 0 AndAlso g.Tabs.Count > 0 Then m_Strip.Items.Add(New ToolStripSeparator())
                For Each t In g.Tabs
                    Dim tab = t
                    Dim b As New ToolStripButton(t.Form.Text) With {.Checked = f.ActiveMdiChild Is t.Form}
                    AddHandler b.MouseDown, Sub(s, e)
                                                If e.Button = MouseButtons.Left Then tab.Form.Activate()
                                                RaiseEvent MdiTabMouseDown(Me, New MdiTabMouseEventArgs(tab, e))
                                            End Sub
                    m_Strip.Items.Add(b)
                Next
            Next
        End Sub

        Public Function FindMdiTab(form As Form) As UIMdiChildTab
            Me.SyncMdiTabs()
            For Each g In m_Groups
                For Each t In g.Tabs
                    If t.Form Is form Then Return t
                Next
            Next
            Return Nothing
        End Function

        Public Function NewMdiTabGroup(tab As UIMdiChildTab) As UIMdiTabGroup
            Dim g As New UIMdiTabGroup(Me)
            m_Groups.Add(g)
            If tab IsNot Nothing Then tab.MoveTo(g)
            Return g
        End Function

        Friend Sub TabMoved()
            m_Groups.RemoveAll(Function(g) g.Tabs.Count = 0 AndAlso g IsNot m_Groups(0))
            Me.SyncMdiTabs()
        End Sub

#End Region

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

    End Class

    Public Class UIMdiTabGroup
        Private ReadOnly m_Manager As UIPanelManager

        Friend Sub New(manager As UIPanelManager)
            m_Manager = manager
        End Sub

        Friend ReadOnly Property Tabs As New List(Of UIMdiChildTab)

        Public ReadOnly Property MdiTabs As UIMdiChildTab()
            Get
                Return Me.Tabs.ToArray()
            End Get
        End Property

        Public ReadOnly Property Manager As UIPanelManager
            Get
                Return m_Manager
            End Get
        End Property
    End Class

    Public Class UIMdiChildTab
        Friend Sub New(form As Form, group As UIMdiTabGroup)
            Me.Form = form
            Me.Group = group
        End Sub

        Public ReadOnly Property Form As Form
        Public Property Group As UIMdiTabGroup

        Public ReadOnly Property Text As String
            Get
                Return Me.Form.Text
            End Get
        End Property

        Public Sub MoveTo(group As UIMdiTabGroup)
            If group Is Nothing OrElse group Is Me.Group Then Return
            Me.Group.Tabs.Remove(Me)
            group.Tabs.Add(Me)
            Me.Group = group
            group.Manager.TabMoved()
        End Sub
    End Class

End Namespace

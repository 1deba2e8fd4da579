Imports System.ComponentModel

Public Class FENSALIXContextMenuForWinForms
    Inherits FENSALIXMenu
    Private WithEvents m_Menu As ContextMenuStrip
    Private WithEvents m_MenuItems As ToolStripItemCollection

    Public Sub New(ByVal MenuControl As ContextMenuStrip)
        m_Menu = MenuControl
        m_Menu.Font = BrivaBexStandardAppearanceLibrary.GetScaledDefaultFont
        m_MenuItems = m_Menu.Items
    End Sub

    ''' <summary>
    ''' Used for submenus; no ContextMenuStrip is attached, so this instance never handles Opening
    ''' or Opened itself.
    ''' </summary>
    Public Sub New(ByVal MenuItems As ToolStripItemCollection)
        m_MenuItems = MenuItems
    End Sub

    Public Overrides Sub AddItem(ByVal Command As BrivaBex.ICCCCommand)
        m_MenuItems.Add(New FENSALIXMenuCommandToolstrip(Command))
    End Sub
    Public Overrides Sub AddTextboxItem(ByVal Command As BrivaBex.ICCCCommandWithValue)
        m_MenuItems.Add(New FENSALIXMenuCommandToolstripTextbox(Command))
    End Sub

    Public Overrides Sub AddSeparator()
        m_MenuItems.Add(New ToolStripSeparator)
    End Sub

    Public Overrides Function AddSubmenu(ByVal Caption As String, ByVal Icon As System.Drawing.Image) As FENSALIXMenu
        Dim m As New ToolStripMenuItem(Caption, Icon)
        m_MenuItems.Add(m)
        ' With no room on its menu's right, Mono moves a submenu back onto the screen over the menu: it opens on the
        ' menu's left instead, as in Windows (laid out again first: Mono counts an item's shortcut keys in the width only
        ' once the item is placed on the submenu, by the first layout).
        AddHandler m.DropDown.Opening, Sub()
                                           m.DropDown.PerformLayout()
                                           If m.Owner.Right + m.DropDown.Width > SystemInformation.VirtualScreen.Right Then m.DropDown.Left = Math.Max(0, m.Owner.Left - m.DropDown.Width)
                                       End Sub
        Return New FENSALIXContextMenuForWinForms(m.DropDownItems)
    End Function

    ''' <summary>
    ''' Listeners run first so that command changes they make are picked up when the items refresh
    ''' below.
    ''' </summary>
    Private Sub m_Menu_Opening(ByVal sender As Object, ByVal e As CancelEventArgs) Handles m_Menu.Opening
        Me.OnOpening(e)

        ' Only top-level items and their direct submenu items are refreshed; deeper nested
        ' submenus are not.
        For Each mi As ToolStripItem In m_MenuItems
            Dim CurrentCommand As ICCCCommandButton = Nothing
            Dim MenuItemToolstrip As ToolStripMenuItem = TryCast(mi, ToolStripMenuItem)
            If Not MenuItemToolstrip Is Nothing Then
                For Each jmiSub As ToolStripItem In MenuItemToolstrip.DropDownItems
                    CurrentCommand = TryCast(jmiSub, ICCCCommandButton)
                    If Not CurrentCommand Is Nothing Then
                        CurrentCommand.SetProperties()
                    End If
                Next
            End If
            CurrentCommand = TryCast(mi, ICCCCommandButton)
            If Not CurrentCommand Is Nothing Then
                CurrentCommand.SetProperties()
            End If
        Next

    End Sub

    ''' <summary>
    ''' ToolStripItem.Visible reads False while its strip is not shown, so separators are tidied on
    ''' Opened, after SetProperties has set item visibility.
    ''' </summary>
    Private Sub m_Menu_Opened(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_Menu.Opened
        HideDuplicateSeparators()
        If m_Closer Is Nothing Then m_Closer = New MenuCloser(m_Menu) : Application.AddMessageFilter(m_Closer)
    End Sub

    Private m_Closer As MenuCloser

    Private Sub m_Menu_Closed(ByVal sender As Object, ByVal e As ToolStripDropDownClosedEventArgs) Handles m_Menu.Closed
        Application.RemoveMessageFilter(m_Closer)
        m_Closer = Nothing
    End Sub

    ''' <summary>
    ''' Closes the menu on a click outside it and its submenus, or on Escape with no submenu open, as Windows does.
    ''' Mono's message loop closes a submenu once shown (on such a click, or as the mouse moves on to another item)
    ''' without handing the keyboard back to its menu, which then stayed open through clicks outside and Escape.
    ''' </summary>
    Private Class MenuCloser
        Implements IMessageFilter
        Private ReadOnly m_Menu As ToolStripDropDown

        Public Sub New(ByVal Menu As ToolStripDropDown)
            m_Menu = Menu
        End Sub

        Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
            If Not m_Menu.Visible Then Return False
            If (m.Msg = &H201 OrElse m.Msg = &H204 OrElse m.Msg = &H207) AndAlso Not IsOver(m_Menu) Then m_Menu.Close(ToolStripDropDownCloseReason.AppClicked)
            If m.Msg = &H100 AndAlso m.WParam.ToInt32() = Keys.Escape AndAlso Not m_Menu.Items.OfType(Of ToolStripMenuItem).Any(Function(i) i.HasDropDownItems AndAlso i.DropDown.Visible) Then
                m_Menu.Close(ToolStripDropDownCloseReason.Keyboard)
                Return True
            End If
            Return False
        End Function

        Private Shared Function IsOver(ByVal Menu As ToolStripDropDown) As Boolean
            Return Menu.Visible AndAlso (Menu.Bounds.Contains(Control.MousePosition) OrElse Menu.Items.OfType(Of ToolStripMenuItem).Any(Function(i) i.HasDropDownItems AndAlso IsOver(i.DropDown)))
        End Function
    End Class

    Protected Sub HideDuplicateSeparators()
        'Now go through and remove all duplicate separators
        Dim DuplicateSep As Boolean = False
        For Each mi As ToolStripItem In m_MenuItems
            Dim Sep As ToolStripSeparator = TryCast(mi, ToolStripSeparator)
            If Not Sep Is Nothing Then
                ' Reset first so that a separator hidden on an earlier opening can show again.
                Sep.Visible = True
            End If
            ' Hidden items are skipped, so a separator that follows another visible separator,
            ' with only hidden items between them, is hidden.
            If mi.Visible Then
                If Not Sep Is Nothing Then
                    If DuplicateSep Then
                        Sep.Visible = False
                    End If
                    DuplicateSep = True
                Else
                    DuplicateSep = False
                End If
            End If
        Next

        'remove any separators at the end of the list
        If m_MenuItems.Count > 0 Then
            ' Hides the last visible item if it is a separator; the pass above already ensures no
            ' two visible separators are adjacent.
            For i As Integer = m_MenuItems.Count - 1 To 0 Step -1
                Dim mi As ToolStripItem = m_MenuItems(i)
                If mi.Visible Then
                    Dim Sep As ToolStripSeparator = TryCast(mi, ToolStripSeparator)
                    If Not Sep Is Nothing Then
                        Sep.Visible = False
                    End If
                    Exit For
                End If
            Next
        End If
        'remove any separators at the start of the list
        If m_MenuItems.Count > 0 Then
            ' The same check from the top, so the menu never starts with a separator.
            For i As Integer = 0 To m_MenuItems.Count - 1
                Dim mi As ToolStripItem = m_MenuItems(i)
                If mi.Visible Then
                    Dim Sep As ToolStripSeparator = TryCast(mi, ToolStripSeparator)
                    If Not Sep Is Nothing Then
                        Sep.Visible = False
                    End If
                    Exit For
                End If
            Next
        End If
    End Sub

End Class

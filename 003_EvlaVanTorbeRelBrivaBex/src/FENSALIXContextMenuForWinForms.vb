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
    End Sub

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

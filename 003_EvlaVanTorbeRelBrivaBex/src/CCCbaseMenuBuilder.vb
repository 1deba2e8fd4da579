' Base for classes that fill a FENSALIXMenu with commands. A caller hands the menu to Initialise
' and then calls BuildMenu, whose override adds entries through the Add members. Each command is
' first passed to InitialiseCommand, and the menu's Opening event is forwarded to MenuOpening.
Imports System.ComponentModel

Public MustInherit Class CCCbaseMenuBuilder

    Public MustOverride Sub BuildMenu()

    Protected MustOverride Sub InitialiseCommand(ByVal Command As ICCCCommand)

    Private WithEvents m_Menu As FENSALIXMenu

    ''' <summary>
    ''' Must run before BuildMenu or any Add call, since those use Menu. Assigning the WithEvents
    ''' field also moves the Opening handler onto this menu.
    ''' </summary>
    Public Sub Initialise(ByVal Menu As FENSALIXMenu)
        m_Menu = Menu
    End Sub

    Protected ReadOnly Property Menu() As FENSALIXMenu
        Get
            Return m_Menu
        End Get
    End Property

    Protected Overridable Sub AddItem(ByVal Command As ICCCCommand)
        ' The command is set up before the menu item built from it reads its properties.
        InitialiseCommand(Command)
        Menu.AddItem(Command)
    End Sub

    Protected Overridable Sub AddTextboxItem(ByVal Command As BrivaBex.ICCCCommandWithValue)
        InitialiseCommand(Command)
        Menu.AddTextboxItem(Command)
    End Sub

    Protected Sub AddSeparator()
        Menu.AddSeparator()
    End Sub

    ''' <summary>
    ''' Items added to the returned submenu go straight to it and do not pass through
    ''' InitialiseCommand.
    ''' </summary>
    Protected Function AddSubMenu(ByVal Caption As String, ByVal Icon As System.Drawing.Image) As FENSALIXMenu
        Return Menu.AddSubmenu(Caption, Icon)
    End Function

    Private Sub m_Menu_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles m_Menu.Opening
        MenuOpening(e)
    End Sub
    ''' <summary>
    ''' Does nothing by default. An override can set e.Cancel to keep the menu from opening.
    ''' </summary>
    Protected Overridable Sub MenuOpening(ByVal e As CancelEventArgs)
    End Sub
End Class

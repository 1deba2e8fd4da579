''' <summary> Change the way the grid shows, to flat A-Z List, or show By Category </summary>
Public Class CCCSortAZCommand
  Inherits BrivaBex.CCCbaseGridCommand

  ''' <summary>
  ''' The A-Z and category commands act as a pair: executing one disables itself and enables the
  ''' other.
  ''' </summary>
  Public Sub New()
    Me.New("Sort By Name")
  End Sub

  Public Sub New(ByVal CommandDescription As String)
    MyBase.New()
    SetProperties("Sort A-Z", _
                  CommandDescription, _
                  BrivaBexResourcesLibrary.SortAsc, _
                  New Keys() {})
    ' A-Z starts disabled, so only Categories is enabled at first.
    Me.IsEnabled = False
  End Sub

  Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)
    'Enable the other Flag
    Dim cmd As CCCSortByCategoryCommand = TryCast(Me.Grid.GetCommands(True).FindCommand(GetType(CCCSortByCategoryCommand)), CCCSortByCategoryCommand)
    ' This requires a CCCSortByCategoryCommand in the grid's commands. If there is none, cmd is
    ' Nothing and this line throws.
    cmd.IsEnabled = True
    'Disable this command
    Me.IsEnabled = False
  End Sub

End Class

Public Class CCCSortByCategoryCommand
  Inherits BrivaBex.CCCbaseGridCommand

  Public Sub New()
    Me.New("Show By Category")
  End Sub

  Public Sub New(ByVal CommandDescription As String)
    MyBase.New()
    SetProperties("Categories", _
                  CommandDescription, _
                  BrivaBexResourcesLibrary.Categories, _
                  New Keys() {})
  End Sub

  Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)
    'Enable the other Flag
    Dim cmd As CCCSortAZCommand = TryCast(Me.Grid.GetCommands(True).FindCommand(GetType(CCCSortAZCommand)), CCCSortAZCommand)
    ' This requires a CCCSortAZCommand in the grid's commands. If there is none, cmd is Nothing
    ' and this line throws.
    cmd.IsEnabled = True
    'Disable this command
    Me.IsEnabled = False
  End Sub

End Class

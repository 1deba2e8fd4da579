''' <summary>
''' The program's tab control: a Janus UITab. BrivaBexStandardAppearanceLibrary gives it the
''' standard tab colours with the other UITab controls.
''' </summary>
<System.ComponentModel.Description("Tab control")>
Public Class FENSALIXTab
    Inherits Janus.Windows.UI.Tab.UITab

End Class

' Menu that builder code fills without knowing the control behind it. CreateMenu picks the
' concrete subclass from the control's type. Subclasses implement the Add members and call
' OnOpening to raise Opening.
Imports System.ComponentModel

Public MustInherit Class FENSALIXMenu

    Public MustOverride Sub AddItem(ByVal Command As BrivaBex.ICCCCommand)
    Public MustOverride Sub AddTextboxItem(ByVal Command As BrivaBex.ICCCCommandWithValue)
    Public MustOverride Sub AddSeparator()
    Public MustOverride Function AddSubmenu(ByVal Caption As String, ByVal Icon As System.Drawing.Image) As FENSALIXMenu

    Public Shared Function CreateMenu(ByVal MenuControl As Object) As FENSALIXMenu
        If TypeOf MenuControl Is ContextMenuStrip Then
            Return New FENSALIXContextMenuForWinForms(TryCast(MenuControl, ContextMenuStrip))
        Else
            ' Only a ContextMenuStrip is supported. Any other object, including Nothing, throws.
            Throw New VallaDor.FENSALIXTechnicalException("Menu type not supported")
        End If
    End Function

    Public Event Opening As CancelEventHandler

    Public Overridable Sub OnOpening(ByVal e As CancelEventArgs)
        RaiseEvent Opening(Me, e)
    End Sub
End Class

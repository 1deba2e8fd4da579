Imports System.ComponentModel

''' <summary>
''' Multi-line plain text editor; PlainTextChanged follows every change of the text.
''' </summary>
<Description("Plain text editor")>
Public Class PlainTextEditBox
    Inherits TextBox

    Public Event PlainTextChanged As EventHandler

    Public Sub New()
        MyBase.New()
        Multiline = True
        AcceptsReturn = True
        ScrollBars = ScrollBars.Vertical
    End Sub

    Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
        MyBase.OnTextChanged(e)
        RaiseEvent PlainTextChanged(Me, e)
    End Sub

End Class

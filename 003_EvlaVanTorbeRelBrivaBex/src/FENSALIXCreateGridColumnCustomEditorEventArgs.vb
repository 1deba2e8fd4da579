Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Asks the handler for a custom editor for one editable column of a grid: the handler sets
''' EditableColumnCustomEditor, or leaves it Nothing for the built-in editor.
''' </summary>
Public Class FENSALIXCreateGridColumnCustomEditorEventArgs
    Inherits EventArgs

    Public Delegate Sub FENSALIXCreateGridColumnCustomEditorEventHandler(ByVal sender As Object, ByVal e As FENSALIXCreateGridColumnCustomEditorEventArgs)

    Public Sub New(ByVal EditableColumnCustomEditor As FENSALIXGridColumnCustomEditor, ByVal Grid As Janus.Windows.GridEX.GridEX, ByVal EditableColumnName As String, ByVal EditableAvailableColumn As ICCCAvailableColumn)
        MyBase.New()
        Me.EditableColumnCustomEditor = EditableColumnCustomEditor
        Me.Grid = Grid
        Me.EditableColumnName = EditableColumnName
        Me.EditableAvailableColumn = EditableAvailableColumn
    End Sub

    Public Property EditableColumnCustomEditor As FENSALIXGridColumnCustomEditor
    Public ReadOnly Property Grid As Janus.Windows.GridEX.GridEX
    Public ReadOnly Property EditableColumnName As String
    Public ReadOnly Property EditableAvailableColumn As ICCCAvailableColumn

End Class

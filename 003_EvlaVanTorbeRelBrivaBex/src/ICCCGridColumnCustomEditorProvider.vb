''' <summary>
''' Contract for supplying custom grid column editors: build one from creation arguments, and expose
''' the list it holds.
''' </summary>
Public Interface ICCCGridColumnCustomEditorProvider
    Function GetGridColumnCustomEditor(e As FENSALIXCreateGridColumnCustomEditorEventArgs) As FENSALIXGridColumnCustomEditor
    ReadOnly Property GridColumnCustomEditorList As List(Of FENSALIXGridColumnCustomEditor)
End Interface

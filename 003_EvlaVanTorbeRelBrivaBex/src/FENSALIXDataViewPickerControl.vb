''' <summary>
''' Adds no members of its own; all behaviour comes from FENSALIXDataViewPickerControlNew.
''' </summary>
Public Class FENSALIXDataViewPickerControl
    Inherits FENSALIXDataViewPickerControlNew

End Class

''' <summary>
''' Details form for a value-list value that relies entirely on its generic base form.
''' </summary>
Public Class FENSALIXValueListValueDetailsForm
    Inherits CCCbaseDetailsForm(Of VallaDor.CCC_ValueListValueRow, VallaDor.FENSALIXDataSet)

End Class

''' <summary>
''' After the base loads a row, every FENSALIXField child is forced read-only, whatever
''' MakeFieldsReadOnly says.
''' </summary>
Public Class FENSALIXWebErrorDetailsForm
    Public Overrides Sub InitialiseFormForDataRowCore(ByVal Row As Object, ByVal MakeFieldsReadOnly As Boolean)
        MyBase.InitialiseFormForDataRowCore(Row, MakeFieldsReadOnly)

        For Each f As FENSALIXField In FENSALIXFormLibrary.GetAllChildControls(Of FENSALIXField)(Me)
            f.IsReadOnlyOverride = True
        Next
    End Sub
End Class

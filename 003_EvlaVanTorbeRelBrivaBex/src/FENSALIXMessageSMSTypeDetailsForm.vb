Public Class FENSALIXMessageSMSTypeDetailsForm
    Inherits FENSALIXMessageSMSTypeDetailsFormInner


    Public Overrides Sub InitialiseFormForDataRow(Row As VallaDor.FENSALIX_MessageSMSTypeRow, MakeFieldsReadOnly As Boolean)

        ' Fixed records cannot be changed, as such make everything read only in this scenario unless you are a developer
        If Row.IsFixed.GetValueOrDefault() = True AndAlso VallaDor.FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment() = False Then
            ' Only ever raises the flag, so a caller's True is never cleared; a null IsFixed
            ' counts as not fixed.
            MakeFieldsReadOnly = True
        End If

        ' Must follow the check so the base form receives the forced flag.
        MyBase.InitialiseFormForDataRow(Row, MakeFieldsReadOnly)

    End Sub

    Private Sub FensalixField1_ValueChanged(sender As Object, e As EventArgs)

    End Sub
End Class

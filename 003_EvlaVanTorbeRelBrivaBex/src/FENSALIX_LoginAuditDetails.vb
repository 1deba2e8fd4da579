' Shows a login audit row in a details form that cannot be edited.
Imports EvlaVan.TorbeRel.VallaDor

Partial Public Class FENSALIXLoginAuditDetails

    Public Overrides Sub InitialiseFormForDataRow(ByVal Row As FENSALIX_LoginAuditRow, ByVal MakeFieldsReadOnly As Boolean)
        ' The caller's MakeFieldsReadOnly is ignored, and True is always passed.
        MyBase.InitialiseFormForDataRow(Row, True)
    End Sub

End Class

Public Class FENSALIXLoginAuditDetailsInner
    Inherits CCCbaseDetailsForm(Of FENSALIX_LoginAuditRow, FENSALIXDataSet)

End Class

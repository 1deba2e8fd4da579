''' <summary>
''' Shows a received SMS row's message in a vertically scrolling text box, which is editable only
''' when m_AllowEditSMS is set, and then hands the row to the base details form.
''' </summary>
Public Class CCCSMSReceivedDetails
    Inherits BrivaBex.CCCbaseDetailsForm(Of VallaDor.FENSALIX_SMSReceivedRow, VallaDor.FENSALIXDataSet)

    Dim m_AllowEditSMS As Boolean = False
    Dim m_AllowDisplayError As Boolean = False
    Dim m_blnTextChanged As Boolean = False

    Public Overrides Sub InitialiseFormForDataRowCore(ByVal Row As Object, ByVal MakeFieldsReadOnly As Boolean)
        Dim r As VallaDor.FENSALIX_SMSReceivedRow = CType(Row, VallaDor.FENSALIX_SMSReceivedRow)
        txtSMSMessage.ScrollBars = ScrollBars.Vertical
        txtSMSMessage.Text = r.Message

        txtSMSMessage.ReadOnly = (Not Me.m_AllowEditSMS)
        ' Always passes True here, not the caller's MakeFieldsReadOnly value.
        MyBase.InitialiseFormForDataRowCore(Row, True)

    End Sub

End Class

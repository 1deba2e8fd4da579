' Shows one SMS record on a details form, optionally letting its text be edited and flagging an
' expired or failed message with a clickable icon. Initialise stores the two flags that
' InitialiseFormForDataRowCore reads, so it has to run before a row is loaded; if it never runs,
' both flags stay False, so the text is read-only and the icon is hidden. Clicking the icon checks
' the same status conditions again and shows the row's error text as a persistent message.
Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCSMSDetails
    Inherits FensalixBaseDetailsForm

    Public Shadows ReadOnly Property DataRow As FENSALIX_SMSRow
        Get
            Return DirectCast(MyBase.DataRow, FENSALIX_SMSRow)
        End Get
    End Property

    Private m_AllowEditSMS As Boolean = False
    Private m_AllowDisplayError As Boolean = False

    Public Overloads Sub Initialise()
        ' The parameterless form keeps the SMS text read-only but allows the error icon.
        Initialise(False, True)
    End Sub

    Public Overloads Sub Initialise(AllowEditSMS As Boolean, AllowDisplayError As Boolean)
        imgError.Image = BrivaBexResourcesLibrary.InfoSmall
        m_AllowEditSMS = AllowEditSMS
        m_AllowDisplayError = AllowDisplayError
    End Sub

    Public Overrides Sub InitialiseFormForDataRowCore(Row As Object, MakeFieldsReadOnly As Boolean)
        Me.fldSMSText.IsEditableOverride = m_AllowEditSMS
        ' The caller's MakeFieldsReadOnly is ignored: fields are read-only exactly when SMS
        ' editing is not allowed.
        MyBase.InitialiseFormForDataRowCore(Row, Not (m_AllowEditSMS))
        Dim DataRow As FENSALIX_SMSRow = DirectCast(Row, FENSALIX_SMSRow)
        ' The icon shows only when display is allowed and the status is present and is Expired or
        ' Failed, so a null status hides it.
        Me.imgError.Visible = m_AllowDisplayError AndAlso
            DataRow.SMSStatusID.HasValue AndAlso
            (DataRow.SMSStatusID.Value = SMSMessageStatus.Expired Or
            DataRow.SMSStatusID.Value = SMSMessageStatus.Failed)
    End Sub

    Private Sub imgError_Click(sender As Object, e As EventArgs) Handles imgError.Click
        If m_AllowDisplayError Then
            If DataRow.SMSStatusID.HasValue Then
                If DataRow.SMSStatusID.Value = SMSMessageStatus.Expired Or
                    DataRow.SMSStatusID.Value = SMSMessageStatus.Failed Then
                    ' Len gives 0 for both Nothing and an empty string, so either case falls back
                    ' to the generic text.
                    If Len(DataRow.ErrorMessage) > 0 Then
                        FENSALIXMessagePresentation.ShowMessage(DataRow.ErrorMessage, "SMS Failed", Me, CType(imgError, Control), MessageIconType.ErrorMessage, MessageType.PersistantMessage)
                    Else
                        FENSALIXMessagePresentation.ShowMessage("Unspecified error", "SMS Failed", Me, CType(imgError, Control), MessageIconType.ErrorMessage, MessageType.PersistantMessage)
                    End If
                End If
            End If
        End If
    End Sub
End Class

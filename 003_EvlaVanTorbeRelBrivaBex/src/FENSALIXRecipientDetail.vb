' Shows one envelope recipient row for viewing or editing. It loads the email address, name and
' message into controls and remembers the starting role. Editing is governed by the
' AllowEditEnvelope flag rather than the caller's read-only argument. Change handlers are attached
' only after the controls are filled. On validation the control values are written back to the row
' before it is checked, and a warning is raised when the role moves away from signing or receiving
' a copy.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXRecipientDetail
    Inherits BrivaBex.CCCbaseDetailsForm
#Region "Declarations"
    ''' <summary>
    ''' Defaults to editable; Initialise and InitialiseFormForDataRowCore both read this flag.
    ''' </summary>
    Dim m_AllowEditEnvelope As Boolean = True
    ''' <summary>
    ''' Set by the message box's TextChanged handler so Validated can tell a real edit from a focus
    ''' change.
    ''' </summary>
    Dim blnTextChanged As Boolean = False
#End Region

#Region "Properties"

    Public Property AllowEditEnvelope() As Boolean
        Get
            Return m_AllowEditEnvelope
        End Get
        Set(ByVal value As Boolean)
            m_AllowEditEnvelope = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Casts the base row to the recipient row type, so it assumes the form was initialised with
    ''' that type.
    ''' </summary>
    Public Overloads ReadOnly Property DataRow() As FENSALIX_EnvelopeRecipientRow
        Get
            Return CType(MyBase.DataRow, FENSALIX_EnvelopeRecipientRow)
        End Get
    End Property

#Region "Inherited Methods"

    Public Sub Initialise(ByVal AllowEditEnvelope As Boolean)
        m_AllowEditEnvelope = AllowEditEnvelope

        ' In view-only mode the OK and Apply commands are hidden, so nothing can be saved.
        OKCommand.IsVisible = m_AllowEditEnvelope
        ApplyCommand.IsVisible = m_AllowEditEnvelope

    End Sub

    ''' <summary>
    ''' Role as text when the form loaded, compared in ValidateForm to spot a role change.
    ''' </summary>
    Private oldRoleValue As String = ""
    Public Overrides Sub InitialiseFormForDataRowCore(ByVal Row As Object, ByVal MakeFieldsReadOnly As Boolean)

        ' The caller's value is ignored, so read-only state always follows the edit flag.
        MakeFieldsReadOnly = Not (m_AllowEditEnvelope)

        Dim dr As FENSALIX_EnvelopeRecipientRow = Row
        txtEmailAddress.Text = dr.EmailAddress.ToString
        txtNameText.Text = dr.Name.ToString
        oldRoleValue = dr.Role.ToString
        MyBase.InitialiseFormForDataRowCore(Row, MakeFieldsReadOnly)
        EditBox1.Visible = True
        EditBox1.ScrollBars = ScrollBars.Vertical
        EditBox1.Text = dr.Message.ToString
        ' Runs after base initialisation so these read-only settings override whatever the base
        ' applied.
        MakeFieldsReadWrite()
        AddHandler EditBox1.TextChanged, AddressOf EditBox1_TextChanged
        AddHandler cfcRole.ValueChanged, AddressOf cfcRole_SelectedValueChanged
    End Sub

    Public Sub MakeFieldsReadWrite()

        txtNameText.ReadOnly = Not m_AllowEditEnvelope
        txtEmailAddress.ReadOnly = Not m_AllowEditEnvelope

        cfcRole.IsReadOnlyOverride = Not m_AllowEditEnvelope
        cfcSubject.IsReadOnlyOverride = Not m_AllowEditEnvelope
        EditBox1.ReadOnly = Not m_AllowEditEnvelope

        btnNameText.Enabled = m_AllowEditEnvelope
        btnEmailAddress.Enabled = m_AllowEditEnvelope

        btnNameText.Visible = False
        btnEmailAddress.Visible = False

        ' An editable form starts marked as edited, which also lets the role handler update the
        ' description.
        Me.HasUserEditedData = m_AllowEditEnvelope
    End Sub

    Private Sub EditBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        blnTextChanged = True
        If m_AllowEditEnvelope Then
            Me.HasUserEditedData = True
        End If
    End Sub

    Private Sub EditBox1_Validated(sender As Object, e As EventArgs) Handles EditBox1.Validated
        If m_AllowEditEnvelope AndAlso blnTextChanged Then
            Me.HasUserEditedData = True
        End If
    End Sub

    Private Sub cfcRole_SelectedValueChanged(sender As Object, e As EventArgs)
        ' Fills the role description only when a role is chosen and the form is marked as edited.
        If DataRow.Role.HasValue AndAlso HasUserEditedData Then
            'automatic default role Description
            DataRow.RoleDescription = TorbeRel.VallaDor.FENSALIXFieldLibrary.ChangeDBColumnNameToCaption(DataRow.Role.Value.ToString)
        End If
    End Sub

    Protected Friend Overrides Function ValidateForm() As TorbeRel.VallaDor.FENSALIXBrokenRulesList
        Dim BrokenRules As FENSALIXBrokenRulesList = MyBase.ValidateForm

        ' Copies the controls into the row before checking, so the checks read the row and the row
        ' changes even if validation fails.
        DataRow.EmailAddress = txtEmailAddress.Text
        DataRow.Name = txtNameText.Text
        DataRow.Message = EditBox1.Text

        FENSALIXValidationLibrary.ValidateEmail(DataRow.EmailAddress, "Email Address", TorbeRel.VallaDor.EnforcementLevel.StrictEnforcement, BrokenRules, False)

        If FENSALIXBlankLibrary.IsBlankIgnoreSpaces(DataRow.Name) Then
            BrokenRules.Add("'Name' cannot be blank. ")
        End If


        If FENSALIXBlankLibrary.IsBlankIgnoreSpaces(DataRow.Message) Then
            BrokenRules.Add("'Email Body' cannot be blank. ")
        End If

        If Not (DataRow.Role.HasValue) Then
            BrokenRules.Add("'Role' cannot be blank. ")
        Else
            ' Roles are compared by name. For example, if the old role was NeedsToSign and
            ' recipient 2 now has another role, a warning names the tag "<envelope: Recipient 2
            ' Signature>".
            If oldRoleValue <> DataRow.Role.Value.ToString Then
                If oldRoleValue = EnvelopeRecipientRole.NeedsToSign.ToString Then
                    BrokenRules.Add("Make sure you need to remove " & String.Format("<envelope: Recipient {0} {1}>", DataRow.SequenceNum, "Signature") & " tag from the preview document as 'Role' changed.", TorbeRel.VallaDor.EnforcementLevel.WarningEnforcement)
                ElseIf oldRoleValue = EnvelopeRecipientRole.ReceivesACopy.ToString Then
                    BrokenRules.Add("Make sure you need to add " & String.Format("<envelope: Recipient {0} {1}>", DataRow.SequenceNum, "Signature") & " tag from the preview document as 'Role' changed.", TorbeRel.VallaDor.EnforcementLevel.WarningEnforcement)
                End If
            End If
        End If


        Return BrokenRules
    End Function


#End Region

End Class

Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXLicenceDetailsForm

    ''' <summary>
    ''' Outside new-record mode every field is read-only and the key cannot be edited, because
    ''' changing a key means deleting the licence and adding it again.
    ''' </summary>
    Public Overrides Sub InitialiseFormForDataRowCore(ByVal Row As Object, ByVal MakeFieldsReadOnly As Boolean)
        MyBase.InitialiseFormForDataRowCore(Row, Me.FormDataMode <> FormDataMode.NewRecord OrElse MakeFieldsReadOnly)
        Me.fldLicenceKey.IsReadOnlyOverride = (Me.FormDataMode <> FormDataMode.NewRecord)
        Me.fldLicenceKey.IsEditableOverride = (Me.FormDataMode = FormDataMode.NewRecord)
        If (Me.FormDataMode <> FormDataMode.NewRecord) Then
            'Add new text info message
            Me.lblChangeInfo.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Returns True without asking when the module is active. Otherwise it returns False only when
    ''' the user cancels the warning.
    ''' </summary>
    Protected Overridable Function WarnUserIfModuleIsNotActive(ByVal rowLicence As FENSALIX_LicenceRow) As Boolean
        FENSALIXCheck.CheckNotNothing(rowLicence, "rowLicence")

        If Not FENSALIX_ProductDataTable.IsModuleActive(rowLicence.ModuleCode, rowLicence.OrganisationCode) Then
            Dim brokenRulesList As New FENSALIXBrokenRulesList()
            brokenRulesList.Add("This module is not currently active, you may enter the licence key but it will not work until you get an activation code from Brightline", EnforcementLevel.WarningEnforcement)
            brokenRulesList = FENSALIXMessagePresentation.CheckValidationRulesWithUser(brokenRulesList, "Source", "DataCaption", Me, Me.DetailsToolbar.OKButton)

            ' A Nothing result from the prompt is treated as permission to continue.
            Return brokenRulesList Is Nothing OrElse brokenRulesList.IsAllValid
        End If

        Return True
    End Function

    Protected Friend Overrides Function StoreChangesIfValid(ByVal IgnoreDataConflicts As Boolean) As FENSALIXBrokenRulesList
        'When doing an edit rather than an Insert, we do not let it notice any changes. This is fine because there is nothing that can be updated other tan the Licence key and this only bvecomes applicable when adding to let the form do all the checks
        If Me.FormDataMode <> FormDataMode.NewRecord Then
            ' Edits return an empty rule list and store nothing. Only inserts reach the checks
            ' below.
            Return New FENSALIXBrokenRulesList
        Else
            Dim brokenRules As FENSALIXBrokenRulesList = Nothing
            Dim rowLicence As FENSALIX_LicenceRow = DirectCast(Me.DataRow, FENSALIX_LicenceRow)
            Dim dtb As FENSALIX_LicenceDataTable = rowLicence.Table

            ' The formatted key is written back to the row so the field shows its normalised form.
            ' The unformatted key is what gets length-checked and stored.
            rowLicence.FormattedLicenceKey = CCCbaseLicenceGenerator.FormatLicenceKey(rowLicence.FormattedLicenceKey)
            Dim licenceKey As String = CCCbaseLicenceGenerator.UnformatLicenceKey(rowLicence.FormattedLicenceKey)
            ' A MaxLength of zero or less means the column sets no limit, so the check is skipped.
            If dtb.LicenceKeyColumn.MaxLength > 0 AndAlso Len(licenceKey) > dtb.LicenceKeyColumn.MaxLength Then
                brokenRules = New FENSALIXBrokenRulesList()
                brokenRules.Add(String.Format("The Licence Key '{0}' is invalid", licenceKey), EnforcementLevel.StrictEnforcement)
                Return brokenRules
            End If

            rowLicence.LicenceKey = licenceKey
            ' The duplicate check reads LicenceKey, so it must run after the assignment above.
            brokenRules = dtb.CheckIfLicenceAlreadyExists(rowLicence)
            ' A Nothing result is treated as no broken rules.
            If brokenRules Is Nothing Then brokenRules = New FENSALIXBrokenRulesList
            If Not brokenRules.IsAllValid Then Return brokenRules

            ' Checks run in order: length, duplicate, then status. The inactive-module prompt
            ' appears only after the key itself has passed.
            Dim crtStatus As FENSALIXLicenceStatus = FENSALIXLicence.GetLicenceStatus(rowLicence.ModuleCode, rowLicence.OrganisationCode, rowLicence.LicenceKey)
            If crtStatus.Status = FENSALIXLicenceStatus.LicenceStatus.Expired Then
                'Messaging includes the expiry date
                brokenRules.Add(String.Format("The Licence Key '{0}' has expired - It expired on {1}", rowLicence.LicenceKey, crtStatus.ExpiryDate.Value), EnforcementLevel.StrictEnforcement)
            ElseIf crtStatus.Status <> FENSALIXLicenceStatus.LicenceStatus.Valid Then
                brokenRules.Add(String.Format("The Licence Key '{0}' is invalid", rowLicence.LicenceKey), EnforcementLevel.StrictEnforcement)
            End If
            If Not brokenRules.IsAllValid Then Return brokenRules

            'Warn the user if they are installing a Licence for an Inactive module and allow it to be cancelled
            If Not WarnUserIfModuleIsNotActive(rowLicence) Then
                ' A cancel is added as a warning and returned without storing.
                brokenRules.Add("The save was cancelled by the user", EnforcementLevel.WarningEnforcement)
                Return brokenRules
            End If

            'Nothing stopping us from storing this record so call the base class to do whatever else it takes to store it properly
            Return MyBase.StoreChangesIfValid(IgnoreDataConflicts)
        End If
    End Function

    ''' <summary>
    ''' Only new records get the description looked up, because the code is read-only otherwise.
    ''' </summary>
    Private Sub fldOrganisationCode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles fldOrganisationCode.Validated
        If (Me.FormDataMode = FormDataMode.NewRecord) Then
            Dim rowLicence As FENSALIX_LicenceRow = DirectCast(Me.DataRow, FENSALIX_LicenceRow)
            Dim dtb As FENSALIX_LicenceDataTable = rowLicence.Table
            Me.fldOrganisationDescription.Value = dtb.FindOrganisationDescription(rowLicence.OrganisationCode)
        End If
    End Sub

End Class

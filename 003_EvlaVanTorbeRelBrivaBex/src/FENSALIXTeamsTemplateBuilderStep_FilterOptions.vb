' Wizard step where the user picks whether a team's due date and expiry date are set now or later.
' It keeps the option buttons, the read-only state of the date fields and the bound data row in
' agreement. On arrival, the step binds its controls to the definition's data source row and
' refreshes them. It then sets each option from whether the row already holds that date. The
' CheckedChanged handlers clear and lock a date whenever its "now" option is picked. Forward
' validation commits pending edits and warns about a bad date order.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXTeamsTemplateBuilderStep_FilterOptions

#Region " Member variables "

    ''' <summary>
    ''' m_ViewForDatasourceHasChanged gets set if the laiyout of the step must change to cope
    ''' </summary>
    ''' <remarks></remarks>
    Private m_ViewForDatasourceHasChanged As Boolean = False


#End Region

#Region " Construction "
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub


#End Region


#Region " Wizard events "

    Protected Overloads Overrides Sub OnWizardArriveAtStep(ByVal sender As System.Object,
                                                  ByVal e As WizardArgs)
        FENSALIXBindingSourceLibrary.SetDatasourceBinding(Me,
                                                     MyAzureADTeamsDefinition.AzureAD_DataSourceRow,
                                                     MyAzureADTeamsDefinition,
                                                     False)

        FENSALIX_AzureAD_DataSourceDataTableBindingSource.DataSource = MyAzureADTeamsDefinition.AzureAD_DataSource

        ' Refresh pushes the freshly bound table's current values into the controls before the
        ' options are set up.
        FENSALIX_AzureAD_DataSourceDataTableBindingSource.CurrencyManager.Refresh()

        SetupTeamOptions()

    End Sub

    ''' <summary>
    ''' Auto-create governs only the due-date group; the expiry options are set from ExpiresOn
    ''' whatever the auto-create setting is.
    ''' </summary>
    Private Sub SetupTeamOptions()

        If Not MyAzureADTeamsDefinition.AzureADAutoCreate Then
            ' Assigning Nothing to a Boolean gives False, so both options are left unchecked, the
            ' stored due date is cleared and the group is disabled.
            optSetUpTeamLater.Checked = Nothing
            optSetUpTeamNow.Checked = Nothing
            MyAzureADTeamsDefinition.AzureAD_DataSourceRow.DueDate = Nothing
            grpSetUpTeam.Enabled = False
        Else
            grpSetUpTeam.Enabled = True
            ' A stored due date selects "later" and leaves the field editable, while no date
            ' selects "now" and locks the field.
            If MyAzureADTeamsDefinition.AzureAD_DataSourceRow.DueDate IsNot Nothing Then
                optSetUpTeamLater.Checked = True
                optSetUpTeamNow.Checked = False
            Else
                optSetUpTeamLater.Checked = False
                optSetUpTeamNow.Checked = True
                fldDueDate.IsReadOnlyOverride = True
            End If
        End If
        If MyAzureADTeamsDefinition.AzureAD_DataSourceRow.ExpiresOn IsNot Nothing Then
            optExpiryTeamLater.Checked = True
            optExpiryTeamNow.Checked = False
        Else
            optExpiryTeamLater.Checked = False
            optExpiryTeamNow.Checked = True
            fldExpiresOn.IsReadOnlyOverride = True
        End If


    End Sub

    Protected Overloads Overrides Sub OnWizardValidateStep(ByVal sender As System.Object,
                                                           ByVal e As WizardArgs)

        ' EndEdit commits values still being edited in bound controls, so the date check below
        ' sees what the user just typed.
        FENSALIX_AzureAD_DataSourceDataTableBindingSource.EndEdit()

        ' Only forward navigation is checked, so going back never raises the warning.
        If e.Direction = NavigationDirection.Forward Then
            ''Validate all date ranges
            If FENSALIXBlankLibrary.IsNotBlank(MyAzureADTeamsDefinition.AzureADDueDate) AndAlso
            FENSALIXBlankLibrary.IsNotBlank(MyAzureADTeamsDefinition.AzureADExpiresOn) Then
                ' The test is >=, so equal dates also warn; a due date and an expiry on the same
                ' day give a warning.
                If MyAzureADTeamsDefinition.AzureADDueDate >= MyAzureADTeamsDefinition.AzureADExpiresOn Then
                    e.BrokenRules.Add("ExpiresOn date should always be greater than DueDate.", EnforcementLevel.WarningEnforcement)
                End If
            End If
        End If

    End Sub

#End Region

#Region "Control events"

    ''' <summary>
    ''' Only the "now" control is handled, but CheckedChanged fires on uncheck as well, so the Else
    ''' branch unlocks the field when the user switches to "later".
    ''' </summary>
    Private Sub optSetUpTeam_CheckedChanged(sender As Object, e As EventArgs) Handles optSetUpTeamNow.CheckedChanged

        If optSetUpTeamNow.Checked Then
            fldDueDate.IsReadOnlyOverride = True
            fldDueDate.Value = Nothing
            MyAzureADTeamsDefinition.AzureAD_DataSourceRow.DueDate = Nothing
        Else
            fldDueDate.IsReadOnlyOverride = False
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the due-date handler, applied to the expiry date.
    ''' </summary>
    Private Sub optExpiryTeam_CheckedChanged(sender As Object, e As EventArgs) Handles optExpiryTeamNow.CheckedChanged

        If optExpiryTeamNow.Checked Then
            fldExpiresOn.IsReadOnlyOverride = True
            fldExpiresOn.Value = Nothing
            MyAzureADTeamsDefinition.AzureAD_DataSourceRow.ExpiresOn = Nothing
        Else
            fldExpiresOn.IsReadOnlyOverride = False
        End If
    End Sub


#End Region

End Class

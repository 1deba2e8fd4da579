#If DEBUG Then
#If TRACE_DEBUG_ON Then
#Const TRACE_CCCVALIRULE_DEBUG_ON = 1
#End If
#End If

Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' This is the wizard's last step. It edits the rule's message text and enforcement level in the
''' wizard's DataRow.
''' </summary>
Public Class FENSALIXValidationRuleBuilderStep_Finish
  Inherits FENSALIXBaseWizardStep

#Region "Form Properties"
  Public Shadows ReadOnly Property MyWizard() As FENSALIXValidationRuleBuilder
    Get
      Return CType(MyBase.MyWizard, FENSALIXValidationRuleBuilder)
    End Get
  End Property

  Public ReadOnly Property DataSet() As FENSALIXDataValidationRuleDataSet
    Get
      Return CType(MyWizard.DataSet, FENSALIXDataValidationRuleDataSet)
    End Get
  End Property

  Public ReadOnly Property DataRow() As FENSALIX_DataValidationRuleRow
    Get
      Return MyWizard.DataRow
    End Get
  End Property
#End Region

#Region "Helper Methods"
  Private Sub DisableControlsIfFixed()
    ' This disables only the message box. The enforcement options stay enabled.
    txtMessageBox.Enabled = Not MyWizard.ShouldDisableControlsForFixedValidationRule
  End Sub

#Region "EnforcementLevel - Allows setting/getting of the radio group box "
  ''' <summary>
  ''' If no option is checked, the getter returns the enum's default (zero) value. The setter leaves
  ''' every option unchanged for a value outside the four cases.
  ''' </summary>
  Private Property MyEnforcementLevel() As EnforcementLevel
    Get
      If optNotEnforced.Checked Then
        Return TorbeRel.VallaDor.EnforcementLevel.NoEnforcement
      ElseIf optOverridable.Checked Then
        Return TorbeRel.VallaDor.EnforcementLevel.OverridableEnforcement
      ElseIf optStrict.Checked Then
        Return TorbeRel.VallaDor.EnforcementLevel.StrictEnforcement
      ElseIf optWarning.Checked Then
        Return TorbeRel.VallaDor.EnforcementLevel.WarningEnforcement
      End If
    End Get
    Set(value As EnforcementLevel)
      Select Case value

        Case TorbeRel.VallaDor.EnforcementLevel.NoEnforcement
          optNotEnforced.Checked = True

        Case TorbeRel.VallaDor.EnforcementLevel.OverridableEnforcement
          optOverridable.Checked = True

        Case TorbeRel.VallaDor.EnforcementLevel.StrictEnforcement
          optStrict.Checked = True

        Case TorbeRel.VallaDor.EnforcementLevel.WarningEnforcement
          optWarning.Checked = True

      End Select
    End Set
  End Property
#End Region


#End Region

#Region "Wizard Methods"
  Protected Overrides Sub OnWizardArriveAtStep(ByVal sender As Object, ByVal e As WizardArgs)
#If DEBUG Then
#If TRACE_CCCVALIRULE_DEBUG_ON Then
		FENSALIXDebug.PrintLine(Me.GetType().Name & ".WizardArriveAtStep")
#End If
#End If
    If CType(e.Direction, NavigationDirection) = NavigationDirection.Forward Then
      'only set the controls on the form if we are navigating 'forward' 
      '  when moving 'back' we don't want to set the controls on the form, as
      '  the user may have changed values on the fly
      'setup the controls on the form
      With DataRow
        'Select the default text in the validation message - only if
        'the user has not entered something already and clicked Display
        'Message
        If Len(txtMessageBox.Text) = 0 AndAlso Len(.MessageText) <> 0 Then
          txtMessageBox.Text = .MessageText
        End If

        If .RuleEnforcementLevel.HasValue Then
          MyEnforcementLevel = .RuleEnforcementLevel.Value
        Else
          ' A rule with no stored level starts as StrictlyEnforced.
          MyEnforcementLevel = TorbeRel.VallaDor.EnforcementLevel.StrictEnforcement
        End If
      End With
    End If

    'disable controls if necessary
    DisableControlsIfFixed()

#If DEBUG Then
#If TRACE_CCCVALIRULE_DEBUG_ON Then
		FENSALIXDebug.PrintLine(Me.GetType().Name & ".WizardArriveAtStep - complete.")
#End If
#End If
  End Sub

  ''' <summary>
  ''' Save the user changes in the dialog box back into the datarow objects.
  ''' </summary>
  ''' <remarks>Note that we can only save changes where the user will not be prompted 
  ''' to "Fix the Validation Rule" NOT if the database object is changed. This is because 
  ''' a) the displayed message text is not stored in the database and 
  ''' b) the enforcement level is stored in the database but users can change it
  ''' when fixing the validation rule so we must avoid overwriting the setting in the db
  ''' </remarks>
  Private Sub StoreChanges()
#If DEBUG Then
#If TRACE_CCCVALIRULE_DEBUG_ON Then
    FENSALIXDebug.PrintLine(Me.GetType().Name & ".StoreChanges")
#End If
#End If

    With DataRow
      .MessageText = txtMessageBox.Text
      .RuleEnforcementLevel = MyEnforcementLevel

      'Update the message text for this Validation Rule in the dataview
      Dim strDataViewName As String = FENSALIX_DataValidationRuleDataTable.GetViewNameForRule(DataSet.View, DataRow)
      ' This needs DataviewID to be set and to match a row in DataSet.View. If FindByDataViewID
      ' finds no row, the next line fails on Nothing.
      Dim rowView As FENSALIX_DataViewRow = DataSet.View.FindByDataViewID(.DataviewID.Value)
      rowView.DataViewName = strDataViewName
    End With

#If DEBUG Then
#If TRACE_CCCVALIRULE_DEBUG_ON Then
    FENSALIXDebug.PrintLine(Me.GetType().Name & ".StoreChanges - complete")
#End If
#End If
  End Sub

  ''' <summary>
  ''' Backward moves store the values without validating them, so they survive a return to this
  ''' step. Forward moves record a blank message as a broken rule, but still write the row and
  ''' validate the whole data set.
  ''' </summary>
  Protected Overrides Sub OnWizardValidateStep(ByVal sender As Object, ByVal e As WizardArgs)
#If DEBUG Then
#If TRACE_CCCVALIRULE_DEBUG_ON Then
    FENSALIXDebug.PrintLine(Me.GetType().Name & ".WizardValidateStep (direction=" & [Enum].GetName(GetType(NavigationDirection), e.Direction) & ")")
#End If
#End If

    'We may want to save things here so that if an exception occurs users
    '  can try and save the changes again, providing that the desktop still
    '  exists.
    If e.Direction = NavigationDirection.Backward Then
      Call StoreChanges()
    End If

    If CType(e.Direction, NavigationDirection) = NavigationDirection.Forward Then
      'Check that the user has added a message to the validation rule.
      '  There should already be some default text from when they chose a rule,
      '  but they might have deleted it.  
      FENSALIXValidationLibrary.ValidateNotBlank(txtMessageBox.Text, "Validation Rule Message", EnforcementLevel.StrictEnforcement, e.BrokenRules)

      'write datarow entries into the variables so validation funcs can find it
      Call StoreChanges()


      'Validate this datarow
      'the validation must here be on the Rule datarow to avoid violation of null constraints
      'which would result from the validation rule view being in an invalid state
      e.BrokenRules.AppendRules(DataSet.Validate())
    End If

#If DEBUG Then
#If TRACE_CCCVALIRULE_DEBUG_ON Then
    FENSALIXDebug.PrintLine(Me.GetType().Name & ".WizardValidateStep - complete. (direction=" & [Enum].GetName(GetType(NavigationDirection), e.Direction) & ")")
#End If
#End If
  End Sub
#End Region

#Region "Control Events"
  ''' <summary>
  ''' Display the Validation Message which the user has entered
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub btnDisplayMessage_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
  Handles btnDisplayMessage.Click
    Const constCaption As String = "No Message"

    If Len(txtMessageBox.Text) = 0 Then
      FENSALIXMessagePresentation.ShowMessage("Please specify your validation rule message", constCaption, ParentForm, txtMessageBox)

    Else
      'Get the message text and display it properly with
      '  the standard validation rule footer text if appropriate
      Dim brl As New FENSALIXBrokenRulesList

      Dim strDataSourceCaption As String = DataSet.GetDataSourceDefinition.DataSourceRow.Caption
      Dim strRule As String = FENSALIXDataTableValidation.GetNoteToAddToInvalidRowText(DataRow)

      ' The preview uses the level selected on screen, not the stored one. The rule note is
      ' appended after a single space.
      brl.Add(txtMessageBox.Text & " " & strRule, MyEnforcementLevel)

      FENSALIXMessagePresentation.ShowValidationMessage(brl, strDataSourceCaption, ParentForm, btnDisplayMessage)
    End If
  End Sub
#End Region
End Class

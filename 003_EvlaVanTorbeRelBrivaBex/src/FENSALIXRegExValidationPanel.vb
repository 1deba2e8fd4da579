Imports EvlaVan.TorbeRel.VallaDor
Imports System.Text


Public Class FENSALIXRegExValidationPanel
  Inherits UserControl


  '****************************
  '** Summary of Method of Working
  ' This is one of two ways you can use this control, in either of these two methods the Datasource Column row and an editable
  ' Datasource Column options row must be supplied to the 'InitialiseForDataSourceColumnOptions' method.  This method must be 
  ' called before this control is dispayed.  This method can be called again at any point to show different validation information.
  ' Alternatively if you just want to use the control at design time in a tool (ie it is not linked to a designer option) then the
  ' InitialiseForDesignTimeTool method can be called supplying only the Datasource Colummn row.  This method must be 
  ' called before this control is dispayed.  This method can be called again at any point to show different validation information.
  ' 'ValidatePanel' must be called to ensure the control validates the contents, it will update the underlying row.

  Private m_DataSourceColumnRow As VallaDor.CCC_DataSource_ColumnRow = Nothing
  ''' <summary>
  ''' Nothing here means design-time tool mode. Every Row* property then targets
  ''' m_DataSourceColumnRow.
  ''' </summary>
  Private m_DataSourceColumnOptionsRow As FENSALIX_DataSource_Column_OptionsRow = Nothing
  Private m_blnIsInitialising As Boolean = False


  Public Overloads Sub InitialiseForDataSourceColumnOptions(ByVal DataSourceColumnRow As VallaDor.CCC_DataSource_ColumnRow, _
                                                             ByVal DataSourceColumnOptionsRow As VallaDor.FENSALIX_DataSource_Column_OptionsRow)
    ' If anything fails, both rows are cleared so IsInitialised stays false and the handlers do
    ' nothing. The exception is then rethrown to the caller.
    Try
      ' set initialisation flag
      m_blnIsInitialising = True

      ' check parameters
      FENSALIXCheck.CheckNotNothing(DataSourceColumnRow, "DataSourceColumnRow")
      FENSALIXCheck.CheckNotNothing(DataSourceColumnOptionsRow, "DataSourceColumnOptionsRow")


      ' set the rows
      m_DataSourceColumnRow = DataSourceColumnRow
      m_DataSourceColumnOptionsRow = DataSourceColumnOptionsRow


      ' set up controls
      SetupValidationRegex()
      SetupDefaultRuleInfo()

    Catch ex As Exception
      m_DataSourceColumnRow = Nothing
      m_DataSourceColumnOptionsRow = Nothing
      Throw
    Finally
      ' reset initialisation flag flag
      m_blnIsInitialising = False
    End Try
  End Sub


  ''' <summary>
  ''' With no options row, edits go straight to the column row and the Use Default option is
  ''' hidden.
  ''' </summary>
  Public Overloads Sub InitialiseForDesignTimeTool(ByVal DataSourceColumnRow As VallaDor.CCC_DataSource_ColumnRow)
    Try
      ' set initialisation flag
      m_blnIsInitialising = True

      ' check parameters
      FENSALIXCheck.CheckNotNothing(DataSourceColumnRow, "DataSourceColumnRow")

      ' set the rows
      m_DataSourceColumnRow = DataSourceColumnRow
      m_DataSourceColumnOptionsRow = Nothing

      ' set up controls
      SetupValidationRegex()
      SetupDefaultRuleInfo()

    Catch ex As Exception
      m_DataSourceColumnRow = Nothing
      m_DataSourceColumnOptionsRow = Nothing
      Throw
    Finally
      ' reset initialisation flag flag
      m_blnIsInitialising = False
    End Try
  End Sub


  Private ReadOnly Property IsInitialised() As Boolean
    Get
      ' False while an Initialise call runs. This keeps the change handlers from writing
      ' half-set control state back into the rows.
      Return (m_blnIsInitialising = False) AndAlso (m_DataSourceColumnRow IsNot Nothing)
    End Get
  End Property


  Private ReadOnly Property IsDesignTimeTool() As Boolean
    Get
      Return (m_DataSourceColumnOptionsRow Is Nothing)
    End Get
  End Property


  ''' <summary>
  ''' Binds the two fields to the regex and message columns of whichever row is being edited. It
  ''' rebinds only when the bound column object changes, so repeated setup calls keep the controls
  ''' as they are.
  ''' </summary>
  Private Sub InitialiseFENSALIXFields()
    Dim BoundColumn As EvlaVan.TorbeRel.VallaDor.CCCDataColumn
    Dim BoundColumnMessage As EvlaVan.TorbeRel.VallaDor.CCCDataColumn
    Dim DefaultRow As VallaDor.FENSALIXDataRow

    If IsDesignTimeTool Then
      BoundColumn = m_DataSourceColumnRow.Table.ValidationRegexColumn
      BoundColumnMessage = m_DataSourceColumnRow.Table.ValidationRegexMessageColumn
      DefaultRow = m_DataSourceColumnRow
    Else
      BoundColumn = m_DataSourceColumnOptionsRow.Table.ValidationRegexColumn
      BoundColumnMessage = m_DataSourceColumnOptionsRow.Table.ValidationRegexMessageColumn
      DefaultRow = m_DataSourceColumnOptionsRow
    End If


    If (fldRegEx.BoundColumn Is Nothing) OrElse (fldRegEx.BoundColumn IsNot BoundColumn) Then
      ' The control is reset before binding, because switching between column-row and
      ' options-row mode binds a different table's column.
      fldRegEx.ResetControl()
      Call fldRegEx.InitialiseControl(BoundColumn, False, DefaultRow)
    End If
    If (fldMessage.BoundColumn Is Nothing) OrElse (fldMessage.BoundColumn IsNot BoundColumnMessage) Then
      fldMessage.ResetControl()
      Call fldMessage.InitialiseControl(BoundColumnMessage, False, DefaultRow)
    End If
  End Sub


  ''' <summary>
  ''' Pushes the row's values into the controls and sets which controls are editable. Outside
  ''' initialisation, any radio or field value this changes re-enters the change handlers, which
  ''' write back to the row and may call this method again. That only settles because the values
  ''' read from the row match what the handlers wrote.
  ''' </summary>
  Private Sub SetupValidationRegex()
    Dim blnEnableControls As Boolean
    Dim EnforcementLevel As EnforcementLevel?
    Dim RuleType As ValidationRuleType?

    ' make sure fields have been initialised 
    InitialiseFENSALIXFields()

    If IsValidationRegApplicable = True Then
      ' sort out fields
      fldRegEx.Value = RowValidationRegex
      fldMessage.Value = RowValidationRegexMessage
      ' Passing True makes a null level read as NotEnforced, so .Value cannot fail.
      EnforcementLevel = RowValidationRegexEnforcementLevel(True)   ' true here forces Not Enforced to be returned if nothing set
      ' Passing True makes a null rule type read as GoodFilter, so .Value cannot fail.
      RuleType = RowValidationRegexRuleType(True)   ' true here forces Good Filter to be returned if nothing set
      Me.RegexValidationRuleType = RuleType.Value
      ' This must be set before the required-field flags below, because they read
      ' optRegexNotEnforced.Checked.
      Me.RegexEnforcementLevel = EnforcementLevel.Value

      ' set up check box
      chkUseDefaultRegexValidation.Enabled = (Not Me.IsDesignTimeTool)
      ' This is never checked in design-time tool mode, where RowUseDefaultRegExValidation is
      ' always False.
      chkUseDefaultRegexValidation.Checked = (Not Me.IsDesignTimeTool) AndAlso Me.RowUseDefaultRegExValidation  ' if at design time the tool then not applicable
      chkUseDefaultRegexValidation.Visible = (Not Me.IsDesignTimeTool)

      ' work out if regex controls should be enabled
      blnEnableControls = (Me.IsDesignTimeTool) OrElse (Me.RowUseDefaultRegExValidation = False)

      ' always enable controls at design time the tool (won't show default option anyway)
      optRegexNotEnforced.Enabled = blnEnableControls
      optRegexOverridable.Enabled = blnEnableControls
      optRegexStrict.Enabled = blnEnableControls
      optRegexWarning.Enabled = blnEnableControls
      optRegexGoodFilter.Enabled = blnEnableControls
      optRegexBadFilter.Enabled = blnEnableControls

      ' enable fields. If at design time the tool then not applicable
      fldRegEx.IsReadOnlyOverride = Not blnEnableControls
      fldMessage.IsReadOnlyOverride = Not blnEnableControls

      ' if any enforcement level other than NotEnforced is selected then message and regex fields are required (if enabled)
      fldRegEx.IsRequiredFieldOverride = (blnEnableControls = True) AndAlso (Me.optRegexNotEnforced.Checked = False)
      fldMessage.IsRequiredFieldOverride = (blnEnableControls = True) AndAlso (Me.optRegexNotEnforced.Checked = False)

    Else
      ' regex not applicable
      chkUseDefaultRegexValidation.Checked = False
      chkUseDefaultRegexValidation.Enabled = False
      chkUseDefaultRegexValidation.Visible = (Not Me.IsDesignTimeTool)

      optRegexNotEnforced.Enabled = False
      optRegexOverridable.Enabled = False
      optRegexStrict.Enabled = False
      optRegexWarning.Enabled = False
      optRegexGoodFilter.Enabled = False
      optRegexBadFilter.Enabled = False

      ' The radios are forced to match the cleared row: a null level reads as NotEnforced and a
      ' null rule type reads as GoodFilter.
      optRegexNotEnforced.Checked = True
      optRegexGoodFilter.Checked = True

      fldRegEx.IsReadOnlyOverride = True
      fldMessage.IsReadOnlyOverride = True
      fldRegEx.IsRequiredFieldOverride = False
      fldMessage.IsRequiredFieldOverride = False

      fldRegEx.Value = Nothing
      fldMessage.Value = Nothing

      EnforcementLevel = Nothing
      ' A column whose type is not applicable keeps no regex settings in the edited row.
      Me.RowValidationRegexEnforcementLevel = EnforcementLevel
      RuleType = Nothing
      Me.RowValidationRegexRuleType = RuleType

      Me.RowValidationRegex = Nothing
      Me.RowValidationRegexMessage = Nothing
    End If

    ' The tooltip is rebuilt after every setup, so it always reflects the current row.
    UpdateRegexValidationDescription()
  End Sub


  ''' <summary>
  ''' The default group is shown only when editing an options row whose column row has both a
  ''' level and a rule type, and whose level is not NotEnforced. lblInfo shows only in design-time
  ''' tool mode.
  ''' </summary>
  Private Sub SetupDefaultRuleInfo()
    If Me.IsDesignTimeTool = True Then
      lblInfo.Visible = True
      grpDefaultValidation.Visible = False
    Else
      lblInfo.Visible = False
      ' dealing with DS Options, is there a default regex that is worth displaying?
      If (m_DataSourceColumnRow.ValidationRegexEnforcementLevel.HasValue = False) _
        OrElse (m_DataSourceColumnRow.ValidationRegexRuleType Is Nothing) _
        OrElse (m_DataSourceColumnRow.ValidationRegexEnforcementLevel.Value = EnforcementLevel.NoEnforcement) Then
        ' no default regex to display
        grpDefaultValidation.Visible = False
      Else
        ' set up text boxes
        grpDefaultValidation.Visible = True
        ' The value is known to be present here, so ToString gives the enum member name.
        txtDefaultRuleEnforcementLevel.Text = m_DataSourceColumnRow.ValidationRegexEnforcementLevel.ToString
        txtDefaultValidationRuleType.Text = m_DataSourceColumnRow.ValidationRegexRuleType.ToString
        txtDefaultRegularExpression.Text = m_DataSourceColumnRow.ValidationRegex
        txtDefaultMessage.Text = m_DataSourceColumnRow.ValidationRegexMessage
      End If
    End If
  End Sub


  ''' <summary>
  ''' The Row* properties read and write the column row in design-time tool mode, and the options
  ''' row otherwise.
  ''' </summary>
  Private Property RowValidationRegex() As String
    Get
      If Me.IsDesignTimeTool = True Then
        Return m_DataSourceColumnRow.ValidationRegex
      Else
        Return m_DataSourceColumnOptionsRow.ValidationRegex
      End If
    End Get
    Set(ByVal value As String)
      If Me.IsDesignTimeTool = True Then
        m_DataSourceColumnRow.ValidationRegex = value
      Else
        m_DataSourceColumnOptionsRow.ValidationRegex = value
      End If
    End Set
  End Property


  Private Property RowValidationRegexMessage() As String
    Get
      If Me.IsDesignTimeTool = True Then
        Return m_DataSourceColumnRow.ValidationRegexMessage
      Else
        Return m_DataSourceColumnOptionsRow.ValidationRegexMessage
      End If
    End Get
    Set(ByVal value As String)
      If Me.IsDesignTimeTool = True Then
        m_DataSourceColumnRow.ValidationRegexMessage = value
      Else
        m_DataSourceColumnOptionsRow.ValidationRegexMessage = value
      End If
    End Set
  End Property


  ''' <summary>
  ''' This returns the stored value with nulls kept as null. Setting Nothing clears the stored
  ''' level.
  ''' </summary>
  Private Property RowValidationRegexEnforcementLevel() As EnforcementLevel?
    Get
      Return RowValidationRegexEnforcementLevel(False)
    End Get
    Set(ByVal value As EnforcementLevel?)
      RowValidationRegexEnforcementLevel(False) = value
    End Set
  End Property


  ''' <summary>
  ''' With ReturnDefaultIfNULL True, a null level reads as NotEnforced. The setter ignores the
  ''' flag.
  ''' </summary>
  Private Property RowValidationRegexEnforcementLevel(ByVal ReturnDefaultIfNULL As Boolean) As EnforcementLevel?
    Get
      If Me.IsDesignTimeTool = True Then
        If ReturnDefaultIfNULL AndAlso (m_DataSourceColumnRow.ValidationRegexEnforcementLevel.HasValue = False) Then
          Return EnforcementLevel.NoEnforcement
        Else
          Return m_DataSourceColumnRow.ValidationRegexEnforcementLevel
        End If
      Else
        If ReturnDefaultIfNULL AndAlso (m_DataSourceColumnOptionsRow.ValidationRegexEnforcementLevel.HasValue = False) Then
          Return EnforcementLevel.NoEnforcement
        Else
          Return m_DataSourceColumnOptionsRow.ValidationRegexEnforcementLevel
        End If
      End If
    End Get
    Set(ByVal value As EnforcementLevel?)
      If Me.IsDesignTimeTool = True Then
        m_DataSourceColumnRow.ValidationRegexEnforcementLevel = value
      Else
        m_DataSourceColumnOptionsRow.ValidationRegexEnforcementLevel = value
      End If
    End Set
  End Property


  Private Property RowValidationRegexRuleType() As ValidationRuleType?
    Get
      Return RowValidationRegexRuleType(False)
    End Get
    Set(ByVal value As ValidationRuleType?)
      RowValidationRegexRuleType(False) = value
    End Set
  End Property


  ''' <summary>
  ''' With ReturnDefaultIfNULL True, a null rule type reads as GoodFilter. The setter ignores the
  ''' flag.
  ''' </summary>
  Private Property RowValidationRegexRuleType(ByVal ReturnDefaultIfNULL As Boolean) As ValidationRuleType?
    Get
      If Me.IsDesignTimeTool = True Then
        If ReturnDefaultIfNULL AndAlso (m_DataSourceColumnRow.ValidationRegexRuleType.HasValue = False) Then
          Return ValidationRuleType.FindValidData
        Else
          Return m_DataSourceColumnRow.ValidationRegexRuleType
        End If
      Else
        If ReturnDefaultIfNULL AndAlso (m_DataSourceColumnOptionsRow.ValidationRegexRuleType.HasValue = False) Then
          Return ValidationRuleType.FindValidData
        Else
          Return m_DataSourceColumnOptionsRow.ValidationRegexRuleType
        End If
      End If
    End Get
    Set(ByVal value As ValidationRuleType?)
      If Me.IsDesignTimeTool = True Then
        m_DataSourceColumnRow.ValidationRegexRuleType = value
      Else
        m_DataSourceColumnOptionsRow.ValidationRegexRuleType = value
      End If
    End Set
  End Property


  ''' <summary>
  ''' This is always False in design-time tool mode, and setting it there does nothing. A null on
  ''' the options row reads as False.
  ''' </summary>
  Private Property RowUseDefaultRegExValidation() As Boolean
    Get
      If Me.IsDesignTimeTool = True Then
        Return False
      Else
        Return m_DataSourceColumnOptionsRow.UseDefaultRegExValidation.GetValueOrDefault()
      End If
    End Get
    Set(ByVal value As Boolean)
      If Me.IsDesignTimeTool = False Then
        m_DataSourceColumnOptionsRow.UseDefaultRegExValidation = value
      End If
    End Set
  End Property


  ''' <summary>
  ''' Applicability always comes from the column row, even when an options row is being edited.
  ''' </summary>
  Private ReadOnly Property IsValidationRegApplicable() As Boolean
    Get
      Return m_DataSourceColumnRow.IsValidationRegApplicable
    End Get
  End Property


  ''' <summary>
  ''' If no radio maps to one of the three named levels, StrictlyEnforced is the result. The
  ''' setter likewise maps any unlisted level to the Strict radio.
  ''' </summary>
  Private Property RegexEnforcementLevel() As EnforcementLevel
    Get
      If optRegexNotEnforced.Checked = True Then
        Return EnforcementLevel.NoEnforcement
      ElseIf optRegexOverridable.Checked = True Then
        Return EnforcementLevel.OverridableEnforcement
      ElseIf optRegexWarning.Checked = True Then
        Return EnforcementLevel.WarningEnforcement
      Else
        Return EnforcementLevel.StrictEnforcement
      End If
    End Get
    Set(ByVal value As EnforcementLevel)
      Select Case value
        Case EnforcementLevel.NoEnforcement
          optRegexNotEnforced.Checked = True
        Case EnforcementLevel.OverridableEnforcement
          optRegexOverridable.Checked = True
        Case EnforcementLevel.WarningEnforcement
          optRegexWarning.Checked = True
        Case Else
          optRegexStrict.Checked = True
      End Select
    End Set
  End Property


  ''' <summary>
  ''' Anything other than BadFilter is treated as GoodFilter, both when reading and when setting.
  ''' </summary>
  Private Property RegexValidationRuleType() As ValidationRuleType
    Get
      If optRegexBadFilter.Checked = True Then
        Return ValidationRuleType.FindInvalidData
      Else
        Return ValidationRuleType.FindValidData
      End If
    End Get
    Set(ByVal value As ValidationRuleType)
      Select Case value
        Case ValidationRuleType.FindInvalidData
          optRegexBadFilter.Checked = True
        Case Else
          optRegexGoodFilter.Checked = True
      End Select
    End Set
  End Property


  ''' <summary>
  ''' Both the radio being unchecked and the one being checked raise this, and only the checked
  ''' one acts. Outside default mode both level and rule type are written, so a row with no stored
  ''' rule type receives the one shown.
  ''' </summary>
  Private Sub AnyRegexEnforcementLevel_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optRegexStrict.CheckedChanged, optRegexNotEnforced.CheckedChanged, optRegexOverridable.CheckedChanged, optRegexWarning.CheckedChanged
    If Me.IsInitialised = True Then
      Dim radBut As FENSALIXRadioButton = TryCast(sender, FENSALIXRadioButton)

      If (radBut IsNot Nothing) AndAlso (radBut.Checked = True) Then
        If Me.IsValidationRegApplicable = True Then
          ' make sure datasource row is up to date
          If Me.RowUseDefaultRegExValidation = True Then
            Me.RowValidationRegexEnforcementLevel = Nothing
          Else
            Me.RowValidationRegexEnforcementLevel = Me.RegexEnforcementLevel
            Me.RowValidationRegexRuleType = Me.RegexValidationRuleType
          End If
        Else
          Me.RowValidationRegexEnforcementLevel = Nothing
        End If

        ' now setup controls
        SetupValidationRegex()
      End If
    End If
  End Sub


  ''' <summary>
  ''' Only the newly checked radio acts. In default mode the rule type is cleared, because the
  ''' column row's rule applies instead.
  ''' </summary>
  Private Sub AnyRegexRuleType_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optRegexGoodFilter.CheckedChanged, optRegexBadFilter.CheckedChanged
    If Me.IsInitialised = True Then
      Dim radBut As FENSALIXRadioButton = TryCast(sender, FENSALIXRadioButton)

      If (radBut IsNot Nothing) AndAlso (radBut.Checked = True) Then
        If Me.IsValidationRegApplicable = True Then
          ' make sure datasource row is up to date
          If Me.RowUseDefaultRegExValidation = True Then
            Me.RowValidationRegexRuleType = Nothing
          Else
            Me.RowValidationRegexRuleType = Me.RegexValidationRuleType
          End If
        Else
          Me.RowValidationRegexRuleType = Nothing
        End If

        ' now setup controls
        SetupValidationRegex()
      End If
    End If
  End Sub


  ''' <summary>
  ''' When checked, the row's UseDefault flag is set before the fields are cleared, so the
  ''' ValueChanged handlers raised by clearing store Nothing rather than the old text. When
  ''' unchecked, the column row's values are copied in as the starting point for local editing.
  ''' </summary>
  Private Sub chkUseDefaultRegexValidation_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkUseDefaultRegexValidation.CheckedChanged
    ' if not initialised or at design time the tool ther is no bound editrow so no changes needed
    If (Me.IsInitialised = True) AndAlso (Not Me.IsDesignTimeTool) Then
      If chkUseDefaultRegexValidation.Checked = True Then
        ' set row as default being used
        Me.RowUseDefaultRegExValidation = True

        ' clear out datasource option values
        fldRegEx.Value = Nothing
        fldMessage.Text = Nothing
        Me.RowValidationRegexEnforcementLevel = Nothing
        Me.RowValidationRegexRuleType = Nothing
        Me.RowValidationRegex = Nothing
        Me.RowValidationRegexMessage = Nothing
      Else
        ' set row as default not being used
        Me.RowUseDefaultRegExValidation = False

        ' populate values with defaults
        Me.RowValidationRegexEnforcementLevel = m_DataSourceColumnRow.ValidationRegexEnforcementLevel
        Me.RowValidationRegexRuleType = m_DataSourceColumnRow.ValidationRegexRuleType
        Me.RowValidationRegex = m_DataSourceColumnRow.ValidationRegex
        Me.RowValidationRegexMessage = m_DataSourceColumnRow.ValidationRegexMessage
      End If

      ' now setup controls
      SetupValidationRegex()
    End If
  End Sub


  Private Sub fldRegEx_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles fldRegEx.ValueChanged
    ' only handle if initialised
    If Me.IsInitialised = True Then
      ' handle regx datasource column update
      If Me.IsValidationRegApplicable = True Then
        ' make sure datasource row is up to date
        If Me.RowUseDefaultRegExValidation = True Then
          Me.RowValidationRegex = Nothing
        Else
          ' A null value is stored as Nothing, never as an empty string from CStr.
          If fldRegEx.Value IsNot Nothing Then
            Me.RowValidationRegex = CStr(fldRegEx.Value)
          Else
            Me.RowValidationRegex = Nothing
            fldRegEx.Value = Nothing
          End If
        End If
      Else
        ' not applicable so do not store
        Me.RowValidationRegex = Nothing

        ' if user types in somehow, reset
        If fldRegEx.Value IsNot Nothing Then
          ' Clearing the field raises ValueChanged once more with Nothing, and that call changes
          ' nothing further.
          fldRegEx.Value = Nothing
        End If
      End If
    End If
  End Sub


  Private Sub fldMessage_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles fldMessage.ValueChanged
    ' only handle if initialised
    If Me.IsInitialised = True Then
      ' handle regx datasource column update
      If Me.IsValidationRegApplicable = True Then
        ' make sure datasource row is up to date
        If Me.RowUseDefaultRegExValidation = True Then
          Me.RowValidationRegexMessage = Nothing
        Else
          If fldMessage.Value IsNot Nothing Then
            Me.RowValidationRegexMessage = CStr(fldMessage.Value)
          Else
            Me.RowValidationRegexMessage = Nothing
          End If
        End If
      Else
        ' not applicable so do not store
        Me.RowValidationRegexMessage = Nothing

        ' if user types in somehow, reset
        If fldMessage.Value IsNot Nothing Then
          fldMessage.Value = Nothing
        End If
      End If
    End If
  End Sub


  ''' <summary>
  ''' Builds the tooltip text from the column row's rule in default mode, otherwise from the
  ''' edited row with nulls read as NotEnforced and GoodFilter.
  ''' </summary>
  Private Sub UpdateRegexValidationDescription()
    Dim sbMessage As New System.Text.StringBuilder
    Dim EnforcementLevel As EnforcementLevel
    Dim RuleType As ValidationRuleType

    If Me.IsValidationRegApplicable = True Then
      If Me.RowUseDefaultRegExValidation = True Then
        sbMessage.Append("The default regular expression validation is being used for this column")

        If m_DataSourceColumnRow IsNot Nothing Then
          sbMessage.AppendLine(". This is as follows:")

          ' Nothing on a non-nullable enum gives its zero value, not a null.
          EnforcementLevel = Nothing
          If m_DataSourceColumnRow.ValidationRegexEnforcementLevel.HasValue Then
            EnforcementLevel = m_DataSourceColumnRow.ValidationRegexEnforcementLevel.Value
          End If
          ' A null rule type is described as GoodFilter, matching
          ' RowValidationRegexRuleType(True).
          RuleType = ValidationRuleType.FindValidData
          If m_DataSourceColumnRow.ValidationRegexRuleType.HasValue Then
            RuleType = m_DataSourceColumnRow.ValidationRegexRuleType.Value
          End If
          sbMessage.Append(Me.GetDescriptionForRegexValidationRules(EnforcementLevel, RuleType))
        End If
      Else
        ' datasource option
        sbMessage.Append(Me.GetDescriptionForRegexValidationRules(Me.RowValidationRegexEnforcementLevel(True).Value, Me.RowValidationRegexRuleType(True).Value))
      End If
    Else
      ' regex not applicable
      sbMessage.Append("Regular expression validation is not applicable for this column's type")
    End If

    ' update tooltip
    FensalixTooltip1.Tooltip = sbMessage.ToString
  End Sub


  ''' <summary>
  ''' NotEnforced yields one sentence. Other levels give a sentence about the check on save, then
  ''' one for the rule type, then one for the level. A level not listed here gets no level
  ''' sentence.
  ''' </summary>
  Private Function GetDescriptionForRegexValidationRules(ByVal RegexEnforcementLevel As EnforcementLevel, ByVal RegexValidationRuleType As ValidationRuleType) As String
    Dim sbMessage As New System.Text.StringBuilder

    If RegexEnforcementLevel = EnforcementLevel.NoEnforcement Then
      sbMessage.Append("The regular expression validation is disabled for this column and will not be applied")
    Else
      sbMessage.Append("The regular expression specified will be checked against this column when data is saved. ")
      If RegexValidationRuleType = ValidationRuleType.FindValidData Then
        sbMessage.Append("If the regular expression does NOT match the value for this column then the validation will fail. ")
      Else
        sbMessage.Append("If the regular expression matches the value for this column then the validation will fail. ")
      End If

      If RegexEnforcementLevel = EnforcementLevel.OverridableEnforcement Then
        sbMessage.Append("If the validation fails then the validation message will usually be an error" & _
                         " that the user may NOT choose to ignore and the data cannot be saved. ")
        sbMessage.Append("However, if the user saving the data has appropriate permissions" & _
                         " then the validation message will be a warning that the user may choose to ignore and save the data")
      ElseIf RegexEnforcementLevel = EnforcementLevel.StrictEnforcement Then
        sbMessage.Append("If the validation fails then the validation message will be an error" & _
                         " that the user may NOT choose to ignore and the data cannot be saved")
      ElseIf RegexEnforcementLevel = EnforcementLevel.WarningEnforcement Then
        sbMessage.Append("If the validation fails then the validation message will be a warning" & _
                         " that the user may choose to ignore and save the data")
      End If
    End If

    Return sbMessage.ToString
  End Function


  ''' <summary>
  ''' Returns an empty list when not initialised. When regex is not applicable or the default is
  ''' used, all local values are cleared first. The pattern is then checked only if it is
  ''' non-empty.
  ''' </summary>
  Public Function ValidatePanel() As VallaDor.FENSALIXBrokenRulesList
    Dim brList As FENSALIXBrokenRulesList = New FENSALIXBrokenRulesList

    If Not Me.IsInitialised = True Then Return brList
    If (Not IsValidationRegApplicable OrElse Me.RowUseDefaultRegExValidation) Then
      '  IF this is not TRUE - DS Column is not applicable for Regex validation. IF it _is_ applicable but the designer has set to use default validation, 
      '  we remove the local Regex information.In EITHER of these cases we set the FENSALIX Fields to NULL and set the Designer's Options values to NULL.
      fldRegEx.Value = Nothing
      fldMessage.Text = Nothing
      Me.RowValidationRegexEnforcementLevel = Nothing
      Me.RowValidationRegexRuleType = Nothing
      Me.RowValidationRegex = Nothing
      Me.RowValidationRegexMessage = Nothing
    End If

    ' Datasource option values must be validated if not null
    If Not (Len(Me.RowValidationRegex) = 0) Then VallaDor.FENSALIXValidationLibrary.ValidateRegularExpression(Me.RowValidationRegex, Me.fldRegEx.GetCaption, EnforcementLevel.StrictEnforcement, brList)

    Return brList
  End Function

End Class

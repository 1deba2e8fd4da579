' A dialog for editing the user's preferences held in My.Settings: screen scaling, sounds,
' new-style panel options, grid row padding and the colour theme. On load it fills the theme list
' and then copies each setting into its control. OK and Apply both run StoreChanges, which copies
' the controls back into settings, re-runs the user-preferences startup step and restyles the main
' form. Picking a named theme fills the colour pickers from that theme and disables them, and only
' "Custom" leaves them editable. Preview briefly writes the picked colours into settings to
' restyle the forms, then puts the saved values back.
Imports EvlaVan.TorbeRel.VallaDor
Public Class FENSALIXUserPreferences

    Protected Overrides Sub OnLoadSafe(ByVal e As System.EventArgs)
        MyBase.OnLoadSafe(e)
        ' The combo must be filled before LoadSettings assigns SelectedValue, otherwise the stored
        ' theme name would have no matching item to select.
        SetupColourCombo()
        LoadSettings()
    End Sub

    Private Sub SetupColourCombo()
        Dim themes As FENSALIXColourTheme() = FENSALIXColourThemeLibrary.GetThemes
        For Each Theme As FENSALIXColourTheme In themes
            cboColourScheme.Items.Add(Theme.ThemeName, Theme.ThemeName)
        Next
        ' "Custom" is added after the library themes, with the same text as display and value; it
        ' is the value that SetupColourControls and LoadSettings test for.
        cboColourScheme.Items.Add("Custom", "Custom")
    End Sub

    Protected Overridable Sub LoadSettings()
        grpScaling.BindableValue = My.Settings.ScreenScalingMode
        CustomScalingTrackbar.Value = My.Settings.ScreenScalingCustomScalePercent

        chkPlaySounds.Checked = My.Settings.PlaySystemSounds
        chkUseNewStyleRHSForCommands.Checked = My.Settings.UseNewStyleRHSForCommands
        chkUseNewStyleRHSForContextPanel.Checked = My.Settings.UseNewStyleRHSForContextPanel
        intPaddingForRows.Value = My.Settings.UseNewStyleGridRowPadding

        ' Selecting the stored theme name is what decides whether the saved individual colours
        ' below are loaded or the pickers keep a named theme's colours.
        cboColourScheme.SelectedValue = My.Settings.ColourTheme
        ' Only the Custom theme reads each colour back from settings, so a named theme's colours
        ' are never taken from these stored values.
        If CStr(cboColourScheme.SelectedValue) = "Custom" Then
            clrControl.Value = My.Settings.ColourControlBackground.ToArgb
            clrControlText.Value = My.Settings.ColourControlText.ToArgb
            clrControlHighlight.Value = My.Settings.ColourControlBackgroundLight.ToArgb
            clrWindow.Value = My.Settings.ColourWindowBackground.ToArgb
            clrWindowText.Value = My.Settings.ColourWindowText.ToArgb
            clrHighlight.Value = My.Settings.ColourHighlight.ToArgb
            clrTabColour.Value = My.Settings.ColourTab.ToArgb
            clrTabTextColour.Value = My.Settings.ColourTabText.ToArgb
            clrTabColourHighlight.Value = My.Settings.ColourTabHighlight.ToArgb
        End If
        ' Runs last so the colour group's enabled state matches whichever theme ended up selected.
        SetupColourControls()
    End Sub

    Protected Overrides Sub OnOKClick()
        MyBase.OnOKClick()
        StoreChanges()
    End Sub

    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        StoreChanges()
    End Sub

    Private Sub StoreChanges()
        ' The option group's bound value is converted to ScaleMode before it is stored.
        My.Settings.ScreenScalingMode = FENSALIXDataTypeConverter.Convert(Of ScaleMode)(grpScaling.BindableValue)
        ' The stored percentage is the rounded one, not the raw trackbar position, so 113 is saved
        ' as 115.
        My.Settings.ScreenScalingCustomScalePercent = RoundedCustomScaling
        My.Settings.PlaySystemSounds = chkPlaySounds.Checked
        My.Settings.UseNewStyleRHSForCommands = chkUseNewStyleRHSForCommands.Checked
        My.Settings.UseNewStyleRHSForContextPanel = chkUseNewStyleRHSForContextPanel.Checked
        My.Settings.UseNewStyleGridRowPadding = intPaddingForRows.Value
        ' The colours are stored before the startup step below, so that step reads the new theme
        ' as well as the other new values.
        StoreChanges_ColourTheme()
        ' Must follow every settings write above so the re-initialisation picks up the new values.
        ApplicationStartup.InitialiseApplication_UserPreferences()

        'Reset the style for the MainForm to it is applied to things that wouldn't otherwise have it applied, but only scaling will
        'work correctly as the colours rely on initialising the app at runtime
        Try
            ' Any exception from restyling the main form is swallowed, so a styling failure does
            ' not stop the preferences that were already written.
            Dim mainFormAsBase As CCCbaseMainForm = TryCast(MainForm, CCCbaseMainForm)
            If mainFormAsBase IsNot Nothing Then
                mainFormAsBase.ResetStyle()
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub StoreChanges_ColourTheme()
        My.Settings.ColourTheme = CStr(cboColourScheme.SelectedValue)
        ' Each picker value is nullable; an empty picker falls back to the matching system colour,
        ' so an empty clrControl stores SystemColors.Control.
        My.Settings.ColourControlBackground = Color.FromArgb(clrControl.Value.GetValueOrDefault(SystemColors.Control.ToArgb))
        My.Settings.ColourControlBackgroundLight = Color.FromArgb(clrControlHighlight.Value.GetValueOrDefault(SystemColors.ControlLight.ToArgb))
        My.Settings.ColourControlText = Color.FromArgb(clrControlText.Value.GetValueOrDefault(SystemColors.ControlText.ToArgb))
        My.Settings.ColourWindowBackground = Color.FromArgb(clrWindow.Value.GetValueOrDefault(SystemColors.Window.ToArgb))
        My.Settings.ColourWindowText = Color.FromArgb(clrWindowText.Value.GetValueOrDefault(SystemColors.WindowText.ToArgb))
        My.Settings.ColourHighlight = Color.FromArgb(clrHighlight.Value.GetValueOrDefault(SystemColors.Highlight.ToArgb))
        ' Tab colours fall back to the caption colours: inactive for the tab and its text, active
        ' for the highlight.
        My.Settings.ColourTab = Color.FromArgb(clrTabColour.Value.GetValueOrDefault(SystemColors.InactiveCaption.ToArgb))
        My.Settings.ColourTabHighlight = Color.FromArgb(clrTabColourHighlight.Value.GetValueOrDefault(SystemColors.ActiveCaption.ToArgb))
        My.Settings.ColourTabText = Color.FromArgb(clrTabTextColour.Value.GetValueOrDefault(SystemColors.InactiveCaptionText.ToArgb))
    End Sub

    Private Sub CustomScalingTrackbar_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CustomScalingTrackbar.ValueChanged
        ' The label shows the rounded value, so it always matches what StoreChanges will save.
        lblCustomScalingPercent.Text = String.Format("{0}%", RoundedCustomScaling)
    End Sub

    Private ReadOnly Property RoundedCustomScaling() As Integer
        Get
            ' Rounds to the nearest multiple of 5: 117 gives 23.4, which becomes 23 and then 115,
            ' while 118 gives 23.6, which becomes 24 and then 120. An integer divided by 5 never
            ' ends in .5, so no ties occur.
            Return CInt(Math.Round(CustomScalingTrackbar.Value / 5.0) * 5)
        End Get
    End Property

    Private Sub SetButtons()
        ' The trackbar and its label are only active when the custom scaling option is chosen;
        ' otherwise the label is greyed.
        CustomScalingTrackbar.Enabled = optScalingCustom.Checked
        If optScalingCustom.Checked = True Then
            lblCustomScalingPercent.ForeColor = ControlTextColour
        Else
            lblCustomScalingPercent.ForeColor = SystemColors.GrayText
        End If
    End Sub

    Private Sub grpScaling_BindableValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grpScaling.BindableValueChanged
        SetButtons()
    End Sub

    ''' <summary>
    ''' Any user may open this dialog.
    ''' </summary>
    Public Overrides Function DoesUserHavePermissionToOpenForm() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Find the ScreenRow pertaining to this Dialog form.  This form is not linked to any ScreenRow
    ''' </summary>
    Public Overrides Function FindScreenRow() As VallaDor.FENSALIX_ScreenRow
        Return Nothing
    End Function

    Private Sub cboColourScheme_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboColourScheme.SelectedValueChanged
        ' When no theme matches the selected name, the pickers keep their current values, so
        ' switching to Custom starts from the colours last shown.
        Dim CurrentTemp As FENSALIXColourTheme = FindTheme(CStr(cboColourScheme.SelectedValue))
        If CurrentTemp IsNot Nothing Then
            With CurrentTemp
                clrControl.Value = .ControlBackgroundColour.ToArgb
                clrControlHighlight.Value = .ControlBackgroundLightColour.ToArgb
                clrControlText.Value = .ControlTextColour.ToArgb
                clrWindow.Value = .WindowBackgroundColour.ToArgb
                clrWindowText.Value = .WindowTextColour.ToArgb
                clrHighlight.Value = .WindowHighlightColour.ToArgb
                clrTabColour.Value = .TabColour.ToArgb
                clrTabTextColour.Value = .TabTextColour.ToArgb
                clrTabColourHighlight.Value = .TabHighlightColour.ToArgb
            End With
        End If
        SetupColourControls()
    End Sub

    Private Sub SetupColourControls()
        ' Only the Custom value makes the individual colour pickers editable.
        If CStr(cboColourScheme.SelectedValue) = "Custom" Then
            grpColours.Enabled = True
        Else
            grpColours.Enabled = False
        End If
    End Sub

    Private Sub btnReset_Click(sender As Object, e As EventArgs) Handles btnReset.Click
        ' Reset restores defaults for every setting, including ones this form does not show.
        ' LoadSettings then refreshes the controls, and the main form reloads its panel settings.
        My.Settings.Reset()
        LoadSettings()
        Dim mainFormAsBase As CCCbaseMainForm = TryCast(MainForm, CCCbaseMainForm)
        If mainFormAsBase IsNot Nothing Then
            mainFormAsBase.RetrieveSettings_Panels()
        End If
        FENSALIXMessagePresentation.ShowMessage("All User Preferences for all tabs have been reset to the Defaults (Also including some settings that are not shown here such as location and size panels etc..)", "Successfully Reset Settings", Me, btnReset, MessageIconType.InfoMessage)
    End Sub

    Private Sub btnPreview_Click(sender As Object, e As EventArgs) Handles btnPreview.Click
        'Get current saved settings
        Dim CurrentColourTheme As String = My.Settings.ColourTheme
        Dim CurrentColourControl As Color = My.Settings.ColourControlBackground
        Dim CurrentColourControlHighlight As Color = My.Settings.ColourControlBackgroundLight
        Dim CurrentColourControlText As Color = My.Settings.ColourControlText
        Dim CurrentColourWindow As Color = My.Settings.ColourWindowBackground
        Dim CurrentColourWindowText As Color = My.Settings.ColourWindowText
        Dim CurrentColourHighlight As Color = My.Settings.ColourHighlight
        Dim CurrentColourTab As Color = My.Settings.ColourTab
        Dim CurrentColourTabHighlight As Color = My.Settings.ColourTabHighlight
        Dim CurrentColourTabText As Color = My.Settings.ColourTabText

        'Apply Changes
        StoreChanges_ColourTheme()
        ' Loads the just-written colours so the restyling below uses the picked theme.
        LoadColourThemeFromSettings()
        SetStandardFormAppearance(Me)
        ' Restyles this dialog and its parent form with the previewed colours.
        SetStandardFormAppearance(Me.ParentForm)

        'Reload the settings Back to the Saved values
        My.Settings.ColourTheme = CurrentColourTheme
        My.Settings.ColourControlBackground = CurrentColourControl
        My.Settings.ColourControlBackgroundLight = CurrentColourControlHighlight
        My.Settings.ColourControlText = CurrentColourControlText
        My.Settings.ColourWindowBackground = CurrentColourWindow
        My.Settings.ColourWindowText = CurrentColourWindowText
        My.Settings.ColourHighlight = CurrentColourHighlight
        My.Settings.ColourTab = CurrentColourTab
        My.Settings.ColourTabHighlight = CurrentColourTabHighlight
        My.Settings.ColourTabText = CurrentColourTabText
        ' Reloading after the restore makes the loaded theme match the saved settings again.
        ' Scaling and the other settings are not touched by the preview.
        LoadColourThemeFromSettings()
    End Sub

End Class

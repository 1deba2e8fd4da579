' Edits one text-column filter condition, mapping a criteria expression row to five option buttons
' and their text boxes and back. CopyFromCriteriaRowIntoControls loads the row, ValidateCriteria
' checks the entry, and CopyFromControlsIntoCriteriaRow writes the chosen operator and value back.
' Containing and starts-with entries are saved as Like patterns with asterisks added, and on
' reload the row's display text tells them apart from a plain Like. SetButtons enables only the
' checked option's text box, after loading and whenever the group box value changes.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXCriteriaFormForText

    Protected Overrides Sub CopyFromCriteriaRowIntoControls()
        MyBase.CopyFromCriteriaRowIntoControls()

        If NeedToSelectJustASingleValue Then
            '' We can select only from exact matching values.
            optContaining.Enabled = False
            optStartsWith.Enabled = False
            optLike.Enabled = False
        End If

        optBlank.Enabled = IsBlankAvailable

        If FENSALIX_DataView_CriteriaExpressionDataTable.GetHasCriteriaValues(Me.CriteriaExpressionRow) Then

            Dim IsBlank As Boolean?
            With Me.CriteriaExpressionRow
                IsBlank = ._Operator = FilterOperator.OperatorIsBlank
            End With

            If IsBlank.HasValue AndAlso IsBlank.Value Then
                '' If we have one condition selected
                '' AND it is the Blank Condition
                '' ... then select it.
                If IsBlankAvailable AndAlso IsBlank.HasValue Then
                    optBlank.Checked = True
                End If
            Else
                Dim ExactMatch As Boolean?
                With Me.CriteriaExpressionRow
                    ExactMatch = ._Operator = FilterOperator.OperatorEquals
                End With

                If ExactMatch Then
                    optExactMatch.Checked = True
                    txtExactMatch.Text = CriteriaExpressionRow.Expression2
                ElseIf CriteriaExpressionRow.Expression2DisplayValues.StartsWith(optContaining.Text, StringComparison.OrdinalIgnoreCase) Then
                    optContaining.Checked = True
                    ' For example, a saved pattern "*abc*" goes back into the box as "abc",
                    ' without the asterisks added when saving.
                    txtContaining.Text = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(CriteriaExpressionRow.Expression2, "*")
                ElseIf CriteriaExpressionRow.Expression2DisplayValues.StartsWith(optStartsWith.Text, StringComparison.OrdinalIgnoreCase) Then
                    optStartsWith.Checked = True
                    ' Only a trailing asterisk is passed for removal, so "ab*" reloads as "ab".
                    txtStartsWith.Text = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(CriteriaExpressionRow.Expression2, "", "*")
                ElseIf CriteriaExpressionRow.Expression2DisplayValues.StartsWith(optLike.Text, StringComparison.OrdinalIgnoreCase) Then
                    optLike.Checked = True
                    txtLike.Text = CriteriaExpressionRow.Expression2
                End If

            End If

        End If

        ' Runs after the options are set, so each text box's enabled state follows the option just
        ' checked.
        SetButtons()
    End Sub

    Protected Overrides Sub CopyFromControlsIntoCriteriaRow()

        If optExactMatch.Checked Then
            CriteriaExpressionRow.Expression2 = txtExactMatch.Text
            CriteriaExpressionRow._Operator = FilterOperator.OperatorEquals
        ElseIf optContaining.Checked Then
            CriteriaExpressionRow.Expression2 = "*" & txtContaining.Text & "*" ' make it a wildcard
            CriteriaExpressionRow._Operator = FilterOperator.OperatorLike
        ElseIf optStartsWith.Checked Then
            CriteriaExpressionRow.Expression2 = txtStartsWith.Text & "*" ' make it a wildcard
            CriteriaExpressionRow._Operator = FilterOperator.OperatorLike
        ElseIf optLike.Checked Then
            CriteriaExpressionRow.Expression2 = txtLike.Text
            CriteriaExpressionRow._Operator = FilterOperator.OperatorLike
        ElseIf optBlank.Checked Then
            ' Blank keeps no value, so the operator alone carries the condition.
            CriteriaExpressionRow.Expression2 = CType(Nothing, String)
            CriteriaExpressionRow._Operator = FilterOperator.OperatorIsBlank
        End If

        ' Display text is worked out only after the operator and value are set, so it reflects
        ' them; the loading method relies on the row's display text to tell the wildcard modes
        ' apart.
        Dim ReportColumn As ICCCAvailableColumn = Me.ReportUserViews.GetAvailableColumn(CriteriaExpressionRow)

        FENSALIX_DataView_CriteriaExpressionDataTable.WorkOutCriteriaDisplayText(CriteriaExpressionRow, CriteriaType.TextPicker, ReportColumn)

    End Sub

    Private Sub SetButtons()

        txtExactMatch.Enabled = optExactMatch.Checked
        txtContaining.Enabled = optContaining.Checked
        txtStartsWith.Enabled = optStartsWith.Checked
        txtLike.Enabled = optLike.Checked

        lblLike.Visible = optLike.Checked
    End Sub

    Private Sub FensalixGroupBox1_BindableValueChanged(sender As Object, e As EventArgs) Handles FensalixGroupBox1.BindableValueChanged
        SetButtons()
    End Sub

    Protected Overrides Function ValidateCriteria() As FENSALIXBrokenRulesList
        Dim BrokenRules As FENSALIXBrokenRulesList = MyBase.ValidateCriteria

        ' The extra checks run only when the base rules pass, so at most one message is added
        ' here; exact match and Like accept empty text, and Blank needs none.
        If FENSALIXBrokenRulesList.GetRulesAreAllValid(BrokenRules) Then
            If optContaining.Checked AndAlso Len(txtContaining.Text) = 0 Then
                BrokenRules.Add("Please enter a value")
            ElseIf optStartsWith.Checked AndAlso Len(txtStartsWith.Text) = 0 Then
                BrokenRules.Add("Please enter a value")
            End If
        End If

        Return BrokenRules
    End Function

    Protected Overrides Sub SetControlPositions(ClientAreaBottom As Integer)
        MyBase.SetControlPositions(ClientAreaBottom)

        ' Stretches the group box from its top down to the client area bottom supplied by the base
        ' layout.
        FensalixGroupBox1.Height = ClientAreaBottom - FensalixGroupBox1.Top

    End Sub

End Class

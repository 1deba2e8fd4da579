' Edits one indicator icon row, showing a live preview of the chosen indicator in the chosen
' colour and rejecting a Min Value above the Max Value. Before the base class stores changes,
' linked column values on the row are reloaded from the database.
Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCIndicatorSelectionDetailsForm

    Public Overrides Sub InitialiseFormForDataRowCore(ByVal Row As Object, ByVal MakeFieldsReadOnly As Boolean)
        MyBase.InitialiseFormForDataRowCore(Row, MakeFieldsReadOnly)

        UpdateIndicatorIconPreview()
    End Sub

    Protected Friend Overrides Function ValidateForm() As CCCBrokenRulesList
        Dim objBrokenRules As CCCBrokenRulesList = MyBase.ValidateForm

        ' GetValueOrDefault turns an empty value into 0. So Min 5 with an empty Max fails (5 > 0),
        ' while an empty Min with Max 3 passes.
        If DataRow.MinValue.GetValueOrDefault > DataRow.MaxValue.GetValueOrDefault Then
            objBrokenRules.Add("Min Value cannot be greater than Max Value", EnforcementLevel.StrictEnforcement)
        End If

        Return objBrokenRules
    End Function

    Protected Friend Overrides Function StoreChangesIfValid(ByVal IgnoreDataConflicts As Boolean) As CCCBrokenRulesList
        ' Runs before the base store, so the linked column values are set on the row by the time
        ' it is validated and saved.
        DataRow.Table.SetLinkedColumnValuesFromDatabase(DataRow, True, ColumnsToLoad.ReloadAllColumns)
        Return MyBase.StoreChangesIfValid(IgnoreDataConflicts)
    End Function

    Private Sub fldReportIndicatorID_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fldColour.ValueChanged, fldReportIndicatorID.ValueChanged
        UpdateIndicatorIconPreview()
    End Sub

    Private Sub UpdateIndicatorIconPreview()
        Try
            ' The preview is drawn only when both fields convert to values. An empty field, or a
            ' conversion that throws, clears the preview instead of leaving an old icon showing.
            Dim indicatorIconID As Guid? = CCCDataTypeConverter.Convert(Of Guid?)(fldReportIndicatorID.Value)
            Dim colour As Integer? = CCCDataTypeConverter.Convert(Of Integer?)(fldColour.Value)

            If indicatorIconID.HasValue AndAlso colour.HasValue Then
                CccIndicatorIconPreview1.SetIndicatorIcon(indicatorIconID.Value, colour.Value)
            Else
                CccIndicatorIconPreview1.ClearIndicatorIcons()
            End If

        Catch ex As Exception
            CccIndicatorIconPreview1.ClearIndicatorIcons()
        End Try
    End Sub
End Class

''' <summary>
''' Edits a true/false criterion with three option buttons for true, false and blank, moving values
''' between the criteria expression row and the controls. Loading runs the base copy first, then
''' shows the blank option only when IsBlankAvailable and selects an option from the row's operator
''' and Expression2. Saving writes Expression2 and the operator back from the selected option, then
''' recomputes the row's display text. The group box is resized to fill the client area whenever
''' control positions are set.
''' </summary>
Public Class FENSALIXCriteriaFormForBooleans
    Inherits CCCbaseCriteriaForm

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

    Protected Overrides Sub CopyFromCriteriaRowIntoControls()
        MyBase.CopyFromCriteriaRowIntoControls()

        optBlank.Visible = IsBlankAvailable

        ' If we are dealing with Blank Criteria ONLY then need to check the Blank box
        Dim IsBlankChecked As Boolean? = CriteriaExpressionRow._Operator = VallaDor.FilterOperator.OperatorIsBlank
        ' Blank is selected only when the row's operator is IsBlank and blank is available;
        ' otherwise the row is read through Expression2.
        If (Not IsBlankChecked Is Nothing AndAlso IsBlankChecked = True) AndAlso IsBlankAvailable AndAlso Not IsBlankChecked Is Nothing Then
            optBlank.Checked = True
        Else
            ' Len treats Nothing as 0, so a missing or empty Expression2 leaves no option
            ' selected.
            If Len(CriteriaExpressionRow.Expression2) > 0 Then
                If VallaDor.FENSALIXDataTypeConverter.Convert(Of Boolean)(CriteriaExpressionRow.Expression2) Then
                    optTrue.Checked = True
                Else
                    optFalse.Checked = True
                End If
            End If
        End If
    End Sub
    Protected Overrides Sub CopyFromControlsIntoCriteriaRow()
        If optTrue.Checked Then
            CriteriaExpressionRow.Expression2 = "True"
            CriteriaExpressionRow._Operator = VallaDor.FilterOperator.OperatorExists
        ElseIf optFalse.Checked Then
            CriteriaExpressionRow.Expression2 = "False"
            CriteriaExpressionRow._Operator = VallaDor.FilterOperator.OperatorExists
        Else
            CriteriaExpressionRow.Expression2 = Nothing
            CriteriaExpressionRow._Operator = VallaDor.FilterOperator.OperatorIsBlank
        End If
        ' This runs after Expression2 and the operator are set, so the display text reflects the
        ' values just saved.
        Dim Column As VallaDor.ICCCAvailableColumn = ReportUserViews.GetAvailableColumn(CriteriaExpressionRow)
        VallaDor.FENSALIX_DataView_CriteriaExpressionDataTable.WorkOutCriteriaDisplayText(CriteriaExpressionRow, VallaDor.CriteriaType.BooleanPicker, Column)

    End Sub

    Protected Overrides Sub SetControlPositions(ByVal ClientAreaBottom As Integer)
        MyBase.SetControlPositions(ClientAreaBottom)
        ' Stretches the box down to the client area bottom; for example, a bottom of 300 and a Top
        ' of 20 give a height of 280.
        FensalixGroupBox1.Height = ClientAreaBottom - FensalixGroupBox1.Top
    End Sub
End Class

' Collects the caption and display format for a report column whose value is one aggregate divided
' by another. It then builds a guarded division expression and stores it, with the format, on the
' wizard's data row. On arrival the step copies the divide-by-zero choice into
' m_blnTreatDivideBy0As100Pct and refreshes the example text, the text box limits and the format
' preview; the event handlers keep the preview and the example current as the user edits.
' BuildExpression picks SQL or RDL syntax from the wizard's GenerateRDLCompatibleExpression flag,
' and both builders read the shared divide-by-zero field rather than the controls. Nothing is
' written to the row until a forward validation calls AddOrUpdateColumn.
Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCPercentExpressionWizard_ColumnNameAndFormatStep
    Inherits BrivaBex.FENSALIXBaseWizardStep

    ''' <summary>
    ''' Fixed ratio used only for the preview. With the standard format "0.00%" it shows as 49.70%,
    ''' because the % specifier multiplies 0.496987845 by 100; when the expression already
    ''' multiplies, the sample becomes 49.6987845 and "0.00\%" shows the same 49.70%.
    ''' </summary>
    Private Const cdblSamplePercentage As Double = 0.496987845
    ''' <summary>
    ''' Copy of the 100% option that BuildSQL and BuildRDLExpression read. It is refreshed on
    ''' arrival and when the 0% option changes, so the builders never query the option controls
    ''' directly.
    ''' </summary>
    Private m_blnTreatDivideBy0As100Pct As Boolean = True

    Public Sub New()

        InitializeComponent()

        Dim sbBuffer As New System.Text.StringBuilder
        sbBuffer.AppendLine("Normally the column format of percentage (%) takes the decimal number (i.e. Value1 / Value2) and multiplies this by 100 before formatting it. ")
        sbBuffer.Append("If you check this box though then the generated expression will multiply the value by 100. This allows more flexible formatting, ")
        sbBuffer.Append("note in this case you should not use the formatting code ""%"" as this will also multiply it by 100. To get a percent sign with out the ")
        sbBuffer.Append("second multiplication use the standard format from above or use the code ""\%""")
        lblMultiplyBy100Help1.Tooltip = sbBuffer.ToString

        sbBuffer = New System.Text.StringBuilder
        sbBuffer.Append("The generated expression can handle cases where there is a divide by zero error. In the case when the expression ")
        sbBuffer.Append("results in a divide by 0 then this can be treated as 0% or 100% depending on the setting for this property")
        lblTreatDivideBy0AsHelp1.Tooltip = sbBuffer.ToString

        ' Zero is allowed: BuildStandardColumnFormat then emits no decimal point and gives "0%".
        intDecimalPlaces.Minimum = 0

    End Sub

    ''' <summary>
    ''' Narrows the base wizard to the percent wizard form; the cast fails if this step is hosted by
    ''' any other wizard type.
    ''' </summary>
    Public ReadOnly Property MyWizard() As CCCPercentExpressionWizardForm
        Get
            Return CType(MyBase.MyWizard, CCCPercentExpressionWizardForm)
        End Get
    End Property

    Protected Overrides Sub OnWizardArriveAtStep(ByVal sender As Object, ByVal e As BrivaBex.WizardArgs)
        MyBase.OnWizardArriveAtStep(sender, e)

        ' The field is synced before anything that may build an expression, because the builders
        ' read it instead of the option.
        m_blnTreatDivideBy0As100Pct = optTreatDivideBy0As100Pct.Checked

        UpdateExampleExpression(chkAddMultiplyToExpression.Checked, optTreatDivideBy0As100Pct.Checked)

        ' A limit is copied only when it is positive, so a column reporting no length limit leaves
        ' the text box's own limit unchanged.
        If Me.MyWizard.DataRow.Table.CaptionColumn.MaxLength > 0 Then
            txtReportColumnName.MaxLength = Me.MyWizard.DataRow.Table.CaptionColumn.MaxLength
        End If

        If Me.MyWizard.DataRow.Table.TextFieldFormatColumn.MaxLength > 0 Then
            txtTextCustomFormat.MaxLength = Me.MyWizard.DataRow.Table.TextFieldFormatColumn.MaxLength
        End If

        ' A new column needs a caption, marked by a bold label and an editable box. An existing
        ' column shows its stored caption read-only, and the blank-name check in validation is
        ' skipped for it.
        If Me.MyWizard.IsNew Then
            txtReportColumnName.Enabled = True
            lblReportColumnName.Font = New System.Drawing.Font(lblReportColumnName.Font.FontFamily, lblReportColumnName.Font.Size, Drawing.FontStyle.Bold)
        Else
            txtReportColumnName.Enabled = False
            lblReportColumnName.Font = New System.Drawing.Font(lblReportColumnName.Font.FontFamily, lblReportColumnName.Font.Size, Drawing.FontStyle.Regular)
            txtReportColumnName.Text = MyWizard.DataRow.Caption
        End If

        UpdatePreview()

    End Sub

    ''' <summary>
    ''' Checks run only when moving forward. A blank caption on a new column is a strict rule, while
    ''' a format that fails on the sample is only a warning, so the user can still save it.
    ''' </summary>
    Protected Overrides Sub OnWizardValidateStep(ByVal sender As Object, ByVal e As BrivaBex.WizardArgs)

        If e.Direction = NavigationDirection.Forward Then

            If Me.MyWizard.IsNew Then
                If Len(Trim(txtReportColumnName.Text)) = 0 Then
                    e.BrokenRules.Add("Report Column Name cannot be blank", EnforcementLevel.StrictEnforcement)
                End If
            End If

            Try
                ' Called only for its exception; a format that String.Format rejects ends up in
                ' the Catch.
                GetPreviewPercentageFormatted()

            Catch ex As Exception
                e.BrokenRules.Add(GetColumnFormatErrorMessage(ex), EnforcementLevel.WarningEnforcement)

            End Try

            ' The row is updated on every forward move, after the rules above have been added to
            ' e.
            AddOrUpdateColumn()
        End If

        MyBase.OnWizardValidateStep(sender, e)
    End Sub

    ''' <summary>
    ''' Writes the built expression to the wizard and the format to the row field the wizard
    ''' targets. Chart custom aggregation sets only TextFieldFormat. Total aggregation sets the
    ''' totals format and clears ColumnTotalSameAsTextFieldFormat. Any other target also sets the
    ''' column type, the data type and the aggregation.
    ''' </summary>
    Private Sub AddOrUpdateColumn()

        With Me.MyWizard.DataRow

            'And Update the format expression if it has been changed in the step
            Me.MyWizard.Expression = BuildExpression(chkAddMultiplyToExpression.Checked)

            If Me.MyWizard.ReportColumnExpressionFieldToUpdate = CCCPercentExpressionWizardForm.ReportColumnExpressionField.ChartCustomAggregationExpression Then
                .TextFieldFormat = ColumnFormatExpression

            ElseIf Me.MyWizard.ReportColumnExpressionFieldToUpdate = CCCPercentExpressionWizardForm.ReportColumnExpressionField.TotalCustomAggregationExpression Then
                .TextFieldColumnTotalsFormat = ColumnFormatExpression
                .ColumnTotalSameAsTextFieldFormat = False

            Else

                'And set the column type to be the text formula type
                .ColumnExpressionType = ColumnType.Percentage

                'Although percentage values, they are returned as decimal values before the % sign and decimal
                'place formatting is applied
                .CodeDataType = "System.Decimal"
                .TextFieldFormat = ColumnFormatExpression

                'A aggregated column formula that returns a decimal value should be displayed as sum
                .ColumnAggregationTypeID = AggregateFunction.Sum

            End If

            'Only update the column order and caption if this is a new column
            If Me.MyWizard.IsNew Then
                .Caption = txtReportColumnName.Text
                ' New columns take their order from the table's GetNextReportColumnOrder; existing
                ' columns keep both their order and their caption.
                .ReportColumnOrder = .Table.GetNextReportColumnOrder
            End If

        End With
    End Sub
    ''' <summary>
    ''' Shows a simplified form of the expression, without the divide-by-zero guard, and the value a
    ''' zero denominator yields. It takes the option states as arguments instead of reading
    ''' m_blnTreatDivideBy0As100Pct, so callers pass the current controls.
    ''' </summary>
    Private Sub UpdateExampleExpression(ByVal IncludeMultiplyBy100 As Boolean, ByVal TreatDivideBy0As100Percent As Boolean)
        Dim sbExpression As New System.Text.StringBuilder
        Dim strNumerator As String
        Dim strDenominator As String
        Dim strTreatDividebyZeroAs As String

        strNumerator = GetAggregateExpression(Me.MyWizard.AggregateFunctionNumerator, Me.MyWizard.NumeratorColumnExpression)
        strDenominator = GetAggregateExpression(Me.MyWizard.AggregateFunctionDenominator, Me.MyWizard.DenominatorColumnExpression)

        If IncludeMultiplyBy100 Then
            txtGeneratedExpression.Text = String.Format("({0} / {1}) * 100", strNumerator, strDenominator)
        Else
            txtGeneratedExpression.Text = String.Format("{0} / {1}", strNumerator, strDenominator)
        End If

        If IncludeMultiplyBy100 Then
            lblExpression3.Text = "Note, the generated expression multiplies by 100 so should not be done by the Column Format. This behaviour can be changed using the ""Multiply percentage by 100 before formatting"" option below"
        Else
            lblExpression3.Text = "Note, the generated expression does not multiply by 100 as this is done by the Column Format. This behaviour can be changed using the ""Multiply percentage by 100 before formatting"" option below"
        End If

        ' The stated zero result matches the builders. With the 100% option it is 100 when the
        ' expression multiplies and 1 otherwise, since the % format shows 1 as 100%; with the 0%
        ' option it is 0.
        If TreatDivideBy0As100Percent Then
            If IncludeMultiplyBy100 Then
                strTreatDividebyZeroAs = "100"
            Else
                strTreatDividebyZeroAs = "1"
            End If
        Else
            strTreatDividebyZeroAs = "0"
        End If

        lblExpression2.Text = String.Format("The above example does not include any other required code. For example the generated expression will include code to handle divide by zero errors. Divide by zero errors will result in {0} being returned.", strTreatDividebyZeroAs)

    End Sub

    ''' <summary>
    ''' Turns an aggregate choice and a column expression into aggregate text, taking the function
    ''' name from CCCSQLLanguageWriter for in-memory ADO.NET filtering. Count gets special handling,
    ''' and a time difference measure uses a different layout.
    ''' </summary>
    Private Function GetAggregateExpression(ByVal AggregateFunction As AggregateFunction, ByVal ColumnExpression As String) As String
        'Get the aggregagetion function either in sqo or rdl format depending on if this is a rdlc expression
        Dim strAggFunc As String = DataAccess.CCCSQLLanguageWriter.GetAggregateFunction(AggregateFunction, DataFilteringType.ADO_NET_InMemory)
        Dim strExpression As String
        Dim blnChartExpression As Boolean

        ' If the aggregate function is to be applied a chart custom (i.e. the aggregated and a field based dataset) then we must be generating a rdl expression
        blnChartExpression = (Me.MyWizard.ReportColumnExpressionFieldToUpdate = CCCPercentExpressionWizardForm.ReportColumnExpressionField.ChartCustomAggregationExpression)

        If AggregateFunction = AggregateFunction.Count Then
            If Me.MyWizard.GenerateRDLCompatibleExpression Then
                If Len(ColumnExpression) > 0 Then
                    ' RDL Count names the dataset explicitly and does not use strAggFunc: it
                    ' counts the given expression, or counts rows when the column expression is
                    ' blank.
                    strExpression = "COUNT(""" & ColumnExpression & """, """ & CCCRDLLibrary.GetDataSetName(blnChartExpression) & """)"
                Else
                    strExpression = "COUNTROWS(""" & CCCRDLLibrary.GetDataSetName(blnChartExpression) & """)"
                End If
                Return strExpression
            Else
                ' Not a rdl expression so set to use * (all rows) if the column exp is blank
                If Len(ColumnExpression) = 0 Then
                    ' For SQL, a blank Count column becomes *, so the general format below yields
                    ' the function text followed by (*).
                    ColumnExpression = "*"
                End If
            End If
        End If

        If AggregateFunction = AggregateFunction.Measure_Of_Time_Difference Then
            ' No opening parenthesis is added here: the result is the function text, a space, the
            ' column and a closing parenthesis.
            strExpression = String.Format("{0} {1})", strAggFunc, ColumnExpression)
        Else
            strExpression = String.Format("{0}({1})", strAggFunc, ColumnExpression)
        End If

        Return strExpression

    End Function

    ''' <summary>
    ''' Builds a SQL CASE that returns the zero-denominator value or the rounded quotient. For
    ''' example, with numerator 50 and denominator 200 it returns 0.2500 without the multiply and
    ''' 25.00 with it. The denominator aggregate text appears twice, once for the test and once for
    ''' the division.
    ''' </summary>
    Private Function BuildSQL(ByVal IncludeMultiplyBy100 As Boolean) As String
        Dim strNumerator As String
        Dim strDenominator As String

        strNumerator = GetAggregateExpression(Me.MyWizard.AggregateFunctionNumerator, Me.MyWizard.NumeratorColumnExpression)
        strDenominator = GetAggregateExpression(Me.MyWizard.AggregateFunctionDenominator, Me.MyWizard.DenominatorColumnExpression)

        Dim sbBuffer As New System.Text.StringBuilder

        sbBuffer.Append("CASE ")

        'Check if Denominator is 0, if so use the selected treat divide by zero as option
        sbBuffer.Append("WHEN CAST(")
        sbBuffer.Append(strDenominator)
        ' The test compares the denominator after rounding to two decimals, so a denominator such
        ' as 0.004 counts as zero and takes the THEN branch.
        sbBuffer.Append(" AS DECIMAL(19,2)) = 0 THEN ")
        ' 100 or 1 both show as 100% after formatting, depending on whether the expression itself
        ' multiplies.
        If m_blnTreatDivideBy0As100Pct Then
            If IncludeMultiplyBy100 Then
                sbBuffer.Append("100")
            Else
                sbBuffer.Append("1")
            End If
        Else
            sbBuffer.Append("0")
        End If

        sbBuffer.Append(" ELSE ")
        sbBuffer.Append("CAST(")
        sbBuffer.Append("CAST(")
        sbBuffer.Append(strNumerator)
        sbBuffer.Append(" AS DECIMAL(19,2))")
        sbBuffer.Append("/")
        sbBuffer.Append("CAST(")
        sbBuffer.Append(strDenominator)
        sbBuffer.Append(" AS DECIMAL(19,2))")

        If IncludeMultiplyBy100 Then
            sbBuffer.Append(" * 100 ")
        End If

        ' The outer cast keeps two decimal places of the percentage. Without the multiply, a ratio
        ' such as 0.4969 keeps four decimal places, which is two of the formatted percentage.
        If IncludeMultiplyBy100 Then
            sbBuffer.Append("AS DECIMAL(19,2))")
        Else
            sbBuffer.Append("AS DECIMAL(19,4))")
        End If
        sbBuffer.Append(" End")

        Return sbBuffer.ToString
    End Function
    ''' <summary>
    ''' Builds CDec(IIF((den)=0, 1 or 0, num)) / CDec(IIF((den)=0, 1, den)). The division sits
    ''' outside the IIFs, so a zero denominator is swapped for 1 and the quotient becomes 1/1 or
    ''' 0/1. For example, numerator 50 over 200 gives 0.25, or 25 with the multiply; a denominator
    ''' of 0 with the 100% option gives 1, or 100. Unlike BuildSQL, the result is not rounded.
    ''' </summary>
    Private Function BuildRDLExpression(ByVal IncludeMultiplyBy100 As Boolean) As String
        Dim strNumerator As String
        Dim strDenominator As String

        strNumerator = GetAggregateExpression(Me.MyWizard.AggregateFunctionNumerator, Me.MyWizard.NumeratorColumnExpression)
        strDenominator = GetAggregateExpression(Me.MyWizard.AggregateFunctionDenominator, Me.MyWizard.DenominatorColumnExpression)

        Dim sbBuffer As New System.Text.StringBuilder

        sbBuffer.Append("CDec(")
        sbBuffer.Append("IIF(")
        sbBuffer.Append("(").Append(strDenominator).Append(")=0")
        sbBuffer.Append(", ")
        If m_blnTreatDivideBy0As100Pct Then
            sbBuffer.Append("1")
        Else
            sbBuffer.Append("0")
        End If
        sbBuffer.Append(", ")
        sbBuffer.Append(strNumerator)
        sbBuffer.Append(")")
        sbBuffer.Append(")")

        sbBuffer.Append("/")

        sbBuffer.Append("CDec(")
        sbBuffer.Append("IIF(")
        sbBuffer.Append("(").Append(strDenominator).Append(")=0")
        sbBuffer.Append(", 1, ")

        sbBuffer.Append(strDenominator)
        sbBuffer.Append(")")
        sbBuffer.Append(")")

        If IncludeMultiplyBy100 Then
            ' The whole quotient is wrapped, so the multiply applies to the division result rather
            ' than to the denominator alone.
            sbBuffer.Insert(0, "CDec(")
            sbBuffer.Append(") * 100 ")
        End If

        Return sbBuffer.ToString
    End Function

    ''' <summary>
    ''' The same GenerateRDLCompatibleExpression flag also picks the Count form in
    ''' GetAggregateExpression, so the Count text matches the outer syntax.
    ''' </summary>
    Private Function BuildExpression(ByVal IncludeMultiplyBy100 As Boolean) As String
        If Me.MyWizard.GenerateRDLCompatibleExpression Then
            Return BuildRDLExpression(IncludeMultiplyBy100)
        Else
            Return BuildSQL(IncludeMultiplyBy100)
        End If
    End Function

    ''' <summary>
    ''' Builds a .NET custom numeric format with the given number of decimal places: 2 gives "0.00%"
    ''' and 0 gives "0%". The percent sign is escaped when the expression already multiplies.
    ''' </summary>
    Private Function BuildStandardColumnFormat(ByVal NumberOfDecimalPlaces As Integer) As String
        Dim sbBuffer As New System.Text.StringBuilder

        sbBuffer.Append("0")
        For i As Integer = 1 To NumberOfDecimalPlaces
            If i = 1 Then
                sbBuffer.Append(".")
            End If
            sbBuffer.Append("0")
        Next i

        'Included in the Multiply value by 100 then we do not need to add it here
        ' and the % sign would need a preceeding \ to say it should not be multiplied
        ' by 100 else the value goes to three decimals (i.e. 100.00% and 1000.00% etc
        If chkAddMultiplyToExpression.Checked Then
            sbBuffer.Append("\%")
        Else
            sbBuffer.Append("%")
        End If

        Return sbBuffer.ToString

    End Function

    Private Function GetColumnFormatExpression(ByVal GetCustomFormat As Boolean) As String
        If GetCustomFormat Then
            ' Custom text is returned exactly as typed; it is checked only by formatting the
            ' preview sample.
            Return txtTextCustomFormat.Text
        End If

        Return BuildStandardColumnFormat(intDecimalPlaces.Value)

    End Function

    ''' <summary>
    ''' The current option is read on every access, so validation and AddOrUpdateColumn see the
    ''' format as it stands at that moment.
    ''' </summary>
    Private ReadOnly Property ColumnFormatExpression() As String
        Get
            Return GetColumnFormatExpression(optColumnFormat_CustomFormat.Checked)
        End Get
    End Property

    ''' <summary>
    ''' The column format is placed inside a composite format string. A format String.Format cannot
    ''' parse, such as one with stray braces, therefore throws, and UpdatePreview and
    ''' OnWizardValidateStep rely on that exception.
    ''' </summary>
    Private Function GetPreviewPercentageFormatted() As String
        'This function returns a sample percentage using the FormatExpression
        'This function may error if the FormatExpression is invalid

        Dim dblExample As Double = cdblSamplePercentage

        ' The sample is scaled the same way the generated expression would scale it, so the
        ' preview matches real output.
        If chkAddMultiplyToExpression.Checked Then
            dblExample = dblExample * 100
        End If

        Return String.Format("{0:" & ColumnFormatExpression & "}", dblExample)

    End Function

    ''' <summary>
    ''' The message says report or message according to the wizard's IsReport flag and ends with the
    ''' exception text.
    ''' </summary>
    Private Function GetColumnFormatErrorMessage(ByVal ex As Exception) As String
        Dim strWhatType As String

        strWhatType = "report"
        If Not Me.MyWizard.IsReport Then
            strWhatType = "message"
        End If

        Return "The Column Format appears to be invalid. You may still save the column but the " & strWhatType & " may not run - " & ex.Message

    End Function
    ''' <summary>
    ''' Shows the formatted sample in the standard text colour, or the error message in red when the
    ''' format cannot be applied.
    ''' </summary>
    Private Sub UpdatePreview()
        Try
            lblPreview.Text = GetPreviewPercentageFormatted()
            lblPreview.ForeColor = BrivaBexStandardAppearanceLibrary.ControlTextColour
        Catch ex As Exception
            lblPreview.Text = GetColumnFormatErrorMessage(ex)
            lblPreview.ForeColor = Drawing.Color.Red
        End Try

    End Sub

    ''' <summary>
    ''' Only the controls for the selected format kind are enabled. Switching to custom with an
    ''' empty box seeds it with the current standard format, for example "0.00%" for two decimal
    ''' places.
    ''' </summary>
    Private Sub SetTextFormatControls()

        txtTextCustomFormat.Enabled = optColumnFormat_CustomFormat.Checked
        intDecimalPlaces.Enabled = optColumnFormat_StandardPercent.Checked
        lblDecimalPlaces.Enabled = optColumnFormat_StandardPercent.Checked

        If optColumnFormat_CustomFormat.Checked AndAlso Len(txtTextCustomFormat.Text) = 0 Then
            txtTextCustomFormat.Text = GetColumnFormatExpression(False)
        End If

    End Sub

    ''' <summary>
    ''' Runs whenever this option's checked state changes, so both the enabled controls and the
    ''' preview follow the new choice.
    ''' </summary>
    Private Sub optColumnFormat_CustomFormat_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optColumnFormat_CustomFormat.CheckedChanged
        SetTextFormatControls()

        UpdatePreview()
    End Sub

    Private Sub txtTextCustomFormat_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTextCustomFormat.TextChanged
        UpdatePreview()
    End Sub

    Private Sub intDecimalPlaces_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles intDecimalPlaces.ValueChanged
        UpdatePreview()
    End Sub

    ''' <summary>
    ''' The checkbox changes the sample scaling and the percent escaping of the standard format, as
    ''' well as the example text, so both the preview and the example are refreshed.
    ''' </summary>
    Private Sub chkAddMultiplyToExpression_CheckedChanged(sender As Object, e As EventArgs) Handles chkAddMultiplyToExpression.CheckedChanged
        UpdatePreview()
        UpdateExampleExpression(Me.chkAddMultiplyToExpression.Checked, Me.optTreatDivideBy0As100Pct.Checked)
    End Sub

    ''' <summary>
    ''' The field is taken from the 100% option's state before the example text is rebuilt.
    ''' </summary>
    Private Sub optTreatDivideBy0As0Pct_CheckedChanged(sender As Object, e As EventArgs) Handles optTreatDivideBy0As0Pct.CheckedChanged
        m_blnTreatDivideBy0As100Pct = optTreatDivideBy0As100Pct.Checked

        UpdateExampleExpression(Me.chkAddMultiplyToExpression.Checked, Me.optTreatDivideBy0As100Pct.Checked)
    End Sub

End Class

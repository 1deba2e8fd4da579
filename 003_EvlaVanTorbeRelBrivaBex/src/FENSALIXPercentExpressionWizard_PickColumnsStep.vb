' Lets the user pick an aggregate function and a column or expression for the numerator and for
' the denominator of a percentage. On arrival it fills both aggregate combos from the values the
' wizard already holds and initialises both column pickers from the wizard's report definition. On
' forward navigation it validates and saves each side into the wizard. If no strict rule broke, it
' then warns when both sides look the same. Changing either combo while this step is current tells
' the matching picker whether Count is chosen.
Option Explicit On
Option Strict On

Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXPercentExpressionWizard_PickColumnsStep
	Inherits FENSALIXBaseWizardStep

	''' <summary>
	''' Rebuilds the combo's list from the AggregateFunction enum, with the value as ID and the enum
	''' name as description, then selects DefaultValue; None, UnsetOrInvalid and
	''' ConcatenateUniqueValues get no row.
	''' </summary>
	Private Sub InitialiseAggregateFunctionCombo(ByVal cbo As FENSALIXMultiColumnCombo, ByVal DefaultValue As VallaDor.AggregateFunction)

		Dim dt As New System.Data.DataTable
		dt.Columns.Add("ColumnAggregationTypeID", GetType(Byte))
		dt.Columns.Add("Description", GetType(String))

		' Unbinds first because this runs on every arrival at the step and the combo is then bound
		' to a fresh table.
		cbo.SetDataBinding(Nothing, "")

		With dt.Rows
			' Each enum value is converted to Byte to match the ID column, so this holds only
			' while the enum's values fit in a byte.
			For Each FuncID As Byte In [Enum].GetValues(GetType(AggregateFunction))
				Select Case CType(FuncID, AggregateFunction)
					Case  _
							AggregateFunction.None, AggregateFunction.UnsetOrInvalid, _
							AggregateFunction.ConcatenateUniqueValues
						'ignore
					Case Else
						.Add(New Object() {FuncID, [Enum].GetName(GetType(AggregateFunction), FuncID)})
				End Select
			Next
		End With

		cbo.SetDataBinding(dt, "")

		' A DefaultValue that is one of the skipped members has no matching row in the list.
		cbo.Value = DefaultValue

	End Sub

	''' <summary>
	''' Restores each combo from the wizard's stored value, so coming back to this step shows the
	''' earlier choice.
	''' </summary>
	Private Sub InitialiseAggregateFunctions()

		InitialiseAggregateFunctionCombo(cboColumnAggregationTypeNumerator, _
			Me.MyWizard.AggregateFunctionNumerator)

		InitialiseAggregateFunctionCombo(cboColumnAggregationTypeDenominator, _
			Me.MyWizard.AggregateFunctionDenominator)

	End Sub

    ''' <summary>
    ''' Shadows the base property to return the typed percent wizard form; the CType throws if the
    ''' step is hosted by any other wizard type.
    ''' </summary>
    Public Shadows ReadOnly Property MyWizard() As FENSALIXPercentExpressionWizardForm
        Get
            Return CType(MyBase.MyWizard, FENSALIXPercentExpressionWizardForm)
        End Get
    End Property

	Protected Overrides Sub OnWizardArriveAtStep(sender As Object, e As WizardArgs)
		MyBase.OnWizardArriveAtStep(sender, e)

		InitialiseAggregateFunctions()

        FensalixPercentWizardReportAvailableColumnsNumerator.Initialise(MyWizard.ReportDefinition, _
            MyWizard.GenerateRDLCompatibleExpression)
        FensalixPercentWizardReportAvailableColumnsDenominator.Initialise(MyWizard.ReportDefinition, _
            MyWizard.GenerateRDLCompatibleExpression)

	End Sub

    ''' <summary>
    ''' Validates one side, chosen by IsDenominator, adding any broken rules to BrokenRules; the
    ''' expression and function are saved to the wizard even when a rule broke.
    ''' </summary>
    Private Sub ValidateAndSaveValues(IsDenominator As Boolean, _
        ByVal BrokenRules As EvlaVan.TorbeRel.VallaDor.FENSALIXBrokenRulesList)

        Dim Expression As String = Nothing
        If IsDenominator = True Then
            Expression = FensalixPercentWizardReportAvailableColumnsDenominator.Expression
        Else
            Expression = FensalixPercentWizardReportAvailableColumnsNumerator.Expression
        End If

        Dim AggregateFunction As System.Nullable(Of EvlaVan.TorbeRel.VallaDor.AggregateFunction) = Nothing

        If IsDenominator = True Then
            AggregateFunction = FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of EvlaVan.TorbeRel.VallaDor.AggregateFunction))(cboColumnAggregationTypeDenominator.Value)
        Else
            AggregateFunction = FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of EvlaVan.TorbeRel.VallaDor.AggregateFunction))(cboColumnAggregationTypeNumerator.Value)
        End If

        ' Stays False when no function is picked; Count needs a column only when counting non-null
        ' values, and every other function always needs one.
        Dim RequiresColumn As Boolean = Nothing

        If AggregateFunction.HasValue = True Then
            If AggregateFunction.Value = EvlaVan.TorbeRel.VallaDor.AggregateFunction.Count Then
                If IsDenominator = True Then
                    RequiresColumn = FensalixPercentWizardReportAvailableColumnsDenominator.OnlyCountWhereNotNull
                Else
                    RequiresColumn = FensalixPercentWizardReportAvailableColumnsNumerator.OnlyCountWhereNotNull
                End If
            Else
                RequiresColumn = True
            End If
        End If

        Dim Numervsdenom As String = "numerator"
        If IsDenominator = True Then
            Numervsdenom = "denominator"
        End If

        ' Checks run in order, so a missing function hides the missing-column message, and the
        ' datatype check runs only when both earlier checks pass.
        If AggregateFunction.HasValue = False Then
            BrokenRules.Add("You must pick an Aggregate Function for the " & Numervsdenom, EnforcementLevel.StrictEnforcement)
        ElseIf RequiresColumn = True AndAlso Len(Expression) = 0 Then
            BrokenRules.Add("You must pick a column or expression from the " & Numervsdenom & " data source", EnforcementLevel.StrictEnforcement)
        Else
            'if we have selected a column, check that our aggregation function is valid for its datatype
            Dim DataType As String = Nothing

            If IsDenominator = True Then
                DataType = FensalixPercentWizardReportAvailableColumnsDenominator.SelectedColumnCodeDataType
            Else
                DataType = FensalixPercentWizardReportAvailableColumnsNumerator.SelectedColumnCodeDataType
            End If

            ' When the picker reports no data type for its selection, the datatype check is
            ' skipped.
            If Len(DataType) > 0 Then
                If FENSALIXFieldLibrary.IsAggregateFunctionValidForDatatype(AggregateFunction.Value, DataType) = False Then
                    BrokenRules.Add("The Aggregate Function (" & AggregateFunction.GetValueOrDefault.ToString & ") is not valid for the selected " & Numervsdenom & " column's datatype.")
                End If
            End If
        End If

        If IsDenominator = True Then
            ' With no function picked, GetValueOrDefault stores the enum's zero value.
            MyWizard.AggregateFunctionDenominator = AggregateFunction.GetValueOrDefault
            MyWizard.DenominatorColumnExpression = Expression
        Else
            MyWizard.AggregateFunctionNumerator = AggregateFunction.GetValueOrDefault
            MyWizard.NumeratorColumnExpression = Expression
        End If

    End Sub

	''' <summary>
	''' Works on the values just saved. Example: both sides Count with OnlyCountWhereNotNull False
	''' on both gives True whatever the expressions are. With it True on both, the result is True
	''' only if the expressions match, and mixed settings give False. Without Count, Sum of A
	''' against Sum of A gives True.
	''' </summary>
	Private Function AreNumeratorAndDenominatorTheSame() As Boolean

		If MyWizard.AggregateFunctionNumerator = AggregateFunction.Count AndAlso _
		   MyWizard.AggregateFunctionDenominator = AggregateFunction.Count Then
            If FensalixPercentWizardReportAvailableColumnsNumerator.OnlyCountWhereNotNull = True AndAlso _
               FensalixPercentWizardReportAvailableColumnsDenominator.OnlyCountWhereNotNull = True Then
                Return MyWizard.NumeratorColumnExpression = MyWizard.DenominatorColumnExpression
            ElseIf FensalixPercentWizardReportAvailableColumnsNumerator.OnlyCountWhereNotNull = False AndAlso _
                   FensalixPercentWizardReportAvailableColumnsDenominator.OnlyCountWhereNotNull = True Then
                Return False
            ElseIf FensalixPercentWizardReportAvailableColumnsNumerator.OnlyCountWhereNotNull = True AndAlso _
                   FensalixPercentWizardReportAvailableColumnsDenominator.OnlyCountWhereNotNull = False Then
                Return False
            Else
                Return True
            End If
		ElseIf MyWizard.AggregateFunctionNumerator = AggregateFunction.Count AndAlso _
		MyWizard.AggregateFunctionDenominator <> AggregateFunction.Count Then
			Return False
		ElseIf MyWizard.AggregateFunctionNumerator <> AggregateFunction.Count AndAlso _
		MyWizard.AggregateFunctionDenominator = AggregateFunction.Count Then
			Return False
		Else
			Return MyWizard.AggregateFunctionNumerator = MyWizard.AggregateFunctionDenominator AndAlso _
			MyWizard.NumeratorColumnExpression = MyWizard.DenominatorColumnExpression
		End If

	End Function

	''' <summary>
	''' Only forward navigation validates and saves, so going back leaves the wizard's stored values
	''' unchanged. The numerator is checked before the denominator, so its rules come first in the
	''' list.
	''' </summary>
	Protected Overrides Sub OnWizardValidateStep(sender As Object, e As WizardArgs)
		MyBase.OnWizardValidateStep(sender, e)

		If e.Direction = NavigationDirection.Forward Then

			Call ValidateAndSaveValues(False, e.BrokenRules)

			Call ValidateAndSaveValues(True, e.BrokenRules)

			' The sameness check reads the values both calls above just stored, and its warning is
			' added only when every rule so far is at most a warning.
			If e.BrokenRules.IsAllValidAllowWarnings = True Then
				If AreNumeratorAndDenominatorTheSame() = True Then
					e.BrokenRules.Add("The numerator and denominator appear to be using the same expression", EnforcementLevel.WarningEnforcement)
				End If
			End If

		End If

	End Sub

	''' <summary>
	''' Acts only while this step is current. IsCount is set True only for Count and False for any
	''' other function or an empty selection.
	''' </summary>
	Private Sub cboColumnAggregationTypeNumerator_ValueChanged(sender As Object, e As EventArgs) Handles cboColumnAggregationTypeNumerator.ValueChanged
		'if we are currently visible...
		If Me.MyWizard.CurrentStep Is Me Then
			Dim AggregateFunction As System.Nullable(Of VallaDor.AggregateFunction) = FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of VallaDor.AggregateFunction))(cboColumnAggregationTypeNumerator.Value)
			If AggregateFunction.HasValue = True AndAlso _
			   AggregateFunction.Value = EvlaVan.TorbeRel.VallaDor.AggregateFunction.Count Then
				FensalixPercentWizardReportAvailableColumnsNumerator.IsCount = True
			Else
				FensalixPercentWizardReportAvailableColumnsNumerator.IsCount = False
			End If
		End If
	End Sub

    ''' <summary>
    ''' Same as the numerator handler, but for the denominator combo and picker.
    ''' </summary>
    Private Sub cboColumnAggregationTypeDenominator_ValueChanged(sender As Object, e As EventArgs) Handles cboColumnAggregationTypeDenominator.ValueChanged
        'if we are currently visible...
        If Me.MyWizard.CurrentStep Is Me Then
            Dim AggregateFunction As System.Nullable(Of VallaDor.AggregateFunction) = FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of VallaDor.AggregateFunction))(cboColumnAggregationTypeDenominator.Value)
            If AggregateFunction.HasValue = True AndAlso _
               AggregateFunction.Value = EvlaVan.TorbeRel.VallaDor.AggregateFunction.Count Then
                FensalixPercentWizardReportAvailableColumnsDenominator.IsCount = True
            Else
                FensalixPercentWizardReportAvailableColumnsDenominator.IsCount = False
            End If
        End If
    End Sub

End Class

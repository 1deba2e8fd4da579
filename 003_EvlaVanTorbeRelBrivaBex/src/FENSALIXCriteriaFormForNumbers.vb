' Edits a numeric filter criterion: it loads the stored operator and value string from the
' criteria row into option buttons and numeric edit boxes, and writes the user's choice back. On
' load, each edit box is first typed from the report column's data type or the row's custom
' criteria type. Operators are then restricted and the matching option and value restored. On
' save, the operator and value string go back to the row and its display text is rebuilt.
' SetButtons keeps only the checked option's boxes enabled, after loading and whenever the group's
' value changes.
Imports EvlaVan.TorbeRel.VallaDor
Imports Janus.Windows.GridEX
Public Class FENSALIXCriteriaFormForNumbers
    Inherits CCCbaseCriteriaForm

    Protected Overrides Sub CopyFromCriteriaRowIntoControls()

        MyBase.CopyFromCriteriaRowIntoControls()

        Dim DVAvailableColumn As ICCCAvailableColumn
        ' The column lookup takes precedence; the custom criteria type is used only when no
        ' available column is found, and if neither exists the boxes keep the value type they
        ' already had.
        DVAvailableColumn = ReportUserViews.GetAvailableColumn(CriteriaExpressionRow)
        If DVAvailableColumn IsNot Nothing Then
            SetFieldOptions(txtBetweenStart, DVAvailableColumn)
            SetFieldOptions(txtBetweenEnd, DVAvailableColumn)
            SetFieldOptions(txtBefore, DVAvailableColumn)
            SetFieldOptions(txtAfter, DVAvailableColumn)
            SetFieldOptions(txtEquals, DVAvailableColumn)
        ElseIf CriteriaExpressionRow.CustomCriteriaType IsNot Nothing Then
            SetFieldOptions(txtBetweenStart, CriteriaExpressionRow.CustomCriteriaType)
            SetFieldOptions(txtBetweenEnd, CriteriaExpressionRow.CustomCriteriaType)
            SetFieldOptions(txtBefore, CriteriaExpressionRow.CustomCriteriaType)
            SetFieldOptions(txtAfter, CriteriaExpressionRow.CustomCriteriaType)
            SetFieldOptions(txtEquals, CriteriaExpressionRow.CustomCriteriaType)
        End If

        ' In single-value mode only Equals, and Blank when allowed, stay enabled; the Select Case
        ' below still checks whichever option the stored operator names, even one just disabled.
        If NeedToSelectJustASingleValue Then
            optBetween.Enabled = False
            optBefore.Enabled = False
            optAfter.Enabled = False
        End If
        optBlank.Enabled = IsBlankAvailable

        Select Case CriteriaExpressionRow._Operator
            Case FilterOperator.OperatorBetween
                Dim GuidNumericArray() As String
                GuidNumericArray = Nothing
                ' Between keeps both bounds in Expression2 as "start,end", so "10,25" fills start
                ' with 10 and end with 25. An empty value or any other piece count, such as "10"
                ' or "1,2,3", leaves both boxes as they were while Between is still checked.
                If Len(CriteriaExpressionRow.Expression2) > 0 Then
                    GuidNumericArray = CriteriaExpressionRow.Expression2.Split(","c)
                End If
                optBetween.Checked = True
                If Len(CriteriaExpressionRow.Expression2) > 0 Then
                    If Not GuidNumericArray Is Nothing AndAlso GuidNumericArray.Length = 2 Then
                        txtBetweenStart.Value = GuidNumericArray(0)
                        txtBetweenEnd.Value = GuidNumericArray(1)
                    End If
                End If
            Case FilterOperator.OperatorLessThan
                optBefore.Checked = True
                txtBefore.Value = CriteriaExpressionRow.Expression2
            Case FilterOperator.OperatorGreaterThan
                optAfter.Checked = True
                txtAfter.Value = CriteriaExpressionRow.Expression2
            Case FilterOperator.OperatorEquals
                optEquals.Checked = True
                txtEquals.Value = CriteriaExpressionRow.Expression2
            ' When blanks are not allowed, a stored IsBlank operator restores no option at all.
            Case FilterOperator.OperatorIsBlank
                If IsBlankAvailable Then
                    optBlank.Checked = True
                End If
        End Select

        ' Runs after the options are set so only the boxes of the restored operator start enabled.
        SetButtons()
    End Sub

    Protected Overrides Sub CopyFromControlsIntoCriteriaRow()
        ' The first checked option wins in this order; if none is checked, Expression2 and the
        ' operator stay as loaded. Between writes bounds 10 and 25 as "10,25", the format the load
        ' path splits.
        If optBetween.Checked Then
            CriteriaExpressionRow.Expression2 = FENSALIXDataTypeConverter.Convert(Of String)(txtBetweenStart.Value) & "," & FENSALIXDataTypeConverter.Convert(Of String)(txtBetweenEnd.Value)
            CriteriaExpressionRow._Operator = FilterOperator.OperatorBetween
        ElseIf optEquals.Checked Then
            CriteriaExpressionRow.Expression2 = FENSALIXDataTypeConverter.Convert(Of String)(txtEquals.Value)
            CriteriaExpressionRow._Operator = FilterOperator.OperatorEquals
        ElseIf optAfter.Checked Then
            CriteriaExpressionRow.Expression2 = FENSALIXDataTypeConverter.Convert(Of String)(txtAfter.Value)
            CriteriaExpressionRow._Operator = FilterOperator.OperatorGreaterThan
        ElseIf optBefore.Checked Then
            CriteriaExpressionRow.Expression2 = FENSALIXDataTypeConverter.Convert(Of String)(txtBefore.Value)
            CriteriaExpressionRow._Operator = FilterOperator.OperatorLessThan
        ElseIf optBlank.Checked Then
            CriteriaExpressionRow.Expression2 = Nothing
            CriteriaExpressionRow._Operator = FilterOperator.OperatorIsBlank
        End If
        Dim DVAvailableColumn As ICCCAvailableColumn
        DVAvailableColumn = ReportUserViews.GetAvailableColumn(CriteriaExpressionRow)
        ' The display text is rebuilt from the updated row on every save, even when no option was
        ' checked, using the column found here, which may be Nothing.
        FENSALIX_DataView_CriteriaExpressionDataTable.WorkOutCriteriaDisplayText(CriteriaExpressionRow, CriteriaType.TextPicker, DVAvailableColumn)
    End Sub

    ''' <summary>
    ''' Maps the column's data type name onto the box's value type. Decimal, Single and Double get
    ''' two decimal digits, integer types keep the box's current digit setting, and any unlisted
    ''' type leaves the box unchanged.
    ''' </summary>
    Private Sub SetFieldOptions(ByVal Control As FENSALIXNumericEditBox, ByVal col As ICCCAvailableColumn)

        If col IsNot Nothing Then
            With Control
                Select Case FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(col.CodeDataType)
                    Case GetType(Decimal)
                        .ValueType = NumericEditValueType.Decimal
                        .DecimalDigits = 2
                    Case GetType(Single)
                        .ValueType = NumericEditValueType.Single
                        .DecimalDigits = 2
                    Case GetType(Double)
                        .ValueType = NumericEditValueType.Double
                        .DecimalDigits = 2
                    Case GetType(Integer)
                        .ValueType = NumericEditValueType.Int32
                    Case GetType(Int16)
                        .ValueType = NumericEditValueType.Int16
                    Case GetType(UInt16)
                        .ValueType = NumericEditValueType.UInt16
                    Case GetType(Byte)
                        .ValueType = NumericEditValueType.Byte
                End Select
            End With
        End If
    End Sub

    ''' <summary>
    ''' Only IntegerNumber and DecimalNumber change the box; any other custom type leaves it as it
    ''' was.
    ''' </summary>
    Private Sub SetFieldOptions(ByVal Control As FENSALIXNumericEditBox, CustomCriteriaDataType As CustomCriteriaDataType)
        With Control
            If CustomCriteriaDataType = TorbeRel.VallaDor.CustomCriteriaDataType.IntegerNumber Then
                .ValueType = NumericEditValueType.Int32
            ElseIf CustomCriteriaDataType = TorbeRel.VallaDor.CustomCriteriaDataType.DecimalNumber Then
                .ValueType = NumericEditValueType.Decimal
                .DecimalDigits = 2
            End If
        End With
    End Sub

    Private Sub SetButtons()
        txtBetweenStart.Enabled = optBetween.Checked
        txtBetweenEnd.Enabled = optBetween.Checked
        txtEquals.Enabled = optEquals.Checked
        txtAfter.Enabled = optAfter.Checked
        txtBefore.Enabled = optBefore.Checked
    End Sub

    ''' <summary>
    ''' Re-syncs which text boxes are enabled whenever the option group's selection changes.
    ''' </summary>
    Private Sub FensalixGroupBox1_BindableValueChanged(sender As Object, e As System.EventArgs) Handles FensalixGroupBox1.BindableValueChanged
        SetButtons()
    End Sub

    Protected Overrides Sub SetControlPositions(ClientAreaBottom As Integer)
        MyBase.SetControlPositions(ClientAreaBottom)
        ' The group box keeps its top and stretches to the bottom the base class laid out; a
        ' bottom of 300 with a top of 40 gives a height of 260.
        FensalixGroupBox1.Height = ClientAreaBottom - FensalixGroupBox1.Top
    End Sub
End Class

' Provides a base dialog for editing one criteria row of a report data view, which derived forms
' fill in by overriding the empty hooks. Initialise must run first: it stores the row and the
' views, builds the caption, the clear button and the limits label, lays out the tooltip panel,
' and then calls CopyFromCriteriaRowIntoControls under a wait cursor. On OK the row is put into
' edit mode, the derived form writes its controls back into it, and ValidateCriteria decides
' whether to commit and close or to roll back and show messages. Cancel always rolls the row back.
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXBlankLibrary


Public Class CCCbaseCriteriaForm

#Region " Member Variables "

    ''' <summary>
    ''' Row being edited. Only Initialise sets it, so the properties and handlers that read through
    ''' it need Initialise to have run first.
    ''' </summary>
    Private m_row As FENSALIX_DataView_CriteriaExpressionRow
    Private m_ReportUserViews As FENSALIXReportUserViews

#End Region

#Region " Properties  "

    Protected ReadOnly Property CriteriaExpressionRow() As FENSALIX_DataView_CriteriaExpressionRow
        Get
            Return m_row
        End Get
    End Property

    Protected ReadOnly Property ReportUserViews() As FENSALIXReportUserViews
        Get
            Return m_ReportUserViews
        End Get
    End Property

    Protected ReadOnly Property UserDataViewReport() As FENSALIXDataViewDataSet
        Get
            Return m_ReportUserViews.UserDataViewReport
        End Get
    End Property

    Protected ReadOnly Property UserDataViewDataSource() As FENSALIXDataViewDataSet
        Get
            Return m_ReportUserViews.UserDataViewDataSource
        End Get
    End Property

    ''' <summary>
    ''' GetValueOrDefault turns a null IsRequired into False, so a blank value is allowed unless the
    ''' row is explicitly required.
    ''' </summary>
    Protected ReadOnly Property IsBlankAvailable() As Boolean
        Get
            Return Not m_row.IsRequired.GetValueOrDefault()
        End Get
    End Property

    Protected ReadOnly Property NeedToSelectJustASingleValue() As Boolean
        Get
            Return m_row.GetNeedToSelectJustASingleValue
        End Get
    End Property

#End Region

#Region " Events handling "

    ''' <summary>
    ''' The default rethrows, so a failure while filling the controls leaves Initialise after
    ''' Finally has cleared the wait cursor. Overrides may handle the error instead.
    ''' </summary>
    Protected Overridable Sub InitialiseAsInError(ByVal ex As Exception)
        Throw ex
    End Sub

    Public Overridable Sub Initialise(ByVal row As FENSALIX_DataView_CriteriaExpressionRow, _
                           ByVal ReportUserViews As FENSALIXReportUserViews)

        m_row = row
        m_ReportUserViews = ReportUserViews
        Me.Text = "Criteria - " & m_row.CriteriaName

        ' Puts both the button and the label 38 pixels above the bottom of the client area.
        Me.btnClear.Top = Me.ClientSize.Height - 38
        Me.lblCriteriaOptions.Top = Me.ClientSize.Height - 38

        Me.btnClear.Visible = Not m_row.IsRequired.GetValueOrDefault()

        btnClear.Image = BrivaBexResourcesLibrary.Clear

        ' A required row hides the clear button, so the label moves left into the button's place.
        If m_row.IsRequired.GetValueOrDefault() Then
            Me.lblCriteriaOptions.Left = Me.btnClear.Left
        End If

        OKButtonControl.ToolTipText = "Save criteria values and close form"
        CancelButtonControl.ToolTipText = "Undo any changes to the criteria values and close form"


        ' The label text comes from the count limits. With Min 1 and Max 3 it reads "Between 1 and
        ' 3 values", and with only Max 5 it reads "At most 5 values". IsRequired matters here only
        ' when neither limit is set.
        If m_row.MinValues IsNot Nothing AndAlso m_row.MaxValues IsNot Nothing Then
            Me.lblCriteriaOptions.Text = "Between " & m_row.MinValues.Value.ToString & " and " & m_row.MaxValues.Value.ToString & " values"
        ElseIf m_row.MaxValues IsNot Nothing Then
            Me.lblCriteriaOptions.Text = "At most " & m_row.MaxValues.Value.ToString & " values"
        ElseIf m_row.MinValues IsNot Nothing Then
            Me.lblCriteriaOptions.Text = "At least " & m_row.MinValues.Value.ToString & " values"
        Else
            If m_row.IsRequired.GetValueOrDefault() Then
                Me.lblCriteriaOptions.Text = "Required"
            Else
                Me.lblCriteriaOptions.Text = ""
            End If

        End If

        ' This runs before the controls are filled and ends by calling SetControlPositions, so
        ' derived layout is settled first.
        SetupCriteriaToolTipDisplay(row)

        Try
            ' Refresh makes the wait cursor appear before the copy, which may be slow, begins.
            Me.UseWaitCursor = True
            Me.Refresh()

            Me.CopyFromCriteriaRowIntoControls()

        Catch ex As Exception
            Me.InitialiseAsInError(ex)
        Finally
            Me.UseWaitCursor = False
        End Try

    End Sub

    ''' <summary>
    ''' Hook for derived forms to load the row's values into their controls. The base version does
    ''' nothing.
    ''' </summary>
    Protected Overridable Sub CopyFromCriteriaRowIntoControls()
    End Sub

    Protected Overrides Sub OnOKClick()
        ' BeginEdit lets CancelEdit undo every write below if validation fails. Expression2Type is
        ' set before the copy, so a derived copy can still replace it.
        m_row.BeginEdit()
        m_row.Expression2Type = ColumnType.HardCodedValue

        CopyFromControlsIntoCriteriaRow()


        Dim brokenRules As FENSALIXBrokenRulesList = ValidateCriteria()

        ' When the list is valid the edit is committed and the base OK handling runs. Otherwise
        ' the form stays open and the row returns to its values from before the edit, while the
        ' controls keep what the user typed.
        If FENSALIXBrokenRulesList.GetRulesAreAllValid(brokenRules) Then

            m_row.EndEdit()
            MyBase.OnOKClick()

        Else

            m_row.CancelEdit()
            FENSALIXMessagePresentation.ShowValidationMessage(brokenRules, Me, Me.OKButtonControl)

        End If
    End Sub

    Protected Overrides Sub OnCancelClick()
        m_row.CancelEdit()
        MyBase.OnCancelClick()
    End Sub

    ''' <summary>
    ''' Most checks are guarded by IsAllValid, so usually only the first failure is reported. The
    ''' two empty-part checks for a between range can both be added.
    ''' </summary>
    Protected Overridable Function ValidateCriteria() As FENSALIXBrokenRulesList
        Dim brokenRules As New FENSALIXBrokenRulesList
        FENSALIXReportDataSet.ValidateCriteriaRow(m_row, brokenRules)

        If brokenRules.IsAllValid Then
            ' This applies when the operator needs a second expression for a hard-coded value and
            ' Expression2 is empty.
            If m_row._Operator.HasValue = True AndAlso _
                    FENSALIX_DataView_FilterExpressionDataTable.DoesFilterOperatorRequireExpression2(m_row._Operator, ColumnType.HardCodedValue) = True AndAlso _
                    Len(m_row.Expression2) = 0 Then
                brokenRules.Add("Please enter a value")
            End If

            If brokenRules.IsAllValid AndAlso m_row._Operator.HasValue AndAlso m_row._Operator.Value = FilterOperator.OperatorBetween Then
                ' With BetweenFlag 1, Expression2 holds two parts separated by a comma. For
                ' example "x," splits into "x" and "", which adds the second-part message. Any
                ' number of parts other than two skips these checks.
                If m_row.BetweenFlag = 1 Then
                    Dim splitString() As String = m_row.Expression2.Split(CChar(","))

                    If splitString.Length = 2 Then
                        If Len(splitString(0)) = 0 Then
                            brokenRules.Add("Please enter a value for the first part of the criteria")
                        End If
                        If Len(splitString(1)) = 0 Then
                            brokenRules.Add("Please enter a value for the second part of the criteria")
                        End If

                        ' This is reached only when both parts are non-empty. Each part is
                        ' converted with Convert.ToDateTime, and the from part must not be later
                        ' than the to part.
                        If brokenRules.IsAllValid AndAlso Convert.ToDateTime(splitString(0)) > Convert.ToDateTime(splitString(1)) Then
                            brokenRules.Add("From date can not be grater than to date.")
                        End If
                    End If
                End If
            End If


            ' The remaining checks apply only to TextPicker criteria.
            If m_row.CalculatedCriteriaType = CriteriaType.TextPicker Then


                ' With BetweenFlag 2, display text that contains AND is split on single spaces,
                ' and any empty element counts as a missing period value. For example "3  and 5"
                ' has a double space and splits into "3", "", "and", "5".
                If brokenRules.IsAllValid AndAlso m_row.BetweenFlag = 2 AndAlso
                    IsBlank(m_row.Expression2DisplayValues) = False AndAlso Len(m_row.Expression2DisplayValues) > 0 AndAlso
                    m_row.Expression2DisplayValues.ToUpper.Contains("AND") AndAlso m_row.Expression2DisplayValues.Split(" ").Contains("") Then
                    brokenRules.Add("Please enter proper value for periods.")
                End If

                ' With BetweenFlag 0, the same empty-element test applies to text that contains
                ' AGO or AHEAD. For example " days ago" begins with a space, so its first element
                ' is empty.
                If brokenRules.IsAllValid AndAlso m_row.BetweenFlag = 0 AndAlso
                    IsBlank(m_row.Expression2DisplayValues) = False AndAlso Len(m_row.Expression2DisplayValues) > 0 Then

                    If m_row.Expression2DisplayValues.ToUpper.Contains("AGO") OrElse m_row.Expression2DisplayValues.ToUpper.Contains("AHEAD") Then

                        If m_row.Expression2DisplayValues.Split(" ").Contains("") Then
                            brokenRules.Add("Please enter proper value for periods.")
                        End If
                    End If
                End If

                ' With BetweenFlag 2 and a comma in Expression2, the first two comma-separated
                ' parts are compared as dates.
                If brokenRules.IsAllValid AndAlso Len(m_row.Expression2) > 0 AndAlso m_row.Expression2.Contains(",") AndAlso m_row.BetweenFlag = 2 Then
                    Dim dates() As String = m_row.Expression2.Split(CChar(","))
                    If brokenRules.IsAllValid AndAlso Convert.ToDateTime(dates(0)) > Convert.ToDateTime(dates(1)) Then
                        brokenRules.Add("From date can not be grater than to date.")
                    End If
                End If

                If brokenRules.IsAllValid Then

                    ' An empty Expression2 is rejected unless the operator is IsBlank.
                    If (m_row.Expression2 Is Nothing OrElse Len(m_row.Expression2) = 0) AndAlso (m_row._Operator <> FilterOperator.OperatorIsBlank) Then
                        brokenRules.Add("Please enter the value for date.")
                    End If

                End If

                If brokenRules.IsAllValid Then
                    ' A three-character AdditionalExpression2 always adds a message, which depends
                    ' on whether it starts with "0". A four-character value starting with "-1"
                    ' adds the additional-filters message.
                    If IsBlank(m_row.AdditionalExpression2) = False AndAlso Len(m_row.AdditionalExpression2) = 3 Then
                        If m_row.AdditionalExpression2.StartsWith("0") Then
                            brokenRules.Add("Please select days from list.")
                        Else
                            brokenRules.Add("Please select months from list.")
                        End If
                    ElseIf brokenRules.IsAllValid AndAlso IsBlank(m_row.AdditionalExpression2) = False AndAlso Len(m_row.AdditionalExpression2) = 4 AndAlso Mid(m_row.AdditionalExpression2, 1, 2) = "-1" Then
                        brokenRules.Add("Please select values for additional filters.")
                    End If
                End If

            End If

        End If


        Return brokenRules
    End Function

    Protected Overridable Sub CopyFromControlsIntoCriteriaRow()
    End Sub

    ''' <summary>
    ''' Clearing resets the value through the table helper and closes with OK directly. It never
    ''' passes through OnOKClick, so no BeginEdit or validation happens.
    ''' </summary>
    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        FENSALIX_DataView_CriteriaExpressionDataTable.ClearCriteriaValue(Me.CriteriaExpressionRow)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub lblCriteriaOptions_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblCriteriaOptions.TextChanged
        ' Keeps the label's tooltip equal to its current text.
        Me.ToolTip1.SetToolTip(Me.lblCriteriaOptions, Me.lblCriteriaOptions.Text)
    End Sub

    ''' <summary>
    ''' When there is tooltip text, the display grows by 50 pixels, the panel is sized to the inner
    ''' label plus 2, and derived layout is told the usable area ends 3 pixels above the panel.
    ''' Without text, that boundary is 3 pixels above Panel1.
    ''' </summary>
    Private Sub SetupCriteriaToolTipDisplay(ByVal CriteriaExpressionRow As FENSALIX_DataView_CriteriaExpressionRow)

        Dim ToolTipText As String = ""

        If CriteriaExpressionRow IsNot Nothing Then
            ToolTipText = FENSALIX_DataView_CriteriaExpressionDataTable.GetCriteriaTooltipText(CriteriaExpressionRow)
        End If

        If Len(ToolTipText) > 0 Then
            Me.FensalixReportToolTipDisplay1.ToolTipText = ToolTipText
            Me.FensalixReportToolTipDisplay1.Visible = True
            Me.FensalixReportToolTipDisplay1.Height = FensalixReportToolTipDisplay1.Height + 50
            Me.pnlToolTip.Height = Me.FensalixReportToolTipDisplay1.lblToolTip.Height + 2
            Me.SetControlPositions(Me.pnlToolTip.Top - 3)
        Else
            Me.FensalixReportToolTipDisplay1.Visible = False
            Me.SetControlPositions(Me.Panel1.Top - 3)
        End If

    End Sub

    ''' <summary>
    ''' Hook for derived forms to arrange their controls above the given y coordinate. The base
    ''' version does nothing.
    ''' </summary>
    Protected Overridable Sub SetControlPositions(ByVal ClientAreaBottom As Integer)

    End Sub

#End Region

End Class

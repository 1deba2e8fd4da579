' Implements a column-properties editor for one report column, driven through
' InitialiseFormForDataRow: it prefills the column source, hooks column change events, refreshes
' the preview and shows or hides panels by report type. SetUpButtons rebinds the format controls
' and lays out the form for the selected column type. The totals area is set up by
' SetupTotalsGroupBox and SetupCustomTotalExpression, and is re-run whenever the total aggregation
' field changes. Total expressions are edited either through a lazily created percentage wizard
' command or through an SQL expression dialog, and both write their result back into the custom
' expression field.
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.BrivaBex.BrivaBexStandardAppearanceLibrary

Partial Public Class FENSALIXReportBuilder_ColumnProperties
    Inherits CCCReportBuilder_ColumnPropertiesInner

    Protected WithEvents CccFieldImageDisplay As CCCField
    Protected WithEvents CccFieldImageHeight As CCCField

    ''' <summary>
    ''' Together with the denominator aggregation field, the divide-by-zero field and imgNumDenom,
    ''' this combo is hidden by SetUpButtons and shown again only for Percentage columns.
    ''' </summary>
    Protected WithEvents CccAvailableColumnComboDenominator As CCCAvailableColumnComboNew
    Protected WithEvents DenominatorColumnAggregationTypeIDCccField As CCCField
    Friend WithEvents imgNumDenom As PictureBox
    Protected WithEvents TreatDivideByZeroAs0CccField As CCCField

    ''' <summary>
    ''' Shown only while the total aggregation is SQLExpression (see SetupCustomTotalExpression).
    ''' </summary>
    Friend WithEvents btnEditTotalsSQLExpression As CCCButton

    ''' <summary>
    ''' Drives the visibility of both grpHeadings and grpTotals. The restricted-builder check wins
    ''' over the report type, so a restricted builder never shows them, even for paper or grid
    ''' reports.
    ''' </summary>
    ReadOnly Property ShouldHeadingsAndTotalsBeVisible As Boolean
        Get
            If CCCFeatures.RestrictedReportBuilder Then Return False
            Return (DataSet.ReportRow.IsPaper.Value OrElse DataSet.ReportRow.IsGrid.Value)
        End Get
    End Property

    ''' <summary>
    ''' Each option button gets a distinct Byte tag numbered from 1 within its group: 1 to 5 for
    ''' text case and 1 to 4 for show-as.
    ''' </summary>
    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        'Set the Tags of the option buttons:
        optTextColumnCaseNone.Tag = CByte(1)
        optTextColumnCaseUPPER.Tag = CByte(2)
        optTextColumnCaselower.Tag = CByte(3)
        optTextColumnCaseMixed.Tag = CByte(4)
        optTextColumnCaseGlobal.Tag = CByte(5)

        'Set the Tags of the optShowAs option buttons:
        optShowAsText.Tag = CByte(1)
        optShowAsIndicatorIcon.Tag = CByte(2)
        optShowAsLink.Tag = CByte(3)
        optShowAsImage.Tag = CByte(4)

        'Populate the fonts:
        fpTextFont.PopulateFontList()
        fpLabelFont.PopulateFontList()

    End Sub
    ''' <summary>
    ''' Sets the available-column list for an instance built with the parameterless constructor; the
    ''' overload taking the list stores it the same way.
    ''' </summary>
    Public Sub Initialise(ByVal AvailableColumns As ICCCAvailableColumnList)
        m_AvailableColumns = AvailableColumns
    End Sub

    Public Sub New(ByVal AvailableColumns As ICCCAvailableColumnList)
        ' Runs designer initialisation, the tag setup and the font lists before the list is
        ' stored.
        Me.New()
        m_AvailableColumns = AvailableColumns
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        ' Lets the toolbar OK button close a modal host with an OK result.
        DetailsToolbar.OKButton.DialogResult = DialogResult.OK

        ' Clearing the selected, inactive-selected and focus-cell colors gives those preview grid
        ' styles no colors of their own.
        With CccReportBuilderColumnPreview1
            .grdPreview.SelectedFormatStyle.BackColor = Color.Empty
            .grdPreview.SelectedFormatStyle.ForeColor = Color.Empty
            .grdPreview.SelectedInactiveFormatStyle.BackColor = Color.Empty
            .grdPreview.SelectedInactiveFormatStyle.ForeColor = Color.Empty
            .grdPreview.FocusCellFormatStyle.BackColor = Color.Empty
            .grdPreview.FocusCellFormatStyle.ForeColor = Color.Empty
        End With
    End Sub
    ''' <summary>
    ''' Adds nothing to the base behaviour.
    ''' </summary>
    Public Overrides Sub InitialiseFormLoadExtraDatasetData(ByVal DataSet As CCCDataSet)
        MyBase.InitialiseFormLoadExtraDatasetData(DataSet)

    End Sub

    ''' <summary>
    ''' Runs the base row initialisation first, so DataRow and DataSet are available to every step
    ''' after it. SetUpButtons then lays out the controls before the expression text, the preview
    ''' and the group boxes are set.
    ''' </summary>
    Public Overrides Sub InitialiseFormForDataRow(ByVal Row As CCC_Report_ColumnRow, ByVal MakeFieldsReadOnly As Boolean)
        MyBase.InitialiseFormForDataRow(Row, MakeFieldsReadOnly)

        SetupLists()
        SetUpButtons()


        ' Prefills the column combo or the expression field from ColumnExpressionText only when
        ' that control is still blank, so text already there is kept. Any exception here is
        ' swallowed, so a failed prefill does not stop the rest of the setup.
        Try
            'Apply Default settings for expression columns
            If Not CCCBlankLibrary.IsBlank(DataRow.ColumnExpressionType) Then
                Select Case DataRow.ColumnExpressionType.Value
                    Case VallaDor.ColumnType.DBColumn
                        If CCCBlankLibrary.IsBlank(CccAvailableColumnCombo1.Text) Then
                            CccAvailableColumnCombo1.Text = DataRow.ColumnExpressionText
                        End If
                    Case VallaDor.ColumnType.SQLOnlyExpressionColumn, VallaDor.ColumnType.ExpressionColumn
                        If CCCBlankLibrary.IsBlank(CccExpressionField1.Text) Then
                            CccExpressionField1.Text = DataRow.ColumnExpressionText
                        End If
                End Select
            End If
        Catch ex As Exception

        End Try
        ' Removing before adding keeps exactly one ColumnChanged subscription, even when this
        ' method runs again for another row.
        RemoveHandler DataSet.Columns.ColumnChanged, AddressOf ColumnProperty_Changed
        AddHandler DataSet.Columns.ColumnChanged, AddressOf ColumnProperty_Changed

        PreviewColumn()

        ' The cap is applied only for a positive MaxLength, since a non-positive value would not
        ' be a usable limit.
        If DataSet.Columns.TextFieldFormatColumn.MaxLength > 0 Then _
         txtTextCustomFormat.MaxLength = DataSet.Columns.TextFieldFormatColumn.MaxLength

        LoadReportColumnExpressionTextFields()
        SetupDrillThrough()

        ' The indicator selection panel is initialised only when indicator icons apply to this
        ' column.
        If AreIndicatorIconsApplicable Then CccIndicatorSelectionPanel1.Initialise(DataSet, DataRow, False)
        SetupIndicatorIconTabAndCheckBox()
        SetupTotalsGroupBox()

        Dim ShowHeadingGroupbox = ShouldHeadingsAndTotalsBeVisible
        grpHeadings.Visible = ShowHeadingGroupbox
        grpTotals.Visible = ShowHeadingGroupbox

        'DefaultValues
        If Not DataRow.ValueShowAs.HasValue Then DataRow.ValueShowAs = ReportColumnShowAs.Text

        ' The column type can be changed only on a newly added row; existing rows keep their type.
        If DataRow.RowState = DataRowState.Added Then
            cboColumnType.Enabled = True
        Else
            cboColumnType.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The percentage wizard button shows only on a paper report, for a column that is not hidden
    ''' and has no heading level.
    ''' </summary>
    Private Sub SetupTotalsGroupBox()

        ' The total aggregation is left out here, because it can still change on this form;
        ' SetupCustomTotalExpression enables the button only while it is Percentage.
        Dim AllowEditPercentageWizard = DataSet.ReportRow.IsPaper.GetValueOrDefault AndAlso
           Not DataRow.IsHidden.GetValueOrDefault AndAlso
           Not DataRow.ReportHeadingLevel.HasValue


        ' Uses the lazily created command, so every setup reuses one instance.
        btnEditPercentage.Command = EditPercentageByWizardCommand
        btnEditPercentage.Visible = AllowEditPercentageWizard


        SetupCustomTotalExpression(DataRow.ColumnTotalAggregationTypeID)

    End Sub


    ''' <summary>
    ''' AndAlso binds tighter than OrElse, so the expression field is read-only when there is no
    ''' value or the value is neither Percentage nor SQLExpression. For example, Percentage gives an
    ''' editable field, an enabled wizard, the caption "RDL Expression:" and a hidden SQL button.
    ''' SQLExpression gives an editable field, a disabled wizard, the caption "SQL Expression:" and
    ''' a visible SQL button.
    ''' </summary>
    Private Sub SetupCustomTotalExpression(AggFunction As AggregateFunction?)
        Me.ColumnTotalAggregationCustomExpressionTextCccField.IsReadOnlyOverride = Not AggFunction.HasValue OrElse
          AggFunction.Value <> AggregateFunction.Percentage AndAlso
          AggFunction.Value <> AggregateFunction.SQLExpression

        btnEditPercentage.Enabled = AggFunction.HasValue AndAlso AggFunction.Value = AggregateFunction.Percentage

        If AggFunction.HasValue AndAlso AggFunction.Value = AggregateFunction.SQLExpression Then
            ColumnTotalAggregationCustomExpressionTextCccField.CaptionOverride = "SQL Expression:"
            btnEditTotalsSQLExpression.Visible = True
        Else
            ColumnTotalAggregationCustomExpressionTextCccField.CaptionOverride = "RDL Expression:"
            btnEditTotalsSQLExpression.Visible = False
        End If



    End Sub

    ''' <summary>
    ''' Re-applies the totals rules each time the aggregation changes; a value that cannot be
    ''' converted is treated as no aggregation, which makes the expression field read-only.
    ''' </summary>
    Private Sub ColumnTotalAggregationTypeIDCccField_ValueChanged(sender As Object, e As EventArgs) Handles ColumnTotalAggregationTypeIDCccField.ValueChanged

        Try
            Dim NewValue = CType(CCCDataTypeConverter.Convert(ColumnTotalAggregationTypeIDCccField.Value, GetType(AggregateFunction)), AggregateFunction)
            SetupCustomTotalExpression(NewValue)
        Catch ex As Exception
            SetupCustomTotalExpression(Nothing)
        End Try


    End Sub

    ''' <summary>
    ''' The command is built once and bound to the total custom aggregation expression of this row.
    ''' The WizardFinished handler is attached in the same block, so it is attached only once.
    ''' </summary>
    Public ReadOnly Property EditPercentageByWizardCommand As CCCEditPercentageByWizardCommand
        Get
            If m_EditPercentageByWizardCommand Is Nothing Then
                Dim commandObj = CCCObjectFactory.CreateObject(Of CCCEditPercentageByWizardCommand)(Me)
                commandObj.Initialise(DataTable, Me, DataRow, CCCPercentExpressionWizardForm.ReportColumnExpressionField.TotalCustomAggregationExpression)
                commandObj.IsSystemCommand = True
                m_EditPercentageByWizardCommand = commandObj
                AddHandler m_EditPercentageByWizardCommand.WizardFinished, AddressOf WizardFinished
            End If

            Return m_EditPercentageByWizardCommand
        End Get
    End Property

    ''' <summary>
    ''' Copies the expression the wizard stored on DataRow into the field, so the field shows the
    ''' new text.
    ''' </summary>
    Private Sub WizardFinished(sender As Object, e As System.EventArgs)
        ColumnTotalAggregationCustomExpressionTextCccField.Value = DataRow.ColumnTotalAggregationCustomExpressionText
    End Sub


    ''' <summary>
    ''' Builds a comma-separated list of the captions of columns whose total aggregation is None,
    ''' each formatted by the data source's SQL formatter. For columns captioned A and B the result
    ''' is the formatted A, then ", ", then the formatted B. The list is passed to the expression
    ''' editor as the available columns.
    ''' </summary>
    Private Sub btnEditTotalsSQLExpression_Click(sender As Object, e As EventArgs) Handles btnEditTotalsSQLExpression.Click


        Dim ReportDataSet = TryCast(CType(DataSet, CCCDataSet).GetMostOriginalDataSet, CCCReportDataSet)
        Dim DataSourceName = ReportDataSet.DataSourceDefinition.DataSourceRow.DataSourceName

        Dim VC As CCCExpressionFieldEdit = CCCObjectFactory.CreateObject(Of CCCExpressionFieldEdit)(Me)

        Dim SQLLanguageFormatter = ReportDataSet.Report.TableAdapter.SQLLanguageWriter.SQLLanguageFormatter


        'AvailableColumns
        Dim AvailableColumns = ""
        For Each col In ReportDataSet.Columns.SelectOrdered().Where(Function(rcol) rcol.ColumnTotalAggregationTypeID.GetValueOrDefault = AggregateFunction.None)
            If Len(AvailableColumns) > 0 Then AvailableColumns += ", "
            ' The separator is added before every caption except the first, so the list has no
            ' leading or trailing comma.
            AvailableColumns += SQLLanguageFormatter.FormatDBObjectName(col.Caption)
        Next


        VC.Initialise(DataRow.ColumnTotalAggregationCustomExpressionText, ReportDataSet, ColumnType.SQLOnlyExpressionColumn, Nothing, DataSourceName,
      ReportDataSet, DataRow.Caption, AggregateFunction.SQLExpression, AvailableColumns, Nothing, False)
        ' The close handler writes the result back whichever of the display paths below is taken.
        AddHandler VC.FormClosed, AddressOf EditTotalsSQLExpression_Closed
        VC.StartPosition = FormStartPosition.CenterParent
        VC.Owner = Nothing

        ' Inside a GridEX, or when the host is not a CCCbaseForm, the editor is shown modally and
        ' disposed here. Otherwise it is opened as a child form and is not disposed by this
        ' method.
        Dim CCCForm = TryCast(FindForm, CCCbaseForm)
        If Not CCCForm Is Nothing Then
            If Not CCCFormLibrary.FindParent(Of Janus.Windows.GridEX.GridEX)(Me) Is Nothing Then
                VC.ShowDialog(FindForm())
                VC.Dispose()
            Else
                CCCForm.OpenChildForm(VC)
            End If
        Else
            VC.ShowDialog(FindForm())
            VC.Dispose()
        End If


    End Sub

    ''' <summary>
    ''' Only an OK result copies the edited text into the field; any other close leaves the field
    ''' unchanged.
    ''' </summary>
    Private Sub EditTotalsSQLExpression_Closed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        Dim dialog As CCCExpressionFieldEdit = TryCast(sender, CCCExpressionFieldEdit)
        If dialog.DialogResult = DialogResult.OK Then

            ColumnTotalAggregationCustomExpressionTextCccField.Value = dialog.ExpressionText
        End If
    End Sub

    Private Sub SetUpButtons()

        CccAvailableColumnCombo1.Enabled = True
        CccAvailableColumnCombo1.ReadOnly = False

        ' Each format control is enabled only while its option button is checked.
        cboTextStandardFormats_TotalColumn.Enabled = optTextColumnFormatStandard_TotalColumn.Checked
        txtTextCustomFormat_TotalColumn.Enabled = optTextColumnFormatCustom_TotalColumn.Checked

        cboTextStandardFormats.Enabled = optTextColumnFormatStandard.Checked
        txtTextCustomFormat.Enabled = optTextColumnFormatCustom.Checked

        ' The totals tab is hidden when totals use the text field format; a null or unconvertible
        ' value counts as False, so the tab stays visible.
        pgTotals.TabVisible = Not CCCDataTypeConverter.TryConvert(Of Boolean?)(ColumnTotalSameAsTextFieldFormatCccField.Value).GetValueOrDefault

        'Binding

        txtTextCustomFormat_TotalColumn.DataBindings.Clear()
        If cboTextStandardFormats_TotalColumn.DataBindings("value") IsNot Nothing Then cboTextStandardFormats_TotalColumn.DataBindings.Remove(cboTextStandardFormats_TotalColumn.DataBindings("value"))
        If cboTextStandardFormats_TotalColumn.Enabled = True Then
            txtTextCustomFormat_TotalColumn.Text = ""
            cboTextStandardFormats_TotalColumn.DataBindings.Add("value", ReportColumnDataTableBindingSource, DataSet.Columns.TextFieldColumnTotalsFormatColumn.ToString)
        End If
        If txtTextCustomFormat_TotalColumn.Enabled = True Then
            cboTextStandardFormats_TotalColumn.Text = ""
            txtTextCustomFormat_TotalColumn.DataBindings.Add("text", ReportColumnDataTableBindingSource, DataSet.Columns.TextFieldColumnTotalsFormatColumn.ToString)
        End If

        txtTextCustomFormat.DataBindings.Clear()
        If cboTextStandardFormats.DataBindings("value") IsNot Nothing Then cboTextStandardFormats.DataBindings.Remove(cboTextStandardFormats.DataBindings("value"))
        If cboTextStandardFormats.Enabled = True Then
            txtTextCustomFormat.Text = ""
            cboTextStandardFormats.DataBindings.Add("value", ReportColumnDataTableBindingSource, DataSet.Columns.TextFieldFormatColumn.ToString)
        End If
        If txtTextCustomFormat.Enabled = True Then
            cboTextStandardFormats.Text = ""
            txtTextCustomFormat.DataBindings.Add("text", ReportColumnDataTableBindingSource, DataSet.Columns.TextFieldFormatColumn.ToString)
        End If

        ' Starts from the row's stored type and switches to the type combo's selection when it
        ' converts; if the conversion fails, the row's type is kept.
        Dim ColType = CType(DataRow.ColumnExpressionType, ColumnType?).GetValueOrDefault
        Try
            ColType = CCCDataTypeConverter.Convert(cboColumnType.SelectedValue, GetType(ColumnType))
        Catch ex As Exception

        End Try

        CccExpressionField1.ExpressionType = ColType
        fldLinkExpression.ExpressionType = ColType
        ' Resets the captions, visibility and required flags to their defaults before the
        ' type-specific branches, so switching away from Percentage restores them.
        CccAvailableColumnComboDenominator.Visible = False
        lblDataType.Text = "Data Type:"
        lblColumnType.Text = "Column:"
        cboCodeDataType.Visible = True
        DenominatorColumnAggregationTypeIDCccField.Visible = False
        TreatDivideByZeroAs0CccField.Visible = False
        ColumnAggregationTypeIDCccField.IsRequiredFieldOverride = False
        imgNumDenom.Visible = False

        ' Percentage hides the show-as group, widens the aggregation label from 110 to 183 for its
        ' longer caption and moves the attribute panel from y 120 down to y 201.
        If ColType = ColumnType.Percentage Then
            grpShowAs.Visible = False
            ColumnAggregationTypeIDCccField.LabelWidth = 183
            ColumnAggregationTypeIDCccField.CaptionOverride = "Numerator Aggregate Type:"
            TableLayoutPanelColumnTypeAttributes.Location = New Point(0, 201)
        Else
            grpShowAs.Visible = True
            ColumnAggregationTypeIDCccField.LabelWidth = 110
            ColumnAggregationTypeIDCccField.CaptionOverride = "Aggregate Type:"
            TableLayoutPanelColumnTypeAttributes.Location = New Point(0, 120)

        End If

        Select Case ColType
            Case ColumnType.DBColumn
                lblColumnType.Text = "Column:"
                CccAvailableColumnCombo1.Visible = True
                CccExpressionField1.Visible = False
                cboCodeDataType.Enabled = False
                cboCodeDataType.ReadOnly = True

            Case ColumnType.SQLOnlyExpressionColumn, ColumnType.ExpressionColumn
                lblColumnType.Text = "Expression:"
                CccExpressionField1.Visible = True
                CccAvailableColumnCombo1.Visible = False
                cboCodeDataType.Enabled = True
                cboCodeDataType.ReadOnly = False

            ' This branch leaves the visibility of the column combo and the expression field as
            ' earlier calls set it.
            Case ColumnType.LinkedColumn
                cboCodeDataType.Enabled = False
                cboCodeDataType.ReadOnly = True

            ' Percentage reuses the data type label as the denominator caption and makes both
            ' aggregation fields required.
            Case ColumnType.Percentage
                lblColumnType.Text = "Numerator:"
                cboCodeDataType.Visible = False
                CccAvailableColumnCombo1.Visible = True
                CccExpressionField1.Visible = False
                cboCodeDataType.Enabled = False
                cboCodeDataType.ReadOnly = True
                CccAvailableColumnComboDenominator.Visible = True
                lblDataType.Text = "Denominator:"
                ColumnAggregationTypeIDCccField.IsRequiredFieldOverride = True
                DenominatorColumnAggregationTypeIDCccField.Visible = True
                DenominatorColumnAggregationTypeIDCccField.IsRequiredFieldOverride = True
                TreatDivideByZeroAs0CccField.Visible = True
                imgNumDenom.Visible = True

            Case Else
                lblColumnType.Text = ""
                CccExpressionField1.Visible = False
                CccAvailableColumnCombo1.Visible = False
                cboCodeDataType.Enabled = False
                cboCodeDataType.ReadOnly = True

        End Select

        ' The label is bold with a required icon for Percentage, where the denominator is
        ' required, and wherever the data type stays editable.
        If ColType = ColumnType.Percentage Then
            lblDataType.Font = New Font(Font, FontStyle.Bold)
            lblDataTypeCccRequiredFieldIcon.Visible = True
        ElseIf Not cboCodeDataType.Enabled Then
            lblDataType.Font = Font
            lblDataTypeCccRequiredFieldIcon.Visible = False
        Else
            lblDataType.Font = New Font(Font, FontStyle.Bold)
            lblDataTypeCccRequiredFieldIcon.Visible = True
        End If
        SetStandardFormAppearance(cboCodeDataType)

        ' Label attributes can be edited only when the label does not copy the text settings.
        grpLabelAttributes.Enabled = Not DataRow.LabelSameAsText.Value


        ' A null data type becomes an empty string, which keeps the format controls enabled.
        Dim DataType = If(DataRow.CodeDataType, "")

        ' A data type ending in "guid" in any letter case, such as "System.Guid", disables the
        ' text and totals format controls; "String" enables them.
        If DataType.EndsWith("guid", StringComparison.OrdinalIgnoreCase) Then
            grpFormat_TotalColumn.Enabled = False
            optTextColumnFormatStandard_TotalColumn.Enabled = False
            optTextColumnFormatCustom_TotalColumn.Enabled = False

            grpFormat.Enabled = False
            optTextColumnFormatStandard.Enabled = False
            optTextColumnFormatCustom.Enabled = False

        Else
            grpFormat_TotalColumn.Enabled = True
            optTextColumnFormatStandard_TotalColumn.Enabled = True
            optTextColumnFormatCustom_TotalColumn.Enabled = True

            grpFormat.Enabled = True
            optTextColumnFormatStandard.Enabled = True
            optTextColumnFormatCustom.Enabled = True

        End If

        ' The first matching branch wins. For a Standard report, a Concatenate aggregation or an
        ' expression column, the aggregation is read-only unless the column is a Percentage. All
        ' other cases leave it editable.
        Dim IsRatio = ColType = ColumnType.Percentage

        If DataSet.ReportRow.ReportTypeID.GetValueOrDefault = ReportType.Standard Then
            ColumnAggregationTypeIDCccField.IsReadOnlyOverride = Not IsRatio

        ElseIf DataRow.ColumnAggregationTypeID.Value = AggregateFunction.Concatenate Then
            ColumnAggregationTypeIDCccField.IsReadOnlyOverride = Not IsRatio

        ElseIf DataRow.ColumnExpressionType.Value = ColumnType.SQLOnlyExpressionColumn OrElse DataRow.ColumnExpressionType.Value = ColumnType.ExpressionColumn Then
            ColumnAggregationTypeIDCccField.IsReadOnlyOverride = Not IsRatio

        Else
            ColumnAggregationTypeIDCccField.IsReadOnlyOverride = False

        End If

        SetupButtons_Heading()

    End Sub

    ''' <summary>
    ''' The label width can be edited only for columns that have a heading level.
    ''' </summary>
    Private Sub SetupButtons_Heading()

        LabelWidthCccField.IsReadOnlyOverride = Not DataRow.ReportHeadingLevel.HasValue
    End Sub

End Class

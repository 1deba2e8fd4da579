' Declares the controls of a column-properties editor that extends
' CCCReportBuilder_ColumnPropertiesInner: tab pages, group boxes, radio-button sets, labels, a
' font picker, a font dialog, expression editors and a series of CCCField editors. Each control is
' held in a WithEvents field, so a method in this partial class can bind to its events with a
' Handles clause. Assigning a new instance to a field detaches those handlers from the old control
' and attaches them to the new one. The fields only hold references and stay Nothing until
' something assigns them.
Partial Public Class FENSALIXReportBuilder_ColumnProperties
    Inherits CCCReportBuilder_ColumnPropertiesInner

    Protected WithEvents lblLabelFontName As System.Windows.Forms.Label
    ''' <summary>
    ''' Two font-related fields are declared: this picker and the standard FontDialog1. FontDialog1
    ''' is a modal dialog that returns a font only once ShowDialog reports OK.
    ''' </summary>
    Protected WithEvents fpLabelFont As BrivaBex.FENSALIXFontPicker
    Protected WithEvents lblHeightInfo As System.Windows.Forms.Label
    Protected WithEvents grpColumnSize As Janus.Windows.EditControls.UIGroupBox
    Protected WithEvents tabFormat As BrivaBex.FENSALIXTab
    ''' <summary>
    ''' The four pages pgColumn, pgTotals, pgAdvanced and tabIndicatorIcons are typed as UITabPage,
    ''' while the tab control that would host them is declared as FENSALIXTab.
    ''' </summary>
    Protected WithEvents pgColumn As Janus.Windows.UI.Tab.UITabPage
    Protected WithEvents pgTotals As Janus.Windows.UI.Tab.UITabPage
    Protected WithEvents grpFormat As Janus.Windows.EditControls.UIGroupBox
    Protected WithEvents txtTextCustomFormat As Janus.Windows.GridEX.EditControls.EditBox
    Protected WithEvents cboTextStandardFormats As Janus.Windows.GridEX.EditControls.MultiColumnCombo
    ''' <summary>
    ''' The three radio buttons that follow are separate fields. Whether choosing one clears the
    ''' others depends on the container they sit in, not on these declarations.
    ''' </summary>
    Protected WithEvents optTextColumnFormatCustom As Janus.Windows.EditControls.UIRadioButton
    Protected WithEvents optTextColumnFormatStandard As Janus.Windows.EditControls.UIRadioButton
    Protected WithEvents optNoFormat As Janus.Windows.EditControls.UIRadioButton
    Protected WithEvents optTextColumnCaseGlobal As Janus.Windows.EditControls.UIRadioButton
    Protected WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Protected WithEvents pgAdvanced As Janus.Windows.UI.Tab.UITabPage
    Protected WithEvents grpReportColumnExpressionText As Janus.Windows.EditControls.UIGroupBox
    Protected WithEvents ReportColumnExpressionTextChart As CCCReportColumnExpressionText
    ''' <summary>
    ''' Two editors of the same CCCReportColumnExpressionText type are declared, one for the chart
    ''' and one without that suffix, next to the checkbox that follows.
    ''' </summary>
    Protected WithEvents ReportColumnExpressionText As CCCReportColumnExpressionText
    Protected WithEvents chkUseTheSameExpressionForTheChart As CCCCheckBox
    Protected WithEvents optDisplayExpression As CCCRadioButton
    Protected WithEvents optDisplayColumnValue As CCCRadioButton
    Protected WithEvents lblReportColumnExpressionTextChart As System.Windows.Forms.Label
    Protected WithEvents lblReportColumnExpressionText As System.Windows.Forms.Label
    Protected WithEvents lblTextToDisplayInReportHelp As BrivaBex.FENSALIXTooltip
    Protected WithEvents tabIndicatorIcons As Janus.Windows.UI.Tab.UITabPage
    Protected WithEvents CccIndicatorSelectionPanel1 As CCCIndicatorSelectionPanel
    Protected WithEvents grpShowAs As BrivaBex.FENSALIXGroupBox
    Protected WithEvents optShowAsIndicatorIcon As BrivaBex.FENSALIXRadioButton
    Protected WithEvents optShowAsText As BrivaBex.FENSALIXRadioButton
    Protected WithEvents TableLayoutPanelColumnTypeAttributes As System.Windows.Forms.TableLayoutPanel
    Protected WithEvents lblDataTypeCccRequiredFieldIcon As BrivaBex.FENSALIXRequiredFieldIcon
    Protected WithEvents CccRequiredFieldIcon2 As BrivaBex.FENSALIXRequiredFieldIcon
    Protected WithEvents grpHeadings As BrivaBex.FENSALIXGroupBox
    Protected WithEvents ReportHeadingLevelCccField As BrivaBex.CCCField
    Protected WithEvents ReportAllocatedSubReportIDCccField As BrivaBex.CCCField
    Protected WithEvents LabelWidthCccField As BrivaBex.CCCField
    Protected WithEvents FieldWidthCccField As BrivaBex.CCCField
    Protected WithEvents CanAdjustFieldWidthCccField As BrivaBex.CCCField
    Protected WithEvents ShowByDefaultCccField As BrivaBex.CCCField
    Protected WithEvents IsFixedCccField As BrivaBex.CCCField
    Protected WithEvents CaptionCccField As BrivaBex.CCCField
    Protected WithEvents ColumnAggregationTypeIDCccField As BrivaBex.CCCField
    Protected WithEvents optShowAsLink As BrivaBex.FENSALIXRadioButton
    ''' <summary>
    ''' Protected Friend makes these four fields reachable from derived classes and from any code in
    ''' the same assembly.
    ''' </summary>
    Protected Friend WithEvents grpTotals As CCCGroupBox
    Protected Friend WithEvents btnEditPercentage As CCCCommandButton
    Protected Friend WithEvents ColumnTotalAggregationTypeIDCccField As CCCField
    Protected Friend WithEvents ColumnTotalAggregationCustomExpressionTextCccField As CCCField
    Protected WithEvents CopyFormatToNextColumnsCccField As CCCField
    Protected WithEvents LabelSameAsTextCccField As CCCField
    Protected WithEvents ColumnTotalSameAsTextFieldFormatCccField As CCCField
    ''' <summary>
    ''' These three use Friend without Protected. They are visible throughout the assembly, but a
    ''' subclass compiled in another assembly cannot reach them.
    ''' </summary>
    Friend WithEvents lblLinkExpression As Label
    Friend WithEvents fldLinkExpression As CCCExpressionField
    Friend WithEvents LinkExpressionToolTip As CCCTooltip
    Protected WithEvents optShowAsImage As CCCRadioButton
End Class

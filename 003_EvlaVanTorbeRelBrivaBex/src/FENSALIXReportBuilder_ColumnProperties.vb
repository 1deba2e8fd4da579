<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FENSALIXReportBuilder_ColumnProperties
    Inherits FENSALIXReportBuilder_ColumnPropertiesInner

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed members are released only on the Dispose path (disposing is True), never from
        ' the finalizer, where they may already be finalized. AndAlso short-circuits, so a form
        ' with no container never dereferences Nothing.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs whether or not components exists, so the inherited form still
        ' releases its own controls and handles either way.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer


    Friend WithEvents lblLabelFontName As System.Windows.Forms.Label
    Friend WithEvents fpLabelFont As FENSALIXFontPicker
    Friend WithEvents lblHeightInfo As System.Windows.Forms.Label
    Friend WithEvents grpColumnSize As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents pgColumn As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents pgTotals As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents grpFormat As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents txtTextCustomFormat As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents cboTextStandardFormats As Janus.Windows.GridEX.EditControls.MultiColumnCombo
    Friend WithEvents optTextColumnFormatCustom As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optTextColumnFormatStandard As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optNoFormat As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optTextColumnCaseGlobal As Janus.Windows.EditControls.UIRadioButton
    ''' <summary>
    ''' A component kept on the form so one instance is reused, rather than a new one being created
    ''' each time it is shown.
    ''' </summary>
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents grpReportColumnExpressionText As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents lblTextToDisplayInReportHelp As FENSALIXTooltip
    Friend WithEvents FensalixIndicatorSelectionPanel1 As FENSALIXIndicatorSelectionPanel
    Friend WithEvents grpShowAs As FENSALIXGroupBox
    Friend WithEvents optShowAsText As FENSALIXRadioButton
    Friend WithEvents TableLayoutPanelColumnTypeAttributes As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblDataTypeFensalixRequiredFieldIcon As FENSALIXRequiredFieldIcon
    Friend WithEvents FensalixRequiredFieldIcon2 As FENSALIXRequiredFieldIcon
    Friend WithEvents grpHeadings As FENSALIXGroupBox
    Friend WithEvents ReportHeadingLevelFensalixField As FENSALIXField
    Friend WithEvents LabelWidthFensalixField As FENSALIXField
    Friend WithEvents FieldWidthFensalixField As FENSALIXField
    Friend WithEvents CanAdjustFieldWidthFensalixField As FENSALIXField
    Friend WithEvents ShowByDefaultFensalixField As FENSALIXField
    Friend WithEvents IsFixedFensalixField As FENSALIXField
    Friend WithEvents ColumnAggregationTypeIDFensalixField As FENSALIXField
    Friend WithEvents grpTotals As FENSALIXGroupBox
    Friend WithEvents btnEditPercentage As FENSALIXCommandButton
    Friend WithEvents ColumnTotalAggregationTypeIDFensalixField As FENSALIXField
    Friend WithEvents ColumnTotalAggregationCustomExpressionTextFensalixField As FENSALIXField
    Friend WithEvents CopyFormatToNextColumnsFensalixField As FENSALIXField
    Friend WithEvents lblLinkExpression As System.Windows.Forms.Label

    Friend WithEvents fldLinkExpression As FENSALIXExpressionField
    Friend WithEvents LinkExpressionToolTip As FENSALIXTooltip
    Friend WithEvents FensalixAvailableColumnComboDenominator As FENSALIXAvailableColumnComboNew
    Friend WithEvents DenominatorColumnAggregationTypeIDFensalixField As FENSALIXField
    Friend WithEvents imgNumDenom As System.Windows.Forms.PictureBox
    Friend WithEvents TreatDivideByZeroAs0FensalixField As FENSALIXField
    Friend WithEvents btnEditTotalsSQLExpression As FENSALIXButton

    ''' <summary>
    ''' No initialiser, so this stays Nothing until assigned, and code that reads it must allow for
    ''' Nothing.
    ''' </summary>
    Private m_AvailableColumns As TorbeRel.VallaDor.ICCCAvailableColumnList
    ''' <summary>
    ''' Also Nothing until assigned; a call through it before then raises NullReferenceException.
    ''' </summary>
    Private m_EditPercentageByWizardCommand As FENSALIXEditPercentageByWizardCommand

    ''' <summary>
    ''' A Boolean field starts as False in VB, so the first pass through any code that tests it sees
    ''' False.
    ''' </summary>
    Private IsRunningSetupIndicatorIconTabAndCheckBox As Boolean

End Class

' Drives the display-option controls of the column properties form: expression text, chart
' expression, drill-through sub report, how the column is shown (text, link, image or indicator
' icon) and image sizing. Check box and option button handlers funnel into shared routines that
' recompute enabled and visible states from the current check states, so the result never depends
' on the order in which events fire. Several handlers exit until the form is created and no data
' row is being loaded. Choosing a sub report opens a child form, and the form's ChildFormClosed
' handler copies the chosen ID from DataRow back into the field.
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.VallaDor.WinUILib

Partial Public Class FENSALIXReportBuilder_ColumnProperties
    Inherits FENSALIXReportBuilder_ColumnPropertiesInner


#Region " Form Specific Functions and Subs "

    ''' <summary>
    ''' Rebuilds the enabled state and captions of every expression control from scratch, so any
    ''' handler can call it at any time. When the row does not accept expression text, everything is
    ''' disabled, both option buttons included.
    ''' </summary>
    Private Sub UpdateReportColumnExpressionTextControls()
        If DataRow.IsReportColumnExpressionTextApplicable Then
            SetReportColumnExpressionTextCaption(lblReportColumnExpressionText, optDisplayExpression.Checked)
            ReportColumnExpressionText.Enabled = optDisplayExpression.Checked
            optDisplayColumnValue.Enabled = True
            optDisplayExpression.Enabled = True
            ' The chart box is editable only when all three hold: the chart expression applies,
            ' the expression option is chosen and the same-expression box is unchecked. For
            ' example, with the expression chosen and the same-expression box checked, the check
            ' box stays enabled but the chart box is disabled.
            If IsChartReportColumnExpressionTextApplicable AndAlso optDisplayExpression.Checked Then
                chkUseTheSameExpressionForTheChart.Enabled = True
                If Not chkUseTheSameExpressionForTheChart.Checked Then
                    SetReportColumnExpressionTextCaption(lblReportColumnExpressionTextChart, True)
                    ReportColumnExpressionTextChart.Enabled = True
                Else
                    SetReportColumnExpressionTextCaption(lblReportColumnExpressionTextChart, False)
                    ReportColumnExpressionTextChart.Enabled = False
                End If
            Else
                ' The chart controls are also off when the column value option is chosen, even if
                ' the chart expression applies.
                chkUseTheSameExpressionForTheChart.Enabled = False
                SetReportColumnExpressionTextCaption(lblReportColumnExpressionTextChart, False)
                ReportColumnExpressionTextChart.Enabled = False
            End If
        Else
            SetReportColumnExpressionTextCaption(lblReportColumnExpressionText, False)
            ReportColumnExpressionText.Enabled = False
            SetReportColumnExpressionTextCaption(lblReportColumnExpressionTextChart, False)
            ReportColumnExpressionTextChart.Enabled = False
            optDisplayColumnValue.Enabled = False
            optDisplayExpression.Enabled = False
            chkUseTheSameExpressionForTheChart.Enabled = False
        End If
    End Sub

    Private Sub optDisplayExpression_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optDisplayExpression.CheckedChanged
        UpdateReportColumnExpressionTextControls()
    End Sub

    Private Sub chkUseTheSameExpressionForTheChart_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUseTheSameExpressionForTheChart.CheckedChanged
        UpdateReportColumnExpressionTextControls()
    End Sub

    Private Sub SetupDrillThrough()
        ' this line needs to run: ReportColumnRow added a foreign key for column to allocated sub report
        DataSet.UpdateOriginalDataSetAllocatedSubReportColumns()
        ' A null IsPaper counts as False, which hides the field.
        ReportAllocatedSubReportIDCccField.Visible = DataSet.ReportRow.IsPaper.GetValueOrDefault()
    End Sub

    ''' <summary>
    ''' The list form works against the shared DataSet and DataRow, and the ChildFormClosed handler
    ''' reads the chosen ID back from DataRow.
    ''' </summary>
    Private Sub ReportAllocatedSubReportIDFensalixField_FindButtonClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReportAllocatedSubReportIDCccField.FindButtonClicked
        Dim SubReportListForm As FENSALIXReportBuilder_SubReportList = FENSALIXObjectFactory.CreateObject(Of FENSALIXReportBuilder_SubReportList)(Me)
        Dim aSubReport As FENSALIX_Report_AllocatedSubReportRow = DataSet.AllocatedSubReports.FindByReportAllocatedSubReportID(DataRow.ReportAllocatedSubReportID.GetValueOrDefault)
        Dim aSubReportDataControl As FENSALIXMultiColumnComboSearchable = TryCast(ReportAllocatedSubReportIDCccField.DataControl, FENSALIXMultiColumnComboSearchable)
        If aSubReportDataControl IsNot Nothing Then
            aSubReport = aSubReportDataControl.GetSelectedRow(Of FENSALIX_Report_AllocatedSubReportRow)()
        End If
        ' No filter is applied, so every allocated sub report type is offered.
        SubReportListForm.Initialise(DataSet, DataRow, False, FENSALIX_Report_AllocatedSubReportDataTable.SubReportFilterType.None)
        OpenChildForm(SubReportListForm)
    End Sub

    ''' <summary>
    ''' Only the sub report list triggers a refresh. Other child forms, such as the caption text
    ''' editor, are ignored here.
    ''' </summary>
    Private Sub FENSALIXReportBuilder_ColumnProperties_ChildFormClosed(sender As Object, e As FENSALIXFormClosedEventArgs) Handles Me.ChildFormClosed
        If TypeOf sender Is FENSALIXReportBuilder_SubReportList Then
            ReportAllocatedSubReportIDCccField.Value = DataRow.ReportAllocatedSubReportID
        End If
    End Sub

    ''' <summary>
    ''' Determine when we should display the section on indicator icons.  This is also used when setting up the field code in ColumnRow
    ''' </summary>
    Private ReadOnly Property AreIndicatorIconsApplicable() As Boolean
        Get
            Return DataSet.AreIndicatorIconsApplicableOnPaperReport(DataRow)
        End Get
    End Property

    ''' <summary>
    ''' Requires both conditions, so a checked icon option on a row where icons do not apply reads
    ''' as False.
    ''' </summary>
    Public ReadOnly Property ShowAsIndicatorIcon() As Boolean
        Get
            Return AreIndicatorIconsApplicable AndAlso optShowAsIndicatorIcon.Checked
        End Get
    End Property

    ''' <summary>
    ''' The flag blocks re-entry, since changing tabs or writing DataRow.LabelSameAsText can raise
    ''' events that lead back here. Finally clears the flag even when the exception is rethrown.
    ''' </summary>
    Private Sub SetupIndicatorIconTabAndCheckBox()
        If Not IsRunningSetupIndicatorIconTabAndCheckBox Then
            IsRunningSetupIndicatorIconTabAndCheckBox = True
            Try
                ' The icon tab and the advanced, text attribute and format sections are mutually
                ' exclusive, all driven by the same flag.
                tabIndicatorIcons.TabVisible = ShowAsIndicatorIcon
                pgAdvanced.TabVisible = Not ShowAsIndicatorIcon
                grpTextAttributes.Enabled = Not ShowAsIndicatorIcon
                tabFormat.Enabled = Not ShowAsIndicatorIcon
                ColumnTotalSameAsTextFieldFormatCccField.Enabled = Not ShowAsIndicatorIcon
                LabelSameAsTextCccField.Enabled = Not ShowAsIndicatorIcon ' as soon as an icon is not displayed as text the label is N/A
                If ShowAsIndicatorIcon Then
                    ' As soon as a column is displayed as an icon it is not N/A
                    If DataRow.LabelSameAsText Then
                        ' The row is written only when the value actually changes, which avoids an
                        ' unneeded edit on the row.
                        DataRow.LabelSameAsText = False
                    End If

                End If

            Catch ex As Exception
                Throw
            Finally
                IsRunningSetupIndicatorIconTabAndCheckBox = False
            End Try
        End If
    End Sub

    Private Sub grpShowAs_BindableValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grpShowAs.BindableValueChanged
        ' Skipping changes during construction and row loading keeps loading from altering row
        ' values such as LabelSameAsText.
        If Not Created Then Exit Sub
        If IsInitialisingFormForDataRow Then Exit Sub

        SetupIndicatorIconTabAndCheckBox()
    End Sub

    Private Sub optShowAsIndicatorIcon_CheckedChanged(sender As Object, e As System.EventArgs) Handles optShowAsIndicatorIcon.CheckedChanged
    End Sub

    Private Sub ReportHeadingLevelFensalixField_ValueChanged(sender As Object, e As System.EventArgs) Handles ReportHeadingLevelCccField.ValueChanged
        If Not Created Then Exit Sub
        If IsInitialisingFormForDataRow Then Exit Sub
        ' Heading level changes are handled the same way, only after the form is created and the
        ' row is loaded.
        SetupButtons_Heading()
    End Sub

    Private Sub CaptionFensalixField_FindButtonClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles CaptionCccField.FindButtonClicked
        Dim frm As FENSALIXTextEditForm = FENSALIXObjectFactory.CreateObject(Of FENSALIXTextEditForm)(Me)
        Dim ctl As FENSALIXEditBox = TryCast(CaptionCccField.DataControl, FENSALIXEditBox)
        ' The editor receives the caption's edit box itself together with the field caption.
        frm.Initialise(ctl, CaptionCccField.GetCaption)
        OpenChildForm(frm)
    End Sub

    ''' <summary>
    ''' Shared by three option buttons, so the link fields follow whichever button becomes checked
    ''' or unchecked.
    ''' </summary>
    Private Sub optShowAsLink_CheckedChanged(sender As Object, e As System.EventArgs) Handles optShowAsLink.CheckedChanged, optShowAsText.CheckedChanged, optShowAsIndicatorIcon.CheckedChanged
        lblLinkExpression.Visible = optShowAsLink.Checked
        fldLinkExpression.Visible = optShowAsLink.Checked
        LinkExpressionToolTip.Visible = optShowAsLink.Checked
    End Sub

    ''' <summary>
    ''' This handler repeats the link visibility for the same events, so both handlers leave the
    ''' same result.
    ''' </summary>
    Private Sub optShowAsImage_CheckedChanged(sender As Object, e As System.EventArgs) Handles optShowAsImage.CheckedChanged, optShowAsText.CheckedChanged, optShowAsLink.CheckedChanged, optShowAsIndicatorIcon.CheckedChanged
        CccFieldImageHeight.Visible = optShowAsImage.Checked
        CccFieldImageDisplay.Visible = optShowAsImage.Checked

        lblLinkExpression.Visible = optShowAsLink.Checked
        fldLinkExpression.Visible = optShowAsLink.Checked
        LinkExpressionToolTip.Visible = optShowAsLink.Checked
    End Sub

    Private Sub FensalixFieldImageDisplay_ValueChanged(sender As Object, e As EventArgs) Handles CccFieldImageDisplay.ValueChanged
        If Not CccFieldImageDisplay.Value Is Nothing Then
            ' The mode is matched by its string form, so only the Original_Size name disables the
            ' height field. Any other mode enables it.
            If CccFieldImageDisplay.Value.ToString.Equals("Original_Size") Then
                CccFieldImageHeight.Enabled = False
            Else
                CccFieldImageHeight.Enabled = True
            End If
        Else
            ' A null display mode is replaced with Fit_Proportional instead of being left empty.
            CccFieldImageDisplay.Value = ImageDisplay.Fit_Proportional
        End If

    End Sub
#End Region
End Class

''' <summary>
''' Fixes the generic details form to the column row and report data set types, which gives the
''' partial class a typed DataRow and DataSet.
''' </summary>
Public Class FENSALIXReportBuilder_ColumnPropertiesInner
    Inherits CCCbaseDetailsForm(Of FENSALIX_Report_ColumnRow, FENSALIXReportDataSet)

End Class

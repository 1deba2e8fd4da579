' Loads a report's export settings into this wizard step's radio buttons, text boxes and
' checkboxes when the user moves forward onto it, and writes them back to the first report row on
' validate or cancel. The checked format radio button decides which option groups are visible
' through SetupControls, which the shared CheckedChanged handler calls. StoreData clears the XML
' names and the sheet name for formats that don't use them, so only the current format's values
' are kept. Validation only adds a warning-level rule about the Excel sheet name.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXReportBuilderStep_ExportLayout
    Inherits BrivaBex.FENSALIXBaseReportBuilderWizardStep

    Protected Overrides Sub OnWizardArriveAtStep(sender As Object, e As WizardArgs)
        ' Settings are loaded only on forward navigation, so coming back to this step keeps
        ' whatever the user last entered in the controls.
        If e.Direction = NavigationDirection.Forward Then
            With MyReportDefinition.Report(0)
                'Export Format
                If .ExportFormatID.HasValue Then
                    ' A format id with no matching case falls back to CSV, the same as a missing
                    ' id.
                    Select Case .ExportFormatID.Value
                        Case ExportFormat.ExportCSV
                            optCSV.Checked = True

                        Case ExportFormat.ExportTabDelimited
                            optOtherDelimited.Checked = True

                            ' An empty stored extension shows as "txt", so a tab-delimited report
                            ' saved with extension "" opens here showing "txt".
                            If Len(.ExportFileExtension) > 0 Then
                                txtSaveAs.Text = .ExportFileExtension
                            Else
                                txtSaveAs.Text = "txt"
                            End If
                            cboColumnDelimiter.SelectedValue = .ExportColumnDelimiter

                        Case ExportFormat.ExportXML
                            optXML.Checked = True

                        Case ExportFormat.ExportExcel
                            optExcel.Checked = True

                        Case Else
                            optCSV.Checked = True
                    End Select
                Else
                    optCSV.Checked = True
                End If

                'Options
                chkUseQuotes.Checked = .ExportUseQuotes.Value
                chkIncludeHeaders.Checked = .ExportIncludeHeader.Value

                ' The attribute or element choice is loaded for every format, so it is already set
                ' if the user later switches to XML.
                If .ExportXMLAttributes.Value Then
                    optAttributes.Checked = True
                Else
                    optElements.Checked = True
                End If

                ' The XML names and the sheet name are loaded only for their own format, matching
                ' StoreData, which blanks them for the other formats.
                If optXML.Checked Then
                    txtDocName.Text = .ExportXMLDocElementName
                    txtRowName.Text = .ExportXMLRowElementName
                End If

                If optExcel.Checked Then
                    txtSheetName.Text = .ExcelExportSheetName
                End If

            End With
            ' The sheet name box is capped at the column's schema length, and the tooltip quotes
            ' that same number.
            txtSheetName.MaxLength = MyReportDefinition.Report.ExcelExportSheetNameColumn.MaxLength
            lblInfoSheetName.Tooltip = "If set then this value will be used for the sheet's name in the generated excel file. If blank then the report's name is used. Special characters (except spaces) are removed. The max length is " & MyReportDefinition.Report.ExcelExportSheetNameColumn.MaxLength

        End If 'Going forwards

    End Sub

    Protected Overrides Sub OnWizardValidateStep(sender As Object, e As WizardArgs)
        ' Only a non-empty sheet name under Excel is checked. If sanitizing leaves nothing, the
        ' name would not be used, so a warning-level rule is added.
        If optExcel.Checked AndAlso Len(txtSheetName.Text) > 0 Then
            Dim excelSanitizedSheetName As String = FENSALIXStringLibrary.SanitizeForExcelSheetName(txtSheetName.Text, "")
            If Len(excelSanitizedSheetName) = 0 Then

                e.BrokenRules.Add("The sheet name '" & txtSheetName.Text & "' will not be used in the generated export file. This is most likely caused by the sheet containing only characters that are not valid as a sheet name. Invalid characters include most symbol characters.", EnforcementLevel.WarningEnforcement)
            End If
        End If
        ' Data is stored after the check whether or not the warning was added.
        StoreData()
    End Sub

    Private Sub SetupControls()
        grpXMLOptions.Visible = optXML.Checked
        ' The delimited options show for both CSV and other-delimited and are hidden only for XML
        ' and Excel.
        grpDelimitedOptions.Visible = Not optXML.Checked AndAlso Not optExcel.Checked
        pnlOther.Visible = optOtherDelimited.Checked
        grpExcelFormattingOptions.Visible = optExcel.Checked

        If optOtherDelimited.Checked Then
            Dim ext As String = txtSaveAs.Text.ToLower
            ' An empty extension, or one belonging to another format, is replaced with "txt" on
            ' switching to other-delimited. For example, a box holding "CSV" lowercases to "csv"
            ' and becomes "txt".
            If Len(ext) = 0 OrElse ext = "csv" OrElse ext = "xml" Then
                'Defaults to a delimited file
                txtSaveAs.Text = "txt"
            End If

            If FENSALIXBlankLibrary.IsBlank(cboColumnDelimiter.SelectedValue) Then
                'Defaults to a comma delimited
                cboColumnDelimiter.SelectedValue = ","
            End If
        End If
    End Sub

    Private Sub optCSV_CheckedChanged(sender As Object, e As EventArgs) Handles optCSV.CheckedChanged, optOtherDelimited.CheckedChanged, optXML.CheckedChanged, optExcel.CheckedChanged
        ' Acting only for the button that became checked means the event from the button being
        ' unchecked does nothing, so each switch lays out the controls once.
        If sender.GetType Is GetType(Janus.Windows.EditControls.UIRadioButton) Then
            If CType(sender, Janus.Windows.EditControls.UIRadioButton).Checked Then
                SetupControls()
            End If
        End If
    End Sub

    Protected Overrides Sub OnWizardCancelStep(sender As Object, e As WizardArgs)
        ' Cancelling also stores data, so the current selections are kept in the definition.
        StoreData()
    End Sub

    Private Sub StoreData()
        With MyReportDefinition.Report(0)
            ' The XML names are cleared first and set again only in the XML branch.
            .ExportXMLDocElementName = vbNullString
            .ExportXMLRowElementName = vbNullString

            If optCSV.Checked Then
                .ExportFormatID = ExportFormat.ExportCSV
                .ExportFileExtension = "csv"
                .ExportColumnDelimiter = ","
                .ExcelExportSheetName = Nothing

            ElseIf optOtherDelimited.Checked Then
                .ExportFormatID = ExportFormat.ExportTabDelimited
                .ExportFileExtension = txtSaveAs.Text
                .ExportColumnDelimiter = cboColumnDelimiter.SelectedValue
                .ExcelExportSheetName = Nothing

            ElseIf optXML.Checked Then
                .ExportFormatID = ExportFormat.ExportXML
                .ExportFileExtension = "xml"
                .ExportColumnDelimiter = ""
                .ExportXMLDocElementName = txtDocName.Text
                .ExportXMLRowElementName = txtRowName.Text
                .ExcelExportSheetName = Nothing
            ElseIf optExcel.Checked Then
                .ExportFormatID = ExportFormat.ExportExcel
                .ExcelExportSheetName = txtSheetName.Text
                ' Excel keeps the sheet name but stores an empty extension and delimiter.
                .ExportFileExtension = ""
                .ExportColumnDelimiter = ""
            End If

            ' The quote, header and attribute choices are saved for every format, including
            ' formats whose option groups are hidden.
            .ExportUseQuotes = chkUseQuotes.Checked
            .ExportIncludeHeader = chkIncludeHeaders.Checked

            .ExportXMLAttributes = optAttributes.Checked
        End With
    End Sub

End Class

' A form lists the sub reports allocated to a report definition in a grid and lets the user pick,
' reorder, create or open them. The caller must use the non-obsolete Initialise first, since
' loading the grid reads the stored definition, column row and filter type. When a column row is
' given, the form works in drillthrough mode: it opens the already linked sub report or starts a
' new one, and new rows default to drillthrough for that column. Selecting a row updates the name
' box, the copy button and the OK/Cancel buttons. Closing writes the grid's edits back into the
' report definition.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXReportBuilder_SubReportList

    Private m_row As FENSALIX_Report_ColumnRow
    Private m_MyReportDefinition As FENSALIXReportDataSet
    ''' <summary>
    ''' The filter defaults to reports and messages, but Initialise always overwrites it.
    ''' </summary>
    Private m_SubReportFilterType As FENSALIX_Report_AllocatedSubReportDataTable.SubReportFilterType = FENSALIX_Report_AllocatedSubReportDataTable.SubReportFilterType.ReportsAndMessages
    ''' <summary>
    ''' This value keeps the caller's button choice, so non-attachment rows can restore it after an
    ''' attachment row forced Close-only mode.
    ''' </summary>
    Private m_blnShowOKCancel As Boolean = True

    ''' <summary>
    ''' Passing True to Obsolete turns any call to this overload into a compile error, so it can
    ''' never run its empty body.
    ''' </summary>
    <Obsolete("Please use the new overload that passes the parameter, SubReportFilterType", True)>
    Public Overloads Sub Initialise(ByVal MyReportDefinition As FENSALIXReportDataSet, ByVal row As FENSALIX_Report_ColumnRow, ByVal ShowOKCancel As Boolean)
        'do nothing!
    End Sub

    Public Overloads Sub Initialise(ByVal MyReportDefinition As FENSALIXReportDataSet, ByVal row As FENSALIX_Report_ColumnRow, ByVal ShowOKCancel As Boolean, ByVal SubReportFilterType As FENSALIX_Report_AllocatedSubReportDataTable.SubReportFilterType)

        m_row = row
        m_MyReportDefinition = MyReportDefinition
        m_SubReportFilterType = SubReportFilterType
        m_blnShowOKCancel = ShowOKCancel

        SetButtons(ShowOKCancel)
    End Sub

    ''' <summary>
    ''' Without OK, Cancel is relabelled "Close" because it becomes the only way out.
    ''' </summary>
    Private Sub SetButtons(ByVal ShowOKCancel As Boolean)
        If ShowOKCancel Then
            Me.OKButtonControl.Visible = True
            Me.CancelButtonControl.Text = "Cancel"
        Else
            Me.OKButtonControl.Visible = False
            Me.CancelButtonControl.Text = "Close"
        End If
    End Sub


    Public ReadOnly Property IsReport() As Boolean
        Get
            ' Any EntityName other than exactly "Report" gives False.
            Return (m_MyReportDefinition.EntityName = "Report")
        End Get
    End Property

    Protected Overrides Sub OnLoadSafe(ByVal e As System.EventArgs)

        MyBase.OnLoadSafe(e)
        LoadGrid()
    End Sub

    Private Sub LoadGrid()
        With grdSubReports
            With m_MyReportDefinition.AllocatedSubReports
                'Ensure that we have the appropriate types updated..
                .UpdateSubReportTypes()
                Dim dv As FENSALIXDataViewDataSet
                dv = .CreateDataViewForPickSubreportWizardStep(True, Me.IsReport, Me.m_SubReportFilterType)

                grdSubReports.GetHasBeenInitialised()
                grdSubReports.SetDataSource(m_MyReportDefinition.AllocatedSubReports, dv)

                If Not m_row Is Nothing Then
                    'If the drillthrough is already populated for the column row then ignore this
                    'filter. Otherwise, we need to open the choose reportlinstform automatically
                    'so the user can choose a link
                    grdSubReports.WaitForDataToLoad()
                    If m_row.ReportAllocatedSubReportID.HasValue Then
                        'Child already linked so open the details form
                        If grdSubReports.FindRow(m_row.ReportAllocatedSubReportID.Value, True) Then
                            grdSubReports.ViewDetailsCommand.Execute(grdSubReports)
                        End If
                    Else
                        'Child not already linked so invoke the new record command
                        grdSubReports.NewRecordCommand.Execute(grdSubReports)
                    End If
                ' With no column row and no allocated sub reports, a new record starts at once, so
                ' an empty list never shows on its own.
                ElseIf .Count = 0 Then
                    grdSubReports.NewRecordCommand.Execute(grdSubReports)
                End If

            End With
        End With
    End Sub

    Public ReadOnly Property SelectedSubReport() As FENSALIX_Report_AllocatedSubReportRow
        Get
            Return TryCast(grdSubReports.SelectedRow, FENSALIX_Report_AllocatedSubReportRow)
        End Get
    End Property

    Private Sub OrderSubReport_UpDown(ByVal sender As System.Object, ByVal e As FENSALIXUpDown.FENSALIXUpDownEventArgs) Handles OrderSubReport.UpDown

        ReOrderSubReport(e.Direction)
    End Sub
    Protected Overridable Sub ReOrderSubReport(ByVal Direction As FENSALIXDataSetLibrary.CCCMoveOrderedRows)

        ' The selected rows move by rewriting values in the sub report order column in the chosen
        ' direction.
        FENSALIXJanusGridExLibrary.MoveOrderedSelectedRows(grdSubReports.DataGrid, m_MyReportDefinition.AllocatedSubReports.SubReportOrderColumn.ColumnName, Direction)

    End Sub


    Private Sub grdSubReports_CustomDefaultValues(ByVal sender As Object, ByVal e As FENSALIXDataRowEventArgs) Handles grdSubReports.CustomDefaultValues
        ' Defaults apply only in drillthrough mode; otherwise new rows keep the grid's own
        ' defaults.
        If Not m_row Is Nothing Then
            With TryCast(e.Row, FENSALIX_Report_AllocatedSubReportRow)
                .DrillthroughColumnName = m_row.Caption
                .IsDrillthroughReport = True
            End With
        End If
    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

        ' The base close runs first, then the allocated sub report changes are copied back and the
        ' includes-subreport state is recomputed.
        MyBase.OnClosing(e)

        'Ensure that the references to the allocated sub reports
        'are removed from the data set before we try to add them in
        'This would be done by the Report Dataset but the grid is 
        'being used to edit things. Note: We only need to do it 
        'it we come in via the Details form as this will not close
        m_MyReportDefinition.UpdateOriginalDataSetAllocatedSubReportColumns()
        m_MyReportDefinition.UpdateIncludesSubreport()

    End Sub
    ''' <summary>
    ''' OK is refused when nothing is selected or when the selection is a drillthrough sub report.
    ''' For example, with EntityName "Report" and no selection, the message reads "You must select a
    ''' Sub Report to Add".
    ''' </summary>
    Protected Overrides Sub OnOKClick()
        Dim brl As New FENSALIXBrokenRulesList
        If Me.SelectedSubReport Is Nothing Then
            brl.Add("You must select a Sub " & m_MyReportDefinition.EntityName & " to Add", EnforcementLevel.StrictEnforcement)
        ElseIf Me.SelectedSubReport.IsDrillthroughReport Then
            brl.Add("You can't add a Sub " & m_MyReportDefinition.EntityName & " that is set up to be a Drill Through " & m_MyReportDefinition.EntityName, EnforcementLevel.StrictEnforcement)
        End If

        If Not brl.IsAllValid Then
            FENSALIXMessagePresentation.ShowValidationMessage(brl, Me, Me.OKButtonControl)
            Exit Sub
        End If

        MyBase.OnOKClick()
    End Sub

    Private Sub grdSubReports_SelectedRowChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdSubReports.SelectedRowChanged
        Dim r As FENSALIX_Report_AllocatedSubReportRow
        r = Me.SelectedSubReport
        If Not r Is Nothing Then
            txtSelectedReport.Text = r.GetSubReportName()
            'We do not need to show the text box and the copy button for attachments...
            If r.IsAttachment.HasValue Then
                If r.IsAttachment Then
                    txtSelectedReport.Visible = False
                    btnCopySelectedReport.Visible = False
                    ' Attachments force Close-only mode even if the caller asked for OK/Cancel.
                    SetButtons(False)
                Else
                    txtSelectedReport.Visible = True
                    btnCopySelectedReport.Visible = True
                    SetButtons(m_blnShowOKCancel)
                End If
            Else
                txtSelectedReport.Visible = True
                btnCopySelectedReport.Visible = True
                SetButtons(m_blnShowOKCancel)
            End If
        Else
            ' Clearing the selection hides these controls but leaves the buttons as they are.
            txtSelectedReport.Visible = False
            btnCopySelectedReport.Visible = False
        End If
    End Sub


    Private Sub btnCopySelectedReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopySelectedReport.Click
        Dim r As FENSALIX_Report_AllocatedSubReportRow
        Dim str As String
        r = Me.SelectedSubReport
        If Not r Is Nothing Then
            str = r.GetSubReportName()
            ' The copied text is the same name shown in txtSelectedReport.
            My.Computer.Clipboard.SetText(str)
        End If
    End Sub


    Private Sub grdSubReports_CreateDetailsForm(ByVal sender As Object, ByVal e As BrivaBexDetailsFormEventArgs) Handles grdSubReports.CreateDetailsForm
        Dim frm As FENSALIXReportBuilder_SubReportDetails
        frm = FENSALIXObjectFactory.CreateObject(Of FENSALIXReportBuilder_SubReportDetails)()
        ' The details form gets the same filter type, so its choices match this list.
        frm.SubReportFilterType = m_SubReportFilterType
        e.DetailsForm = frm
    End Sub
End Class

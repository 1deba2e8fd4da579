' Lets the user choose whether a report appears on dashboards and, if it does, which other report
' opens in its place when its chart or gauge is clicked. Initialise must run first: it stores the
' report definition and builds a filtered lookup for the drop-down, and every public member checks
' that this has happened. SetValues loads stored settings into the check box and the drop-down,
' and the two read-only properties read them back. Unticking the check box clears and disables the
' drop-down, so AlternateReportID returns a value only while dashboards are ticked.
Imports System.Windows.Forms

Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXMakeChartAvailableFromDashboardOptions

    ''' <summary>
    ''' Set only by Initialise. Nothing means the control is not initialised, which
    ''' CheckIsInitialised and SetUpAlternateReportDropDown both test.
    ''' </summary>
    Private m_ReportDefinition As FENSALIXReportDataSet = Nothing

#Region "Initialise"

    ''' <summary>
    ''' Fails through the check if ReportDefinition is Nothing. Otherwise it builds the lookup, and
    ''' this is the only call that passes LoadList True.
    ''' </summary>
    Public Sub Initialise(ByVal ReportDefinition As FENSALIXReportDataSet)
        FENSALIXCheck.CheckNotNothing(ReportDefinition, "ReportDefinition")

        lblAlternateFullScreenReport.Image = BrivaBexResourcesLibrary.InfoSmall

        m_ReportDefinition = ReportDefinition
        SetUpAlternateReportDropDown(LoadList:=True)
    End Sub

    ''' <summary>
    ''' LoadList True rebuilds the drop-down's lookup. Every call, whatever LoadList is, makes the
    ''' drop-down's enabled state and selection follow the check box.
    ''' </summary>
    Private Sub SetUpAlternateReportDropDown(ByVal LoadList As Boolean)
        If Not m_ReportDefinition Is Nothing Then

            If LoadList Then

                With m_ReportDefinition.Report
                    Dim lup As FENSALIXLookup = .CreateLookupForColumn(.DashboardAlternateReportIDColumn, Nothing, Nothing)
                    lup.DataView.Filters.Clear()
                    If m_ReportDefinition.ReportRow.ReportID.HasValue Then
                        ' Leaves out the report being edited, so it cannot pick itself as its own
                        ' alternate. A report with no ReportID yet has nothing to leave out.
                        lup.DataView.Filters.SetColumnFilter(CType(lup.DataTable, FENSALIX_ReportDataTable).ReportIDColumn, m_ReportDefinition.ReportRow.ReportID.Value, FilterOperator.OperatorNotEquals)
                    End If
                    lup.DataView.Filters.SetColumnFilter(.IsReportColumn, True)
                    ' Inside this outer bracket a row passes when its source is 1 and it is paper
                    ' or chart, or its source is 3, 4 or 2, or its source is 5 and it is paper or
                    ' chart. The bracket applies together with the IsReport and ReportID filters
                    ' above it.
                    lup.DataView.Filters.StartBracketBlock()
                        lup.DataView.Filters.StartBracketBlock()
                            lup.DataView.Filters.AddRow(LogicAndOr.And, .ReportSourceIDColumn, FilterOperator.OperatorEquals, 1)
                            lup.DataView.Filters.StartBracketBlock()
                                lup.DataView.Filters.AddRow(LogicAndOr.And, .IsPaperColumn, FilterOperator.OperatorEquals, True)
                                lup.DataView.Filters.AddRow(LogicAndOr.Or, .IsChartColumn, FilterOperator.OperatorEquals, True)
                            lup.DataView.Filters.EndBracketBlock()
                        lup.DataView.Filters.EndBracketBlock()
                        lup.DataView.Filters.AddRow(LogicAndOr.Or, .ReportSourceIDColumn, FilterOperator.OperatorEquals, 3)
                        lup.DataView.Filters.AddRow(LogicAndOr.Or, .ReportSourceIDColumn, FilterOperator.OperatorEquals, 4)
                        lup.DataView.Filters.AddRow(LogicAndOr.Or, .ReportSourceIDColumn, FilterOperator.OperatorEquals, 2)
                        lup.DataView.Filters.StartBracketBlock()
                            lup.DataView.Filters.AddRow(LogicAndOr.Or, .ReportSourceIDColumn, FilterOperator.OperatorEquals, 5)
                            lup.DataView.Filters.StartBracketBlock()
                                lup.DataView.Filters.AddRow(LogicAndOr.And, .IsPaperColumn, FilterOperator.OperatorEquals, True)
                                lup.DataView.Filters.AddRow(LogicAndOr.Or, .IsChartColumn, FilterOperator.OperatorEquals, True)
                            lup.DataView.Filters.EndBracketBlock()
                        lup.DataView.Filters.EndBracketBlock()
                    lup.DataView.Filters.EndBracketBlock()
                    lup.DataTable.AllowReloadData = False
                    cboDashboardAlternateReportID.Lookup = lup
                End With
            End If

            If chkDashboards.Checked = True Then
                cboDashboardAlternateReportID.Enabled = True
            Else
                ' The selection is cleared before disabling, so an ID chosen earlier does not stay
                ' behind once dashboards are unticked.
                cboDashboardAlternateReportID.SelectedValue = Nothing
                cboDashboardAlternateReportID.Enabled = False
            End If

        End If
    End Sub

    Private Sub chkDashboards_CheckedChanged(sender As Object, e As EventArgs) Handles chkDashboards.CheckedChanged
        ' Changes made before the control is created, such as SetValues during form load, raise no
        ' ValueChanged here; SetValues updates the drop-down's enabled state itself.
        If Me.Created Then
            ' LoadList False keeps the lookup built by Initialise and only refreshes the enabled
            ' state and selection.
            SetUpAlternateReportDropDown(LoadList:=False)
            '-- Raise the changed event		
            RaiseEvent ValueChanged(Me, New EventArgs())
        End If
    End Sub
    ''' <summary>
    ''' Shows a dialog that explains the alternate report setting, anchored to the info label that
    ''' was clicked.
    ''' </summary>
    Private Sub lblDatabaseInfo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblAlternateFullScreenReport.Click
        FENSALIXMessagePresentation.ShowMessage("When you click a chart/gauge on a dashboard the full report is opened in the web report viewer. This setting allows you to pick an alternative report to be opened when you click this chart/gauge on a dashboard.", "Alternative Full Screen Report", Me.FindForm, lblAlternateFullScreenReport, MessageIconType.InfoMessage, MessageType.DialogMessage)
    End Sub


#End Region

#Region "Public Members"

    Private Sub CheckIsInitialised()
        FENSALIXCheck.CheckCondition(Not m_ReportDefinition Is Nothing, "Initialise() must be called first")
    End Sub

    ''' <summary>
    ''' Calls SetUpAlternateReportDropDown directly because the CheckedChanged handler skips it
    ''' before the control is created. AlternateReportID is ignored when ShowInDashboard is False.
    ''' For example, SetValues(False, someId) leaves the drop-down empty and disabled.
    ''' </summary>
    Public Sub SetValues(ByVal ShowInDashboard As Boolean,
                         ByVal AlternateReportID As Guid?)
        CheckIsInitialised()

        chkDashboards.Checked = ShowInDashboard
        SetUpAlternateReportDropDown(LoadList:=False)

        If ShowInDashboard AndAlso AlternateReportID.HasValue Then
            cboDashboardAlternateReportID.SelectedValue = AlternateReportID.Value
        Else
            cboDashboardAlternateReportID.SelectedValue = Nothing
        End If
    End Sub

    Public ReadOnly Property ShowInDashboard As Boolean
        Get
            CheckIsInitialised()
            Return chkDashboards.Checked
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing when dashboards are unticked or when the selection is Nothing or DBNull.
    ''' Otherwise it casts SelectedValue to Guid.
    ''' </summary>
    Public ReadOnly Property AlternateReportID As Guid?
        Get
            CheckIsInitialised()

            If chkDashboards.Checked AndAlso
                    cboDashboardAlternateReportID.SelectedValue IsNot Nothing AndAlso
                    cboDashboardAlternateReportID.SelectedValue IsNot DBNull.Value Then
                Return CType(cboDashboardAlternateReportID.SelectedValue, Guid)
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region


#Region "ValueChanged event"
    ''' <summary>
    ''' Raised for check box and drop-down changes, but only once the control has been created.
    ''' </summary>
    Public Event ValueChanged(ByVal sender As Object, ByVal e As EventArgs)

    Private Sub cboDashboardAlternateReportID_ValueChanged(sender As Object, e As EventArgs) Handles cboDashboardAlternateReportID.SelectedValueChanged
        ' Uses the same Created guard as the check box handler, so selections made by SetValues
        ' during load raise nothing.
        If Me.Created Then
            RaiseEvent ValueChanged(Me, New EventArgs())
        End If
    End Sub
#End Region


End Class

' Shows the report's chosen columns in a label and lets the user open a settings form to change
' the view. Initialise stores the report views, enables the change button and fills the label. The
' button opens the settings form as a child of the parent form. When that form closes with OK, the
' parent's ChildFormClosed event makes this control rebuild the label. The settings form's
' DataViewChanged is passed on as this control's own DataViewChanged. Initialise must run first,
' because the button does nothing while no report views are held.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXColumnPickerPanel
    Inherits CCCbaseSystemUserControl


#Region " Private \ Protected properties "

    ' Holds the setting for the report
    Private m_ReportUserViews As FENSALIXReportUserViews

    ' The parent form for the control
    Private m_CallingForm As CCCbaseForm

    ' Form for changing the user defined view.
    Protected m_frmViewSettings As FENSALIXDataViewSettings
#End Region


#Region " Properties "
    Protected ReadOnly Property ReportUserViews() As FENSALIXReportUserViews
        Get
            Return (m_ReportUserViews)
        End Get
    End Property

    Protected ReadOnly Property CallingForm() As CCCbaseForm
        Get
            ' Just in case it doesnt get set
            If m_CallingForm Is Nothing Then
                ' The parent form is looked up the first time it is needed and the close handler
                ' is attached then; the Disposed handler detaches it again.
                m_CallingForm = TryCast(FindForm(), CCCbaseForm)
                AddHandler m_CallingForm.ChildFormClosed, AddressOf m_CallingForm_ChildFormClosed
            End If

            Return (m_CallingForm)
        End Get
    End Property

    ''' <summary>
    ''' True when the report allows users to change the columns that they can see
    ''' </summary>
    Public ReadOnly Property AllowUserChangeColumns() As Boolean
        Get
            ' Each step is guarded, so a missing views object or report gives False, and an unset
            ' CanChangeColumns value also gives False.
            Return m_ReportUserViews IsNot Nothing AndAlso
                   m_ReportUserViews.Report IsNot Nothing AndAlso
                   m_ReportUserViews.Report.ReportRow.CanChangeColumns.GetValueOrDefault(False)
        End Get
    End Property
#End Region


#Region " Public and shared functions "

    Public Sub Initialise(ReportUserViews As FENSALIXReportUserViews)
        m_ReportUserViews = ReportUserViews

        btnChange.Enabled = AllowUserChangeColumns

        If m_ReportUserViews IsNot Nothing Then
            m_ReportUserViews.PrepareForOpeningReport()
        End If

        ' Display the columns list if the Report has been retrieved
        If m_ReportUserViews IsNot Nothing AndAlso m_ReportUserViews.UserDataViewReport(False).Columns.Count > 0 Then
            ' When the user view has no columns, the label keeps whatever text it already had.
            BuildColumnsList()
        End If
    End Sub
#End Region


#Region " Private functions "

    Protected Overridable Sub BuildColumnsList()
        Dim FENSALIXReportDetails As FENSALIXReportDataSet
        Dim StatsColumns As String
        Dim ColumnsStr As String

        ' Initialise calls this only after checking that the views object is set.
        FENSALIXReportDetails = ReportUserViews.Report
        StatsColumns = ReportUserViews.GetStatsColumnListAsString()
        ColumnsStr = ReportUserViews.GetGroupByColumnListAsString()

        ' A matrix layout is chosen when the stats text is non-empty and not "N/A", or when the
        ' report is Aggregated; Len of Nothing is 0, so a null stats string falls through. For
        ' example, stats "Sum(Amount)" with breakdown "Region" gives two lines: "(Breakdown)
        ' Region" and "(Stats) Sum(Amount)".
        If (Len(StatsColumns) > 0 AndAlso
            StatsColumns <> "N/A") OrElse
           (FENSALIXReportDetails IsNot Nothing AndAlso
            FENSALIXReportDetails.ReportRow.ReportTypeID = ReportType.Aggregated) Then
           ' Matrix report

            lblColumns.Text = "(Breakdown) " & ColumnsStr & vbCrLf & "(Stats) " & StatsColumns

        Else

            lblColumns.Text = ColumnsStr

        End If
    End Sub

    Private Sub btnChange_Click(sender As Object, e As EventArgs) Handles btnChange.Click
        If m_ReportUserViews IsNot Nothing Then
            Dim CallingScreen As CCCbaseForm = CallingForm()

            m_frmViewSettings = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataViewSettings)(Me)

            ' Removing the handler first keeps it from being attached twice to the same form
            ' instance.
            RemoveHandler m_frmViewSettings.DataViewChanged, AddressOf ViewsChangedHandler
            AddHandler m_frmViewSettings.DataViewChanged, AddressOf ViewsChangedHandler

            ' Only the column-change flag depends on the report; every other option flag is passed
            ' as False.
            m_frmViewSettings.InitialiseForReportDataView(m_ReportUserViews.UserDataViewReport(False),
                                                          m_ReportUserViews.UserDataViewDataSource,
                                                          False,
                                                          False,
                                                          False,
                                                          AllowUserChangeColumns,
                                                          False,
                                                          False,
                                                          False,
                                                          False,
                                                          False)
            ' The outcome is handled later, in m_CallingForm_ChildFormClosed, and not after this
            ' call.
            CallingScreen.OpenChildForm(m_frmViewSettings)
        End If


    End Sub

    Private Sub m_CallingForm_ChildFormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        ' The handler sits on the parent form, so it can fire while this control is being
        ' disposed. Skip the rebuild then.
        If Not IsDisposed Then
            ' The parent raises this event for any of its child forms, so only a settings form
            ' closed with OK causes a rebuild.
            Dim frmSettings As FENSALIXDataViewSettings = TryCast(sender, FENSALIXDataViewSettings)
            If frmSettings IsNot Nothing AndAlso
               frmSettings.DialogResult = DialogResult.OK Then
                BuildColumnsList()
            End If
        End If
    End Sub

    Private Sub FENSALIXColumnPickerPanel_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        If m_CallingForm IsNot Nothing Then
            ' Detaching here stops the parent form from calling into this control after it has
            ' been disposed.
            RemoveHandler m_CallingForm.ChildFormClosed, AddressOf m_CallingForm_ChildFormClosed
        End If
    End Sub


#End Region

#Region "Events"

    Public Event DataViewChanged As FENSALIXDataViewChangedEventArgs.FENSALIXDataViewChangedEventHandler

    Protected Overridable Sub OnDataViewChanged(ByVal e As FENSALIXDataViewChangedEventArgs)
        RaiseEvent DataViewChanged(Me, e)
    End Sub

    Private Sub ViewsChangedHandler(ByVal sender As Object, ByVal e As FENSALIXViewForReportChangedEventArgs)
        ' Any change reported by the settings form is passed on with fixed flags (first True, the
        ' rest False), and the incoming arguments are ignored.
        OnDataViewChanged(New FENSALIXDataViewChangedEventArgs(True, False, False, False, False))
    End Sub

#End Region

End Class

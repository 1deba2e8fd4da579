' Lets the user pick an indicator set and a numeric range, previews that set's default icons, and
' on OK applies them as the default icons of one report column. Initialise must be called before
' the form loads, because OnLoadSafe fills the combo after checking that the column row was
' stored. Picking a set only refreshes the preview. OK calls SetDefaultIcons, and only when that
' succeeds does it raise UpdateGrid and close the form. Failures are shown as persistent error
' messages tied to the OK button.
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Class FENSALIXDefaultIndicatorIconsFromSetForm
    Inherits CCCbaseForm

    ''' <summary>
    ''' Column whose default icons are set; while it is Nothing the form counts as not initialised.
    ''' </summary>
    Private m_ReportColumnRow As FENSALIX_Report_ColumnRow = Nothing
    Private m_Report As FENSALIXReportDataSet = Nothing
    ''' <summary>
    ''' Not used here except to pass it through to DefaultInIcons.
    ''' </summary>
    Private m_blnIsOnChart As Boolean

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Label1.Image = BrivaBexResourcesLibrary.InfoSmall
    End Sub

    ''' <summary>
    ''' Row and report are both checked to be non-Nothing before anything is stored; IsOnChart is
    ''' kept as given.
    ''' </summary>
    Public Sub Initialise(ByVal ReportColumnRow As FENSALIX_Report_ColumnRow, _
                          ByVal Report As FENSALIXReportDataSet, _
                          ByVal IsOnChart As Boolean)
        'Check that report column row is not nothing
        FENSALIXCheck.CheckNotNothing(ReportColumnRow, "ReportColumnRow")
        'Check that Report is not nothing
        FENSALIXCheck.CheckNotNothing(Report, "Report")
        'Set via parameter
        Me.m_ReportColumnRow = ReportColumnRow
        Me.m_blnIsOnChart = IsOnChart
        Me.m_Report = Report
    End Sub

    ''' <summary>
    ''' Only the column row is tested, since Initialise stores the report in the same call after
    ''' checking it too.
    ''' </summary>
    Private Sub CheckHasInitialisedBeenCalled()
        'Check that the FENSALIX_Report_ColumnRow is not nothing
        FENSALIXCheck.CheckCondition(Me.m_ReportColumnRow IsNot Nothing, _
                                "Not initialised")
    End Sub

    Private Sub SetupIndicatorSetCombo()
        'Check that Initialise has been called
        CheckHasInitialisedBeenCalled()

        'Get the indicator sets
        Dim tblIndicatorSets As FENSALIX_Report_IndicatorSetDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Report_IndicatorSetDataTable)(Me)
        ' The view holds the primary key columns plus the caption column, and it feeds the lookup
        ' behind the combo; its SelectedValue is later converted to a Guid indicator set ID.
        Dim dvIndicatorSets As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(tblIndicatorSets)
        dvIndicatorSets.Columns.AddPKColumns()
        dvIndicatorSets.Columns.EnsureColumnIsSelected(True, False, tblIndicatorSets.CaptionColumn)
        Dim Lookup As New FENSALIXLookup(tblIndicatorSets, dvIndicatorSets)
        Me.cboIndicatorSet.Lookup = Lookup
    End Sub

    ''' <summary>
    ''' Returns True only when a set is selected and DefaultInIcons finishes without a business
    ''' exception; every False path has already shown an error message.
    ''' </summary>
    Private Function SetDefaultIcons() As Boolean
        'Check that indicator set has been selected
        If Me.cboIndicatorSet.SelectedValue IsNot Nothing Then
            'Set up default icons
            Try
                ' Range values go through CInt, which rounds to the nearest even integer, so for a
                ' decimal value 2.5 becomes 2 and 3.5 becomes 4.
                Dim IndicatorSetID As Guid = FENSALIXDataTypeConverter.Convert(Of Guid)(Me.cboIndicatorSet.SelectedValue)
                Me.m_Report.Column_IndicatorIcon.DefaultInIcons(Me.m_Report.ReportRow.ReportID.Value, _
                                                                Me.m_ReportColumnRow, _
                                                                Me.m_blnIsOnChart, _
                                                                IndicatorSetID, _
                                                                CInt(Me.intRangeStart.Value), _
                                                                CInt(Me.intRangeEnd.Value))
                Return True
            Catch ex As FENSALIXBusinessException
                FENSALIXApplicationLoggingLibrary.WriteExceptionToEventLog(ex)
                FENSALIXMessagePresentation.ShowMessage(ex.Message, _
                            "Select Default Icons", _
                            Me, _
                            Me.btnOK, _
                            MessageIconType.ErrorMessage, _
                            MessageType.PersistantMessage)
                ' False keeps the form open so the user can correct the selection or range.
                Return False
            End Try
        Else
            'Tell the user that they haven't selected an indicator set
            FENSALIXMessagePresentation.ShowMessage("Indicator Set is blank", _
                        "Select Default Icons", _
                        Me, _
                        Me.btnOK, _
                        MessageIconType.ErrorMessage, _
                        MessageType.PersistantMessage)
            Return False
        End If
    End Function

    Protected Overrides Sub OnLoadSafe(ByVal e As System.EventArgs)
        MyBase.OnLoadSafe(e)
        'Fill the indicator combo
        Me.SetupIndicatorSetCombo()
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' UpdateGrid is raised only after the icons were applied, and the form stays open on
        ' failure.
        If SetDefaultIcons() Then
            RaiseEvent UpdateGrid(Me, New EventArgs)
            Me.Close()
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Public Event UpdateGrid(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Rebuilds the preview from the selected set's default icons as pairs of icon ID and colour.
    ''' </summary>
    Private Sub cboIndicatorSet_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboIndicatorSet.ValueChanged
        If Me.cboIndicatorSet.SelectedValue IsNot Nothing Then
            Try
                Dim tblDefaultColours As FENSALIX_Report_IndicatorSetDefaultIconDataTable _
                    = FENSALIX_Report_IndicatorSetDefaultIconDataTable.GetDefaultIcons(FENSALIXDataTypeConverter.Convert(Of Guid)(Me.cboIndicatorSet.SelectedValue), Nothing)

                Dim lstIndicatorsToPreview As New Generic.List(Of FENSALIXIndicatorIconToPreview)
                For Each rowDefaultIcon As FENSALIX_Report_IndicatorSetDefaultIconRow In tblDefaultColours
                    lstIndicatorsToPreview.Add(New FENSALIXIndicatorIconToPreview(rowDefaultIcon.ReportIndicatorIconID.Value, rowDefaultIcon.Colour.Value))
                Next

                Me.FensalixIndicatorIconPreview1.SetIndicatorIcons(lstIndicatorsToPreview.ToArray)
            Catch ex As Exception
                ' Any failure is logged and the preview cleared, so it does not keep showing the
                ' previous set's icons.
                FENSALIXApplicationLoggingLibrary.WriteExceptionToEventLog(ex)
                Me.FensalixIndicatorIconPreview1.ClearIndicatorIcons()
            End Try

        Else
            ' No selection means an empty preview.
            Me.FensalixIndicatorIconPreview1.ClearIndicatorIcons()
        End If
    End Sub
End Class

Imports System.ComponentModel
Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' This user control allows for the selection of the data that must be used by the report
''' </summary>
<System.ComponentModel.ToolboxItem(True), DesignTimeVisible(True)> _
Public Class FENSALIXReportDataToUse
    Inherits System.Windows.Forms.UserControl

#Region " Private m_DataSourceAvailability As DataToUse ... End Sub "
    ''' <summary>
    ''' Both sources are allowed until Initialise reads the data source, so ValidateOptions raises
    ''' no warning before then.
    ''' </summary>
    Private m_DataSourceAvailability As DataToUse = DataToUse.OfflineOrOnline
#End Region

#Region " Private m_strSelectedDataSourceCaption As String ... End Sub "
    Private m_strSelectedDataSourceCaption As String = ""
#End Region

#Region " Private m_blnIsMessage As Boolean ... End Sub "
    ''' <summary>
    ''' Decides whether the warnings say "message" or "report". A null IsMessage counts as a report.
    ''' </summary>
    Private m_blnIsMessage As Boolean = False
#End Region

#Region " Public Sub New() ... End Sub "
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        If FENSALIXEnvironmentLibrary.IsDesignTime Then
            ' The group is shown at design time so it can be laid out. At run time it stays hidden
            ' until Initialise finds offline data enabled.
            Me.grpOnlineOffline.Visible = True
        Else
            Me.grpOnlineOffline.Visible = False
        End If

    End Sub
#End Region

#Region " Public Sub Clear() ... End Sub "
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Clears this object
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Sub Clear()

        ' This only hides the group. The check states are kept, so ReportDataToUse still returns
        ' the last selection (live by default).
        Me.grpOnlineOffline.Visible = False

    End Sub
#End Region

#Region " Public Sub Initialise(rowDataSource As FENSALIX_DataSourceRow, Report As FENSALIXReportDataSet) ... End Sub "
    ''' <summary>
    ''' Marked as an error, so any call to this overload fails to compile. Its body does nothing.
    ''' </summary>
    <Obsolete("Please user the new overload that takes an additional parameter, AlwaysDefaultToValuesFromReport", True)> _
    Public Sub Initialise(ByVal rowDataSource As FENSALIX_DataSourceRow, ByVal Report As FENSALIXReportDataSet)
    End Sub
#End Region

#Region " Public Sub Initialise(rowDataSource As FENSALIX_DataSourceRow, Report As FENSALIXReportDataSet, AlwaysDefaultToValuesFromReport As Boolean) ... End Sub "
    ''' -----------------------------------------------------------------------------
    ''' <param name="AlwaysDefaultToValuesFromReport">
    ''' When populated cursor criteria, if there is only one cursor and only one data point will
    ''' be populated within that cursor, then this argument allows the form to OVERRIDE the export 
    ''' location checkboxes with the values stored within the report BUT NOT save these overridden
    ''' values back into the report.  As such, if the UI calls line of business code, then this
    ''' data will be lost.  It is still initialised from the report though.
    ''' </param>
    ''' -----------------------------------------------------------------------------
    Public Sub Initialise(ByVal rowDataSource As FENSALIX_DataSourceRow, ByVal Report As FENSALIXReportDataSet, ByVal AlwaysDefaultToValuesFromReport As Boolean)

        FENSALIXCheck.CheckNotNothing(rowDataSource, "rowDataSource")
        FENSALIXCheck.CheckNotNothing(Report, "Report")

        m_blnIsMessage = Report.ReportRow.IsMessage.GetValueOrDefault()

        ' When offline data is disabled the group is hidden, and ValidateOptions then adds no
        ' rules.
        If FENSALIXFeatures.IsOfflineDataEnabled Then
            ' Find out the data source's DataSourceAvailability and Caption
            Dim dtsDataSource As FENSALIXDataSourceDataSet = FENSALIXMetaData.FindDataSource(rowDataSource.DataSourceID.GetValueOrDefault())
            ' The data source from the metadata takes precedence over the row passed in. The row
            ' is used only when the lookup finds nothing. In both cases an empty caption falls
            ' back to the data source name.
            If dtsDataSource IsNot Nothing Then
                ' Value requires availability to be set on the metadata row. The fallback path
                ' uses the default instead.
                Me.m_DataSourceAvailability = dtsDataSource.DataSourceRow.DataSourceAvailability.Value
                Me.m_strSelectedDataSourceCaption = dtsDataSource.DataSourceRow.Caption
                If Len(Me.m_strSelectedDataSourceCaption) = 0 Then Me.m_strSelectedDataSourceCaption = dtsDataSource.DataSourceRow.DataSourceName
            Else
                Me.m_DataSourceAvailability = rowDataSource.DataSourceAvailability.GetValueOrDefault
                Me.m_strSelectedDataSourceCaption = rowDataSource.Caption
                If Len(Me.m_strSelectedDataSourceCaption) = 0 Then Me.m_strSelectedDataSourceCaption = rowDataSource.DataSourceName
            End If

            ' The report's stored choice wins even when it conflicts with the data source.
            ' ValidateOptions then reports the conflict as a warning.
            If AlwaysDefaultToValuesFromReport Then
                With Report.ReportRow
                    If .ReportDataToUse = EvlaVan.TorbeRel.VallaDor.ReportDataToUse.Offline Then
                        Me.optOffline.Checked = True
                    ElseIf .ReportDataToUse = EvlaVan.TorbeRel.VallaDor.ReportDataToUse.OnlineOrOffline Then
                        Me.optBoth.Checked = True
                    Else
                        Me.optOnline.Checked = True
                    End If
                End With
            Else
                ' A single-mode source forces that mode. Only a source that allows both lets the
                ' report's stored setting choose.
                Select Case Me.m_DataSourceAvailability

                    'only offline / snapshot data
                    Case Global.EvlaVan.TorbeRel.VallaDor.DataToUse.OfflineOnly
                        Me.optOffline.Checked = True
                        Me.optOnline.Checked = False

                        'Only live data (ie. not offline)
                    Case Global.EvlaVan.TorbeRel.VallaDor.DataToUse.OnlineOnly
                        Me.optOffline.Checked = False
                        Me.optOnline.Checked = True


                        'Both snapshotted data or live data 
                    Case Global.EvlaVan.TorbeRel.VallaDor.DataToUse.OfflineOrOnline
                        With Report.ReportRow
                            If .ReportDataToUse = EvlaVan.TorbeRel.VallaDor.ReportDataToUse.Offline Then
                                Me.optOffline.Checked = True
                            ElseIf .ReportDataToUse = EvlaVan.TorbeRel.VallaDor.ReportDataToUse.OnlineOrOffline Then
                                Me.optBoth.Checked = True
                            Else
                                Me.optOnline.Checked = True
                            End If
                        End With

                End Select
            End If

            ' Ensures one option is always checked, for example when the availability matches none
            ' of the three cases.
            If Me.optOffline.Checked = False AndAlso Me.optOnline.Checked = False AndAlso Me.optBoth.Checked = False Then
                Me.optOnline.Checked = True
            End If

            Me.grpOnlineOffline.Visible = True

        Else
            Me.Clear()
        End If

    End Sub
#End Region

#Region " Public Sub ValidateOptions(BrokenRules As FENSALIXBrokenRulesList) ... End Sub "
    Public Sub ValidateOptions(ByVal BrokenRules As FENSALIXBrokenRulesList)

        FENSALIXCheck.CheckNotNothing(BrokenRules, "BrokenRules")

        ' A source that allows both sources, or the Both option, never produces a warning.
        If Me.grpOnlineOffline.Visible Then
            If Me.m_DataSourceAvailability = DataToUse.OnlineOnly Then
                If Me.optOffline.Checked Then
                    ' Example: a live-only source "Sales" with snapshot chosen gives "The report's
                    ' data source 'Sales' is set to use live data but the report has been set to
                    ' use snapshotted data".
                    BrokenRules.Add(String.Format("The {0}'s data source '{1}' is set to use live data but the {0} has been set to use snapshotted data", IIf(m_blnIsMessage, "message", "report"), m_strSelectedDataSourceCaption), EnforcementLevel.WarningEnforcement)
                End If
            Else
                If Me.m_DataSourceAvailability = DataToUse.OfflineOnly Then
                    If Me.optOnline.Checked Then
                        BrokenRules.Add(String.Format("The {0}'s data source '{1}' is set to use snapshotted data but the {0} has been set to use live data", IIf(m_blnIsMessage, "message", "report"), m_strSelectedDataSourceCaption), EnforcementLevel.WarningEnforcement)
                    End If
                End If
            End If
        End If

    End Sub
#End Region

#Region " Public Property ReportDataToUse As ReportDataToUse ... End Sub"
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Gets the value of which data should be used by the report.
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public ReadOnly Property ReportDataToUse() As TorbeRel.VallaDor.ReportDataToUse
        Get
            Dim Result As TorbeRel.VallaDor.ReportDataToUse

            ' Precedence is snapshot, then both, otherwise live. The buttons are read even while
            ' the group is hidden.
            If Me.optOffline.Checked Then
                Result = EvlaVan.TorbeRel.VallaDor.ReportDataToUse.Offline
            ElseIf Me.optBoth.Checked Then
                Result = EvlaVan.TorbeRel.VallaDor.ReportDataToUse.OnlineOrOffline
            Else
                Result = EvlaVan.TorbeRel.VallaDor.ReportDataToUse.Online
            End If

            Return Result
        End Get
    End Property
#End Region

End Class

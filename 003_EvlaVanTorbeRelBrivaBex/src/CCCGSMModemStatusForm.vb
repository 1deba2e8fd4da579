' Shows the state of the SMS provider, which is either a GSM modem or a web-service provider,
' together with the health of a worker service. On load and on every refresh, UpdateData reads the
' modem status row and fills one of two mutually exclusive field sets through SetDetails, or
' blanks everything through SetAllAsUnknown. It then fills the three service text boxes from the
' operational statistic row. Refresh first drops the local cache for both data sources so that the
' lookups read the data again. The form cannot be opened at all unless the SMS messaging feature
' is enabled.
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.BrivaBex.BrivaBexStandardAppearanceLibrary

Public Class CCCGSMModemStatusForm

    ''' <summary>
    ''' The base load runs first so the form is fully initialised before UpdateData writes into its
    ''' controls.
    ''' </summary>
    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        UpdateData()
    End Sub

    ''' <summary>
    ''' Every font built here takes its family and size from txtServiceErrorStatus and changes only
    ''' the style, so restyling that box changes all three. A missing row or a failure while reading
    ''' its status shows "Unknown" in red bold.
    ''' </summary>
    Private Sub UpdateServiceStatus()


        Dim dr As FENSALIX_OperationalStatisticRow = FENSALIXEmailMessageWriter.FindWorkerServiceOperationalStatisticsRow()
        If Not (dr Is Nothing) Then


            ' Len returns 0 for Nothing, so a null value and an empty value both show "Unknown".
            If (Len(dr.Value) > 0) Then
                txtServiceStatus.Text = dr.Value
                txtServiceStatus.ForeColor = ControlTextColour
                txtServiceStatus.Font = New Font(txtServiceErrorStatus.Font.FontFamily, txtServiceErrorStatus.Font.Size, FontStyle.Regular)
            Else
                txtServiceStatus.Text = "Unknown"

                txtServiceStatus.ForeColor = Color.Red
                txtServiceStatus.Font = New Font(txtServiceErrorStatus.Font.FontFamily, txtServiceErrorStatus.Font.Size, FontStyle.Bold)
            End If


            ' Reading Status or StatusMessage may throw, and the Catch then shows every service
            ' field as "Unknown".
            Try
                If (dr.Status = OperationalStatisticStatus.[Error]) Then
                    txtServiceErrorStatus.Text = "Error"
                    txtServiceErrorStatus.ForeColor = Color.Red
                    txtServiceErrorStatus.Font = New Font(txtServiceErrorStatus.Font.FontFamily, txtServiceErrorStatus.Font.Size, FontStyle.Bold)
                    txtServiceMessage.ForeColor = Color.Red
                    txtServiceMessage.Font = New Font(txtServiceErrorStatus.Font.FontFamily, txtServiceErrorStatus.Font.Size, FontStyle.Bold)

                    If (Len(dr.StatusMessage) > 0) Then
                        txtServiceMessage.Text = dr.StatusMessage
                    Else
                        txtServiceMessage.Text = "Unknown"
                    End If

                Else
                    ' A warning uses red like an error but keeps the regular font style, which
                    ' separates the two visually.
                    If (dr.Status = OperationalStatisticStatus.Warning) Then
                        txtServiceErrorStatus.Text = "Warning"
                        txtServiceErrorStatus.ForeColor = Color.Red
                        txtServiceErrorStatus.Font = New Font(txtServiceErrorStatus.Font.FontFamily, txtServiceErrorStatus.Font.Size, FontStyle.Regular)
                        txtServiceMessage.ForeColor = Color.Red
                        txtServiceMessage.Font = New Font(txtServiceErrorStatus.Font.FontFamily, txtServiceErrorStatus.Font.Size, FontStyle.Regular)

                        If (Len(dr.StatusMessage) > 0) Then
                            txtServiceMessage.Text = dr.StatusMessage
                        Else
                            txtServiceMessage.Text = "Unknown"
                        End If

                    Else
                        ' Any status other than Error or Warning is shown as OK, and the message
                        ' box is cleared.
                        txtServiceErrorStatus.Text = "OK"
                        txtServiceErrorStatus.ForeColor = ControlTextColour
                        txtServiceErrorStatus.Font = New Font(txtServiceErrorStatus.Font.FontFamily, txtServiceErrorStatus.Font.Size, FontStyle.Regular)
                        txtServiceMessage.ForeColor = ControlTextColour
                        txtServiceMessage.Font = New Font(txtServiceErrorStatus.Font.FontFamily, txtServiceErrorStatus.Font.Size, FontStyle.Regular)
                        txtServiceMessage.Text = ""
                    End If
                End If
            Catch ex As Exception
                txtServiceMessage.Text = "Unknown"
                txtServiceErrorStatus.Text = "Unknown"
                txtServiceErrorStatus.ForeColor = Color.Red
                txtServiceErrorStatus.Font = New Font(txtServiceErrorStatus.Font.FontFamily, txtServiceErrorStatus.Font.Size, FontStyle.Bold)
                txtServiceMessage.ForeColor = Color.Red
                txtServiceMessage.Font = New Font(txtServiceErrorStatus.Font.FontFamily, txtServiceErrorStatus.Font.Size, FontStyle.Bold)

            End Try


        Else

            ' No statistics row was found, so every service field gets the same red bold "Unknown"
            ' as the Catch branch.
            txtServiceStatus.Text = "Unknown"
            txtServiceStatus.ForeColor = Color.Red
            txtServiceStatus.Font = New Font(txtServiceErrorStatus.Font.FontFamily, txtServiceErrorStatus.Font.Size, FontStyle.Bold)


            txtServiceMessage.Text = "Unknown"
            txtServiceErrorStatus.Text = "Unknown"
            txtServiceErrorStatus.ForeColor = Color.Red
            txtServiceErrorStatus.Font = New Font(txtServiceErrorStatus.Font.FontFamily, txtServiceErrorStatus.Font.Size, FontStyle.Bold)
            txtServiceMessage.ForeColor = Color.Red
            txtServiceMessage.Font = New Font(txtServiceErrorStatus.Font.FontFamily, txtServiceErrorStatus.Font.Size, FontStyle.Bold)

        End If

    End Sub


    ''' <summary>
    ''' Data is read only outside design time, so the designer can render the form without querying
    ''' anything. Modem details are filled first and the service status second.
    ''' </summary>
    Private Sub UpdateData()

        If Not FENSALIXEnvironmentLibrary.IsDesignTime() Then
            Dim GSMDr As FENSALIX_GSMModemStatusRow = FENSALIX_GSMModemStatusDataTable.FindGSMModemStatusRow()
            If (GSMDr IsNot Nothing) Then
                SetDetails(GSMDr)
            Else
                SetAllAsUnknown()
            End If

            UpdateServiceStatus()

        End If

    End Sub

    ''' <summary>
    ''' Only field visibility and texts are reset here. lblStatusType stays visible and shows
    ''' Unknown, while txtLastUpdated keeps whatever text it already had.
    ''' </summary>
    Public Sub SetAllAsUnknown()
        txtManufacturer.Text = "None"
        txtModel.Text = "None"
        txtFirmware.Text = "None"
        txtIMEI.Text = "None"
        txtIMSI.Text = "None"
        txtNetwork.Text = "None"
        txtOwnNumber.Text = "None"
        ' -1 is clamped to 0 by SetSignalStrength, so the hidden bar is left empty and red.
        SetSignalStrength(-1)

        lblStatusType.Text = "SMS Provider: Unknown"

        txtManufacturer.Visible = False
        txtModel.Visible = False
        txtFirmware.Visible = False
        txtIMEI.Visible = False
        txtIMSI.Visible = False
        txtNetwork.Visible = False
        txtOwnNumber.Visible = False
        prgSignal.Visible = False

        lblManufacturer.Visible = False
        lblModel.Visible = False
        lblFirmware.Visible = False
        lblIMEI.Visible = False
        lblIMSI.Visible = False
        lblNetwork.Visible = False
        lblOwnNumber.Visible = False
        lblSignalStrength.Visible = False

        lblWebNetworkStatus.Visible = False
        txtWebNetworkStatus.Visible = False

        lblAvailableCredits.Visible = False
        txtAvailableCredits.Visible = False
    End Sub

    ''' <summary>
    ''' A string that holds only whitespace counts as empty. A non-empty value is returned
    ''' untrimmed: " Nokia " comes back as " Nokia ", which is why the callers trim the result.
    ''' </summary>
    Private Function ValueOrDefault(ByVal s As String, ByVal strDefault As String) As String

        If (s Is Nothing) OrElse (s.Trim.Length = 0) Then Return strDefault
        Return s

    End Function

    ''' <summary>
    ''' The value is clamped to 0..100 before it is applied. 0-30 gives red, 31-70 orange and 71-100
    ''' green. For example, 150 becomes 100 and shows green, and -1 becomes 0 and shows red.
    ''' </summary>
    Private Sub SetSignalStrength(ByVal value As Integer)
        If value > 100 Then value = 100
        If value < 0 Then value = 0
        prgSignal.Value = value

        If value <= 30 Then
            prgSignal.ProgressFormatStyle.BackColor = Color.Red
        ElseIf value <= 70 Then
            prgSignal.ProgressFormatStyle.BackColor = Color.Orange
        Else
            prgSignal.ProgressFormatStyle.BackColor = Color.Green
        End If
    End Sub

    ''' <summary>
    ''' Every status type except GSMModem is treated as a web service, so a new enum member falls
    ''' into the web-service layout automatically.
    ''' </summary>
    Private Function IsModemStatusAWebService(ByVal StatusType As ModemStatusType) As Boolean
        Return (Not (StatusType = ModemStatusType.GSMModem))
    End Function

    ''' <summary>
    ''' The modem hardware fields and the web network status fields are always toggled in opposite
    ''' directions. The credits fields are handled separately in SetDetails.
    ''' </summary>
    Private Sub ShowHideAppropriateFields(ByVal StatusType As ModemStatusType)

        If IsModemStatusAWebService(StatusType) Then
            txtManufacturer.Visible = False
            txtModel.Visible = False
            txtFirmware.Visible = False
            txtIMEI.Visible = False
            txtIMSI.Visible = False
            txtNetwork.Visible = False
            txtOwnNumber.Visible = False
            prgSignal.Visible = False

            lblManufacturer.Visible = False
            lblModel.Visible = False
            lblFirmware.Visible = False
            lblIMEI.Visible = False
            lblIMSI.Visible = False
            lblNetwork.Visible = False
            lblOwnNumber.Visible = False
            lblSignalStrength.Visible = False

            lblWebNetworkStatus.Visible = True
            txtWebNetworkStatus.Visible = True
        Else
            txtManufacturer.Visible = True
            txtModel.Visible = True
            txtFirmware.Visible = True
            txtIMEI.Visible = True
            txtIMSI.Visible = True
            txtNetwork.Visible = True
            txtOwnNumber.Visible = True
            prgSignal.Visible = True

            lblManufacturer.Visible = True
            lblModel.Visible = True
            lblFirmware.Visible = True
            lblIMEI.Visible = True
            lblIMSI.Visible = True
            lblNetwork.Visible = True
            lblOwnNumber.Visible = True
            lblSignalStrength.Visible = True

            lblWebNetworkStatus.Visible = False
            txtWebNetworkStatus.Visible = False
        End If

    End Sub

    Private Sub SetDetails(ByVal r As FENSALIX_GSMModemStatusRow)

        ' A missing StatusType is passed on as the enum's default value, so the layout chosen then
        ' depends on whether that default is GSMModem. The label below still says Unknown in that
        ' case.
        ShowHideAppropriateFields(r.StatusType.GetValueOrDefault())

        If (r.StatusType.HasValue) Then
            lblStatusType.Text = "SMS Provider: " & r.StatusType.Value.ToString
        Else
            lblStatusType.Text = "SMS Provider: Unknown"
        End If

        If r.LastChecked.HasValue Then
            ' Whole minutes come from integer division of the elapsed seconds. For example, 150 s
            ' shows "2 minutes ago", 59 s shows "0 minutes ago" and 60-119 s shows "1 minute ago".
            ' A LastChecked time later than now gives a negative difference and shows Unknown.
            Dim DateDif As Long = DateDiff(DateInterval.Second, r.LastChecked.Value, FENSALIXDateTimeLibrary.Now())
            If DateDif >= 0 Then
                Dim mins As Long = DateDif \ 60
                txtLastUpdated.Text = String.Format("{0} minute{1} ago",
                                            mins, IIf(mins <> 1, "s", ""))
            Else
                txtLastUpdated.Text = "Unknown"
            End If

        Else
            txtLastUpdated.Text = "Unknown"
        End If

        If IsModemStatusAWebService(r.StatusType.GetValueOrDefault()) Then
            ' The column is tested with IsNull before its property is read, so a database null
            ' shows "Unknown".
            If r.IsNull(r.Table.TextToolsNetworkStatusColumn) Then
                txtWebNetworkStatus.Text = "Unknown"
            Else
                txtWebNetworkStatus.Text = r.TextToolsNetworkStatus
            End If
        Else
            txtManufacturer.Text = ValueOrDefault(r.Manufacturer, "Unknown").Trim()
            txtModel.Text = ValueOrDefault(r.Model, "Unknown").Trim()
            txtFirmware.Text = ValueOrDefault(r.Firmware, "Unknown").Trim()
            txtIMEI.Text = ValueOrDefault(r.IMEI, "Unknown").Trim()
            txtIMSI.Text = ValueOrDefault(r.IMSI, "Unknown").Trim()
            txtNetwork.Text = ValueOrDefault(r.Network, "Unknown").Trim()
            txtOwnNumber.Text = ValueOrDefault(r.OwnNumber, "Unknown").Trim()

            ' A missing strength goes through the same -1 path as SetAllAsUnknown and ends as an
            ' empty red bar.
            If r.SignalStrength.HasValue Then
                SetSignalStrength(r.SignalStrength.Value)
            Else
                SetSignalStrength(-1)
            End If
        End If

        ' Credits are shown for either provider type whenever the value is non-empty. Len treats
        ' Nothing as empty.
        If (Len(r.AvailableCredits) > 0) Then
            lblAvailableCredits.Visible = True
            txtAvailableCredits.Visible = True
            txtAvailableCredits.Text = r.AvailableCredits
        Else
            lblAvailableCredits.Visible = False
            txtAvailableCredits.Visible = False
        End If

    End Sub

    Private Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click
        ' Both caches are cleared before UpdateData runs, so its two Find lookups read fresh rows
        ' rather than locally cached ones.
        FENSALIXDataCache.RemoveLocalCacheForDataSource(FENSALIXObjectFactory.CreateObject(Of FENSALIX_GSMModemStatusDataTable)(Me))
        FENSALIXDataCache.RemoveLocalCacheForDataSource(FENSALIXObjectFactory.CreateObject(Of FENSALIX_OperationalStatisticDataTable)(Me))

        UpdateData()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Close()
    End Sub

    Public Overrides Sub ThrowExceptionIfFormShouldNotBeOpened()
        ' The feature check runs before the base class checks, and the message begins with the
        ' form's caption from Text.
        If Not FENSALIXFeatures.IsMessageSMSEnabled Then
            Throw New FENSALIXBusinessException(Text & " form cannot be opened, the SMS Text messaging feature is not enabled")
        End If
        MyBase.ThrowExceptionIfFormShouldNotBeOpened()
    End Sub
End Class

Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXTaskManager_QueuedTaskHistoryDetails
    Inherits CCCbaseDetailsForm


    Public Sub New()
        MyBase.New

        InitializeComponent()

        ' At design time the feature flags are not read, so all tabs stay visible.
        If Not FENSALIXEnvironmentLibrary.IsDesignTime Then
            'Only show Messaging tabs if they are switched on for this environment...
            pagRelatedData_Emails.TabVisible = FENSALIXFeatures.IsMessagingEnabled AndAlso FENSALIXFeatures.IsMessageEmailEnabled
            pagRelatedData_SMS.TabVisible = FENSALIXFeatures.IsMessagingEnabled AndAlso FENSALIXFeatures.IsMessageSMSEnabled
        End If

    End Sub

    'WinAddinsDeveloper: If you need to set up initial values on a new record (e.g. other than the Default value), do that here before the base code for this method is called 
    Public Overrides Sub InitialiseFormForDataRowCore(ByVal Row As Object, ByVal MakeFieldsReadOnly As Boolean)
        ' The base call runs first. txtDuration has no data binding, so this is the only place
        ' its text is refreshed when a row loads. A null Duration is shown as the default
        ' (zero) value.
        MyBase.InitialiseFormForDataRowCore(Row, MakeFieldsReadOnly)

        'Calculate the Duration and display it in the Control
        txtDuration.Text = BrivaBexCCCFieldLibrary.FieldFormatTimeDuration(CType(DataRow, FENSALIX_Task_QueuedTaskHistoryRow).Duration.GetValueOrDefault())

    End Sub

#Region " Custom Field Events "
    ''' <summary>
    ''' The emails grid names no details form, so this handler supplies a read-only message
    ''' form.
    ''' </summary>
    Private Sub grdEmails_CreateDetailsForm(ByVal sender As Object, ByVal e As BrivaBexDetailsFormEventArgs) Handles grdEmails.CreateDetailsForm
        Dim newDetailsForm As FENSALIXMessageDetails
        'Create the detail form as a new instance of FENSALIXMessageDetails descendant Class) so we can shut off the ability to send an email 
        newDetailsForm = FENSALIXObjectFactory.CreateObject(Of FENSALIXMessageDetails)(Me)
        newDetailsForm.Initialise(False, True) 'Make the form Read-Only and don't show the Sent tab
        e.DetailsForm = newDetailsForm
    End Sub
#End Region

End Class

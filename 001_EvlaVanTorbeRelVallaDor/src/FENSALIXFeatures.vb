''' <summary>
''' Holds the program's feature switches and settings as Shared fields behind Shared properties, so
''' every caller in the process reads and changes one common set of values with no instance needed.
''' Each value starts from its field initializer, or the type default where there is none, and keeps
''' that value until a setter or direct field assignment replaces it. Most properties only store and
''' return their field, but a few add logic: IsMessageNotificationEnabled also depends on
''' IsNotificationEnabled, two nullable setters pass a range condition to
''' FENSALIXCheck.CheckCondition, and MessageExpiryDays stores 0 as Nothing. The two email-support
''' properties combine AllowSendingErrorMessagesToSupport, SendSupportEmailsToEmailAddress and a
''' permission lookup for the current user. The two folder functions turn an optional folder setting
''' into a path under the solution directory, or else search that directory for a matching file.
''' </summary>
Public Class FENSALIXFeatures

#Region "Spelling settings"

    ''' <summary>
    ''' Starts as an empty string, so the custom spelling dictionary value stays empty until a
    ''' caller assigns one; the setter stores any string as given, including Nothing.
    ''' </summary>
    Private Shared m_blnCustomSpellingDictionary As String = ""

    Public Shared Property CustomSpellingDictionary() As String
        Get
            ' In VB, assigning to the property's own name inside Get sets the value it returns, so
            ' this getter hands back the shared field unchanged; the other getters written this
            ' way below work the same way.
            CustomSpellingDictionary = m_blnCustomSpellingDictionary
        End Get
        Set(value As String)
            m_blnCustomSpellingDictionary = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to True, so a user dictionary is allowed unless a caller turns it off.
    ''' </summary>
    Private Shared m_blnAllowUserDictionary As Boolean = True

    Public Shared Property AllowUserDictionary() As Boolean
        Get
            AllowUserDictionary = m_blnAllowUserDictionary
        End Get
        Set(value As Boolean)
            m_blnAllowUserDictionary = value
        End Set
    End Property

    ''' <summary>
    ''' Empty string by default; like the dictionary value above, the setter applies no checks.
    ''' </summary>
    Private Shared m_blnCustomUserSpellingDictionary As String = ""

    Public Shared Property CustomUserSpellingDictionary() As String
        Get
            CustomUserSpellingDictionary = m_blnCustomUserSpellingDictionary
        End Get
        Set(value As String)
            m_blnCustomUserSpellingDictionary = value
        End Set
    End Property

#End Region

#Region "Communication/Reporting settings"

    ''' <summary>
    ''' The messaging flags in this region each default to True and are stored independently, so
    ''' turning one off does not change any other; only IsMessageNotificationEnabled reads another
    ''' flag.
    ''' </summary>
    Private Shared m_blnIsMessagingEnabled As Boolean = True

    Public Shared Property IsMessagingEnabled() As Boolean
        Get
            IsMessagingEnabled = m_blnIsMessagingEnabled
        End Get
        Set(value As Boolean)
            m_blnIsMessagingEnabled = value
        End Set
    End Property

    Private Shared m_blnIsEnvelopeEnabled As Boolean = True

    Public Shared Property IsEnvelopeEnabled() As Boolean
        Get
            IsEnvelopeEnabled = m_blnIsEnvelopeEnabled
        End Get
        Set(value As Boolean)
            m_blnIsEnvelopeEnabled = value
        End Set
    End Property

    Private Shared m_blnIsAdvancedMessagingEnabled As Boolean = True

    Public Shared Property IsAdvancedMessagingEnabled() As Boolean
        Get
            IsAdvancedMessagingEnabled = m_blnIsAdvancedMessagingEnabled
        End Get
        Set(value As Boolean)
            m_blnIsAdvancedMessagingEnabled = value
        End Set
    End Property

    Private Shared m_blnIsMessageEmailEnabled As Boolean = True

    Public Shared Property IsMessageEmailEnabled() As Boolean
        Get
            IsMessageEmailEnabled = m_blnIsMessageEmailEnabled
        End Get
        Set(value As Boolean)
            m_blnIsMessageEmailEnabled = value
        End Set
    End Property

    Private Shared m_blnIsMessageEnvelopeEnabled As Boolean = True

    Public Shared Property IsMessageEnvelopeEnabled() As Boolean
        Get
            IsMessageEnvelopeEnabled = m_blnIsMessageEnvelopeEnabled
        End Get
        Set(value As Boolean)
            m_blnIsMessageEnvelopeEnabled = value
        End Set
    End Property

    Private Shared m_blnIsTeamsMessageEnabled As Boolean = True

    Public Shared Property IsTeamsMessageEnabled() As Boolean
        Get
            IsTeamsMessageEnabled = m_blnIsTeamsMessageEnabled
        End Get
        Set(value As Boolean)
            m_blnIsTeamsMessageEnabled = value
        End Set
    End Property

    Private Shared m_blnIsMessageSMSEnabled As Boolean = True

    Public Shared Property IsMessageSMSEnabled() As Boolean
        Get
            IsMessageSMSEnabled = m_blnIsMessageSMSEnabled
        End Get
        Set(value As Boolean)
            m_blnIsMessageSMSEnabled = value
        End Set
    End Property

    Private Shared m_blnIsMessageDocumentEnabled As Boolean = True

    Public Shared Property IsMessageDocumentEnabled() As Boolean
        Get
            IsMessageDocumentEnabled = m_blnIsMessageDocumentEnabled
        End Get
        Set(value As Boolean)
            m_blnIsMessageDocumentEnabled = value
        End Set
    End Property

    ''' <summary>
    ''' Stored half of IsMessageNotificationEnabled; the getter below combines it with the master
    ''' notification switch, so what is set and what is read back can differ.
    ''' </summary>
    Private Shared m_IsMessageNotificationEnabled As Boolean = True

    Public Shared Property IsMessageNotificationEnabled() As Boolean
        Get
            ' AndAlso yields True only when both the stored flag and IsNotificationEnabled are
            ' True. Example: stored True with IsNotificationEnabled False reads back False, and
            ' turning notifications back on restores True without setting this property again.
            ' When the stored flag is False, IsNotificationEnabled is not read.
            IsMessageNotificationEnabled = m_IsMessageNotificationEnabled AndAlso IsNotificationEnabled
        End Get
        Set(value As Boolean)
            ' Stores only the local flag and leaves IsNotificationEnabled alone, so setting True
            ' here does not make the getter return True if notifications are switched off.
            m_IsMessageNotificationEnabled = value
        End Set
    End Property

    ''' <summary>
    ''' Master notification switch that IsMessageNotificationEnabled depends on;
    ''' IsNotificationPopupsEnabled does not read it, so callers must check both where both matter.
    ''' </summary>
    Private Shared _IsNotificationEnabled As Boolean = True
    Public Shared Property IsNotificationEnabled() As Boolean
        Get
            Return _IsNotificationEnabled
        End Get
        Set(value As Boolean)
            _IsNotificationEnabled = value
        End Set
    End Property

    Private Shared _IsNotificationPopupsEnabled As Boolean = True
    Public Shared Property IsNotificationPopupsEnabled() As Boolean
        Get
            Return _IsNotificationPopupsEnabled
        End Get
        Set(value As Boolean)
            _IsNotificationPopupsEnabled = value
        End Set
    End Property

    Private Shared m_blnIsReportingEnabled As Boolean = True

    Public Shared Property IsReportingEnabled() As Boolean
        Get
            IsReportingEnabled = m_blnIsReportingEnabled
        End Get
        Set(value As Boolean)
            m_blnIsReportingEnabled = value
        End Set
    End Property

    Private Shared m_blnIsAdvancedReportingEnabled As Boolean = True

    Public Shared Property IsAdvancedReportingEnabled() As Boolean
        Get
            IsAdvancedReportingEnabled = m_blnIsAdvancedReportingEnabled
        End Get
        Set(value As Boolean)
            m_blnIsAdvancedReportingEnabled = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to False, unlike most flags here; the property name does not match the field it
    ''' wraps, which matters when searching for its uses.
    ''' </summary>
    Private Shared m_blnSendEmailInstantly As Boolean = False
    Public Shared Property AllowSendTwoFactorCodeEmailInstantly As Boolean
        Get
            AllowSendTwoFactorCodeEmailInstantly = m_blnSendEmailInstantly
        End Get
        Set(value As Boolean)
            m_blnSendEmailInstantly = value
        End Set
    End Property

    ''' <summary>
    ''' Has no initializer, so it starts at the Boolean default of False.
    ''' </summary>
    Private Shared m_sendmailwithazuread As Boolean
    Public Shared Property SendMailWithAzureADOffice365 As Boolean
        Get
            SendMailWithAzureADOffice365 = m_sendmailwithazuread
        End Get
        Set(value As Boolean)
            m_sendmailwithazuread = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to False, while the other reporting flags around it default to True.
    ''' </summary>
    Private Shared m_blnIsReportBuilderDashboardOptionEnabled As Boolean = False

    Public Shared Property IsReportBuilderDashboardOptionEnabled() As Boolean
        Get
            IsReportBuilderDashboardOptionEnabled = m_blnIsReportBuilderDashboardOptionEnabled
        End Get
        Set(value As Boolean)
            m_blnIsReportBuilderDashboardOptionEnabled = value
        End Set
    End Property

    Private Shared m_blnIsOfflineDataEnabled As Boolean = True

    Public Shared Property IsOfflineDataEnabled() As Boolean
        Get
            IsOfflineDataEnabled = m_blnIsOfflineDataEnabled
        End Get
        Set(value As Boolean)
            m_blnIsOfflineDataEnabled = value
        End Set
    End Property

#End Region

#Region "Feature Usage Logging"

    ''' <summary>
    ''' Off by default, while the per-area logging flags below default to True; none of their
    ''' getters read this flag, so callers decide how the general switch and the per-area switches
    ''' combine.
    ''' </summary>
    Private Shared m_blnEnableFeatureUsage As Boolean = False

    Public Shared Property EnableFeatureUsageLogging() As Boolean
        Get
            EnableFeatureUsageLogging = m_blnEnableFeatureUsage
        End Get
        Set(value As Boolean)
            m_blnEnableFeatureUsage = value
        End Set
    End Property


    Private Shared m_blnEnableFeatureUsageLoggingForReports As Boolean = True

    Public Shared Property IsFeatureUsageLoggingForReportsEnabled() As Boolean
        Get
            IsFeatureUsageLoggingForReportsEnabled = m_blnEnableFeatureUsageLoggingForReports
        End Get
        Set(value As Boolean)
            m_blnEnableFeatureUsageLoggingForReports = value
        End Set
    End Property

    Private Shared m_blnEnableFeatureUsageLoggingForScreens As Boolean = True

    Public Shared Property IsFeatureUsageLoggingForScreensEnabled() As Boolean
        Get
            IsFeatureUsageLoggingForScreensEnabled = m_blnEnableFeatureUsageLoggingForScreens
        End Get
        Set(value As Boolean)
            m_blnEnableFeatureUsageLoggingForScreens = value
        End Set
    End Property

    ''' <summary>
    ''' Returns its field with Return rather than by assigning to the property name; the result is
    ''' the same as in the other getters.
    ''' </summary>
    Private Shared m_blnIsFeatureUsageLoggingForDataViewsEnabled As Boolean = True

    Public Shared Property IsFeatureUsageLoggingForDataViewsEnabled() As Boolean
        Get
            Return m_blnIsFeatureUsageLoggingForDataViewsEnabled
        End Get
        Set(value As Boolean)
            m_blnIsFeatureUsageLoggingForDataViewsEnabled = value
        End Set
    End Property


    Private Shared m_blnEnableFeatureUsageLoggingForMessages As Boolean = True

    Public Shared Property IsFeatureUsageLoggingForMessagesEnabled() As Boolean
        Get
            IsFeatureUsageLoggingForMessagesEnabled = m_blnEnableFeatureUsageLoggingForMessages
        End Get
        Set(value As Boolean)
            m_blnEnableFeatureUsageLoggingForMessages = value
        End Set
    End Property


    Private Shared m_blnEnableFeatureUsageLoggingForApplication As Boolean = True

    Public Shared Property IsFeatureUsageLoggingForApplicationEnabled() As Boolean
        Get
            IsFeatureUsageLoggingForApplicationEnabled = m_blnEnableFeatureUsageLoggingForApplication
        End Get
        Set(value As Boolean)
            m_blnEnableFeatureUsageLoggingForApplication = value
        End Set
    End Property

    Private Shared _IsFeatureUsageLoggingForExportsEnabled As Boolean = True
    Public Shared Property IsFeatureUsageLoggingForExportsEnabled() As Boolean
        Get
            Return _IsFeatureUsageLoggingForExportsEnabled
        End Get
        Set(value As Boolean)
            _IsFeatureUsageLoggingForExportsEnabled = value
        End Set
    End Property

#End Region

#Region "Misc Settings"

    ''' <summary>
    ''' Defaults to False, so related data is not deleted by default unless a caller sets this.
    ''' </summary>
    Private Shared m_blnDeletedRelatedDataByDefault As Boolean = False

    Public Shared Property DeletedRelatedDataByDefault() As Boolean
        Get
            DeletedRelatedDataByDefault = m_blnDeletedRelatedDataByDefault
        End Get
        Set(value As Boolean)
            m_blnDeletedRelatedDataByDefault = value
        End Set
    End Property

    ''' <summary>
    ''' Licensing is off by default.
    ''' </summary>
    Private Shared m_blnUseLicensing As Boolean = False

    Public Shared Property UseLicensing() As Boolean
        Get
            UseLicensing = m_blnUseLicensing
        End Get
        Set(value As Boolean)
            m_blnUseLicensing = value
        End Set
    End Property

    Private Shared m_blnEnableRecentRecords As Boolean = True

    Public Shared Property EnableRecentRecords() As Boolean
        Get
            EnableRecentRecords = m_blnEnableRecentRecords
        End Get
        Set(value As Boolean)
            m_blnEnableRecentRecords = value
        End Set
    End Property


    ''' <summary>
    ''' Defaults to False, so the report builder is unrestricted unless a caller enables the
    ''' restriction.
    ''' </summary>
    Private Shared m_blnRestrictedReportBuilder As Boolean = False

    Public Shared Property RestrictedReportBuilder() As Boolean
        Get
            RestrictedReportBuilder = m_blnRestrictedReportBuilder
        End Get
        Set(value As Boolean)
            m_blnRestrictedReportBuilder = value
        End Set
    End Property

    Private Shared m_IsTasksFeatureEnabled As Boolean = True
    Public Shared Property IsTasksFeatureEnabled As Boolean
        Get
            Return m_IsTasksFeatureEnabled
        End Get
        Set(value As Boolean)
            m_IsTasksFeatureEnabled = value
        End Set
    End Property

    Private Shared m_IsAdvancedTasksFeatureEnabled As Boolean = True
    Public Shared Property IsAdvancedTasksFeatureEnabled As Boolean
        Get
            Return m_IsAdvancedTasksFeatureEnabled
        End Get
        Set(value As Boolean)
            m_IsAdvancedTasksFeatureEnabled = value
        End Set
    End Property


    Private Shared m_AllowEndUserToEnableDisableFieldLevelPermissionsOnColumns As Boolean = True
    Public Shared Property AllowEndUserToEnableDisableFieldLevelPermissionsOnColumns As Boolean
        Get
            Return m_AllowEndUserToEnableDisableFieldLevelPermissionsOnColumns
        End Get
        Set(value As Boolean)
            m_AllowEndUserToEnableDisableFieldLevelPermissionsOnColumns = value
        End Set
    End Property


    ''' <summary>
    ''' Defaults to False; the setter stores the value with no other effect.
    ''' </summary>
    Private Shared m_UseTorbeRelSettings As Boolean = False
    Public Shared Property UseTorbeRelSettings As Boolean
        Get
            Return m_UseTorbeRelSettings
        End Get
        Set(value As Boolean)
            m_UseTorbeRelSettings = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to 0, and the setter stores any Integer without a range check, so how 0 or a
    ''' negative value is treated is left to the code that reads it.
    ''' </summary>
    Private Shared _MaxFileAndAttachmentSize As Integer = 0
    Public Shared Property MaxFileAndAttachmentSize As Integer
        Get
            Return _MaxFileAndAttachmentSize
        End Get
        Set(ByVal value As Integer)
            _MaxFileAndAttachmentSize = value
        End Set
    End Property

    Private Shared _UseWindowsUsernameByDefaultForLogin As Boolean = True
    Public Shared Property UseWindowsUsernameByDefaultForLogin As Boolean
        Get
            Return _UseWindowsUsernameByDefaultForLogin
        End Get
        Set(ByVal value As Boolean)
            _UseWindowsUsernameByDefaultForLogin = value
        End Set
    End Property

    Private Shared _ShouldCheckForDataConflicts As Boolean = False
    Public Shared Property ShouldCheckForDataConflicts As Boolean
        Get
            Return _ShouldCheckForDataConflicts
        End Get
        Set(ByVal value As Boolean)
            _ShouldCheckForDataConflicts = value
        End Set
    End Property

    Private Shared m_AutoTabOrder As Boolean = False
    Public Shared Property EnableAutomaticTabOrder As Boolean
        Get
            Return m_AutoTabOrder
        End Get
        Set(ByVal value As Boolean)
            m_AutoTabOrder = value
        End Set
    End Property


    ''' <summary>
    ''' Nullable; Nothing, which is also the default, means no maximum time has been given.
    ''' </summary>
    Private Shared m_intMaxExpectedTimeForSnapshot As Integer? = Nothing
    Public Shared Property MaxExpectedTimeForSnapshot As Integer?
        Get
            Return m_intMaxExpectedTimeForSnapshot
        End Get
        Set(value As Integer?)
            ' Nothing passes the condition because OrElse stops before the comparison; any other
            ' value must be 1 or more, so 0 or -5 fail while 1 or 30 pass. The condition and
            ' message go to FENSALIXCheck.CheckCondition before the value is stored.
            FENSALIXCheck.CheckCondition(value Is Nothing OrElse value >= 1, "If MaxExpectedTimeForSnapshot is set it must be at least 1")
            m_intMaxExpectedTimeForSnapshot = value
        End Set
    End Property

    Private Shared _ModulesCanBeDeactivatedOrReactivated As Boolean = False
    Public Shared Property ModulesCanBeDeactivatedOrReactivated As Boolean
        Get
            Return _ModulesCanBeDeactivatedOrReactivated
        End Get
        Set(ByVal value As Boolean)
            _ModulesCanBeDeactivatedOrReactivated = value
        End Set
    End Property

    Private Shared _RestrictLinkedReportSourcesToIsChartFormat As Boolean = False
    Public Shared Property RestrictLinkedReportSourcesToIsChartFormat As Boolean
        Get
            Return _RestrictLinkedReportSourcesToIsChartFormat
        End Get
        Set(ByVal value As Boolean)
            _RestrictLinkedReportSourcesToIsChartFormat = value
        End Set
    End Property

    ''' <summary>
    ''' This field and the next two are plain public Shared fields with defaults of 7, 4 and 12, so
    ''' callers assign them directly and no setter or range check runs when they change.
    ''' </summary>
    Public Shared TimebasedSnapshot_DailyMax As Integer = 7

    Public Shared TimebasedSnapshot_WeeklyMax As Integer = 4

    Public Shared TimebasedSnapshot_MonthlyMax As Integer = 12

    ''' <summary>
    ''' Starts at the Off member of the LoginAuditMode enumeration; the property that follows has
    ''' the same name as its enum type.
    ''' </summary>
    Private Shared _LoginAuditMode As LoginAuditMode = LoginAuditMode.Off
    Public Shared Property LoginAuditMode As LoginAuditMode
        Get
            Return _LoginAuditMode
        End Get
        Set(ByVal value As LoginAuditMode)
            _LoginAuditMode = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to False; the setter stores the value with no link to the audit mode above.
    ''' </summary>
    Private Shared _LoginAuditLogLogouts As Boolean = False
    Public Shared Property LoginAuditLogLogouts As Boolean
        Get
            Return _LoginAuditLogLogouts
        End Get
        Set(ByVal value As Boolean)
            _LoginAuditLogLogouts = value
        End Set
    End Property


    ''' <summary>
    ''' Nullable with a default of 7; after the setter runs, the stored value is either Nothing or a
    ''' positive number.
    ''' </summary>
    Private Shared m_intMessageExpiryDays As Integer? = 7
    Public Shared Property MessageExpiryDays As Integer?
        Get
            Return m_intMessageExpiryDays
        End Get
        Set(value As Integer?)
            ' Nothing passes the condition through OrElse; otherwise the value must be 0 or more,
            ' so -1 fails the condition.
            FENSALIXCheck.CheckCondition(value Is Nothing OrElse value >= 0, "MessageExpiryDays must be nothing or at least 0")
            ' Stores 0 as Nothing, so setting 0 reads back as Nothing, while setting 3 reads back
            ' as 3; code that reads this property never sees 0.
            If value IsNot Nothing AndAlso value = 0 Then value = Nothing
            m_intMessageExpiryDays = value
        End Set
    End Property


    Private Shared _HideReadonlyCriteriaItem As Boolean = False
    Public Shared Property HideReadonlyCriteriaItem As Boolean
        Get
            Return _HideReadonlyCriteriaItem
        End Get
        Set(ByVal value As Boolean)
            _HideReadonlyCriteriaItem = value
        End Set
    End Property

    Private Shared _EnableWarningWhenAdministratorSetsBlankPassword As Boolean = True
    Public Shared Property EnableWarningWhenAdministratorSetsBlankPassword As Boolean
        Get
            Return _EnableWarningWhenAdministratorSetsBlankPassword
        End Get
        Set(ByVal value As Boolean)
            _EnableWarningWhenAdministratorSetsBlankPassword = value
        End Set
    End Property

    Private Shared _ShowPrintLayoutForReportsByDefault As Boolean = False
    Public Shared Property ShowPrintLayoutForReportsByDefault As Boolean
        Get
            Return _ShowPrintLayoutForReportsByDefault
        End Get
        Set(ByVal value As Boolean)
            _ShowPrintLayoutForReportsByDefault = value
        End Set
    End Property

    Private Shared _AllowSendingErrorMessagesToSupport As Boolean = True
    Public Shared Property AllowSendingErrorMessagesToSupport As Boolean
        Get
            Return _AllowSendingErrorMessagesToSupport
        End Get
        Set(ByVal value As Boolean)
            _AllowSendingErrorMessagesToSupport = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing by default. Both email-support properties test it with Len(Trim(...)), which gives 0
    ''' for Nothing, an empty string or whitespace such as "   ", so all three count as no address.
    ''' </summary>
    Private Shared _SendSupportEmailsToEmailAddress As String = Nothing
    Public Shared Property SendSupportEmailsToEmailAddress As String
        Get
            Return _SendSupportEmailsToEmailAddress
        End Get
        Set(ByVal value As String)
            _SendSupportEmailsToEmailAddress = value
        End Set
    End Property


    ''' <summary>
    ''' Returns a message explaining why the support email form is unavailable, or Nothing when it
    ''' is available. It tests the conditions in the same order as EmailSupportFormDisabled so the
    ''' two agree.
    ''' </summary>
    Public Shared ReadOnly Property EmailSupportFormDisabledReason As String
        Get

            ' The global setting is checked first, so when it is off this message is returned
            ' whatever the user's permission or the configured address.
            If Not AllowSendingErrorMessagesToSupport Then
                Return "The built-in email support feature is not enabled. Please see the About Box - Support Tab for contact information." &
                    vbCrLf & vbCrLf & "NOTE: This could be due to the System Setting with Code 'AllowSendingErrorMessagesToSupport'"
            End If

            ' Asks the permissions library whether the current user has the
            ' "AllowEmailSupportDirectly" action permission. The message is returned only when
            ' that permission is missing and the address is blank; with the permission, AndAlso
            ' skips the address test.
            If Not FENSALIXPermissionsLibrary.DoesUserHavePermission(FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing),
                                                        "AllowEmailSupportDirectly", "Allow", PermissionObjectType.Action, True) AndAlso
                Len(Trim(SendSupportEmailsToEmailAddress)) = 0 Then
                Return "If you don't have the permission 'AllowEmailSupportDirectly' then you will only be able to send emails to someone locally." &
                vbCrLf & "Please ensure you have specified the 'SendSupportEmailsToEmailAddress' system setting then it will enable the built in support email that contains important technical details. This system setting should usually be set to the email address of someone at the college who can then forward the email to the support desk."
            End If

            ' Nothing means no reason applies, which matches EmailSupportFormDisabled returning
            ' False in the same case.
            Return Nothing


        End Get
    End Property

    ''' <summary>
    ''' Same checks as EmailSupportFormDisabledReason, reduced to a flag. Setting off gives True,
    ''' permission present gives False even with a blank address, no permission and a blank or
    ''' whitespace address gives True, and no permission with an address gives False. The permission
    ''' lookup runs again on each read.
    ''' </summary>
    Public Shared ReadOnly Property EmailSupportFormDisabled As Boolean
        Get
            If Not AllowSendingErrorMessagesToSupport Then Return True
            If FENSALIXPermissionsLibrary.DoesUserHavePermission(FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing),
                                                "AllowEmailSupportDirectly", "Allow", PermissionObjectType.Action, True) Then Return False
            If Len(Trim(SendSupportEmailsToEmailAddress)) = 0 Then Return True

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nothing by default, which makes GetProductEmailAddress fall back to its built-in address.
    ''' </summary>
    Private Shared _ProductEmailAddress As String = Nothing
    Public Shared Property ProductEmailAddress As String
        Get
            Return _ProductEmailAddress
        End Get
        Set(ByVal value As String)
            _ProductEmailAddress = value
        End Set
    End Property

    ''' <summary>
    ''' Starts from a built-in address and replaces it with ProductEmailAddress when Len is above 0.
    ''' Nothing and "" keep the built-in value, but whitespace-only text such as " " has a length of
    ''' 1 and is returned unchanged, since no Trim is applied here.
    ''' </summary>
    Public Shared Function GetProductEmailAddress() As String
        Dim strProductEmail As String = "product.support@vendor.example"
        If Len(ProductEmailAddress) > 0 Then strProductEmail = ProductEmailAddress
        Return strProductEmail
    End Function


    ''' <summary>
    ''' Read-only with a fixed value, so it can only be changed in code.
    ''' </summary>
    Public Shared ReadOnly Property RemoteAssistanceURL As String
        Get
            Return "https://support.vendor.example"
        End Get
    End Property

    ''' <summary>
    ''' Defaults to True, as does the developer panel flag below.
    ''' </summary>
    Private Shared _IsHelpEnabled As Boolean = True
    Public Shared Property IsHelpEnabled As Boolean
        Get
            Return _IsHelpEnabled
        End Get
        Set(ByVal value As Boolean)
            _IsHelpEnabled = value
        End Set
    End Property

    Private Shared _IsDeveloperPanelEnabled As Boolean = True
    Public Shared Property IsDeveloperPanelEnabled As Boolean
        Get
            Return _IsDeveloperPanelEnabled
        End Get
        Set(ByVal value As Boolean)
            _IsDeveloperPanelEnabled = value
        End Set
    End Property

    Private Shared _AllowOLEDBDataSources As Boolean = True
    Public Shared Property AllowOLEDBDataSources As Boolean
        Get
            Return _AllowOLEDBDataSources
        End Get
        Set(ByVal value As Boolean)
            _AllowOLEDBDataSources = value
        End Set
    End Property

    Private Shared _AllowIndicatorIconsInReports As Boolean = True
    Public Shared Property AllowIndicatorIconsInReports As Boolean
        Get
            Return _AllowIndicatorIconsInReports
        End Get
        Set(ByVal value As Boolean)
            _AllowIndicatorIconsInReports = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to False, as does the companion flag below that controls whether system data
    ''' sources show by default.
    ''' </summary>
    Private Shared _AllowHideSystemDataSourcesInReportMessageBuilder As Boolean = False
    Public Shared Property AllowHideSystemDataSourcesInReportMessageBuilder As Boolean
        Get
            Return _AllowHideSystemDataSourcesInReportMessageBuilder
        End Get
        Set(ByVal value As Boolean)
            _AllowHideSystemDataSourcesInReportMessageBuilder = value
        End Set
    End Property

    Private Shared _ShowSystemDataSourcesInReportMessageBuilderByDefault As Boolean = False
    Public Shared Property ShowSystemDataSourcesInReportMessageBuilderByDefault As Boolean
        Get
            Return _ShowSystemDataSourcesInReportMessageBuilderByDefault
        End Get
        Set(ByVal value As Boolean)
            _ShowSystemDataSourcesInReportMessageBuilderByDefault = value
        End Set
    End Property

    Private Shared _ShowCopyButtonByDefaultForAllPopUpMessages As Boolean = True
    Public Shared Property ShowCopyButtonByDefaultForAllPopUpMessages As Boolean
        Get
            Return _ShowCopyButtonByDefaultForAllPopUpMessages
        End Get
        Set(ByVal value As Boolean)
            _ShowCopyButtonByDefaultForAllPopUpMessages = value
        End Set
    End Property


    ''' <summary>
    ''' Has no initializer, so it is Nothing until assigned.
    ''' </summary>
    Private Shared _TabTemplateEditPageURL As String
    Public Shared Property TabTemplateEditPageURL As String
        Get
            Return _TabTemplateEditPageURL
        End Get
        Set(ByVal value As String)
            _TabTemplateEditPageURL = value
        End Set
    End Property


    Private Shared _UseCountlyLogging As Boolean = False
    Public Shared Property UseCountlyLogging As Boolean
        Get
            Return _UseCountlyLogging
        End Get
        Set(ByVal value As Boolean)
            _UseCountlyLogging = value
        End Set
    End Property

    ''' <summary>
    ''' These public Shared fields have no property wrappers, so any caller can assign them
    ''' directly; the three flags start False and the bulk update flag starts True.
    ''' </summary>
    Public Shared UseMultiTenantID As Boolean = False
    Public Shared IgnoreDBSuffixFromToken As Boolean = False
    Public Shared DBSuffixAndTenantIDGlobal As Boolean = False

    Public Shared IsBulkUpdateTaskEnabled As Boolean = True


#End Region

#Region "Work In Progress"

    ''' <summary>
    ''' The embedding flags in this region default to False and are not read by the folder
    ''' functions, which resolve a path whatever these flags hold.
    ''' </summary>
    Private Shared _CanEmbedReportsInXML As Boolean = False
    Public Shared Property CanEmbedReportsInXML As Boolean
        Get
            Return _CanEmbedReportsInXML
        End Get
        Set(ByVal value As Boolean)
            _CanEmbedReportsInXML = value
        End Set
    End Property

    Private Shared _CanEmbedFixedReportsInJSON As Boolean = False
    Public Shared Property CanEmbedFixedReportsInJSON As Boolean
        Get
            Return _CanEmbedFixedReportsInJSON
        End Get
        Set(ByVal value As Boolean)
            _CanEmbedFixedReportsInJSON = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing by default, which sends GetEmbeddedReportFolder down its search branch instead of
    ''' the configured-folder branch.
    ''' </summary>
    Private Shared _EmbeddedReportFolder As String
    Public Shared Property EmbeddedReportFolder As String
        Get
            Return _EmbeddedReportFolder
        End Get
        Set(ByVal value As String)
            _EmbeddedReportFolder = value
        End Set
    End Property

    ''' <summary>
    ''' Starts from the solution directory. If EmbeddedReportFolder is set, it joins that name to
    ''' the solution directory and creates the folder, which is harmless when the folder already
    ''' exists; a rooted setting replaces the base path, as Path.Combine does. Otherwise it searches
    ''' every subfolder for the first "*.cccrpt.json" file and uses that file's folder, falling back
    ''' to the solution directory when none is found.
    ''' </summary>
    Public Shared Function GetEmbeddedReportFolder() As String
        Dim result = FENSALIXEnvironmentLibrary.GetSolutionDir()
        If Len(EmbeddedReportFolder) > 0 Then
            result = IO.Path.Combine(FENSALIXEnvironmentLibrary.GetSolutionDir(), EmbeddedReportFolder)
            IO.Directory.CreateDirectory(result)
        Else
            ' Directory.GetFiles does not guarantee an order, so when matching files sit in
            ' several folders, which folder is picked is not fixed. FirstOrDefault gives Nothing
            ' when there is no match, and Len(Nothing) is 0, so the result stays the solution
            ' directory.
            Dim strFound = IO.Directory.GetFiles(result, "*.cccrpt.json", IO.SearchOption.AllDirectories).FirstOrDefault()
            If Len(strFound) > 0 Then result = IO.Path.GetDirectoryName(strFound)

        End If

        Return result
    End Function

    ''' <summary>
    ''' Defaults to False, like the other embedding flags in this region.
    ''' </summary>
    Private Shared _CanEmbedFixedFieldLayoutsInJSON As Boolean = False
    Public Shared Property CanEmbedFixedFieldLayoutsInJSON As Boolean
        Get
            Return _CanEmbedFixedFieldLayoutsInJSON
        End Get
        Set(ByVal value As Boolean)
            _CanEmbedFixedFieldLayoutsInJSON = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing by default, which sends GetEmbeddedFieldLayoutFolder down its search branch.
    ''' </summary>
    Private Shared _EmbeddedFieldLayoutFolder As String
    Public Shared Property EmbeddedFieldLayoutFolder As String
        Get
            Return _EmbeddedFieldLayoutFolder
        End Get
        Set(ByVal value As String)
            _EmbeddedFieldLayoutFolder = value
        End Set
    End Property

    ''' <summary>
    ''' Works the same way as GetEmbeddedReportFolder, but with EmbeddedFieldLayoutFolder and
    ''' "*.cccfl.json" files: a configured folder is joined to the solution directory and created,
    ''' otherwise the folder of the first match found, or else the solution directory itself.
    ''' </summary>
    Public Shared Function GetEmbeddedFieldLayoutFolder() As String
        Dim result = FENSALIXEnvironmentLibrary.GetSolutionDir()
        If Len(EmbeddedFieldLayoutFolder) > 0 Then
            result = IO.Path.Combine(FENSALIXEnvironmentLibrary.GetSolutionDir(), EmbeddedFieldLayoutFolder)
            IO.Directory.CreateDirectory(result)
        Else
            Dim strFound = IO.Directory.GetFiles(result, "*.cccfl.json", IO.SearchOption.AllDirectories).FirstOrDefault()
            If Len(strFound) > 0 Then result = IO.Path.GetDirectoryName(strFound)

        End If

        Return result
    End Function

    Private Shared _ShowADONETExpressions As Boolean = False
    Public Shared Property ShowADONETExpressions As Boolean
        Get
            Return _ShowADONETExpressions
        End Get
        Set(ByVal value As Boolean)
            _ShowADONETExpressions = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to True, unlike most flags in this region.
    ''' </summary>
    Private Shared _IgnoreDataSourceColumnsMissing As Boolean = True
    Public Shared Property IgnoreDataSourceColumnsMissing As Boolean
        Get
            Return _IgnoreDataSourceColumnsMissing
        End Get
        Set(ByVal value As Boolean)
            _IgnoreDataSourceColumnsMissing = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to False, so upgrade scripts are not run by default.
    ''' </summary>
    Private Shared _RunUpgradeScriptsByDefault As Boolean = False
    Public Shared Property RunUpgradeScriptsByDefault As Boolean
        Get
            Return _RunUpgradeScriptsByDefault
        End Get
        Set(ByVal value As Boolean)
            _RunUpgradeScriptsByDefault = value
        End Set
    End Property


    ''' <summary>
    ''' Defaults to the PopupShowFullTextOfNotes member of the AlertDisplayMode enumeration.
    ''' </summary>
    Private Shared _AlertDisplayMode As AlertDisplayMode = AlertDisplayMode.PopupShowFullTextOfNotes
    Public Shared Property AlertDisplayMode As AlertDisplayMode
        Get
            Return _AlertDisplayMode
        End Get
        Set(ByVal value As AlertDisplayMode)
            _AlertDisplayMode = value
        End Set
    End Property

    ''' <summary>
    ''' The developer SQL query is enabled by default, while full access for it, the next setting,
    ''' defaults to False; the two are stored independently and neither getter reads the other.
    ''' </summary>
    Private Shared _EnableDeveloperSQLQuery As Boolean = True
    Public Shared Property EnableDeveloperSQLQuery As Boolean
        Get
            Return _EnableDeveloperSQLQuery
        End Get
        Set(ByVal value As Boolean)
            _EnableDeveloperSQLQuery = value
        End Set
    End Property

    Private Shared _AllowDeveloperSQLQueryFullAccess As Boolean = False
    Public Shared Property AllowDeveloperSQLQueryFullAccess As Boolean
        Get
            Return _AllowDeveloperSQLQueryFullAccess
        End Get
        Set(ByVal value As Boolean)
            _AllowDeveloperSQLQueryFullAccess = value
        End Set
    End Property


#End Region

End Class

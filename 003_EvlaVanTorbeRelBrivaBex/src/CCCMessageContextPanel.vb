' Messaging panel built on the report context panel. It adds message history, sent and not-sent
' commands to the context grid and to the extra-commands button. The central button opens the
' message selection screen, and the panel is accessible only while messaging is enabled. The
' history command is kept in a field because it must be re-initialised with the grid's table after
' every base load.
Imports System.Collections.Generic
Imports EvlaVan.TorbeRel.VallaDor

Partial Public Class CCCMessageContextPanel
    Inherits CCCReportContextPanel

    ''' <summary>
    ''' Set at the end of the constructor after InitializeComponent, so SetupCommands can tell
    ''' whether the designer controls exist yet.
    ''' </summary>
    Private m_blnHasCompletedInitialising As Boolean = False
    Private m_cmdMessageHistory As CCCMessageHistoryCommand

    Public Sub New()
        MyBase.New(GetCCCMessageContextPanelCaption(), BrivaBexResourcesLibrary.MessageSmall, BrivaBexResourcesLibrary.MessageLarge)
        InitializeComponent()
        m_blnHasCompletedInitialising = True
        SetupCommands()
    End Sub

    Public Overrides ReadOnly Property IsForMessages As Boolean
        Get
            Return True
        End Get
    End Property

#Region "Command Setup"
    Protected Overrides Sub SetupCommands()
        ' A call made before construction finishes does nothing. The constructor then calls
        ' SetupCommands again once the controls exist.
        If m_blnHasCompletedInitialising = True Then
            ' The history command is created only once, so repeated setup calls keep the same
            ' instance that LoadContextItemsIfRequired initialises.
            If m_cmdMessageHistory Is Nothing Then
                m_cmdMessageHistory = New CCCMessageHistoryCommand
            End If

            Dim cmdNotSent As New CCCShowNotSentMessagesCommand
            Dim cmdSent As New CCCShowSentMessagesCommand

            Dim cmdcolr As CCCCommandList = grdContextItem.GetCommands(True)
            cmdcolr.EnsureCommandIsAdded(m_cmdMessageHistory)
            cmdcolr.EnsureCommandIsAdded(cmdSent)
            cmdcolr.EnsureCommandIsAdded(cmdNotSent)

            grdContextItem.CustomContextName = GetPanelContextName()

            Dim lst As New List(Of ICCCCommand)
            lst.Add(m_cmdMessageHistory)
            lst.Add(cmdSent)
            lst.Add(cmdNotSent)

            ' The same three commands appear both in the grid's command list and on the
            ' extra-commands button.
            btnOtherCmd.SetCommands(grdContextItem, lst, False)

            btnCentral.Image = BrivaBexResourcesLibrary.MessageSmall

            grpRowsToUse.Text = "Rows to use in Message"

            optSelectedRowsTooltip.HelpTopicURL = "57f5bdfd-07a5-42a5-b04b-e480e6e11bad.htm#RowsToUse"
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Shared, so a value set before a panel is constructed changes the caption of every message
    ''' panel created afterwards. It is read during the base constructor call.
    ''' </summary>
    Public Shared Property CCCMessageContextPanelCaptionOverride As String = ""
    Protected Shared Function GetCCCMessageContextPanelCaption() As String
        Return CCCBlankLibrary.NoBlank(CCCMessageContextPanelCaptionOverride, "Message")
    End Function

    Protected Overrides Function GetPanelContextName() As String
        Return "Messages Context Panel"
    End Function

    Public Overrides Function GetIsPanelAccessible() As Boolean
        Return CCCFeatures.IsMessagingEnabled
    End Function

    Protected Overrides Sub LoadContextItemsIfRequired()
        ' The base load runs first so that grdContextItem.DataTable holds the current data before
        ' the history command is initialised with it.
        MyBase.LoadContextItemsIfRequired()
        m_cmdMessageHistory.Initialise(grdContextItem.DataTable, grdContextItem)
    End Sub

    Protected Overrides Sub OpenCentralScreen()
        CCCFormOpener.OpenFormMDI(CCCObjectFactory.CreateObject(Of CCCMessageSelectionForm)(Me))
    End Sub

    ''' <summary>
    ''' Overridden with an empty body, so message panels add no default report.
    ''' </summary>
    Protected Overrides Sub AddDefaultReport()

    End Sub


End Class

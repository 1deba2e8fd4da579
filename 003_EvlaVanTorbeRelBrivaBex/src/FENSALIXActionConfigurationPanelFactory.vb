' Maps a task action type to the configuration panel that edits it. Callers use the shared
' CreatePanel, which forwards to CreatePanelCore on the object returned by GetInstance. Because
' CreatePanelCore is Overridable, a derived factory can change the mapping. Fixed action types get
' their built-in panel class. Application-specific actions look up a panel type name by action ID
' and create that type by name.
Imports EvlaVan.TorbeRel.VallaDor
Public Class FENSALIXActionConfigurationPanelFactory
    Inherits CCCbaseSharedReplaceableLibrary(Of FENSALIXActionConfigurationPanelFactory)
    Public Sub New()
        MyBase.New(False)
    End Sub
    Public Sub New(ByVal UseAsLocalInstance As Boolean)
        MyBase.New(UseAsLocalInstance)
    End Sub


    ''' <summary>
    ''' ActionID is used only for application-specific actions; every other action type ignores it.
    ''' </summary>
    Public Shared Function CreatePanel(ByVal ActionType As TaskActionType, ByVal ActionID As Guid) As CCCbaseActionConfigurationPanel
        Return GetInstance().CreatePanelCore(ActionType, ActionID)
    End Function

    Public Overridable Function CreatePanelCore(ByVal ActionType As TaskActionType, ByVal ActionID As Guid) As CCCbaseActionConfigurationPanel
        Select Case ActionType
            Case TaskActionType.Report
                Return FENSALIXObjectFactory.CreateObject(Of FENSALIXReportActionConfigurationPanel)(Me)

            Case TaskActionType.Message
                Return FENSALIXObjectFactory.CreateObject(Of FENSALIXMessageActionConfigurationPanel)(Me)

            Case TaskActionType.Import
                Return FENSALIXObjectFactory.CreateObject(Of FENSALIXImportActionConfigurationPanel)(Me)

            Case TaskActionType.Script
                Return FENSALIXObjectFactory.CreateObject(Of FENSALIXScriptActionConfigurationPanel)(Me)

            Case TaskActionType.FilteredBulkUpdate
                Return FENSALIXObjectFactory.CreateObject(Of FENSALIXBulkUpdateActionConfigurationPanel)(Me)

            Case TaskActionType.ApplicationSpecificAction
                Return GetApplicationSpecificActionConfigurationPanel(ActionID)

            ' Action types not listed here yield Nothing, so callers must be ready for no panel.
            Case Else
                Return Nothing
        End Select
    End Function

    Public Function GetApplicationSpecificActionConfigurationPanel(ByVal ApplicationActionID As Guid) As CCCbaseActionConfigurationPanel
        Dim TypeName As String = FENSALIX_Task_ApplicationActionDataTable.GetApplicationActionPanelTypeName(ApplicationActionID, Nothing)


        ' Len returns zero for Nothing as well as for an empty string, so a missing type name
        ' returns Nothing without trying to create a type.
        If Len(TypeName) > 0 Then
            Return FENSALIXObjectFactory.CreateObject(Of CCCbaseActionConfigurationPanel)(TypeName, VallaDor.AssemblyType.Winui, Me)
        Else
            Return Nothing
        End If
    End Function

End Class

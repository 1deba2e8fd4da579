' Shows a summary of the wizard's import definition when the user reaches this step, then prepares
' the import when the user moves forward. On a forward move, the step resets the wizard's import
' session and adds one import controller. The controller gets either an OLE DB connection type or
' a text file name, depending on the source type of the first definition entry. Any exception
' becomes warning-level broken rules and is not passed on.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXAdHocImporter_ReadyToImportStep
    Inherits FENSALIXBaseWizardStep

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Public ReadOnly Property MyWizard() As ICCCImportDefinitionBuilderWizard
        Get
            ' CType throws an InvalidCastException if the base wizard does not implement
            ' ICCCImportDefinitionBuilderWizard.
            Return CType(MyBase.MyWizard, ICCCImportDefinitionBuilderWizard)
        End Get
    End Property

    Protected Overrides Sub OnWizardArriveAtStep(ByVal sender As Object, ByVal e As WizardArgs)
        MyBase.OnWizardArriveAtStep(sender, e)
        Me.FensalixAdHocSummaryPanel1.SetTextFromImportDefinition(MyWizard.ImportDefinition)
    End Sub

    Protected Overrides Sub OnWizardValidateStep(ByVal sender As Object, ByVal e As WizardArgs)
        Try
            ' Only forward moves are handled, so moving back neither resets the session nor adds a
            ' controller.
            Select Case e.Direction
                Case NavigationDirection.Forward
                    MyWizard.ImportSession.ResetSession()

                    ' Only entry 0 decides the source type, and a missing value falls back to the
                    ' enum default through GetValueOrDefault.
                    If FENSALIXImportSession.CheckIsImportSourceTypeOLEDBType(MyWizard.ImportDefinition.ImportDefinition(0).ImportSourceType.GetValueOrDefault()) Then

                        Dim connectionType = CCCOLEDBConnectionTypeFactory.CreateConnectionType(MyWizard.ImportDefinition)

                        MyWizard.ImportSession.AddImportController(connectionType.GetSourceDescription(MyWizard.ImportDefinition.LineFormats),
                                                        MyWizard.ImportDefinition,
                                                        connectionType)
                    Else
                        MyWizard.ImportSession.AddImportController(
                       MyWizard.ImportDefinition.ImportDefinition(0).TextImportFileName,
                       MyWizard.ImportDefinition)
                    End If


            End Select
        Catch ex As Exception
            ' A general warning is added first, then the exception's own message as a second
            ' warning.
            e.BrokenRules.Add("Cannot start importing", EnforcementLevel.WarningEnforcement)
            e.BrokenRules.Add(ex.Message, EnforcementLevel.WarningEnforcement)
        End Try
    End Sub
End Class

' Sets up an upgrade wizard that loads install tasks from its own assembly, adds a welcome step
' and then a web details step, and keeps one wizard variable when values are saved to the
' registry.
Imports System.Reflection

Imports EvlaVan.TorreNo
Imports EvlaVan.TorbeRel.BrivaBex

Public Class UpgradeWizard
    Inherits EvlaVan.TorreNo.baseSetupWizard

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Overrides ReadOnly Property DebugScriptPath() As String
        Get
            Return "C:\Users\devuser\AppData\Local\Temp\ProAPIUpgrade_1_0_0_5"
        End Get
    End Property

    Public Overrides Sub OnWizardInitialise()
        MyBase.OnWizardInitialise()

        InstallTaskFactory.AddTasksFromAssembly(System.Reflection.Assembly.GetExecutingAssembly)


    End Sub

    Public Overrides Sub AddWizardSteps()

        MyBase.AddWizardStep(New stepWelcome)

        MyBase.AddWizardStep(New stepWebDetails)

    End Sub


    ''' <summary>
    ''' Taking "$WebUseWinAuth" out of this list keeps it from being dropped, so its value is still
    ''' saved to the registry.
    ''' </summary>
    Protected Overrides Sub GetVarsToRemoveBeforeSaveToRegistry(ByVal lstKeysToRemove As List(Of String))
        ' Make sure this key is persistent
        lstKeysToRemove.Remove("$WebUseWinAuth")
    End Sub

End Class

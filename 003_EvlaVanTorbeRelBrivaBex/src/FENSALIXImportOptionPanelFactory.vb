' Creates import option panels by name through a replaceable shared instance. The shared
' CreatePanel fetches the current factory from CCCbaseSharedReplaceableLibrary and delegates to
' the overridable CreatePanelCore, so a substituted subclass can change how panels are built.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXImportOptionPanelFactory : Inherits CCCbaseSharedReplaceableLibrary(Of FENSALIXImportOptionPanelFactory)

    Public Sub New()
        MyBase.New(False)
    End Sub

    Public Sub New(ByVal UseAsLocalInstance As Boolean)
        MyBase.New(UseAsLocalInstance)
    End Sub

    Public Overloads Shared Function CreatePanel(ByVal ImportOptionPanelName As String) As CCCbaseImportWizard_OptionPanel
        Dim Factory As FENSALIXImportOptionPanelFactory = CCCbaseSharedReplaceableLibrary(Of FENSALIXImportOptionPanelFactory).GetInstance()

        Return Factory.CreatePanelCore(ImportOptionPanelName)
    End Function


    Public Overridable Function CreatePanelCore(ByVal ImportOptionPanelName As String) As CCCbaseImportWizard_OptionPanel
        ' An empty or Nothing name has length 0 and yields Nothing rather than a panel.
        If Len(ImportOptionPanelName) > 0 Then
            Return FENSALIXObjectFactory.CreateObject(Of CCCbaseImportWizard_OptionPanel)(ImportOptionPanelName, AssemblyType.This, Me)
        Else
            Return Nothing
        End If
    End Function


End Class

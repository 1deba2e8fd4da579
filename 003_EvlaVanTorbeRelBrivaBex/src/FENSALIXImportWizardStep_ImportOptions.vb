' Wizard step that shows one options tab for each import controller whose definition either lets
' the user change import behaviour or names an option panel. The tabs are rebuilt every time the
' step is entered. On any move that is not backward, it gathers broken rules from every tab plus
' session validation. Tab values are written back through StoreData only when all of these rules
' are valid. The step reaches the session through MyWizard, which requires the hosting wizard to
' be a FENSALIXImportWizard.
Imports EvlaVan.TorbeRel.VallaDor
Imports Janus.Windows.UI.Tab
Imports System.Collections.Generic

Public Class FENSALIXImportWizardStep_ImportOptions

    ''' <summary>
    ''' Display for each import definition to see any options that are applicable to the import behaviour
    ''' </summary>
    ''' <remarks></remarks>


    Public Shadows ReadOnly Property MyWizard() As Global.EvlaVan.TorbeRel.BrivaBex.FENSALIXImportWizard
        Get
            ' DirectCast throws if this step is hosted by a wizard that is not a
            ' FENSALIXImportWizard.
            Return DirectCast(MyBase.MyWizard, FENSALIXImportWizard)
        End Get
    End Property

    ''' <summary>
    ''' Goes through the wizard's ImportSession property, so reading it creates the session if the
    ''' wizard has none yet.
    ''' </summary>
    Public ReadOnly Property MyImportSession() As FENSALIXImportSession
        Get
            Return MyWizard.ImportSession
        End Get
    End Property

    Protected Overrides Sub OnWizardArriveAtStep(ByVal sender As Object, ByVal e As WizardArgs)
        MyBase.OnWizardArriveAtStep(sender, e)

        ' Rebuilding on each arrival makes the tabs match the controllers the session holds at
        ' that moment.
        CreateControls()

        'Restyle form and display

        For Each Tabpage As FENSALIXImportWizardStep_ImportOption_Tabpage In tabImportOption.TabPages
            ' Appearance is applied after the tabs exist, so each new tab gets the standard look.
            BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(Tabpage)
        Next

    End Sub
    Protected Overrides Sub OnWizardValidateStep(ByVal sender As Object, ByVal e As WizardArgs)
        MyBase.OnWizardValidateStep(sender, e)

        ' Moving backward skips both validation and StoreData, so edits on the tabs are not
        ' written back.
        If e.Direction <> NavigationDirection.Backward Then
            Dim BrokenRules As New FENSALIXBrokenRulesList
            For Each Tabpage As FENSALIXImportWizardStep_ImportOption_Tabpage In tabImportOption.TabPages
                BrokenRules.AddRange(Tabpage.ValidatePage)
            Next

            'validate imports
            BrokenRules.AppendRules(Me.MyImportSession.ValidateImportSession)


            ' Values are stored from this step only when every tab and the session validate.
            If BrokenRules.IsAllValid Then
                'Update values in form
                StoreData()
            End If

            ' The rules are handed to the wizard even when they include errors, so it can report
            ' them.
            e.BrokenRules = BrokenRules

        End If
    End Sub

    Public Overridable Sub CreateControls()
        'Remove previous tabs
        Dim OldTabPages As New List(Of FENSALIXImportWizardStep_ImportOption_Tabpage)
        For Each OldTabPage As FENSALIXImportWizardStep_ImportOption_Tabpage In tabImportOption.TabPages
            OldTabPages.Add(OldTabPage)
        Next
        tabImportOption.TabPages.Clear()
        For Each OldTabPage As FENSALIXImportWizardStep_ImportOption_Tabpage In OldTabPages
            OldTabPage.Dispose()
        Next
        For Each objImportController As CCCbaseImportController In MyWizard.ImportSession.FileImportControllers
            ' Uses the first row of the controller's definition table as its settings.
            Dim ImportDefinitionRow As FENSALIX_FileImportDefinitionRow = objImportController.ImportDefinition.ImportDefinition(0)
            If ImportDefinitionRow.AllowUserToChangeImportBehaviour OrElse Not FENSALIXBlankLibrary.IsBlank(ImportDefinitionRow.ImportOptionPanelName) Then
                Dim TabPage As FENSALIXImportWizardStep_ImportOption_Tabpage = FENSALIXObjectFactory.CreateObject(Of FENSALIXImportWizardStep_ImportOption_Tabpage)(Me)
                ' The name is built from the definition name with its spaces removed, for example
                ' "Sales Orders" gives "pgSalesOrders".
                TabPage.Name = String.Format("pg{0}", objImportController.FileImportDefinitionName.Replace(" ", ""))
                TabPage.Text = FENSALIXStringLibrary.ChangeNameToFriendlyName(objImportController.FileImportDefinitionName)
                TabPage.Size = New System.Drawing.Size(tabImportOption.Size.Width - 2, tabImportOption.Size.Height - 22)
                TabPage.ToolTipText = String.Format("Source:{0}", objImportController.SourceCaption)
                ' Hands the tab the session and its controller, which ValidatePage and StoreData
                ' later rely on.
                TabPage.Initialise(MyImportSession, objImportController)
                tabImportOption.TabPages.Add(TabPage)
            End If
            ImportDefinitionRow = Nothing
        Next

    End Sub

    ''' <summary>
    ''' Copies each tab's values back in tab order; the step calls this only after validation
    ''' succeeds.
    ''' </summary>
    Public Overridable Sub StoreData()
        'Update object from form values
        For Each Tabpage As FENSALIXImportWizardStep_ImportOption_Tabpage In tabImportOption.TabPages
            Tabpage.StoreData()
        Next
    End Sub

End Class

' Final wizard step that saves the Teams definition data set, built by the earlier steps, inside a
' transaction scope.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXTeamsTemplateBuilderStep_FinalWizardStep

    ''' <summary>
    ''' Casts the base wizard to the builder type to reach its definition data set.
    ''' </summary>
    Public ReadOnly Property MyWizard As FENSALIXTeamsTemplateBuilder
        Get
            Return CType(MyBase.MyWizard, FENSALIXTeamsTemplateBuilder)
        End Get
    End Property

    Public ReadOnly Property AzureADTeamsDefinition As FENSALIXAzureADDataSourceDataSet
        Get
            Return MyWizard.AzureADTeamsDefinition
        End Get
    End Property


#Region " Wizard events "

    Protected Overrides Sub OnWizardArriveAtStep(ByVal sender As System.Object,
                                                 ByVal e As WizardArgs)

        MyBase.OnWizardArriveAtStep(sender, e)

    End Sub


    ''' <summary>
    ''' For a new definition, every row in the data source table is first marked as added. The
    ''' conflict flag is set before Save. Complete is reached only if Save returns without throwing.
    ''' </summary>
    Protected Overrides Sub StoreChanges(IgnoreDataConflicts As Boolean)

        Using scope As New FENSALIXTransactionScope
            If MyWizard.IsNew Then
                FENSALIXDataSetLibrary.MarkRowsAsAdded(AzureADTeamsDefinition.AzureAD_DataSource.Select())
            End If

            AzureADTeamsDefinition.SetIgnoreDataConflicts(IgnoreDataConflicts)

            AzureADTeamsDefinition.Save()

            scope.Complete()
        End Using
    End Sub


#End Region

End Class

' Base class for wizard steps that hosts them inside the Teams template builder, exposing the
' owning wizard under that type and giving steps direct access to the AzureAD Teams definition
' dataset it holds.
Imports System.ComponentModel

Public Class FENSALIXBaseTeamsTemplateBuilderWizardStep
    Inherits FENSALIXBaseWizardStep

    ''' <summary>
    ''' The cast throws if the wizard is not a FENSALIXTeamsTemplateBuilder.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows ReadOnly Property MyWizard As FENSALIXTeamsTemplateBuilder
        Get
            Return CType(MyBase.MyWizard, FENSALIXTeamsTemplateBuilder)
        End Get
    End Property

    ''' <summary>
    ''' These properties are hidden from the designer's property grid and never serialized into
    ''' designer code.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property MyAzureADTeamsDefinition As VallaDor.FENSALIXAzureADDataSourceDataSet
        Get
            ' If no wizard is attached yet, the definition comes back as Nothing rather than
            ' failing.
            If MyWizard IsNot Nothing Then
                Return MyWizard.AzureADTeamsDefinition
            Else
                Return Nothing
            End If

        End Get
    End Property
End Class

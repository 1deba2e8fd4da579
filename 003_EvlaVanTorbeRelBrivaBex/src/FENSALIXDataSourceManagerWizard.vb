Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' The data source manager's new-record wizard: pick the database (or file) the data source reads,
''' then configure its columns; edits a FENSALIX_DataSourceRow of a FENSALIXDataSourceDataSetEditable.
''' </summary>
Public Class FENSALIXDataSourceManagerWizard
    Inherits FENSALIXBaseDataEntryWizardForm

    Public Sub New()
        MyBase.New()
        Me.ClientSize = New System.Drawing.Size(860, 538)
        Me.Name = "FENSALIXDataSourceManagerWizard"
        Me.Text = "New Data Source Wizard"
    End Sub

    Protected Overrides Sub OnCreateDataSet(ByVal e As FENSALIXCreateDataSetEventArgs)
        e.DataSet = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataSourceDataSetEditable)(Me)
    End Sub

    Public Overrides Sub OnWizardInitialise()
        AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXDataSourceManagerWizardStep_PickDatabase)(Me))
        AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXDataSourceManagerWizardStep_ConfigureColumns)(Me))
    End Sub

End Class

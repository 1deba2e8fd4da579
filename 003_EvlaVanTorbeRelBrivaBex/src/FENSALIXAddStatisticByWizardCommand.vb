' Adds a grid command, labelled "Add Statistic...", that builds an FENSALIXStatColumnWizard
' through the object factory, initialises it in new-record mode against the command's grid and
' then opens it as a child form.
Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Add New Statistic by using the New Statistical Columns WIzard
''' </summary>
Public Class FENSALIXAddStatisticByWizardCommand
    Inherits CCCbaseGridCommand

    Public Sub New()
        MyBase.New()

        SetProperties("Add Statistic...", _
         "Add a New Statistical Column using a Wizard", _
         BrivaBexResourcesLibrary.NewRecord)
    End Sub

    Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)
        Dim ColumnWizard As FENSALIXStatColumnWizard = FENSALIXObjectFactory.CreateObject(Of FENSALIXStatColumnWizard)(Me)

        Me.InitialiseForm(FormDataMode.NewRecord, Me.Grid, ColumnWizard)

        Me.OpenChildForm(ColumnWizard)
    End Sub

End Class

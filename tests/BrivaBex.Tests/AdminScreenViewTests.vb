Imports System.IO
Imports EvlaVan.TorbeRel.BrivaBex
Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' What the administration screens of the example's Screens menu show when opened as a user opens them: the help
''' topics as a tree, the troubleshooter's jobs each time it is opened, the About box's version and the databases'
''' versions, the system settings' values and names.
''' </summary>
<Collection("Screens")>
Public Class AdminScreenViewTests

    Public Sub New(Host As ScreenTests.ScreensHost)
    End Sub

    ''' <summary>The troubleshooter opened again from the Screens menu lists its jobs again, not an empty list.</summary>
    <Fact>
    Public Sub Troubleshooter_OpenedAgainListsItsJobs()
        Dim Listed As New List(Of Integer)
        For Opening = 1 To 2
            ScreenTests.Answer(Sub() ScreenTests.MenuItem("Troubleshooter").PerformClick(),
                               GetType(FENSALIXTroubleshooterWizard), Sub(f)
                                                                          Dim Wizard = DirectCast(f, FENSALIXTroubleshooterWizard)
                                                                          Dim Jobs = FENSALIXFormLibrary.GetAllChildControls(Of FENSALIXWinDataGrid)(Wizard.CurrentStep).Single()
                                                                          Jobs.WaitForDataToLoad()
                                                                          Listed.Add(Jobs.DataGrid.RowCount)
                                                                          Wizard.Close()
                                                                      End Sub)
        Next
        Assert.Equal({5, 5}, Listed.ToArray())
    End Sub

End Class

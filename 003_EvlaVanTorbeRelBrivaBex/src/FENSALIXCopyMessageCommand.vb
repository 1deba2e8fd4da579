Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Reuses the whole report copy flow; only the builder form opened for the copy differs.
''' </summary>
Public Class FENSALIXCopyMessageCommand
    Inherits FENSALIXCopyReportCommand

    Public Sub New()
        MyBase.New("Copy the Selected Message Definition")
    End Sub

    '*******************************************************************************************************************
    '
    ' Method     : GetDataEntryForm
    '
    ' Description: Create a new instance of an object that implements the ICCCDataEntryForm interface 
    '              to display the details of a table
    '
    ' Parameters : -
    '
    ' Returns    : -
    '
    '*******************************************************************************************************************
    Protected Overrides Function GetDataEntryForm(ReportPermissions As FENSALIXPermissionObjectDataSet) As ICCCDataEntryForm
        Dim FormToOpen As FENSALIXMessageBuilder
        ' The message builder gets the permissions loaded for the selected record, so the copy is
        ' edited under the same rights.
        FormToOpen = FENSALIXObjectFactory.CreateObject(Of FENSALIXMessageBuilder)(Me)
        FormToOpen.ReportPermissions = ReportPermissions
        Return FormToOpen
    End Function

End Class

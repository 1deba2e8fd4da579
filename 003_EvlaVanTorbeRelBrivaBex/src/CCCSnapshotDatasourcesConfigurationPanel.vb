' Binds one flag of a snapshot action to a single check box. Loading calls the base copy first and
' then sets the box. Saving writes the flag back. Toggling the box raises OnActionDataChanged.
Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCSnapshotDatasourcesConfigurationPanel
    Inherits CCCbaseActionConfigurationPanel(Of CCCSnapshotDatasourcesActionData)

    Protected Overrides Sub CopyValuesFromActionDataIntoControls()
        ' The base class copies its values before this panel sets its own control.
        MyBase.CopyValuesFromActionDataIntoControls()
        Me.chkOnlySnapshotDatasourcesThatAreInUse.Checked = Me.ActionData.OnlySnapshotDatasourcesThatAreInUse
    End Sub

    Protected Overrides Sub CopyValuesFromControlsIntoActionData()
        ' Only the flag is written here, and no base copy is called.
        Me.ActionData.OnlySnapshotDatasourcesThatAreInUse = Me.chkOnlySnapshotDatasourcesThatAreInUse.Checked
    End Sub

    Private Sub chkOnlySnapshotDatasourcesThatAreInUse_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOnlySnapshotDatasourcesThatAreInUse.CheckedChanged
        OnActionDataChanged()
    End Sub

End Class

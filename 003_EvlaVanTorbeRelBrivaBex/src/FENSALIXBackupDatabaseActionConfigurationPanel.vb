''' <summary>
''' Edits a database backup action, which holds a database name and a backup path. Initialise first
''' renames FENSALIXDatabaseActionData to FENSALIXBackupDatabaseActionData in the stored ActionData
''' text, so the base Initialise receives the renamed text. It then fills the database combo with a
''' lookup built from the database table, system databases included, keyed on the logical database
''' name column, and disables the combo when the panel is read-only. Base Initialise runs in the
''' Finally block, so it still runs when the database load fails, and the exception is rethrown
''' afterwards. The two copy methods map the combo value and the path text, and a change to either
''' control calls OnActionDataChanged.
''' </summary>
Public Class FENSALIXBackupDatabaseActionConfigurationPanel
    Inherits CCCbaseActionConfigurationPanel(Of TorbeRel.VallaDor.FENSALIXBackupDatabaseActionData)


    Public Overrides Sub Initialise(ByVal TaskStepRow As TorbeRel.VallaDor.FENSALIX_Task_ConfiguredTask_StepRow)

        If Len(TaskStepRow.ActionData) > 0 Then 'Are there any old backup task with this class name, if so change to new name
            TaskStepRow.ActionData = TaskStepRow.ActionData.Replace("FENSALIXDatabaseActionData", "FENSALIXBackupDatabaseActionData")
        End If

        Try
            Dim databaseTable As TorbeRel.VallaDor.FENSALIX_DatabaseDataTable = TorbeRel.VallaDor.FENSALIXObjectFactory.CreateObject(Of TorbeRel.VallaDor.FENSALIX_DatabaseDataTable)(Me)
            databaseTable.LoadWithSystemDatabases()
            Dim databaseDataView As TorbeRel.VallaDor.FENSALIXDataViewDataSet = TorbeRel.VallaDor.FENSALIXDataViewDataSet.CreateDataViewDefault(databaseTable)
            Dim databaseLookup As TorbeRel.VallaDor.FENSALIXLookup = New TorbeRel.VallaDor.FENSALIXLookup(databaseTable, databaseDataView, databaseTable.LogicalDatabaseNameColumn)

            cboDatabase.Lookup = databaseLookup

            'Set readonly aspects
            cboDatabase.Enabled = Not IsPanelReadonly

        Catch ex As Exception
            Throw
        Finally
            MyBase.Initialise(TaskStepRow)
        End Try

    End Sub


    Protected Overrides Sub CopyValuesFromActionDataIntoControls()
        cboDatabase.SelectedValue = ActionData.DatabaseName
        txtBackupPath.Text = ActionData.BackupPath
    End Sub

    Protected Overrides Sub CopyValuesFromControlsIntoActionData()
        ActionData.DatabaseName = cboDatabase.Value
        ActionData.BackupPath = txtBackupPath.Text
    End Sub


    Private Sub cboDatabase_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDatabase.SelectedValueChanged, txtBackupPath.TextChanged
        OnActionDataChanged()
    End Sub

End Class

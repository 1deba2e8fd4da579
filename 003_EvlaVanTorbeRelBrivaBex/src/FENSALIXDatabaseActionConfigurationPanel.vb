' Lets the user choose which database a database action uses. Initialise builds a lookup over the
' database table loaded with system databases and binds it to the database combo. The two copy
' methods move the database name between ActionData and the combo. Any change of selection raises
' OnActionDataChanged.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXDatabaseActionConfigurationPanel

    Inherits CCCbaseActionConfigurationPanel(Of FENSALIXDatabaseActionData)

    Public Overrides Sub Initialise(ByVal TaskStepRow As FENSALIX_Task_ConfiguredTask_StepRow)
        Dim aDatabaseTable As FENSALIX_DatabaseDataTable
        Dim aDataView As FENSALIXDataViewDataSet
        Dim aLookup As FENSALIXLookup

        MyBase.Initialise(TaskStepRow)

        ' Select all the FENSALIX Project Databases for the Database Name combo
        aDatabaseTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DatabaseDataTable)(Me)
        ' The view built next has no column filters, so the combo lists every row this call loads.
        aDatabaseTable.LoadWithSystemDatabases()
        aDataView = FENSALIXDataViewDataSet.CreateDataViewDefault(aDatabaseTable)

        aLookup = New FENSALIXLookup(aDatabaseTable, aDataView, aDatabaseTable.LogicalDatabaseNameColumn)
        Me.cboDatabase.Lookup = aLookup

        Me.cboDatabase.Enabled = (Not IsPanelReadonly)
    End Sub

    Protected Overrides Sub CopyValuesFromActionDataIntoControls()
        Me.cboDatabase.SelectedValue = ActionData.DatabaseName
    End Sub

    Protected Overrides Sub CopyValuesFromControlsIntoActionData()
        ' Reads the combo's Value rather than SelectedValue, and converts it to a String before
        ' storing it.
        ActionData.DatabaseName = FENSALIXDataTypeConverter.Convert(Of String)(Me.cboDatabase.Value)
    End Sub

    Private Sub cboDatabase_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboDatabase.SelectedValueChanged
        Me.OnActionDataChanged()
    End Sub
End Class

' Shows system values in two grids built over separate tables of the same type, one filtered to
' rows with IsFixed True and the other to IsFixed False. On load, both grids get a dedicated
' delete command. Adding, deleting and the button panel are then limited on the fixed grid to the
' development environment, and after that each grid is bound to its filtered view. After binding,
' and again each time the fixed grid loads, its values are overwritten from the metadata system
' values. Default-value handlers stamp IsFixed and IsEditable on new rows so each new row matches
' the filter of the grid that created it.
Imports Common = EvlaVan.TorbeRel.VallaDor

Public Class TorbeRelValuesList
    Private Sub SetupDeveloperOnlyOptions()
        ' The environment check is read once and drives all five settings below, so each of them
        ' is either all on or all off together.
        Dim EvlaVanProgrammerIsActive As Boolean = Common.FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment

        'Ensure that only FENSALIX programmers can add/edit/delete system values:
        Me.grdSystemValues.NewRecordCommand.IsEnabled = EvlaVanProgrammerIsActive
        Me.grdSystemValues.NewRecordCommand.IsVisible = EvlaVanProgrammerIsActive

        Me.grdSystemValues.DeleteCommand.IsEnabled = EvlaVanProgrammerIsActive
        Me.grdSystemValues.DeleteCommand.IsVisible = EvlaVanProgrammerIsActive

        Me.grdSystemValues.ShowButtonsPanel = EvlaVanProgrammerIsActive
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)

        ' The delete commands must be assigned before SetupDeveloperOnlyOptions runs, because that
        ' method sets IsEnabled and IsVisible on DeleteCommand. Reversing the order would put
        ' those flags on the command that is about to be replaced.
        Me.grdSystemValues.DeleteCommand = Common.FENSALIXObjectFactory.CreateObject(Of TorbeRelValueDeleteCommand)
        Me.grdUserValues.DeleteCommand = Common.FENSALIXObjectFactory.CreateObject(Of TorbeRelValueDeleteCommand)

        SetupDeveloperOnlyOptions()

        'Setup system values:
        Dim DT As Common.CCC_Reference_SystemValueDataTable = Common.FENSALIXObjectFactory.CreateObject(Of Common.CCC_Reference_SystemValueDataTable)(Me)
        Dim DV As Common.FENSALIXDataViewDataSet = Common.FENSALIXDataViewDataSet.CreateDataView(DT)
        DV.Columns.EnsureColumnsAreSelected(True _
                                          , False _
                                          , {DT.SystemValueIDColumn _
                                                    , DT.SystemValueNameColumn _
                                                    , DT.SystemValueColumn _
                                                    , DT.IsEditableColumn})
        ' The IsCAF column is added with a False first argument, unlike the True used for the four
        ' display columns above.
        DV.Columns.EnsureColumnIsSelected(False _
                                        , False _
                                        , DT.IsCAFColumn)
        ' This filter matches the IsFixed True set in grdSystemValues_CustomDefaultValues, so rows
        ' added here stay visible in this grid.
        DV.Filters.SetColumnFilter(DT.IsFixedColumn, True)
        Me.grdSystemValues.SetDataSource(DT, DV)
        'Replace values from CAF where it's done on a Pack Document
        grdSystemValues_GridRefreshed(grdSystemValues, New EventArgs)

        Dim DTUserValues As Common.CCC_Reference_SystemValueDataTable = Common.FENSALIXObjectFactory.CreateObject(Of Common.CCC_Reference_SystemValueDataTable)(Me)
        ' The user-values view is built with CreateDataViewDefault, whereas the fixed grid's view
        ' uses CreateDataView.
        Dim DVUserValues As Common.FENSALIXDataViewDataSet = Common.FENSALIXDataViewDataSet.CreateDataViewDefault(DTUserValues)
        DVUserValues.Columns.EnsureColumnsAreSelected(True _
                                          , False _
                                          , {DT.SystemValueIDColumn _
                                                    , DT.SystemValueNameColumn _
                                                    , DT.SystemValueColumn})
        DVUserValues.Columns.EnsureColumnIsSelected(False _
                                        , False _
                                        , DT.IsCAFColumn)
        ' This filter matches the IsFixed False set in grdUserValues_CustomDefaultValues, so the
        ' two grids split the rows between them.
        DVUserValues.Filters.SetColumnFilter(DT.IsFixedColumn, False)
        Me.grdUserValues.SetDataSource(DTUserValues, DVUserValues)
    End Sub

    ''' <summary>
    ''' Runs on every GridLoaded of the fixed grid, and OnLoad also calls it once directly right
    ''' after SetDataSource.
    ''' </summary>
    Private Sub grdSystemValues_GridRefreshed(sender As Object, e As System.EventArgs) Handles grdSystemValues.GridLoaded
        'Use values from CAF where data was captured there (For multi-genre and whitelabel scenarios):
        UpdateWithValues(Me.grdSystemValues.DataTable)
    End Sub

    Private Sub UpdateWithValues(ByVal SystemValues As Common.CCC_Reference_SystemValueDataTable)
        ' The metadata table is fetched once per call, and each grid row is then matched to it by
        ' SystemValueID.
        Dim CAF As Common.CCC_Reference_SystemValueDataTable = Common.CCCMetaData.GetSystemValues(Nothing)

        ' Rows with no match in the metadata keep their loaded value. For example, a row whose ID
        ' is present there with a different value takes that value, and a row whose ID is absent
        ' is left untouched.
        For Each SV As Common.CCC_Reference_SystemValueRow In SystemValues.Select
            Dim CAFValue As Common.CCC_Reference_SystemValueRow = CAF.FindBySystemValueID(SV.SystemValueID)

            If CAFValue IsNot Nothing Then
                'If the individual system value is captured from CAF, set the value from there:
                SV.SystemValue = CAFValue.SystemValue
            End If
        Next
    End Sub

    Private Sub grdSystemValues_CustomDefaultValues(sender As Object, e As FENSALIXDataRowEventArgs) Handles grdSystemValues.CustomDefaultValues
        Dim DR As Common.CCC_Reference_SystemValueRow = e.Row
        ' New fixed rows start as not editable, which matches the IsEditable column shown only in
        ' this grid.
        DR.IsFixed = True
        DR.IsEditable = False
    End Sub

    Private Sub grdUserValues_CustomDefaultValues(sender As Object, e As FENSALIXDataRowEventArgs) Handles grdUserValues.CustomDefaultValues
        Dim DR As Common.CCC_Reference_SystemValueRow = e.Row
        ' New user rows are editable and non-fixed, so they pass the IsFixed False filter of the
        ' user grid.
        DR.IsFixed = False
        DR.IsEditable = True
    End Sub
End Class

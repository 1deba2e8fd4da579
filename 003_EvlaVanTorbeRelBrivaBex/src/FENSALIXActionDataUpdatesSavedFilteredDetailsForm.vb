' A details form for a saved action-with-filter record that links a data update action and a data
' view to one data source. Initialise must supply the source table before the base form loads a
' row, and new rows take that table's DataSourceID. Two buttons open modal child forms, built from
' the same source table, to create a new update action or a new filter view. When a child form
' reports a save or OK, the matching drop-down is reloaded and set to the new record's ID.
Imports EvlaVan.TorbeRel.VallaDor
Partial Public Class FENSALIXActionDataUpdatesSavedFilteredDetailsForm
    Inherits CCCbaseDetailsForm

    ''' <summary>
    ''' Set only by Initialise and read by every later step, so it stays Nothing until then.
    ''' </summary>
    Private m_tblDataSource As FENSALIXDataTable

    Public Sub Initialise(ByVal DataSource As FENSALIXDataTable)
        m_tblDataSource = DataSource
    End Sub
    Public Overrides Sub InitialiseFormForDataRowCore(ByVal Row As Object, ByVal MakeFieldsReadOnly As Boolean)
        ' Without the table, the ID copy below and both button handlers would have no source to
        ' read.
        FENSALIXCheck.CheckCondition(m_tblDataSource IsNot Nothing, " Initialise must be run first")
        If FormDataMode = FormDataMode.NewRecord Then
            ' Only new records are stamped, so existing rows keep their stored DataSourceID. This
            ' happens before the base call, so the base initialisation already sees the ID.
            CType(Row, FENSALIX_ActionWithFilterRow).DataSourceID = m_tblDataSource.DataSourceID
        End If
        MyBase.InitialiseFormForDataRowCore(Row, MakeFieldsReadOnly)
    End Sub

    Private Sub btnNewAction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewAction.Click
        'must have a data source. this is all done by the previous form, settings
        Dim objActionData As FENSALIXActionDataUpdateDataSet = FENSALIXObjectFactory.CreateObject(Of FENSALIXActionDataUpdateDataSet)()
        objActionData.InitialiseDataAction(m_tblDataSource.DataSourceDefinition)

        Dim objAction As FENSALIXDataUpdateAction = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataUpdateAction)(Me)
        objAction.Initialise(objActionData, Nothing, False)

        Dim objDataSet As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(m_tblDataSource)
        objDataSet.Columns.AddAllColumns(False, False)
        ' Held in a WithEvents field so that OnActionSaved below can update the drop-down.
        m_frmActionDataUpdates = New FENSALIXActionDataUpdatesForm
        m_frmActionDataUpdates.Initialise(Nothing, objAction, m_tblDataSource, objDataSet, "", True, False, False, False, False, True)
        FENSALIXFormOpener.OpenFormModal(m_frmActionDataUpdates, FindForm)
    End Sub

    Private WithEvents m_frmFENSALIXDataViewSettings As FENSALIXDataViewSettings

    Private WithEvents m_frmActionDataUpdates As FENSALIXActionDataUpdatesForm

    Private Sub btnNewFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewFilter.Click
        Dim objDataSet As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(m_tblDataSource)
        m_frmFENSALIXDataViewSettings = New FENSALIXDataViewSettings
        m_frmFENSALIXDataViewSettings.Initialise(objDataSet, "", True, False, False, False, False, False, True, Nothing, False, False, False)
        ' The shared view option is chosen only if the settings form enabled it, and the default
        ' view is then refreshed to match.
        If m_frmFENSALIXDataViewSettings.optViewSettingsShared.Enabled = True Then
            m_frmFENSALIXDataViewSettings.optViewSettingsShared.Checked = True
            m_frmFENSALIXDataViewSettings.UpdateDefaultView()
        End If
        FENSALIXFormOpener.OpenFormModal(m_frmFENSALIXDataViewSettings, FindForm)
    End Sub

    Private Sub m_frmActionDataUpdates_OnActionSaved(ByVal Sender As Object, ByVal e As FENSALIXActionSavedEventArgs) Handles m_frmActionDataUpdates.OnActionSaved
        fldActionDataUpdateID.ReloadDropDownList()
        ' The ID is taken from the first update row of the saved action.
        fldActionDataUpdateID.Value = e.SavedAction.FENSALIX_ActionDataUpdate(0).ActionDataUpdateID
    End Sub

    Private Sub m_frmFENSALIXDataViewSettings_OKCommandExecuted(ByVal sender As System.Object, ByVal e As FENSALIXCommandEventArgs) Handles m_frmFENSALIXDataViewSettings.OKCommandExecuted
        fldDataViewID.ReloadDropDownList()
        fldDataViewID.Value = m_frmFENSALIXDataViewSettings.DataRow.DataViewID
    End Sub
End Class

' Drives the details form's refresh-and-apply action, which syncs a data source's columns from its
' schema, saves through the inherited form apply and, for OLE DB sources, transfers the data
' again. Initialise sets the caption and tooltip to match the source kind. Enablement and
' visibility can be forced by the nullable overrides; when unset they are computed. ExecuteCore
' runs its steps in order: columns are refreshed only while the form has no pending changes, then
' the save runs, then the data refresh runs only if no changes remain after saving.
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.VallaDor.UserDetails


Public Class CCCDataSourceManagerDetailsApplyCommand
    Inherits CCCFormApplyCommand

#Region "Properties"

    Private m_blnIsVisibleOverride As Boolean?
    Private m_blnIsEnabledOverride As Boolean?

    Protected Friend Overrides Sub Initialise(ByVal Table As CCCDataTable, ByVal DataEntryForm As ICCCCommandOwner)
        MyBase.Initialise(Table, DataEntryForm)

        If Me.DataEntryForm.IsOLEDB Then
            SetProperties("Refresh Columns && Data", "Synchronise data source columns from the database. Also refreshes the data.", Nothing, Keys.R Or Keys.Control Or Keys.Alt)
        Else
            SetProperties("Refresh Columns", "Synchronise data source columns from the database based on the Table, View or SQL query you have entered.", Nothing, Keys.R Or Keys.Control Or Keys.Alt)
        End If
    End Sub

    Public Property IsVisibleOverride() As Boolean?
        Get
            Return m_blnIsVisibleOverride
        End Get
        Set(ByVal value As Boolean?)
            Dim blnHadValue As Boolean = m_blnIsVisibleOverride.HasValue
            m_blnIsVisibleOverride = value
            ' A value raises OnPropertiesChanged. Setting Nothing goes back to the computed
            ' state and raises it only when an override was held before.
            If m_blnIsVisibleOverride.HasValue OrElse blnHadValue Then
                Me.OnPropertiesChanged()
            End If
        End Set
    End Property

    Public Property IsEnabledOverride() As Boolean?
        Get
            Return m_blnIsEnabledOverride
        End Get
        Set(ByVal value As Boolean?)
            Dim blnHadValue As Boolean = m_blnIsEnabledOverride.HasValue
            m_blnIsEnabledOverride = value
            ' Same rule as the visible override: clearing an override that was never set raises no
            ' change notification.
            If m_blnIsEnabledOverride.HasValue OrElse blnHadValue Then
                Me.OnPropertiesChanged()
            End If
        End Set
    End Property

    Public Overrides Function GetIsEnabled() As Boolean
        If IsEnabledOverride.HasValue Then
            Return IsEnabledOverride.Value
        Else
            ' With no override, the result is True only when the base check gives False and the
            ' form reports no pending changes.
            Return Not MyBase.GetIsEnabled AndAlso Not MyBase.DataEntryForm.HasChanges
        End If
    End Function

    Public Overrides Function GetIsVisible() As Boolean
        If IsVisibleOverride.HasValue Then
            Return IsVisibleOverride.Value
        Else
            Return MyBase.GetIsVisible
        End If
    End Function

    Private ReadOnly Property DataEntryForm() As CCCDataSourceManagerDetails
        Get
            Return DirectCast(MyBase.DataEntryForm, CCCDataSourceManagerDetails)
        End Get
    End Property


#End Region

#Region "Updating"

    Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)
        Dim frmParent As Form = ctl.FindForm

        Try
            ' The wait cursor is restored in Finally, so an exception from the refresh or the save
            ' still resets it.
            If Not frmParent Is Nothing Then frmParent.Cursor = Cursors.WaitCursor

            ' Refresh columns first
            If Not MyBase.DataEntryForm.HasChanges Then RefreshColumns()

            ' Now save them
            MyBase.ExecuteCore(ctl)

            ' Finally, refresh all local data...
            If Me.DataEntryForm.IsOLEDB AndAlso Not MyBase.DataEntryForm.HasChanges Then
                ' HasChanges is read again after the save, so the OLE DB transfer is skipped when
                ' the save left changes pending.
                RefreshData()
            End If
        Finally
            If Not frmParent Is Nothing Then frmParent.Cursor = Cursors.Default
        End Try
    End Sub

    Public Sub RefreshColumns()
        ' The columns grid is set up and its data load awaited before any schema is read.
        Me.DataEntryForm.grdColumns.EnsureGridIsSetup(True)
        Me.DataEntryForm.grdColumns.WaitForDataToLoad()

        ' The schema source depends on the object type. Standard reads the named object from the
        ' data source's database. SQLText derives it from the stored SQL. Other types use the OLE
        ' DB file path and password when that feature is on. Otherwise the method exits with the
        ' columns left unchanged.
        Dim objSchema As CCCDatabaseSchemaDataSet = Nothing
        If Me.DataEntryForm.DataSourceObjectType = DataSourceObjectType.Standard Then
            Dim objConnectionInfo As CCCDatabaseConnectInfo = CCC_DatabaseDataTable.GetDBInfo(Me.DataEntryForm.DataRow.DatabaseName)
            objSchema = CCCDatabaseSchemaLibrary.GetInstance.GetSchema(objConnectionInfo, Me.DataEntryForm.DataRow.DataSourceName, False)
        ElseIf Me.DataEntryForm.DataSourceObjectType = DataSourceObjectType.SQLText Then
            objSchema = CCCDatabaseSchemaLibrary.GetInstance.GetSchemaFromSQLText(Me.DataEntryForm.DataRow.SQLText, Me.DataEntryForm.DataRow.DataSourceName)

        ElseIf CCCFeatures.AllowOLEDBDataSources Then
            objSchema = CCCDataSourceDataSet.GetSchemaForOLEDBDataSource(CCCDataSourceDataSet.CreateOLEDBConnectionType(Me.DataEntryForm.DataRow.DataSourceObjectType.Value, Me.DataEntryForm.DataRow.OLEDBFilePath, Me.DataEntryForm.DataRow.OLEDBPassword), Me.DataEntryForm.DataRow)
        Else
            Exit Sub
        End If

        CCCMetaDataLibrary.UpdateDataSourceColumns(Me.DataEntryForm.DataRow, objSchema)
    End Sub

    Private Sub RefreshData()
        Dim objDataSource As CCCDataSourceDataSet = CCCMetaData.GetDataSource(Me.DataEntryForm.DataRow.DataSourceID.GetValueOrDefault())
        ' When the data source is not found, no transfer is attempted.
        If Not objDataSource Is Nothing Then
            Debug.Print("Running refresh data OLEDB before saving at " & Now.ToLongTimeString)
            objDataSource.TransferOLEDBDataToDatabaseIfNecessary(True)
        End If
    End Sub

#End Region

End Class

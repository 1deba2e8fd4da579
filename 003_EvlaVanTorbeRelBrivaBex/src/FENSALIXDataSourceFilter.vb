' Shows a caption and a text summary of the filter on one data view, and lets the user open either
' a browse grid or a view-settings dialog on that view. Initialise must be called first: it stores
' the data source ID and view, builds a default view from the data source metadata when none is
' passed, then fills the filter text and caption. Both dialogs open modally, and their
' DataViewChanged events go through one handler that re-raises the event to this control's
' listeners and refreshes the filter text. Setting UseADONETFiltering turns off the advanced
' filter options in both dialogs.
Imports System.ComponentModel
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXDataSourceFilter

    Public Event DataViewChanged As FENSALIXViewForReportChangedEventArgs.FENSALIXViewForReportChangedEventHandler

    ''' <summary>
    ''' Stays Nothing if Initialise got none and the data source lookup finds nothing, in which case
    ''' both buttons return without opening anything.
    ''' </summary>
    Private m_dstDataSourceDataView As FENSALIXDataViewDataSet
    Private m_DataSourceID As Guid
    Private m_CaptionOverride As String

    ''' <summary>
    ''' Each click creates a new dialog and stores it here, replacing the previous one.
    ''' </summary>
    Private m_frmBrowseData As FENSALIXBrowseDataTable
    Private m_frmViewSettings As FENSALIXDataViewSettings

    <Browsable(False)> Public ReadOnly Property DataSourceDataView() As FENSALIXDataViewDataSet
        Get
            Return m_dstDataSourceDataView
        End Get
    End Property

    <Browsable(False)> Public ReadOnly Property DataSourceID() As Guid
        Get
            Return m_DataSourceID
        End Get
    End Property

    Public Overridable Sub Initialise(guidDataSourceID As Guid, dstDataViewDataSet As FENSALIXDataViewDataSet)

        ' The ID must be stored before CreateDataSourceView runs, because that method looks up the
        ' data source by this ID.
        m_DataSourceID = guidDataSourceID
        m_dstDataSourceDataView = dstDataViewDataSet

        If DataSourceDataView Is Nothing Then
            CreateDataSourceView()
        End If

        SetupDataViewControls()
        SetupCaption()

        Me.btnDataSourceViewBuilder.Image = BrivaBexResourcesLibrary.ViewSettings
        Me.btnBrowseDataSource.Image = BrivaBexResourcesLibrary.Grid

    End Sub

    Public Property CaptionOverride() As String
        Get
            Return m_CaptionOverride
        End Get
        Set(value As String)
            ' Setting the property refreshes the group caption straight away, so it can be changed
            ' after Initialise.
            m_CaptionOverride = value
            SetupCaption()
        End Set
    End Property

    <DefaultValue(False)> Public Property UseADONETFiltering() As Boolean

    <DefaultValue(False)> Public Property HideNoneUserFilter() As Boolean

    Private Sub SetupCaption()

        ' Len returns 0 for Nothing as well as for "", so both give the default caption.
        If Len(m_CaptionOverride) = 0 Then
            Me.grpDataSource.Text = "Data Source Filter"
        Else
            Me.grpDataSource.Text = m_CaptionOverride
        End If

    End Sub

    Private Sub btnBrowseDataSource_Click(sender As Object, e As System.EventArgs) Handles btnBrowseDataSource.Click

        If FENSALIXBlankLibrary.IsBlank(DataSourceDataView) Then
            Exit Sub
        End If

        BrowseData(DataSourceDataView)

    End Sub

    Private Sub BrowseData(DataView As FENSALIXDataViewDataSet)

        ' The column list on the shared view is replaced with the defaults on every browse, before
        ' validation, so any earlier column choice is lost.
        DataView.Columns.Clear()
        'Set up the data rpt browse form for the data rpt (We've only ever brought back everything).
        DataView.Columns.AddDefaultColumns()

        Dim BRL As FENSALIXBrokenRulesList = DataView.Validate

        ' On failure the message is anchored to the browse button and no browse form is created.
        If BRL.IsAllValid = False Then
            FENSALIXMessagePresentation.ShowValidationMessage(BRL, Me.ParentForm, Me.btnBrowseDataSource)
            Exit Sub
        End If

        m_frmBrowseData = FENSALIXObjectFactory.CreateObject(Of FENSALIXBrowseDataTable)(Me)

        ' With UseADONETFiltering True this passes False, so the browse form offers no advanced
        ' filter.
        Dim IncludeAdvancedFilter As Boolean = Not (Me.UseADONETFiltering)

        m_frmBrowseData.Initialise(FENSALIXMetaData.FindDataSource(DataSourceID),
                                   DataView,
                                   False,
                                   True,
                                   False,
                                   True,
                                   False,
                                   IncludeAdvancedFilter)


        RemoveHandler m_frmBrowseData.DataViewChanged, AddressOf ViewsChangedHandler
        AddHandler m_frmBrowseData.DataViewChanged, AddressOf ViewsChangedHandler

        ' The call is modal, so change events arrive through ViewsChangedHandler while the form is
        ' open, before this method returns.
        FENSALIXFormOpener.OpenFormModal(m_frmBrowseData, Me.FindForm())

    End Sub

    Private Sub btnDataSourceViewBuilder_Click(sender As Object, e As System.EventArgs) Handles btnDataSourceViewBuilder.Click

        If FENSALIXBlankLibrary.IsBlank(DataSourceDataView) Then
            Exit Sub
        End If

        BuildView(DataSourceDataView)

    End Sub

    Private Sub BuildView(view As FENSALIXDataViewDataSet)

        Dim strDescription As String = Nothing

        'Set the caption
        Dim dstDataSource As FENSALIXDataSourceDataSet = view.GetDataSourceDefinition

        If Not dstDataSource Is Nothing Then
            ' If the view has no data source definition, the description stays Nothing and is
            ' passed to the settings dialog as is.
            strDescription = "Data Source: " & dstDataSource.DataSourceRow.Caption
        End If

        'As we bring our own DataView, we must hook up the create and control dataview changed events
        m_frmViewSettings = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataViewSettings)(Me)


        Dim IncludeAdvancedFilter As Boolean = Not (Me.UseADONETFiltering)

        m_frmViewSettings.Initialise(view,
                                     strDescription,
                                     True,
                                     False,
                                     False,
                                     False,
                                     False,
                                     False,
                                     False, Nothing,
                                     IncludeAdvancedFilter,
                                     False, IncludeAdvancedFilter)

        RemoveHandler m_frmViewSettings.DataViewChanged, AddressOf ViewsChangedHandler
        AddHandler m_frmViewSettings.DataViewChanged, AddressOf ViewsChangedHandler

        FENSALIXFormOpener.OpenFormModal(m_frmViewSettings, Me.FindForm())
    End Sub


    Private Sub ViewsChangedHandler(sender As Object, e As FENSALIXViewForReportChangedEventArgs)
        ' Listeners are told of the change before the filter text is rebuilt from the view.
        RaiseEvent DataViewChanged(sender, e)
        SetupDataViewControls()
    End Sub

    Protected Overridable Sub SetupDataViewControls()

        Dim dv As FENSALIXDataViewDataSet = DataSourceDataView

        ' With no view, the filter box is cleared instead of calling GetFilterDescription on
        ' Nothing.
        If dv Is Nothing Then
            Me.txtDataSourceFilter.Text = ""
            Exit Sub
        End If

        Me.txtDataSourceFilter.Text = GetDataSourceFilterDescription(dv)

    End Sub

    Protected Overridable Function GetDataSourceFilterDescription(dstDataSourceView As FENSALIXDataViewDataSet) As String
        ' The flag is inverted: the default HideNoneUserFilter of False passes True.
        Return dstDataSourceView.GetFilterDescription(Not Me.HideNoneUserFilter)
    End Function

    Private Sub CreateDataSourceView()
        Dim DS As FENSALIXDataSourceDataSet

        DS = FENSALIXMetaData.FindDataSource(Me.DataSourceID)
        ' If the lookup finds nothing, the field keeps the Nothing that Initialise stored.
        If Not DS Is Nothing Then
            m_dstDataSourceDataView = FENSALIXDataViewDataSet.CreateDataView(DS)
        End If

    End Sub

End Class

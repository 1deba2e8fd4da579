' Lets the user choose which linked data source the owning FENSALIXAvailableColumnComboNew lists
' columns from, and switch its list between category order and ascending order.
' InitialiseDataSourcePicker must be called first: it stores the owner that every handler later
' calls into, fills the picker from the owner's main data source and restores the owner's selected
' link. Each later change goes through RefreshList, which reloads the owner's columns and then its
' drop-down list. Handlers check Created, so changes made while the control is still being built
' do not trigger a reload.
Imports EvlaVan.TorbeRel.VallaDor

Partial Public Class FENSALIXAvailableColumnComboNewList

    ''' <summary>
    ''' Stays Nothing until InitialiseDataSourcePicker is called.
    ''' </summary>
    Private m_FENSALIXAvailableColumnComboNew As FENSALIXAvailableColumnComboNew

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        btnAscending.Image = BrivaBexResourcesLibrary.SortAsc
        btnCategories.Image = BrivaBexResourcesLibrary.Categories

        chkShowInvisible.Image = BrivaBexResourcesLibrary.Eye

    End Sub

    Public Sub InitialiseDataSourcePicker(ByVal AvailableColumnComboNew As FENSALIXAvailableColumnComboNew)
        m_FENSALIXAvailableColumnComboNew = AvailableColumnComboNew
        Dim objDataSources As FENSALIXDataSourceDataSet = m_FENSALIXAvailableColumnComboNew.GetMainDataSource
        Dim objDataSourceLinksLookup As FENSALIXLookup = FENSALIXDataSourceDataSet.GetDataSourceLinksLookup(objDataSources)
        cboDataSourcePicker.Lookup = objDataSourceLinksLookup
        ' The picker is enabled only when the main data source has at least one link and the owner
        ' allows linked sources, so with zero links it stays disabled even when linking is
        ' allowed.
        If objDataSources.Links.Count > 0 AndAlso
           m_FENSALIXAvailableColumnComboNew.AllowLinkedDataSources Then
            cboDataSourcePicker.Enabled = True
        Else
            cboDataSourcePicker.Enabled = False

        End If
        ' Selecting the owner's current link after the lookup is assigned keeps the picker in step
        ' with the owner.
        cboDataSourcePicker.SelectedValue = m_FENSALIXAvailableColumnComboNew.SelectedLinkID
    End Sub

    Private Sub RefreshList()
        m_FENSALIXAvailableColumnComboNew.LoadColumnsForSelectedDataSource()
        m_FENSALIXAvailableColumnComboNew.LoadDropDownList(True, False)
    End Sub

    Private Sub cboDataSourcePicker_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDataSourcePicker.SelectedValueChanged
        If Me.Created Then
            ' The owner's link is updated before the reload, so the reload runs against the newly
            ' selected link.
            m_FENSALIXAvailableColumnComboNew.SelectedLink = cboDataSourcePicker.GetSelectedRow(Of VallaDor.FENSALIX_DataSource_LinkRow)()
            ' The flag stays True only while the reload runs, and Finally clears it even when
            ' RefreshList throws and the exception is rethrown.
            m_FENSALIXAvailableColumnComboNew.m_IsChangingDataSource = True
            Try
                RefreshList()
            Catch ex As Exception
                Throw
            Finally
                m_FENSALIXAvailableColumnComboNew.m_IsChangingDataSource = False
            End Try
        End If
    End Sub

    Private Sub chkShowInvisible_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowInvisible.CheckedChanged
        If Me.Created Then RefreshList()
    End Sub

    ''' <summary>
    ''' The state is held by the buttons themselves: btnCategories is disabled while category mode
    ''' is on and btnAscending while it is off, so only the button for the other mode can be
    ''' clicked.
    ''' </summary>
    Public Property ChooseByCategory As Boolean
        Get
            Return Not btnCategories.Enabled
        End Get
        Set(ByVal Value As Boolean)
            btnCategories.Enabled = Not Value
            btnAscending.Enabled = Value
            If Me.Created Then
                RefreshList()
            End If
        End Set
    End Property

    Private Sub btnAscending_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAscending.Click
        ChooseByCategory = False
    End Sub

    Private Sub btnCategories_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCategories.Click
        ChooseByCategory = True
    End Sub
End Class

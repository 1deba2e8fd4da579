' Drives one wizard step that edits the import behaviour of a file import definition held in the
' first ImportDefinition row of the wizard's dataset. On forward arrival the combo is refilled and
' the row is read into the controls. On forward validation the choices are checked and written
' back. The optional list of behaviours a user may switch between is kept as a comma-separated
' string in AllowedImportBehaviours. The available and selected grids are filtered from that
' string, and the allocate control rewrites it before the grids are rebuilt from it.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXImportDefinitionBuilderStep_ImportBehaviour

#Region " Inherited Wizard Overrides "

    Protected Overrides Sub OnWizardStepInitialised(ByVal sender As Object, ByVal e As EventArgs)

        MyBase.OnWizardStepInitialised(sender, e)

        ' Links the two grids to the allocate control so that moving rows between them raises
        ' AllocateUnallocate, which is handled further down.
        Me.FensalixAllocateUnallocateBehaviour.SetAvailableAllocatedGrids(Me.grdAvailable, Me.grdSelected, True, True)

    End Sub

#End Region

#Region " Convenient Pointers "

    ''' <summary>
    ''' Narrows the base wizard to the import-definition wizard; DirectCast throws
    ''' InvalidCastException if this step is hosted by any other wizard type.
    ''' </summary>
    Public ReadOnly Property MyWizard() As ICCCImportDefinitionBuilderWizard
        Get
            Return DirectCast(MyBase.MyWizard, ICCCImportDefinitionBuilderWizard)
        End Get
    End Property

    Public ReadOnly Property MyImportDefinition() As FENSALIXFileImportDefinitionDataSet
        Get
            Return MyWizard.ImportDefinition
        End Get
    End Property

    ''' <summary>
    ''' A blank stored value comes back as String.Empty rather than a null or DBNull, so callers can
    ''' use Contains, Split and Replace on it without checks.
    ''' </summary>
    Private ReadOnly Property AllowedImportBehaviours() As String
        Get
            If FENSALIXBlankLibrary.IsBlank(MyImportDefinition.ImportDefinition(0).AllowedImportBehaviours) Then
                Return String.Empty
            Else
                Return MyImportDefinition.ImportDefinition(0).AllowedImportBehaviours.ToString()
            End If
        End Get
    End Property

#End Region

#Region " Inherited Wizard Overrides "

    Protected Overrides Sub OnWizardArriveAtStep(ByVal sender As Object, ByVal e As WizardArgs)
        MyBase.OnWizardArriveAtStep(sender, e)

        ' Ad hoc imports never offer preview, so the option is hidden on every arrival, whichever
        ' way the user navigated.
        If MyWizard.IsAdHocImportWizard Then Me.chkAllowPreview.Visible = False

        ' The handler is detached while ReadData sets the checkbox; otherwise that assignment
        ' would fire CheckedChanged, overwrite the stored allowed list and reload the grids in the
        ' middle of loading.
        RemoveHandler Me.chkAllowUserToChangeImportBehaviour.CheckedChanged, AddressOf chkAllowUserToChangeImportBehaviour_CheckedChanged

        ' Going back to this step keeps whatever the controls already show; only forward arrival
        ' reloads from the dataset.
        If e.Direction = NavigationDirection.Forward Then
            SetupCombos()
            ReadData()
        End If

        AddHandler Me.chkAllowUserToChangeImportBehaviour.CheckedChanged, AddressOf chkAllowUserToChangeImportBehaviour_CheckedChanged

    End Sub

    Protected Overrides Sub OnWizardValidateStep(ByVal sender As Object, ByVal e As WizardArgs)

        MyBase.OnWizardValidateStep(sender, e)

        Dim Rules As New FENSALIXBrokenRulesList
        ' Checks run only when moving forward, so the user can always step back without fixing
        ' this page.
        If e.Direction = NavigationDirection.Forward Then

            ValidateNotBlank(Me.cboImportBehaviour.SelectedValue, CCCStringLibrary.ChangeNameToFriendlyName(FENSALIX_FileImportDefinitionDataTable.ImportBehaviourColumnName), EnforcementLevel.StrictEnforcement, Rules)

            If Rules.IsAllValid Then
                Dim CurrentlySelectedImportBehaviour As ImportBehaviour = FENSALIXDataTypeConverter.Convert(Of ImportBehaviour)(Me.cboImportBehaviour.SelectedValue)
                ' The check is a substring test against the comma-separated string, e.g. with
                ' allowed "UpdateWhereExists,OverwriteWhereExists" and UpdateWhereExists chosen,
                ' Contains finds it and no rule is added.
                If Me.chkAllowUserToChangeImportBehaviour.Checked AndAlso Not Me.AllowedImportBehaviours.Contains(CurrentlySelectedImportBehaviour.ToString) Then
                    Rules.Add(String.Format("The selected import behaviour '{0}' must be in the selected import behaviour list.", CurrentlySelectedImportBehaviour.ToString))
                End If

                ValidateImportBehaviour(Rules, CurrentlySelectedImportBehaviour, Me.AllowedImportBehaviours)
            End If

            ' Batching and preview may be combined only when the definition reports that temp
            ' tables are used; a null from ShouldUseTempTables counts as false.
            If Me.chkImportInBatches.Checked AndAlso Me.chkAllowPreview.Checked AndAlso (Not MyImportDefinition.ShouldUseTempTables().GetValueOrDefault()) Then
                Rules.Add("The data sources that will be imported into do not support both the Importing in Batches and Previewing the Data before saving options at the same time, please choose one or the other.")
            End If

            ' Nothing is written to the dataset unless every rule passed, so a failed step leaves
            ' the stored definition as it was.
            If Rules.IsAllValid Then
                StoreData()
            Else
                e.BrokenRules.AddRange(Rules)
            End If
        End If
    End Sub

    Private Sub ReadData()

        With MyImportDefinition.ImportDefinition(0)
            ' Nullable fields in the row are read with If(value, False), so a null stored flag
            ' shows as unchecked.
            Me.chkAllowUserToChangeImportBehaviour.Checked = If(.AllowUserToChangeImportBehaviour, False)
            ' A missing behaviour selects the third combo item. A stored value is used directly as
            ' a list position, so the order of items added in SetupCombos must match the enum's
            ' values.
            If .ImportBehaviour Is Nothing Then
                Me.cboImportBehaviour.SelectedIndex = 2
            Else
                Me.cboImportBehaviour.SelectedIndex = .ImportBehaviour
            End If
            Me.chkAllowPreview.Checked = If(.AllowUserToPreviewData, False)
            Me.chkImportInBatches.Checked = If(.ImportDataInBatches, False)
            Me.SetupBehavioursControls()

            ' When users may not change the behaviour, the grids get the dummy filter instead of
            ' the stored list.
            LoadGrids(Not .AllowUserToChangeImportBehaviour.GetValueOrDefault())
        End With

    End Sub

    Private Sub StoreData()
        With MyImportDefinition.ImportDefinition(0)
            .ImportBehaviour = FENSALIXDataTypeConverter.Convert(Of ImportBehaviour)(Me.cboImportBehaviour.SelectedValue)
            .AllowUserToPreviewData = Me.chkAllowPreview.Checked
            .ImportDataInBatches = Me.chkImportInBatches.Checked
            .AllowUserToChangeImportBehaviour = Me.chkAllowUserToChangeImportBehaviour.Checked
            ' Switching the option off also discards the stored allowed list, so a stale list
            ' cannot remain on the definition.
            If Not Me.chkAllowUserToChangeImportBehaviour.Checked Then .AllowedImportBehaviours = Nothing
        End With
    End Sub

#End Region

#Region " Import Behaviour Combos "

    Private Sub SetupCombos()
        Me.cboImportBehaviour.Items.Clear()
        ' The combo is cleared first so repeated forward arrivals do not add the enum items twice.
        FENSALIXJanusGridExLibrary.AddItemsFromEnum(Me.cboImportBehaviour, GetType(ImportBehaviour), True)
    End Sub

    Private m_tblBehaviour As FENSALIX_Reference_ImportBehaviourDataTable

    ''' <summary>
    ''' The reference table is fetched once on first use and cached in m_tblBehaviour for later
    ''' description lookups.
    ''' </summary>
    Private ReadOnly Property ImportBehaviourTable() As FENSALIX_Reference_ImportBehaviourDataTable
        Get
            If m_tblBehaviour Is Nothing Then m_tblBehaviour = FENSALIXMetaData.GetImportBehaviours()
            Return m_tblBehaviour
        End Get
    End Property

    Private Sub cboImportBehaviour_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboImportBehaviour.SelectedValueChanged
        If Me.cboImportBehaviour.SelectedValue IsNot Nothing Then
            UpdateBehaviourDescription()
        Else
            Me.txtBehaviourDescription.Text = ""
        End If
    End Sub

    Private Sub UpdateBehaviourDescription()
        ' The selected value is turned back into its enum name because the reference table is
        ' keyed by that name, not by the numeric value.
        Dim importBehaviour As String = FENSALIXDataTypeConverter.GetEnumFromValue(GetType(ImportBehaviour), Me.cboImportBehaviour.SelectedValue).ToString
        Dim ibRow As FENSALIX_Reference_ImportBehaviourRow = ImportBehaviourTable.FindByImportBehaviour(importBehaviour)

        If ibRow IsNot Nothing Then
            If Me.chkAllowUserToChangeImportBehaviour.Checked = False Then
                Me.txtBehaviourDescription.Text = ibRow.Description
            Else
                ' When user changes are allowed, the description gets a second line naming the
                ' allowed behaviours taken from the stored string.
                Me.txtBehaviourDescription.Text = ibRow.Description & ControlChars.NewLine & String.Format("The Import Behaviour is allowed to be changed by the user and the allowed behaviours are: {0}", GetAllowedBehaviourDescription())
            End If
        Else
            Me.txtBehaviourDescription.Text = ""
        End If
    End Sub

#End Region

#Region " Grids "
    Private m_SelectedBehaviours As FENSALIXDataTable
    Private m_AvailableBehaviours As FENSALIXDataTable
    Private Sub LoadGrids()
        LoadGrids(False)
    End Sub

    ''' <summary>
    ''' Both grids get fresh tables on every call. The selected grid shows only names in
    ''' AllowedImportBehaviours, and the available grid shows every other name. With no stored list,
    ''' the available grid is left unfiltered and so lists all behaviours.
    ''' </summary>
    Private Sub LoadGrids(ByVal ShouldLoadDummyData As Boolean)
        m_SelectedBehaviours = FENSALIX_FileImportDefinitionDataTable.GetImportBehaviourDatatable
        m_AvailableBehaviours = FENSALIX_FileImportDefinitionDataTable.GetImportBehaviourDatatable

        Dim ImportBehaviourColumnName As String = FENSALIX_FileImportDefinitionDataTable.ImportBehaviourColumnName

        Dim SelectedView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(m_SelectedBehaviours)
        SelectedView.Columns.AddAllColumns(False, False)
        SelectedView.Columns.EnsureColumnIsSelected(True, False, m_SelectedBehaviours.Columns("Description"))

        ' With ShouldLoadDummyData set, or nothing allowed yet, the selected grid is filtered on
        ' the value "N/A" instead of a name list.
        If ShouldLoadDummyData OrElse FENSALIXBlankLibrary.IsBlank(Me.AllowedImportBehaviours) Then
            SelectedView.Filters.SetColumnFilter(m_SelectedBehaviours.Columns(ImportBehaviourColumnName), "N/A")
        Else
            ' The stored list "A,B" becomes "'A','B'" for the in-list filter; the available grid
            ' below uses the same list with not-in-list, so the two grids are complementary.
            Dim BehaviourList As String = UpdateImportBehavioursToFilterList(Me.AllowedImportBehaviours)
            SelectedView.Filters.SetColumnFilter(m_SelectedBehaviours.Columns(ImportBehaviourColumnName), BehaviourList, FilterOperator.OperatorInList)
        End If

        SelectedView.Columns.FindByDataViewColumnName("Description").Caption = "Selected " & CCCStringLibrary.ChangeNameToFriendlyName(ImportBehaviourColumnName)
        Me.grdSelected.SetDataSource(m_SelectedBehaviours, SelectedView)

        Dim AvailableView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(m_AvailableBehaviours)
        AvailableView.Columns.AddAllColumns(False, False)
        AvailableView.Columns.EnsureColumnIsSelected(True, False, m_AvailableBehaviours.Columns("Description"))

        ' Only the dummy case filters the available grid on "N/A"; when the list is blank, this
        ' view gets no filter at all.
        If ShouldLoadDummyData Then
            AvailableView.Filters.SetColumnFilter(m_AvailableBehaviours.Columns(ImportBehaviourColumnName), "N/A")

        ElseIf Not FENSALIXBlankLibrary.IsBlank(Me.AllowedImportBehaviours) Then
            Dim BehaviourList As String = UpdateImportBehavioursToFilterList(Me.AllowedImportBehaviours)
            AvailableView.Filters.SetColumnFilter(m_AvailableBehaviours.Columns(ImportBehaviourColumnName), BehaviourList, FilterOperator.OperatorNotInList)
        End If

        AvailableView.Columns.FindByDataViewColumnName("Description").Caption = "Available " & CCCStringLibrary.ChangeNameToFriendlyName(ImportBehaviourColumnName)
        Me.grdAvailable.SetDataSource(m_AvailableBehaviours, AvailableView)

    End Sub

    ''' <summary>
    ''' For each live, non-ignored line format, a uniqueness check applies unless the chosen
    ''' behaviour is UpdateWhereExists. It also applies when users may switch to any other allowed
    ''' behaviour. If that line format's fields have no unique column, a rule is added for the
    ''' chosen behaviour. A second rule is added naming the other allowed behaviours that need a
    ''' unique column.
    ''' </summary>
    Private Sub ValidateImportBehaviour(ByVal rules As FENSALIXBrokenRulesList, ByVal CurrentlySelectedImportBehaviour As ImportBehaviour, ByVal AllowedBehaviours As String)

        For Each lineformat As FENSALIX_FileImportDefinition_LineFormatRow In MyImportDefinition.LineFormats
            Dim ShouldValidateBaseImportBehaviour As Boolean = False

            ' Deleted rows are skipped first, because reading IgnoreLine on a deleted DataRow
            ' would throw.
            If lineformat.RowState = DataRowState.Deleted Then Continue For
            If lineformat.IgnoreLine Then Continue For

            Select Case CurrentlySelectedImportBehaviour
                Case ImportBehaviour.UpdateWhereExists, ImportBehaviour.UpdateWhereExists
                Case Else
                    ShouldValidateBaseImportBehaviour = True
            End Select

            Dim RestrictedImportBehaviours As New ArrayList
            ' Every allowed name other than UpdateWhereExists is collected here and also switches
            ' the check on, even when the chosen behaviour alone would not.
            If Me.chkAllowUserToChangeImportBehaviour.Checked AndAlso Not FENSALIXBlankLibrary.IsBlank(Me.AllowedImportBehaviours) Then
                'First create arraylist of behaviours that should be checked for uniqueness
                For Each behaviour As String In Me.AllowedImportBehaviours.Split(","c)
                    Select Case behaviour
                        Case ImportBehaviour.UpdateWhereExists.ToString, ImportBehaviour.UpdateWhereExists.ToString
                        Case Else
                            RestrictedImportBehaviours.Add(behaviour)
                            ShouldValidateBaseImportBehaviour = True
                    End Select
                Next
            End If

            If ShouldValidateBaseImportBehaviour Then
                Dim UniqueColCount As Integer = 0
                For Each fielddef As FENSALIX_FileImportDefinition_FieldRow In Me.MyImportDefinition.Fields.SelectOrderedForLineFormat(lineformat.FileImportDefinitionLineFormatID.Value)
                    If fielddef.IsOneOfUniqueFields Then UniqueColCount += 1
                Next

                If UniqueColCount = 0 Then
                    rules.Add("When using the Import Behaviour Type: " & CCCStringLibrary.ChangeNameToFriendlyName(CurrentlySelectedImportBehaviour.ToString) & ", at least 1 column must be defined as being unique. (Import Destination '" & lineformat.Description & "')")

                    If RestrictedImportBehaviours.Count > 0 Then
                        Dim FriendlyBehaviours As String = String.Empty
                        ' Joins the friendly names with ", " and no trailing separator, e.g. two
                        ' names give "X, Y".
                        For i As Integer = 0 To RestrictedImportBehaviours.Count - 1
                            If i = RestrictedImportBehaviours.Count - 1 Then
                                FriendlyBehaviours &= CCCStringLibrary.ChangeNameToFriendlyName(RestrictedImportBehaviours(i).ToString)
                            Else
                                FriendlyBehaviours &= String.Format("{0}, ", CCCStringLibrary.ChangeNameToFriendlyName(RestrictedImportBehaviours(i).ToString))
                            End If
                        Next
                        rules.Add("When allowing user to change the Import Behaviour Type(s): " & FriendlyBehaviours & ", at least 1 column must be defined as being unique. (Import Destination '" & lineformat.Description & "')")
                    End If
                End If
            End If
        Next

    End Sub

#End Region

#Region " Allocate Unallocate Behaviour "

    Private Sub FensalixAllocateUnallocateBehaviour_AllocateUnallocate(sender As Object, e As FENSALIXAllocateUnallocate.FENSALIXAllocateUnallocateEventArgs) Handles FensalixAllocateUnallocateBehaviour.AllocateUnallocate
        ' The new allowed list is built from the grids' current rows before LoadGrids replaces
        ' their data sources, so this order must stay.
        UpdateBehaviours(e.Direction)

        LoadGrids()
        UpdateBehaviourDescription()
    End Sub

    Private Sub UpdateBehaviours(Direction As FENSALIXDataSetLibrary.CCCMoveAllocatedRows)
        MyImportDefinition.ImportDefinition(0).AllowedImportBehaviours = GetAllowedImportBehaviours(Direction)
    End Sub

    ''' <summary>
    ''' Ad hoc wizards hide the allowed-behaviour controls and stretch the description box to fill
    ''' the group box, anchored on all sides. Otherwise the grids and the allocate control are
    ''' enabled only while user changes are allowed.
    ''' </summary>
    Private Sub SetupBehavioursControls()

        If MyWizard.IsAdHocImportWizard Then
            Me.chkAllowUserToChangeImportBehaviour.Visible = False
            Me.chkAllowUserToChangeImportBehaviour.Enabled = False
            Me.tlpBehaviour.Visible = False

            Me.txtBehaviourDescription.Location = New Point(6, 47)
            Me.txtBehaviourDescription.Size = New Size(Me.grpImportBehaviour.Size.Width - 12, Me.grpImportBehaviour.Size.Height - 53)
            Me.txtBehaviourDescription.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        Else
            Dim EnableAllowedBehaviours As Boolean = Me.chkAllowUserToChangeImportBehaviour.Checked
            Me.grdAvailable.Enabled = EnableAllowedBehaviours
            Me.grdSelected.Enabled = EnableAllowedBehaviours
            Me.FensalixAllocateUnallocateBehaviour.Enabled = EnableAllowedBehaviours
        End If

    End Sub

    Private Sub chkAllowUserToChangeImportBehaviour_CheckedChanged(sender As Object, e As EventArgs)

        SetupBehavioursControls()

        ' Turning the option on seeds the allowed list with just the current combo behaviour, so
        ' the membership check in validation passes until the user edits the list.
        If Me.chkAllowUserToChangeImportBehaviour.Checked AndAlso Not FENSALIXBlankLibrary.IsBlank(Me.cboImportBehaviour.SelectedValue) Then
            MyImportDefinition.ImportDefinition(0).AllowedImportBehaviours = FENSALIXDataTypeConverter.Convert(Of ImportBehaviour)(Me.cboImportBehaviour.SelectedValue).ToString
        End If

        LoadGrids(Not Me.chkAllowUserToChangeImportBehaviour.Checked)
        UpdateBehaviourDescription()
    End Sub

    ''' <summary>
    ''' Allocation takes every row showing in the selected grid and adds the highlighted rows of the
    ''' available grid. Unallocation takes the selected grid's rows and removes those highlighted
    ''' there. Each name is wrapped as 'Name', so Replace removes only whole entries. Example: shown
    ''' A and B with A highlighted gives "'A','B',", then "'B',", and after stripping quotes and the
    ''' last comma, "B".
    ''' </summary>
    Private Function GetAllowedImportBehaviours(ByVal Direction As FENSALIXDataSetLibrary.CCCMoveAllocatedRows) As String
        Dim AllowedBehaviours As String = String.Empty
        Dim ImportBehaviourColumn As String = FENSALIX_FileImportDefinitionDataTable.ImportBehaviourColumnName

        If Direction = FENSALIXDataSetLibrary.CCCMoveAllocatedRows.AllocateSelectedRow Then

            For Each selectedImportBehaviour As FENSALIXDataRow In Me.grdSelected.DataTable.Select(Me.grdSelected.DataView)
                AllowedBehaviours &= String.Format("'{0}',", selectedImportBehaviour(ImportBehaviourColumn).ToString)
            Next

            For Each availableImportBehaviour As FENSALIXDataRow In Me.grdAvailable.SelectedRows
                AllowedBehaviours &= String.Format("'{0}',", availableImportBehaviour(ImportBehaviourColumn).ToString)
            Next
        Else
            For Each selectedImportBehaviour As FENSALIXDataRow In Me.grdSelected.DataTable.Select(Me.grdSelected.DataView)
                AllowedBehaviours &= String.Format("'{0}',", selectedImportBehaviour(ImportBehaviourColumn).ToString)
            Next

            For Each selectedImportBehaviour As FENSALIXDataRow In Me.grdSelected.SelectedRows
                AllowedBehaviours = AllowedBehaviours.Replace(String.Format("'{0}',", selectedImportBehaviour(ImportBehaviourColumn).ToString), "")
            Next
        End If

        AllowedBehaviours = AllowedBehaviours.Replace("'", "")
        ' An empty result is returned as is, because LastIndexOf would return -1 and Remove(-1)
        ' would throw.
        If FENSALIXBlankLibrary.IsBlank(AllowedBehaviours) Then
            Return AllowedBehaviours
        Else
            Return AllowedBehaviours.Remove(AllowedBehaviours.LastIndexOf(","))
        End If

    End Function

    Private Function UpdateImportBehavioursToFilterList(strList As String) As String
        '   "'UpdateWhereExists','OverwriteWhereExists'"
        Return String.Format("'{0}'", strList.Replace(",", "','"))
    End Function

    Private Function UpdateImportBehavioursToDataList(strList As String) As String
        '   "UpdateWhereExists,OverwriteWhereExists"
        Return strList.Replace("'", "")
    End Function

    Private Function GetAllowedBehaviourDescription() As String
        ' The whole comma-separated string is passed to the friendly-name conversion in one call,
        ' not item by item.
        Return CCCStringLibrary.ChangeNameToFriendlyName(MyImportDefinition.ImportDefinition(0).AllowedImportBehaviours)
    End Function

#End Region


End Class

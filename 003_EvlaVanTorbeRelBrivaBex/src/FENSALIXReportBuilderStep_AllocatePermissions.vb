' This wizard step is where the user names a report or message, sets its tooltip, categories and
' fixed/sample flags, and chooses which permission groups may Open or Edit it. SetupGridsInit runs
' once at initialisation: it builds the permission dataset and binds both allocated grids to its
' GroupObjectAction table. Each forward arrival enables or disables the Edit controls and calls
' LoadGrids, which fills the available-group grids. The allocate/unallocate handlers add or delete
' GroupObjectAction rows and reload. StoreData copies field values into the report row on cancel,
' validation and toolbar commands. Leaving the step drops Edit rows for fixed reports and hands
' the dataset to the wizard.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXReportBuilderStep_AllocatePermissions
  Inherits FENSALIXBaseReportBuilderWizardStep

  ''' <summary>
  ''' The designer controls are built first, so the code-created toolbar is added after them and can
  ''' be brought to the front.
  ''' </summary>
  Public Sub New()
    MyBase.New()
    InitializeComponent()
    CreateReportToolbar()
  End Sub

#Region "Zero Data Functionality"

  ''' <summary>
  ''' The Edit table is a copy of the Open table, so each available grid has its own rows and view
  ''' filter. Both are fetched once in LoadGrids and reused on every reload.
  ''' </summary>
  Private m_tblAvailablePermissionGroupsOpen As FENSALIX_Permission_GroupDataTable
  Private m_tblAvailablePermissionGroupsEdit As FENSALIX_Permission_GroupDataTable
  ''' <summary>
  ''' Holds the permissions being edited for this report. It is created once in SetupGridsInit and
  ''' passed to the wizard in OnWizardLeaveStep.
  ''' </summary>
  Private m_dstReportPermissions As FENSALIXPermissionObjectDataSet
  ''' <summary>
  ''' Stops the wizard's ReportPermissions rows from being added again. LoadGrids runs on every
  ''' forward arrival, allocate, unallocate and child form close.
  ''' </summary>
  Private m_blnPermissionsInitialized As Boolean
#End Region

  Friend WithEvents FensalixReportToolbar1 As FENSALIXReportToolbar

  Public Sub CreateReportToolbar()
    FensalixReportToolbar1 = FENSALIXObjectFactory.CreateObject(Of FENSALIXReportToolbar)()
    ' Anchored bottom-right at a fixed location, so it stays in that corner when the step is
    ' resized.
    FensalixReportToolbar1.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
    FensalixReportToolbar1.AutoSize = True
    FensalixReportToolbar1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    FensalixReportToolbar1.BackColor = Color.Transparent
    FensalixReportToolbar1.Font = New Drawing.Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
    FensalixReportToolbar1.IsLinkedReport = False
    FensalixReportToolbar1.Location = New Point(186, 389)
    FensalixReportToolbar1.MyContext = Nothing
    FensalixReportToolbar1.Name = "FensalixReportToolbar1"
    FensalixReportToolbar1.Size = New Size(506, 32)
    FensalixReportToolbar1.TabIndex = 8
    Me.Controls.Add(FensalixReportToolbar1)
    ' Brought to the front so it draws over any designer control it overlaps.
    FensalixReportToolbar1.BringToFront()
  End Sub

  Protected Overrides Sub OnWizardStepInitialised(sender As Object, e As EventArgs)
    MyBase.OnWizardStepInitialised(sender, e)

    ' Grid binding happens once here rather than on each arrival. It needs MyReportDefinition to
    ' be available at initialisation.
    SetupGridsInit()
  End Sub


  Public WriteOnly Property ShowPreviewButton As Boolean
    Set(value As Boolean)
      ' Only hides or shows the whole toolbar; there is no getter.
      FensalixReportToolbar1.Visible = value
    End Set
  End Property


  Private ReadOnly Property IsReplacementReport As Boolean
    Get
      ' A report that replaces another carries the ID it replaces. Such a report keeps a locked
      ' name and may end with "(Replacement)".
      Return MyReportDefinition.Report(0).ReportIDToReplace.HasValue
    End Get
  End Property

  Private ReadOnly Property IsMessage As Boolean
    Get
      ' A null IsMessage counts as False, so the row is then treated as a report.
      Return MyReportDefinition.Report(0).IsMessage.GetValueOrDefault()
    End Get
  End Property

  Private ReadOnly Property NeedsEditPermission As Boolean
    Get
      ' Reads the field's current value rather than the stored row, so toggling the checkbox takes
      ' effect before StoreData runs.
      Return Not FENSALIXDataTypeConverter.Convert(Of Boolean)(fldIsFixed.Value)
    End Get
  End Property

  Protected Overrides Sub OnWizardArriveAtStep(sender As Object, e As WizardArgs)
    MyWizard.SetTextBasedOnWizardTypeFromControl(Me)


    If IsMessage Then
      fldReportName.CaptionOverride = "Message Name"
    End If

    ' Arriving backwards skips these calls, so the grids keep the state they had when the user
    ' moved on.
    If e.Direction = NavigationDirection.Forward Then
      SetupGrids()
      LoadGrids()
    End If

    Dim objIsolatedReportDefinition As FENSALIXReportDataSet
    ' The copy takes the criteria reordering and AcceptChanges below. Without it, AcceptChanges
    ' would clear the pending changes of the real definition.
    objIsolatedReportDefinition = MyReportDefinition.Copy()

    objIsolatedReportDefinition.Criteria.UpdateEffectiveCriteriaOrder(objIsolatedReportDefinition.CriteriaLinks)
    objIsolatedReportDefinition.AcceptChanges() ' Prevents user getting the prompt: Save changes before refreshing details?

    '' Set up toolbar to handle criteria etc.
    FensalixReportToolbar1.InitialiseWithReportViews(objIsolatedReportDefinition.InitialiseAndSetupCriteria(Nothing, Nothing, True), True)
    MyReportDefinition.UpdateIncludesSubreport()
    ' Each field is bound to its column in the wizard's DataRow and then given that row's current
    ' value.
    fldReportName.InitialiseControl(MyWizard.DataRow.Table.ReportNameColumn, False, MyWizard.DataRow)
    fldReportName.Value = MyWizard.DataRow.ReportName

    If IsReplacementReport Then
      ' A replacement report cannot be renamed here; validation also relies on this to permit the
      ' "(Replacement)" suffix.
      fldReportName.IsReadOnlyOverride = True
    End If

    fldReportTooltip.InitialiseControl(MyWizard.DataRow.Table.TooltipColumn, False, MyWizard.DataRow)
    fldReportTooltip.Value = MyWizard.DataRow.Tooltip
    fldCategories.InitialiseControl(MyWizard.DataRow.Table.CategoriesColumn, False, MyWizard.DataRow)
    fldCategories.Value = MyWizard.DataRow.Categories

    fldIsFixed.InitialiseControl(MyWizard.DataRow.Table.IsFixedColumn, False, MyWizard.DataRow)
    fldIsFixed.Value = MyWizard.DataRow.IsFixed
    ' The fixed and sample flags are visible only in a development environment. StoreData still
    ' writes their values back in every environment.
    fldIsFixed.Visible = FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment

    fldIsSample.InitialiseControl(MyWizard.DataRow.Table.IsSampleReportColumn, False, MyWizard.DataRow)
    fldIsSample.Value = MyWizard.DataRow.IsSampleReport
    fldIsSample.Visible = FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment

    fldReportName.Focus()

  End Sub


  Protected Overrides Sub OnWizardCancelStep(sender As Object, e As WizardArgs)
    ' Even on cancel the field values are written into the report row.
    StoreData()
  End Sub


  Protected Overridable Sub SetupGridsInit()

    ' The dataset is created only on the first call; later calls rebind the grids to the same
    ' instance.
    If m_dstReportPermissions Is Nothing Then
      m_dstReportPermissions = New FENSALIXPermissionObjectDataSet
      ' A newly added report has nothing stored yet. Its tables are marked as loaded and given an
      ' Open and an Edit object action, keyed by report name and typed "Message" or "Report". An
      ' existing report loads its permissions instead.
      If MyReportDefinition.Report(0).RowState = DataRowState.Added Then
        m_dstReportPermissions.ObjectAction.HasLoadedData = True
        m_dstReportPermissions.GroupObjectAction.HasLoadedData = True
        If Me.IsMessage Then
          m_dstReportPermissions.ObjectAction.AddRow(MyReportDefinition.Report(0).ReportName, "Message", "Open")
          m_dstReportPermissions.ObjectAction.AddRow(MyReportDefinition.Report(0).ReportName, "Message", "Edit")
        Else
          m_dstReportPermissions.ObjectAction.AddRow(MyReportDefinition.Report(0).ReportName, "Report", "Open")
          m_dstReportPermissions.ObjectAction.AddRow(MyReportDefinition.Report(0).ReportName, "Report", "Edit")
        End If
      Else
        m_dstReportPermissions.LoadForReport(MyReportDefinition, IsMessage)
      End If

    End If

    With Me.grdReportPermissionsOpen2
      ' Both allocated grids show the same GroupObjectAction table. Each view is filtered on
      ' ActionName, so one table holds Open and Edit assignments side by side.
      Dim viwOpen As FENSALIXDataViewDataSet = .GetView(m_dstReportPermissions.GroupObjectAction)
      viwOpen.Columns.EnsureColumnsAreSelected(True, False, m_dstReportPermissions.GroupObjectAction.GroupNameColumn)
      viwOpen.Filters.SetColumnFilter(m_dstReportPermissions.GroupObjectAction.ActionNameColumn, "Open")
      .SetDataSource(m_dstReportPermissions.GroupObjectAction, viwOpen)
    End With

    With Me.grdReportPermissionsEdit2
      Dim viwEdit As FENSALIXDataViewDataSet = .GetView(m_dstReportPermissions.GroupObjectAction)
      viwEdit.Columns.EnsureColumnsAreSelected(True, False, m_dstReportPermissions.GroupObjectAction.GroupNameColumn)
      viwEdit.Filters.SetColumnFilter(m_dstReportPermissions.GroupObjectAction.ActionNameColumn, "Edit")
      .SetDataSource(m_dstReportPermissions.GroupObjectAction, viwEdit)
    End With

    ' Pairs each available grid with its allocated grid so the allocate control can move the
    ' selected rows between them.
    AllocateUnallocatePermissionsOpen.SetAvailableAllocatedGrids(grdPermissionsOpen, grdReportPermissionsOpen2, True, True)
    AllocateUnallocatePermissionsEdit.SetAvailableAllocatedGrids(grdPermissionsEdit, grdReportPermissionsEdit2, True, True)

  End Sub


  Protected Overridable Sub SetupGrids()
    ' A fixed report needs no Edit permission, so the Edit controls are disabled and their labels
    ' use the read-only colour. Existing Edit rows are only removed in OnWizardLeaveStep.
    grdPermissionsEdit.Enabled = Me.NeedsEditPermission
    grdReportPermissionsEdit2.Enabled = Me.NeedsEditPermission
    AllocateUnallocatePermissionsEdit.Enabled = Me.NeedsEditPermission

    If NeedsEditPermission Then
      lblReportPermissionsEdit.ForeColor = BrivaBexStandardAppearanceLibrary.EditableColourFieldText
      lblPermissionsEdit.ForeColor = BrivaBexStandardAppearanceLibrary.EditableColourFieldText
    Else
      lblReportPermissionsEdit.ForeColor = BrivaBexStandardAppearanceLibrary.ReadOnlyColourFieldText
      lblPermissionsEdit.ForeColor = BrivaBexStandardAppearanceLibrary.ReadOnlyColourFieldText
    End If
  End Sub


  Protected Overridable Sub LoadGrids()
    ' Fetched together, so a missing table on either side refreshes both from the same source.
    If m_tblAvailablePermissionGroupsOpen Is Nothing OrElse m_tblAvailablePermissionGroupsEdit Is Nothing Then
      m_tblAvailablePermissionGroupsOpen = FENSALIXPermissionsLibrary.GetPermissionGroups()
      m_tblAvailablePermissionGroupsEdit = m_tblAvailablePermissionGroupsOpen.Copy
    End If

    Dim viwAvailableGroups As FENSALIXDataViewDataSet
    Dim viwAvailableGroupsEdit As FENSALIXDataViewDataSet

    If MyWizard.ReportPermissions IsNot Nothing Then
      ' Each wizard row is linked to this report's object action by looking up the action ID for
      ' its action name.
      If Not m_blnPermissionsInitialized Then
        For Each objItem As FENSALIX_Permission_GroupObjectActionRow In MyWizard.ReportPermissions.GroupObjectAction
          Dim objAction As Guid? = m_dstReportPermissions.FindSinglePermissionObjectActionIDForActionName(objItem.ActionName)

          m_dstReportPermissions.GroupObjectAction.AddRow(objItem.PermissionGroupID, objItem.GroupName, objAction, objItem.ActionName)
        Next
        m_blnPermissionsInitialized = True
      End If
    End If

    ' Collects the group IDs already allocated to Open; the filter below then hides them from the
    ' Open available grid. For example, with groups A, B and C where only A has Open, the Open
    ' available grid shows B and C while the Edit available grid still shows all three.
    Dim mstrOpen As String = FENSALIXDataSetLibrary.GetListFromColumn(m_dstReportPermissions.GroupObjectAction.PermissionGroupIDColumn, False, m_dstReportPermissions.GroupObjectAction.ActionNameColumn.ColumnName & "='Open'", False)
    ' With no groups allocated, the list is replaced before it is passed to the not-in-list
    ' filter.
    If Len(mstrOpen) = 0 Then mstrOpen = Guid.Empty.ToString
    ' Same as the Open list, but for groups already holding Edit.
    Dim mstrEdit As String = FENSALIXDataSetLibrary.GetListFromColumn(m_dstReportPermissions.GroupObjectAction.PermissionGroupIDColumn, False, m_dstReportPermissions.GroupObjectAction.ActionNameColumn.ColumnName & " ='Edit'", False)
    If Len(mstrEdit) = 0 Then mstrEdit = Guid.Empty.ToString
    viwAvailableGroups = FENSALIXDataViewDataSet.CreateDataView(m_tblAvailablePermissionGroupsOpen)
    viwAvailableGroups.Filters.SetColumnFilter(m_tblAvailablePermissionGroupsOpen.PermissionGroupIDColumn, mstrOpen, FilterOperator.OperatorNotInList)

    viwAvailableGroups.Columns.EnsureColumnIsSelected(True, False, m_tblAvailablePermissionGroupsOpen.GroupNameColumn)
    ' Available groups are listed by name, ascending.
    viwAvailableGroups.SortOrders.SetColumnsSortOrder(SortDirection.Ascending, m_tblAvailablePermissionGroupsOpen.GroupNameColumn)
    Me.grdPermissionsOpen.SetDataSource(m_tblAvailablePermissionGroupsOpen, viwAvailableGroups)

    viwAvailableGroupsEdit = FENSALIXDataViewDataSet.CreateDataView(m_tblAvailablePermissionGroupsEdit)
    viwAvailableGroupsEdit.Filters.SetColumnFilter(m_tblAvailablePermissionGroupsEdit.PermissionGroupIDColumn, mstrEdit, FilterOperator.OperatorNotInList)

    viwAvailableGroupsEdit.Columns.EnsureColumnIsSelected(True, False, m_tblAvailablePermissionGroupsEdit.GroupNameColumn)
    viwAvailableGroupsEdit.SortOrders.SetColumnsSortOrder(SortDirection.Ascending, m_tblAvailablePermissionGroupsEdit.GroupNameColumn)
    Me.grdPermissionsEdit.SetDataSource(m_tblAvailablePermissionGroupsEdit, viwAvailableGroupsEdit)
  End Sub


  ''' <summary>
  ''' Writes the editable fields back into the report row. It runs on cancel, validate and toolbar
  ''' commands, so each path sees the user's latest input.
  ''' </summary>
  Private Sub StoreData()
    Dim drdBaseReport As FENSALIX_ReportRow

    drdBaseReport = MyReportDefinition.ReportRow

    drdBaseReport.ReportName = CStr(fldReportName.Value)
    drdBaseReport.Tooltip = CStr(fldReportTooltip.Value)
    drdBaseReport.Categories = CStr(fldCategories.Value)

    drdBaseReport.IsFixed = FENSALIXDataTypeConverter.Convert(Of Boolean?)(fldIsFixed.Value)
    drdBaseReport.IsSampleReport = FENSALIXDataTypeConverter.Convert(Of Boolean?)(fldIsSample.Value)

    ' Wipe out the table and datasource columns for the chosen type
    If drdBaseReport.ReportSourceID <> TorbeRel.VallaDor.ReportSource.Standard Then
      drdBaseReport.DataSourceID = Guid.Empty
      MyReportDefinition.Columns.Clear()
    End If

    drdBaseReport = Nothing
  End Sub

  Protected Overrides Sub OnWizardValidateStep(sender As Object, e As WizardArgs)
    ' The fields are stored before the direction check, so moving backwards also keeps the edits
    ' but skips validation.
    StoreData()

    If e.Direction = NavigationDirection.Forward Then

      ' First ensure the report name is not Just a zero-length string
      FENSALIXValidationLibrary.ValidateNotBlank(CStr(fldReportName.Value), "Report Name", EnforcementLevel.StrictEnforcement, e.BrokenRules)
      ' The report name must also pass file name validation as well as being non-blank.
      FENSALIXValidationLibrary.ValidateFileName(fldReportName.Value, EnforcementLevel.StrictEnforcement, e.BrokenRules)

      If Not IsReplacementReport Then
        ' The name is trimmed and the suffix compared without regard to case. For example, "Sales
        ' (replacement) " is rejected unless the report is a replacement.
        If Trim(fldReportName.Value).EndsWith("(Replacement)", StringComparison.OrdinalIgnoreCase) Then
          Dim m As String = "reports"
          If IsMessage Then
            m = "messages"
          End If
          e.BrokenRules.Add("Only replacement " & m & " may have a name which ends with the text ""(Replacement)""", EnforcementLevel.StrictEnforcement)
        End If
      End If

      ' This is only a warning, so the user can still continue after confirming.
      If Not DoesHaveEditPermissionsDefined Then
        Dim m As String = "You have specified no Edit permissions for this Report and you do not have permission to edit all reports so will not be able to edit or delete the report if you continue." & vbNewLine &
         "NOTE: AllowEditAllReportsAndMessages is the permission to edit all Reports/Messages."
        e.BrokenRules.Add(m, EnforcementLevel.WarningEnforcement)
      End If


      Dim oReport As FENSALIX_ReportRow = MyReportDefinition.ReportRow
      ' Searches for reports with the same name but a different ID. The name comes from the row
      ' StoreData has just updated.
      If Len(CStr(fldReportName.Value)) > 0 Then
        Dim mdtReportDuplicate As FENSALIX_ReportDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_ReportDataTable)(Me)
        Dim dvwDuplicateReportCheck = FENSALIXDataViewDataSet.CreateDataViewDefault(mdtReportDuplicate)
        'Load any Reports which have the same name as the tested one.
        dvwDuplicateReportCheck.Filters.SetColumnFilter(mdtReportDuplicate.ReportIDColumn, oReport.ReportID, FilterOperator.OperatorNotEquals)
        dvwDuplicateReportCheck.Filters.SetColumnFilter(mdtReportDuplicate.ReportNameColumn, oReport.ReportName, FilterOperator.OperatorEquals)

        mdtReportDuplicate.Load(dvwDuplicateReportCheck)
        If mdtReportDuplicate.Count > 0 Then
          e.BrokenRules.Add("There Is already another Report/Message with the name '" & oReport.ReportName & "' in the system." & vbNewLine &
           "NOTE: Report/Message names must be unique")
        End If
      End If

      ' Data-driven rules run only when no strict rule has failed; warnings alone do not block
      ' them.
      If e.BrokenRules.IsAllValidAllowWarnings Then
        ' Perform any data-driven business rule validation here.
        MyReportDefinition.Report.PerformRowDataDrivenValidation(oReport)
        e.BrokenRules.AppendRules(oReport.BrokenRules)
      End If

    End If
  End Sub


  Protected Overrides Sub OnWizardLeaveStep(sender As Object, e As CancelWizardArgs)
    ' Remove Edit permissions if none is required.
    Dim mlngEditObjectActionID As Guid? = m_dstReportPermissions.FindSinglePermissionObjectActionIDForActionName("Edit")

    ' For a fixed report, the Edit object action and every group row using its ID are deleted
    ' before handing over. Select() returns an array, so deleting inside each loop does not
    ' disturb the enumeration.
    If Not NeedsEditPermission AndAlso mlngEditObjectActionID.HasValue Then

      For Each drw As FENSALIX_Permission_ObjectActionRow In m_dstReportPermissions.ObjectAction.Select().Where(Function(r) r.PermissionObjectActionID.GetValueOrDefault() = mlngEditObjectActionID.GetValueOrDefault())
        drw.Delete()
      Next

      For Each drw As FENSALIX_Permission_GroupObjectActionRow In m_dstReportPermissions.GroupObjectAction.Select().Where(Function(r) r.PermissionObjectActionID.GetValueOrDefault() = mlngEditObjectActionID.GetValueOrDefault())
        drw.Delete()
      Next
    End If

    ' The wizard takes this same dataset instance, including the rows marked deleted above.
    MyWizard.FinalReportPermissionsToSave = m_dstReportPermissions

    MyBase.OnWizardLeaveStep(sender, e)
  End Sub


  Private Sub AllocateUnallocatePermissions_AllocateUnallocateOpen(sender As Object, e As FENSALIXAllocateUnallocate.FENSALIXAllocateUnallocateEventArgs) Handles AllocateUnallocatePermissionsOpen.AllocateUnallocate
    Dim objIDToUse As Guid?

    ' Allocating adds one Open row per selected available group. Unallocating deletes the selected
    ' groups' Open rows by group ID and action name.
    If e.Direction = FENSALIXDataSetLibrary.CCCMoveAllocatedRows.AllocateSelectedRow Then

      objIDToUse = m_dstReportPermissions.FindSinglePermissionObjectActionIDForActionName("Open")
      For Each drwUser As FENSALIX_Permission_GroupRow In Me.grdPermissionsOpen.SelectedRows
        m_dstReportPermissions.GroupObjectAction.AddRow(drwUser.PermissionGroupID, drwUser.GroupName, objIDToUse, "Open")
      Next

    Else

      For Each drwUser As FENSALIX_Permission_GroupObjectActionRow In Me.grdReportPermissionsOpen2.SelectedRows
        m_dstReportPermissions.GroupObjectAction.DeleteRow(drwUser.PermissionGroupID.Value, "Open")
      Next

    End If
    ' Reloading reapplies the not-in-list filter, so moved groups leave the available grid or
    ' return to it.
    LoadGrids()
  End Sub

  Private Sub AllocateUnallocatePermissions_AllocateUnallocateEdit(sender As Object, e As FENSALIXAllocateUnallocate.FENSALIXAllocateUnallocateEventArgs) Handles AllocateUnallocatePermissionsEdit.AllocateUnallocate
    Dim objIDToUse As Guid?

    If e.Direction = FENSALIXDataSetLibrary.CCCMoveAllocatedRows.AllocateSelectedRow Then

      objIDToUse = m_dstReportPermissions.FindSinglePermissionObjectActionIDForActionName("Edit")
      ' If the report has no Edit object action, allocating to Edit adds nothing.
      If objIDToUse.HasValue Then
        For Each drwUser As FENSALIX_Permission_GroupRow In Me.grdPermissionsEdit.SelectedRows
          m_dstReportPermissions.GroupObjectAction.AddRow(drwUser.PermissionGroupID, drwUser.GroupName, objIDToUse, "Edit")
        Next
      End If

    Else

      For Each drwUser As FENSALIX_Permission_GroupObjectActionRow In Me.grdReportPermissionsEdit2.SelectedRows
        m_dstReportPermissions.GroupObjectAction.DeleteRow(drwUser.PermissionGroupID.Value, "Edit")
      Next

    End If
    ' Refreshes the Edit available grid after the change, just as the Open handler does.
    LoadGrids()

  End Sub

  Private Sub grdReportPermissionsOpen2_CreateDetailsForm(sender As Object, e As BrivaBexDetailsFormEventArgs) Handles grdReportPermissionsOpen2.CreateDetailsForm
    ' Group details open read-only on the users tab, so the members can be seen but not changed
    ' from here.
    Dim mfrmDetails As FENSALIXPermissionGroupDetails = FENSALIXObjectFactory.CreateObject(Of FENSALIXPermissionGroupDetails)(Me)
    mfrmDetails.MakeReadOnly = True
    mfrmDetails.tabDetails.SelectedTab = mfrmDetails.pagUsers
    e.DetailsForm = mfrmDetails
  End Sub

  ''' <summary>
  ''' Same read-only group details form as the Open grid, for the Edit grid.
  ''' </summary>
  Private Sub grdReportPermissionsEdit2_CreateDetailsForm(sender As Object, e As BrivaBexDetailsFormEventArgs) Handles grdReportPermissionsEdit2.CreateDetailsForm
    Dim mfrmDetails As FENSALIXPermissionGroupDetails = FENSALIXObjectFactory.CreateObject(Of FENSALIXPermissionGroupDetails)(Me)
    mfrmDetails.MakeReadOnly = True
    mfrmDetails.tabDetails.SelectedTab = mfrmDetails.pagUsers
    e.DetailsForm = mfrmDetails
  End Sub

  Private Sub FensalixReportToolbar1_CommandExecuting(sender As Object, e As FENSALIXCommandCancelEventArgs) Handles FensalixReportToolbar1.CommandExecuting
    ' Toolbar commands work from the stored report row, so fields are written back before the
    ' command runs.
    StoreData()
  End Sub

  Private Sub FENSALIXReportBuilderStep_AllocatePermissions_ChildFormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.ChildFormClosed
    ' A child form may have changed permission groups, so the available grids are rebuilt.
    LoadGrids()
  End Sub

  Private Sub fldIsFixed_ValueChanged(sender As Object, e As EventArgs) Handles fldIsFixed.ValueChanged
    ' Toggling the fixed flag immediately enables or disables the Edit controls.
    SetupGrids()
  End Sub

  Private ReadOnly Property DoesHaveEditPermissionsDefined As Boolean
    Get
      ' A user holding AllowEditAllReportsAndMessages always passes. Anyone else passes only when
      ' at least one group row has the Edit action.
      Dim mblnCanEditAll As Boolean = FENSALIXPermissionsLibrary.DoesUserHavePermission(FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing), "AllowEditAllReportsAndMessages", "Allow", "Action")
      If Not mblnCanEditAll Then
        Return (From c As FENSALIX_Permission_GroupObjectActionRow In m_dstReportPermissions.GroupObjectAction
                Where c.ActionName = "Edit"
                Select c).Count > 0
      Else
        Return True
      End If
    End Get
  End Property
End Class

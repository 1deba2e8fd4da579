' Edits a single data row in a details form: the form gets its row from a grid navigator or
' directly, binds its fields to the row's dataset, tracks user edits, validates, and stores
' changes. InitialiseForm or InitialiseFormForDataRow must run before the form loads, because
' OnLoad throws outside design mode while no table has been set. Initialisation fills m_Row, m_tbl
' and m_dstDataSet, and nearly every later member reads these three fields. Validation and storing
' run inside an execution context created by the public Call wrappers. Toolbar commands live in
' one command list whose events are forwarded to form-level events, and SetupControls re-registers
' them whenever form state changes.
Option Explicit On 
Option Strict On

Imports System.ComponentModel
Imports EvlaVan.TorbeRel.VallaDor

Partial Public Class CCCbaseDetailsForm
    Inherits CCCbaseForm
    Implements ICCCDataEntryForm
    Implements ICCCCommandOwner

#Region "Form status control"

    ''' <summary>
    ''' True only while InitialiseFormForDataRow runs, so overrides and event handlers can tell
    ''' changes made by binding apart from user edits by reading IsInitialisingFormForDataRow.
    ''' </summary>
    Protected m_blnIsInitialisingFormForDataRow As Boolean
    ''' <summary>
    ''' Holds the read-only flag applied at the last initialisation. Fields are reset only when this
    ''' flag changes, and ValidateForm skips its checks while it is True unless
    ''' WillSaveToDatabaseOverride is set. It starts False, so a first editable initialisation does
    ''' not reset fields but a first read-only one does.
    ''' </summary>
    Private m_blnPreviousMakeFieldsReadOnly As Boolean

#End Region


#Region "Initialise Form"

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Clears any accept button, so pressing Enter inside a field does not click a toolbar
        ' button by default.
        Me.AcceptButton = CType(Nothing, System.Windows.Forms.IButtonControl)
    End Sub


    ''' <summary>
    ''' The row is fetched from the navigator first, and then the mode and navigator are stored. As
    ''' a result FormDataMode is already set when InitialiseFormForDataRowCore reads it for the
    ''' caption and the permission check. Only ReadOnlyRecord mode asks for read-only fields here,
    ''' and missing permissions can still force them read-only later.
    ''' </summary>
    Public Overridable Sub InitialiseForm(FormDataMode As FormDataMode, DataGridNavigator As ICCCDataGridNavigator)
        Dim Row As FENSALIXDataRow = DataGridNavigator.GetEditableRow(FormDataMode, Me)
        SetGridNavigator(FormDataMode, DataGridNavigator)
        Dim MakeFieldsReadOnly As Boolean = (FormDataMode = FormDataMode.ReadOnlyRecord)
        InitialiseFormForDataRow(Row, MakeFieldsReadOnly)
    End Sub

    <Browsable(False)>
    Public ReadOnly Property IsInitialisingFormForDataRow As Boolean
        Get
            Return m_blnIsInitialisingFormForDataRow
        End Get
    End Property

    ''' <summary>
    ''' Interface entry point. It raises the initialising flag, runs the core logic inside this
    ''' form's execution context, and then lowers the flag.
    ''' </summary>
    Private Sub InitialiseFormForDataRow(ByVal Row As Object, ByVal MakeFieldsReadOnly As Boolean) Implements ICCCDataEntryForm.InitialiseFormForDataRow
        m_blnIsInitialisingFormForDataRow = True
        Using ctx = CreateExecutionContext()
            InitialiseFormForDataRowCore(Row, MakeFieldsReadOnly)
        End Using
        m_blnIsInitialisingFormForDataRow = False
    End Sub

    ''' <summary>
    ''' When True, ValidateForm still runs its checks even though the fields were made read-only.
    ''' </summary>
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property WillSaveToDatabaseOverride As Boolean

    ''' <summary>
    ''' Order matters: store the row, take its table and dataset, set the caption and recent record,
    ''' scale controls, reset fields if the read-only state changed, bind, load parent data, raise
    ''' FormDataRowChanged, and only then clear the edit flags and refresh commands. The form-level
    ''' edit flags are cleared after binding, so any flag set while binding is discarded. Overrides
    ''' that add steps should keep binding ahead of anything that reads bound values.
    ''' </summary>
    Public Overridable Sub InitialiseFormForDataRowCore(ByVal Row As Object, ByVal MakeFieldsReadOnly As Boolean)
        m_Row = TryCast(Row, FENSALIXDataRow)
        ' Nothing, or a row of any other type, stops initialisation here, before the table or
        ' dataset fields change.
        If m_Row Is Nothing Then Throw New FENSALIXTechnicalException("Row is not a valid type (Should inherit from FENSALIXDataRow)")
        ' Clears related-item state left from a previously shown row, because the same form can be
        ' re-initialised for another row when navigating.
        ResetGetRelatedItems()

        m_tbl = m_Row.Table

        ' DoesUserHavePermissionToEdit reads m_Row, so it must run after m_Row is set. Example:
        ' the mode is EditRecord (ReadOnly False) but the user lacks edit permission, so False Or
        ' (False = False) gives True and the fields become read-only.
        Dim blnCanEditBasedOnDataSourcePermissions = DoesUserHavePermissionToEdit()
        MakeFieldsReadOnly = MakeFieldsReadOnly Or (blnCanEditBasedOnDataSourcePermissions = False)

        ' A table with no dataset is wrapped in a new one. The table's AllowReloadData is copied
        ' onto it because SavesChangesToDatabase reads that flag from the dataset, not from the
        ' table.
        If m_tbl.DataSet IsNot Nothing Then
            m_dstDataSet = m_tbl.DataSet
        Else
            m_dstDataSet = New FENSALIXDataSet
            m_dstDataSet.AllowReloadData = m_tbl.AllowReloadData
            m_dstDataSet.Tables.Add(m_tbl)
        End If


        ' At design time there is no real data, so captions, auto-updated columns and recent
        ' records are only touched at run time.
        If IsDesignTime = False Then
            m_tbl.AllowAutoUpdateColumns = True
            If Me.FormDataMode = FormDataMode.NewRecord Then
                ' Example: with a screen caption of "Customer Details", a new record shows
                ' "Customer Details (New)". An existing row shows its row description in the
                ' brackets instead.
                Me.Text = GetScreenCaption() & " (New)"
            Else
                Me.Text = GetScreenCaption() & " (" & m_Row.GetRowDescription & ")"
                ' A row is recorded as recent only when the form has a context and is not in
                ' new-record mode.
                If ContextType = ContextType.HasContext Then
                    UpdateRecordAsRecentRecord(m_Row)
                End If
            End If
        End If

        'This should be set before any binding
        'is setup, otherwise DecimalPlaces, readonly 
        '...for masked edit boxes,cannot be changed

        BrivaBexStandardAppearanceLibrary.EnsureControlSizeAndFontAreScaled(Me)

        ' Example: the previous flag is False and the new one is True, so the fields are reset and
        ' True is stored. Opening a second read-only row then skips the reset.
        If m_blnPreviousMakeFieldsReadOnly <> MakeFieldsReadOnly Then
            BrivaBexCCCFieldLibrary.ResetFENSALIXFields(Me)
            m_blnPreviousMakeFieldsReadOnly = MakeFieldsReadOnly
        End If

        ' A binding failure is shown to the user instead of being thrown, so the rest of
        ' initialisation still loads extra data and sets up controls.
        Try
            FENSALIXBindingSourceLibrary.SetDatasourceBinding(Me, DataRow, m_dstDataSet, MakeFieldsReadOnly)

        Catch ex As Exception
            FENSALIXMessagePresentation.ShowExceptionMessage(ex, FindForm, Nothing)
        End Try

        ' Must come after binding, because it inspects the binding sources that
        ' SetDatasourceBinding has just attached.
        InitialiseFormLoadExtraDatasetData(m_dstDataSet)

        OnFormDataRowChanged()

        ' A hidden form does not become the current context here; OnVisibleChanged does that when
        ' the form is later shown.
        If Visible Then
            FENSALIXApplicationContext.SetCurrentContext(Me)
        End If

        ' Starts the new row as unedited from the form's point of view. HasUserEditedData can
        ' still be True if the row or dataset itself reports changes.
        m_blnHasUserEditedData = False
        m_blnReloadCurrentRow = False
        ' Refreshes commands and buttons so they match the new row, mode and edit state.
        SetupControls()
    End Sub

    ''' <summary>
    ''' New records need add permission and every other mode needs edit permission, both taken from
    ''' the row's table. It reads m_Row, so calling it before a row is set fails.
    ''' </summary>
    Public Overridable Function DoesUserHavePermissionToEdit() As Boolean
        Dim blnCanEdit As Boolean
        If Me.FormDataMode = FormDataMode.NewRecord Then
            blnCanEdit = m_Row.Table.DoesUserHaveAddPermission
        Else
            blnCanEdit = m_Row.Table.DoesUserHaveEditPermission
        End If
        Return blnCanEdit
    End Function

    ''' <summary>
    ''' Only tables that a binding source shows directly and that still hold no rows are treated as
    ''' open. Parent data is loaded for these tables alone, so bound tables that already have rows
    ''' are not reloaded.
    ''' </summary>
    Public Overridable Sub InitialiseFormLoadExtraDatasetData(DataSet As FENSALIXDataSet)
        'Do we really need to load parent dataset data if not necessary
        'This can cause performance issues
        Dim lstOpenTables As New List(Of DataTable)
        ' Only binding sources bound directly to a FENSALIXDataTable with no rows count as open
        ' tables.
        For Each bind In FENSALIXBindingSourceLibrary.GetBindingSources(Me)
            Dim tbl = TryCast(bind.DataSource, FENSALIXDataTable)
            If tbl IsNot Nothing Then
                If tbl.Rows.Count = 0 Then
                    lstOpenTables.Add(tbl)
                End If
            End If
        Next

        ' With no open tables, the relations are never read and no parent data is loaded.
        If lstOpenTables.Count > 0 Then
            ' The relations are walked from the last in insert order to the first. Every relation
            ' whose parent table is open triggers a load, so a table that is parent to two
            ' relations is loaded once for each.
            Dim rels As DataRelation() = DataSet.GetRelationsInInsertOrder
            For i = rels.Count - 1 To 0 Step -1
                Dim rel = rels(i)
                If lstOpenTables.Contains(rel.ParentTable) Then
                    DataSet.LoadRelatedParentData(rel, Nothing)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Overridable hook, so a derived form can change how a row is recorded as recent or skip it.
    ''' </summary>
    Protected Overridable Sub UpdateRecordAsRecentRecord(Row As FENSALIXDataRow)
        FENSALIXRecentRecordLibrary.AddRecordAsRecent(Row)
    End Sub

    ''' <summary>
    ''' The initialisation check runs before the base load. In design mode controls are set up here,
    ''' because InitialiseForm is never called in the designer.
    ''' </summary>
    Protected Overrides Sub OnLoad(e As System.EventArgs)
        CheckHasBeenInitialised()
        If IsDesignTime Then
            SetupControls()
        End If
        MyBase.OnLoad(e)
    End Sub

    ''' <summary>
    ''' m_tbl is only set by InitialiseFormForDataRowCore, so a form shown at run time without
    ''' initialisation fails at load with this exception.
    ''' </summary>
    Protected Overridable Sub CheckHasBeenInitialised()
        If Me.DesignMode = False And m_tbl Is Nothing Then
            Throw New FENSALIXTechnicalException("Form must be initialised using InitialiseForm() or InitialiseFormForDataRow()")
        End If
    End Sub

    ''' <summary>
    ''' Every time the form is shown it becomes the current application context, and every
    ''' visibility change, shown or hidden, refreshes the enabled state of all commands.
    ''' </summary>
    Protected Overrides Sub OnVisibleChanged(ByVal e As System.EventArgs)
        MyBase.OnVisibleChanged(e)
        If Visible Then
            If Not IsDesignTime Then FENSALIXApplicationContext.SetCurrentContext(Me)
        End If
        m_cmds.RefreshAllCommands()
    End Sub

#End Region


#Region "Events"

    ''' <summary>
    ''' Raised by StoreChangesIfValid after a store succeeds, which happens only when there were
    ''' edits and no ChangesStoring handler cancelled.
    ''' </summary>
    Public Event ChangesStored As EventHandler

    Protected Overridable Sub OnChangesStored()
        RaiseEvent ChangesStored(Me, New EventArgs)
    End Sub

    Public Event FormDataRowChanged As EventHandler Implements ICCCDataEntryForm.FormDataRowChanged

    Protected Overridable Sub OnFormDataRowChanged()
        RaiseEvent FormDataRowChanged(Me, New EventArgs)
    End Sub

    ''' <summary>
    ''' A handler can set Cancel to skip saving. StoreChangesIfValid then returns an empty
    ''' broken-rules list and does not raise ChangesStored.
    ''' </summary>
    Public Event ChangesStoring As System.ComponentModel.CancelEventHandler

    Protected Overridable Sub OnChangesStoring(e As System.ComponentModel.CancelEventArgs)
        RaiseEvent ChangesStoring(Me, e)
    End Sub

    ''' <summary>
    ''' Interface callers reach this event through OnCustomDefaultValues1, so an override of the
    ''' protected raiser also applies to them.
    ''' </summary>
    Public Event CustomDefaultValues As FENSALIXDataRowEventArgs.FENSALIXDataRowEventHandler
    Protected Overridable Sub OnCustomDefaultValues(e As FENSALIXDataRowEventArgs)
        RaiseEvent CustomDefaultValues(Me, e)
    End Sub

    ''' <summary>
    ''' Private interface implementation that forwards to the overridable method, so derived
    ''' overrides are honoured when the form is used through the interface.
    ''' </summary>
    Private Sub OnCustomDefaultValues1(e1 As FENSALIXDataRowEventArgs) Implements ICCCDataEntryForm.OnCustomDefaultValues
        Me.OnCustomDefaultValues(e1)
    End Sub

    ''' <summary>
    ''' Raised for interface callers through OnCreateDataSet1, following the same forwarding pattern
    ''' as CustomDefaultValues.
    ''' </summary>
    Public Event CreateDataSet As FENSALIXCreateDataSetEventArgs.CCCCreateDataSetEventHandler
    Protected Overridable Sub OnCreateDataSet(e As FENSALIXCreateDataSetEventArgs)
        RaiseEvent CreateDataSet(Me, e)
    End Sub

    Private Sub OnCreateDataSet1(e1 As FENSALIXCreateDataSetEventArgs) Implements ICCCDataEntryForm.OnCreateDataSet
        Me.OnCreateDataSet(e1)
    End Sub

    ''' <summary>
    ''' Raised at the end of SetupControls, after the commands have been set up.
    ''' </summary>
    Public Event SetButtons As EventHandler
    Protected Overridable Sub OnSetButtons()
        RaiseEvent SetButtons(Me, New EventArgs)
    End Sub

#End Region

#Region "Form properties"

    ''' <summary>
    ''' Defaults to Auto. Interface callers read it through GetDisplayFullAuditDetailsSetting.
    ''' </summary>
    Private m_DisplayFullAuditDetails As FullAuditDetails = FullAuditDetails.Auto

    ''' <summary>Should audit information be shown? Always, Never, Automatic</summary>
    <Description("If Auto, then audit details are only visible if space on the details form toolbar is sufficient. " &
                 "If Yes then always visible else not visible at all.")>
    <DefaultValue(FullAuditDetails.Auto)>
    Public Property DisplayFullAuditDetails As FullAuditDetails
        Get
            Return m_DisplayFullAuditDetails
        End Get
        Set(value As FullAuditDetails)
            m_DisplayFullAuditDetails = value
        End Set
    End Property

    ''' <summary>Automatically show the detail form's own toolbar</summary>
    <Description("Automatically show a details form toolbar at the bottom of the form")>
    <DefaultValue(True)>
    Public Property ShowDetailsToolbar As Boolean
        Get
            ' With no toolbar the property reads False, and setting it does nothing.
            If DetailsToolbar IsNot Nothing Then
                Return DetailsToolbar.Visible
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            If DetailsToolbar IsNot Nothing Then
                DetailsToolbar.Visible = value
            End If
        End Set
    End Property


    <Description("If False, then 'Apply' button is hidden when in the situations when it would normally show")>
    <DefaultValue(True)>
    Public Property ShowApplyButton As Boolean
        Get
            ' Setting ShowApplyButton, ShowAddAnotherButton or SupportsNavigation reruns
            ' SetupControls, so the command state updates straight away.
            Return m_blnShowApplyButton
        End Get
        Set(value As Boolean)
            m_blnShowApplyButton = value
            SetupControls()
        End Set
    End Property
    Private m_blnShowApplyButton As Boolean = True

    <Description("If False, then 'Add Another' button is hidden when in the situations when it would normally show")>
    <DefaultValue(True)>
    Public Property ShowAddAnotherButton As Boolean
        Get
            Return m_blnShowAddAnotherButton
        End Get
        Set(value As Boolean)
            m_blnShowAddAnotherButton = value
            SetupControls()
        End Set
    End Property
    Private m_blnShowAddAnotherButton As Boolean = True

    ''' <summary>
    ''' Unlike the neighbouring flags, setting this one only stores the value and does not rerun
    ''' SetupControls.
    ''' </summary>
    <DefaultValue(False)>
    Public Property ReloadFormWhenNavigate As Boolean
        Get
            Return m_blnReloadFormWhenNavigate
        End Get
        Set(value As Boolean)
            m_blnReloadFormWhenNavigate = value
        End Set
    End Property

    <DefaultValue(True)>
    Public Property SupportsNavigation As Boolean
        Get
            Return m_blnSupportsNavigation
        End Get
        Set(value As Boolean)
            m_blnSupportsNavigation = value
            ' SetupCommands ANDs this flag into the next and previous record commands, so setting
            ' it False disables both the next time controls are set up.
            SetupControls()
        End Set
    End Property

    Private m_blnReloadFormWhenNavigate As Boolean
    Private m_blnSupportsNavigation As Boolean = True

#End Region


#Region "Form Data Mode"

    ''' <summary>
    ''' Set by SetGridNavigator or by the FormDataMode property. The caption, permission, store,
    ''' context and KeyExistsInDatabase logic all read it.
    ''' </summary>
    Protected m_FormDataMode As FormDataMode
    ''' <summary>Grid navigator inidicates where to go when record added, modified, read or removed</summary>
    Private m_DataGridNavigator As ICCCDataGridNavigator

    Public Overridable Sub SetGridNavigator(FormDataMode As FormDataMode, DataGridNavigator As ICCCDataGridNavigator) Implements ICCCDataEntryForm.SetGridNavigator
        m_DataGridNavigator = DataGridNavigator
        m_FormDataMode = FormDataMode
        ' The navigator's form becomes the calling form. When the navigator is Nothing,
        ' CallingForm keeps its earlier value.
        If DataGridNavigator IsNot Nothing Then CallingForm = DataGridNavigator.FindForm()
    End Sub

    <Browsable(False)>
    Public Property FormDataMode As FormDataMode
        Get
            Return m_FormDataMode
        End Get
        Set(value As FormDataMode)
            m_FormDataMode = value
        End Set
    End Property

    Private ReadOnly Property FormDataMode1 As FormDataMode Implements ICCCDataEntryForm.FormDataMode
        Get
            Return m_FormDataMode
        End Get
    End Property

    ''' <summary>Grid navigator inidicates where to go when record added, modified, read or removed</summary>
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property DataGridNavigator As ICCCDataGridNavigator Implements ICCCDataEntryForm.DataGridNavigator
        Get
            Return m_DataGridNavigator
        End Get
    End Property

    ''' <summary>
    ''' Prefers the caption from the table's data source definition and falls back to the window
    ''' text when there is no table or no definition.
    ''' </summary>
    Protected Overridable Function GetDataCaption() As String
        If DataTable IsNot Nothing AndAlso DataTable.DataSourceDefinitionRow IsNot Nothing Then
            Return DataTable.DataSourceDefinitionRow.Caption
        Else
            Return Me.Text
        End If
    End Function

    Private Function GetDataCaption1() As String Implements ICCCDataEntryForm.GetDataCaption
        Return GetDataCaption()
    End Function

#End Region

#Region "Current Row"

    Private m_Row As FENSALIXDataRow

    ''' <summary>Data row being edited</summary>
    Public Overridable ReadOnly Property DataRow As FENSALIXDataRow Implements ICCCDataEntryForm.DataRow
        Get
            Return Me.m_Row
        End Get
    End Property

    ''' <summary>
    ''' The base form works with FENSALIXDataRow; derived forms can return a more specific row type.
    ''' </summary>
    Public Overridable Function GetRowType() As System.Type
        Return GetType(FENSALIXDataRow)
    End Function

    Private Function FindForm1() As CCCbaseForm Implements ICCCCommandOwner.FindForm
        Return Me
    End Function

    ''' <summary>Gets permissions for fields from the column</summary>
    Protected Overridable Function GetFieldPermissions(Column As FENSALIXDataColumn) As FieldPermissions
        ' Permissions are looked up for the current user name and the given column, so they can
        ' differ per user and per field.
        Dim userName = FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing)
        Return FENSALIXPermissionsLibrary.GetFieldPermissions(userName, Column)
    End Function

    Private Function GetFieldPermissions1(Column As FENSALIXDataColumn) As FieldPermissions Implements ICCCDataEntryForm.GetFieldPermissions
        Return GetFieldPermissions(Column)
    End Function


    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Private ReadOnly Property ScreenID1 As Guid? Implements ICCCDataEntryForm.ScreenID
        Get
            Return ScreenID
        End Get
    End Property

    Public Function GetDisplayFullAuditDetailsSetting() As FullAuditDetails Implements ICCCDataEntryForm.GetDisplayFullAuditDetailsSetting
        Return m_DisplayFullAuditDetails
    End Function

    ''' <summary>
    ''' Shadows the base method without changing its result, so GetRelatedItems1 can reach it
    ''' through this class.
    ''' </summary>
    Protected Shadows Function CallGetRelatedItems() As FENSALIXDataRow()
        Return MyBase.CallGetRelatedItems()
    End Function

    Private Function GetRelatedItems1() As FENSALIXDataRow() Implements ICCCDataEntryForm.GetRelatedItems
        Return Me.CallGetRelatedItems()
    End Function

    ''' <summary>
    ''' Adds the columns needed by this form's bound fields to the view that loads the selected row,
    ''' so the loaded row carries every value the form shows.
    ''' </summary>
    Public Overridable Sub AddColumnsForLoadingRowToEdit(v As FENSALIXDataViewDataSet, SelectedRow As FENSALIXDataRow) Implements ICCCDataEntryForm.AddColumnsForLoadingRowToEdit
        FENSALIXBindingSourceLibrary.AddColumnsToViewNeededByDataBinding(v, Me, SelectedRow)
    End Sub

#End Region

#Region "DataSet"

    ''' <summary>
    ''' Declared WithEvents so the dataset's HasUserEditedDataChanged event can mark the form as
    ''' edited.
    ''' </summary>
    Private WithEvents m_dstDataSet As FENSALIXDataSet

    ''' <summary> Dataset of current row </summary>
    <Category("Data")>
    <Browsable(False)>
    Public Overridable ReadOnly Property DataSet As FENSALIXDataSet
        Get
            Return m_dstDataSet
        End Get
    End Property

    Public Overridable Function GetDataSetType() As System.Type
        Return GetType(FENSALIXDataSet)
    End Function

    Private WithEvents m_tbl As FENSALIXDataTable
    <Category("Data")>
    <Browsable(False)>
    Public ReadOnly Property DataTable As FENSALIXDataTable
        Get
            Return m_tbl
        End Get
    End Property

    Private Sub m_dstDataSet_HasUserEditedDataChanged(sender As Object, e As System.EventArgs) Handles m_dstDataSet.HasUserEditedDataChanged
        ' Edits reported while the form is hidden do not set the form flag. The HasUserEditedData
        ' getter still sees them through the dataset's own flag.
        If Visible Then
            HasUserEditedData = True
        End If
    End Sub

    Private Sub m_table_ColumnChanged(sender As Object, e As System.Data.DataColumnChangeEventArgs) Handles m_tbl.ColumnChanged
        If Visible Then
        End If
    End Sub


#End Region

#Region "ChangesMade"

    ''' <summary> True if the user has edited any data </summary>
    Private m_blnHasUserEditedData As Boolean
    ''' <summary>
    ''' Set through CurrentRowNeedsReloading and cleared at each initialisation.
    ''' </summary>
    Private m_blnReloadCurrentRow As Boolean

    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overridable Property HasUserEditedData As Boolean
        Get
            ' Before initialisation only the form flag counts. After it, a row whose state is not
            ' Unchanged, or a dataset reporting edits, also gives True. Example: form flag False
            ' and row state Modified gives True.
            If m_Row Is Nothing OrElse m_dstDataSet Is Nothing Then
                Return m_blnHasUserEditedData
            Else
                Return m_blnHasUserEditedData _
                  OrElse m_Row.RowState <> DataRowState.Unchanged _
                  OrElse m_dstDataSet.HasUserEditedData
            End If
        End Get
        Set(ByVal value As Boolean)
            ' The setter only changes the form flag; setting False does not clear the row state or
            ' the dataset's flag, so the getter can still return True. SetupControls runs only
            ' when the flag actually changes.
            If value <> m_blnHasUserEditedData Then
                m_blnHasUserEditedData = value
                SetupControls()
            End If
        End Set
    End Property

    Private ReadOnly Property HasChanges As Boolean Implements ICCCDataEntryForm.HasChanges
        Get
            Return HasUserEditedData
        End Get
    End Property


    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overridable Property CurrentRowNeedsReloading As Boolean
        Get
            ' Any unsaved edit also means the row needs reloading. Example: the reload flag is
            ' False but the row is Modified, so the result is True.
            Return m_blnReloadCurrentRow Or HasUserEditedData
        End Get
        Set(value As Boolean)
            m_blnReloadCurrentRow = value
        End Set
    End Property

    Private ReadOnly Property CurrentRowNeedsReloading1 As Boolean Implements ICCCDataEntryForm.CurrentRowNeedsReloading
        Get
            Return Me.CurrentRowNeedsReloading
        End Get
    End Property
    Public Overridable Function SummariseChanges() As String
        ' Returns Nothing before initialisation, when there is no dataset to summarise.
        If m_dstDataSet IsNot Nothing Then
            Return FENSALIXDataSetLibrary.SummariseDataSetChanges(m_dstDataSet)
        Else
            Return Nothing
        End If
    End Function

#End Region

#Region "Saving"

    ' Does the form store changes to database, or to a dataset
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overridable ReadOnly Property SavesChangesToDatabase As Boolean Implements ICCCDataEntryForm.SavesChangesToDatabase
        Get
            ' Saves go straight to the database only when the dataset neither merges into an
            ' original dataset nor allows data reloading. An uninitialised form reports False.
            If m_dstDataSet IsNot Nothing Then
                Return Not m_dstDataSet.ShouldMergeChangesToOriginalDataSet AndAlso Not m_dstDataSet.AllowReloadData
            Else
                Return False
            End If
        End Get
    End Property


#Region "Validation"

    ''' <summary>
    ''' Public wrapper that runs validation inside this form's execution context, which adds the
    ''' form and screen context strings.
    ''' </summary>
    Public Function CallValidateForm() As FENSALIXBrokenRulesList
        Using CreateExecutionContext()
            Return ValidateForm()
        End Using
    End Function

    Private Function ValidateForm1() As FENSALIXBrokenRulesList Implements ICCCDataEntryForm.ValidateForm
        Return Me.CallValidateForm()
    End Function

    ''' <summary>
    ''' The checks run in stages: clear messages, push pending control edits, check required fields,
    ''' and stop there if anything failed. Otherwise decimal ranges, row validation and EndEdit
    ''' follow, and dataset validation runs only when everything is still valid. A read-only form
    ''' returns an empty list unless WillSaveToDatabaseOverride is set.
    ''' </summary>
    Protected Friend Overridable Function ValidateForm() As FENSALIXBrokenRulesList
        Dim brl As New FENSALIXBrokenRulesList()
        FENSALIXMessagePresentation.RemoveAnyMessages()

        If m_blnPreviousMakeFieldsReadOnly = False OrElse WillSaveToDatabaseOverride Then
            ' Throws when the form has no dataset, before any binding edits are written.
            FENSALIXCheck.CheckNotNothing(DataSet, NameOf(DataSet))
            ' Pending control values must reach the row first; otherwise the later checks would
            ' see the old values.
            brl.AppendRules(EnsureDataBindingsAreWritten())
            brl.AppendRules(ValidateIsRequiredFieldOverride())

            If brl.IsAllValid Then
                brl.AppendRules(ValidateDecimalFieldRangeMinMax())

                Me.DataRow.Table.SetValidationAsDone()
                ' Row validation receives the columns the user can edit on this screen, taken from
                ' the editable bound fields.
                brl.AppendRules(Me.DataRow.Table.ValidateRow(Me.DataRow, GetColumnsNotToReload()))
                ' EndEdit commits the row even when row validation added broken rules. Only
                ' dataset validation is then skipped.
                Me.DataRow.EndEdit()


                If brl.IsAllValid Then
                    brl.AppendRules(Me.DataSet.Validate(False, Me.DataRow))
                End If
            End If
        End If
        Return brl
    End Function

    ''' <summary>
    ''' Collects the bound column of every editable field found among the child controls. Fields
    ''' without a bound column are skipped, and if no field is editable the array is empty.
    ''' </summary>
    Protected Function GetColumnsNotToReload() As FENSALIXDataColumn()
        'Get list of columns that are editable on the screen
        Dim lstColumns As New List(Of FENSALIXDataColumn)
        For Each Field In FENSALIXFormLibrary.GetAllChildControls(Of FENSALIXField)(Me, True)
            If Field.IsEditableOverride Then
                If Field.BoundColumn IsNot Nothing Then
                    lstColumns.Add(Field.BoundColumn)
                End If
            End If
        Next

        Return lstColumns.ToArray
    End Function

    ''' <summary>
    ''' Public wrapper that runs the store inside this form's execution context.
    ''' </summary>
    Public Function CallStoreChangesIfValid(ByVal IgnoreDataConflicts As Boolean) As FENSALIXBrokenRulesList
        Using CreateExecutionContext()
            Return StoreChangesIfValid(IgnoreDataConflicts)
        End Using
    End Function

    Private Function StoreChangesIfValid1(ByVal IgnoreDataConflicts As Boolean) As FENSALIXBrokenRulesList Implements ICCCDataEntryForm.StoreChangesIfValid
        Return Me.CallStoreChangesIfValid(IgnoreDataConflicts)
    End Function


    ''' <summary>
    ''' Does not call ValidateForm itself. Rules in the returned list come only from validation or
    ''' business exceptions thrown while saving; any other exception is rethrown to the caller. An
    ''' empty list means the store succeeded, was cancelled, or had nothing to save.
    ''' </summary>
    Protected Friend Overridable Function StoreChangesIfValid(ByVal IgnoreDataConflicts As Boolean) As FENSALIXBrokenRulesList

        Dim brl As New FENSALIXBrokenRulesList
        Try
            'Add row to table if new
            If Me.FormDataMode = FormDataMode.NewRecord And
               Me.DataRow.RowState = DataRowState.Detached Then
                ' Once a detached new row is added it is in the Added state, so HasUserEditedData
                ' returns True and the row is stored even if no field was touched.
                Me.DataTable.Rows.Add(Me.DataRow)
            End If


            If Me.HasUserEditedData Then
                Dim args As New System.ComponentModel.CancelEventArgs(False)
                OnChangesStoring(args)

                If args.Cancel = False Then

                    ' Runs only when there are edits and no ChangesStoring handler cancelled.
                    SaveDataSetChanges(IgnoreDataConflicts)

                    ' The OK sound plays only for direct database saves, not when changes merge
                    ' into another dataset.
                    If Me.SavesChangesToDatabase Then
                        FENSALIXSoundPlayer.PlayOKSound()
                    End If

                    ' Clears the on-screen validation messages once the store has succeeded, and
                    ' only then raises ChangesStored.
                    ResetValidation()
                    OnChangesStored()
                End If
            End If

        Catch ex As FENSALIXDataValidationException
            ' Validation failures raised during the store hand their rules to the caller instead
            ' of propagating.
            brl.AppendRules(ex.Rules)
        Catch ex As FENSALIXBusinessException
            ' A business error becomes a single strict rule carrying the exception message.
            brl.Add(ex.Message, EnforcementLevel.StrictEnforcement)
        Catch
            Throw
        End Try
        Return brl
    End Function


    ''' <summary>
    ''' The conflict setting is applied to the dataset before StoreChanges, so the store uses it.
    ''' </summary>
    Protected Overridable Sub SaveDataSetChanges(ByVal IgnoreDataConflicts As Boolean)
        Me.DataSet.SetIgnoreDataConflicts(IgnoreDataConflicts)
        Me.DataSet.StoreChanges()
    End Sub


#End Region

#Region "Ensure Data Bindings Are Written"

    ''' <summary>
    ''' Moves focus off the editing control so its pending value is validated and pushed, then ends
    ''' edits on the table's binding manager, every binding source, child details user controls, and
    ''' the row. The list is created lazily on the first error, so a result of Nothing means no
    ''' errors occurred.
    ''' </summary>
    Public Overridable Function EnsureDataBindingsAreWritten() As FENSALIXBrokenRulesList

        Dim brl As New Lazy(Of FENSALIXBrokenRulesList)

        ' With a toolbar, focus goes to the toolbar and then to OK, or to Cancel when OK is
        ' disabled. Without a toolbar and with more than one control, focus moves to the control
        ' after the first one.
        If Me.DetailsToolbar IsNot Nothing Then
            Me.DetailsToolbar.Select()
            If Me.DetailsToolbar.OKButton.Enabled Then
                Me.DetailsToolbar.OKButton.Select()
            ElseIf Me.DetailsToolbar.CancelButton.Enabled Then
                Me.DetailsToolbar.CancelButton.Select()
            End If
        ElseIf Me.Controls.Count > 1 Then
            Me.SelectNextControl(Me.Controls(0), True, True, True, True)
        End If

        Try
            Me.Validate()

            ' Ends the edit only when the binding context already holds a manager for the table,
            ' because indexing the context otherwise would create one.
            If Me.DataTable IsNot Nothing AndAlso Me.BindingContext.Contains(Me.DataTable) Then Me.BindingContext(Me.DataTable).EndCurrentEdit()

            For Each binding In FENSALIXBindingSourceLibrary.GetBindingSources(Me)
                binding.EndEdit()
            Next

            ' Errors from child user controls are merged into this list; a result of Nothing adds
            ' nothing.
            Dim brlInner = EnsureBindingsAreWrittenInUserControls()
            If brlInner IsNot Nothing Then brl.Value.AppendRules(brlInner)

            If Me.DataRow IsNot Nothing Then
                Me.DataRow.EndEdit()
            End If
        Catch ex As Exception
            ' The first exception in this block becomes a strict rule and skips the remaining
            ' end-edit steps.
            brl.Value.Add(ex.Message, EnforcementLevel.StrictEnforcement)
        End Try

        If brl.IsValueCreated Then
            Return brl.Value
        Else
            Return Nothing
        End If

    End Function


    Protected Overridable Function EnsureBindingsAreWrittenInUserControls() As FENSALIXBrokenRulesList
        Dim brl As New Lazy(Of FENSALIXBrokenRulesList)
        ' Each user control is handled separately: an exception from one adds a strict rule and
        ' the loop moves on to the next control.
        For Each ctrl As CCCbaseDetailsFormUserControl In FENSALIXFormLibrary.GetAllChildControls(Of CCCbaseDetailsFormUserControl)(Me, False)
            Try
                ctrl.EnsureDataBindingsAreWritten()
            Catch ex As Exception
                brl.Value.Add(ex.Message, EnforcementLevel.StrictEnforcement)
            End Try
        Next

        If brl.IsValueCreated Then
            Return brl.Value
        Else
            Return Nothing
        End If

    End Function

#End Region

#Region "Field validation"

    Protected Overridable Function ValidateIsRequiredFieldOverride() As FENSALIXBrokenRulesList
        ' Checks the form's required fields through the field library with its second argument
        ' True. Overridable so a derived form can change which fields count as required.
        Return BrivaBexCCCFieldLibrary.ValidateRequiredFENSALIXFields(Me, True)
    End Function

    Protected Overridable Function ValidateDecimalFieldRangeMinMax() As FENSALIXBrokenRulesList
        ' Checks the decimal fields' minimum and maximum ranges. It is called only after the
        ' earlier validation stage has passed.
        Return BrivaBexCCCFieldLibrary.ValidateDecimalFENSALIXFieldRangeMinMax(Me)
    End Function

#End Region

#End Region

#Region "Reset validation"

    Public Sub ResetValidation()
        ' Only clears the displayed messages; no data or flags change.
        FENSALIXMessagePresentation.RemoveAnyMessages()
    End Sub

#End Region

#Region "Closure"

    ''' <summary>
    ''' Set through Close(SuppressCancelWarning). Calling Close(False) clears a previously set
    ''' value.
    ''' </summary>
    Private m_blnIsSavingData As Boolean
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property IsSavingData As Boolean
        Get
            Return m_blnIsSavingData
        End Get
        Set(value As Boolean)
            m_blnIsSavingData = value
        End Set
    End Property

    ''' <summary>
    ''' The flag is stored before the base Close runs, so closing handlers can already read it.
    ''' </summary>
    Public Overloads Sub Close(ByVal SuppressCancelWarning As Boolean) Implements ICCCDataEntryForm.Close
        Me.m_blnIsSavingData = SuppressCancelWarning
        MyBase.Close()
    End Sub

#End Region

#Region "CountOfChangedRows"

    Public Overrides ReadOnly Property CountOfChangedRows As Integer Implements ICCCDataEntryForm.CountOfChangedRows
        Get
            If m_dstDataSet IsNot Nothing Then
                ' Example: the dataset reports 2 changed rows for this row and the form is edited,
                ' so the count is 3. Before initialisation the count is 0.
                Dim intCountOfChanged = m_dstDataSet.GetCountOfChangedRows(Me.DataRow)
                If HasUserEditedData Then intCountOfChanged += 1
                Return intCountOfChanged
            Else
                Return 0
            End If
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Commands are set up before SetButtons is raised, so button handlers see the current command
    ''' state.
    ''' </summary>
    Public Overridable Sub SetupControls()
        CallSetupCommands()
        OnSetButtons()
    End Sub

#Region "Activated and deactivated"

    Protected Overrides Sub OnActivated(ByVal e As System.EventArgs)
        MyBase.OnActivated(e)
        ' If activation leaves focus on Add Another, focus moves on to the next tab-stop control
        ' after the toolbar, wrapping round if needed.
        If Me.DetailsToolbar.AddAnotherButton IsNot Nothing Then
            If Me.DetailsToolbar.AddAnotherButton.Focused Then
                SelectNextControl(DetailsToolbar, True, True, False, True)
            End If
        End If
    End Sub

#End Region
    Public Overridable Sub ShowFormFilter()
        ' Opens the filter display for the current row as a modal window owned by this form.
        ' Ctrl+Alt+F also calls this.
        Dim frm As New FENSALIXFormFilterDisplay(Me.DataRow, Me)
        FENSALIXFormOpener.OpenFormModal(frm, Me)
    End Sub

#Region "MDI Docked Form Tabs"

    ''' <summary>The data source of this form</summary>
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overrides ReadOnly Property DataSourceID As Guid
        Get
            ' Returning Nothing for a Guid gives Guid.Empty when there is no row or no table.
            If Me.DataRow IsNot Nothing AndAlso Me.DataRow.Table IsNot Nothing Then
                Return Me.DataRow.Table.DataSourceID
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Overrides Function GetDataTable() As FENSALIXDataTable
        If Me.DataRow IsNot Nothing Then
            Return Me.DataRow.Table
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Builds a filter from the row and labels it with ContextDescription. Any exception is
    ''' discarded, so the result is Nothing when building fails, or an unlabelled filter when only
    ''' the labelling fails.
    ''' </summary>
    Public Overrides Function GetFilter() As FENSALIXDataViewDataSet
        Dim viewfilter As FENSALIXDataViewDataSet = Nothing
        If DataRow IsNot Nothing Then
            Try
                viewfilter = DataRow.GetRowFilter()
                viewfilter.GetMainDataViewRow.CustomFilterDescription = Me.ContextDescription
            Catch ex As Exception
            End Try
        End If
        Return viewfilter

    End Function

    ''' <summary>
    ''' The checks run in order: an empty parent form means ignore; an explicit ContextType is
    ''' returned as it is; no table or a hidden form means ignore; new-record mode means no context.
    ''' Otherwise the result is the explicit value, which is zero at this point, unless the row is
    ''' still Added in the original dataset, which gives NoContext.
    ''' </summary>
    Protected Overrides Function GetContextType() As BrivaBex.ContextType
        If HasEmptyParentForm() Then Return ContextType.IgnoreMeImNotHere

        If Me.ContextType <> 0 Then
            Return Me.ContextType
        End If

        'Not an auto context detection form
        If m_tbl Is Nothing OrElse Me.Visible = False Then
            Return ContextType.IgnoreMeImNotHere
        End If


        'If creating a new record, we don't want it to be listed waiting for a save!
        If m_FormDataMode = TorbeRel.BrivaBex.FormDataMode.NewRecord Then
            Return ContextType.NoContext
        End If

        'New: 2015.05.14. If this has already been saved to the database 
        'need to check if there is a version in the dataset
        Dim cxt As ContextType = Me.ContextType
        ' A row saved into an original dataset but not yet stored to the database is still Added
        ' there, so it gets no context until it has been committed.
        If DataSet.OriginalDataSet IsNot Nothing Then
            Dim originalTable As FENSALIXDataTable = DataSet.OriginalDataSet.FindTableByDataSourceID(DataRow.Table.DataSourceID)
            If originalTable IsNot Nothing Then
                Dim pk() As Object = FENSALIXDataSetLibrary.GetPrimaryKeyValues(DataRow)

                ' Without primary key values the row cannot be matched in the original dataset, so
                ' the explicit context value is kept.
                If pk IsNot Nothing AndAlso pk.Length > 0 Then
                    Dim origRow = originalTable.FindMatchingRow(pk)
                    If origRow IsNot Nothing AndAlso origRow.RowState = DataRowState.Added Then
                        'New record - dont add context yet
                        cxt = ContextType.NoContext
                    End If
                End If
            End If
        End If
        Return cxt

        'How do we want this context to show 
        '       * Should it be there as soon as we save? - No
        '       * As soon as it is dirty? (Edited) - No
        '       * After it has been saved and committed to the database?? Only after commit so
        '                   * Changes are committed to database
        '                   * No save/EndEdit pending
    End Function

    ''' <summary>
    ''' Appends the filter description to the base string, so two details forms on different records
    ''' produce different context strings.
    ''' </summary>
    Protected Overrides Function GetUniqueStringForContext() As String
        Dim filtr As FENSALIXDataViewDataSet = GetFilter()
        If filtr Is Nothing Then
            Return MyBase.GetUniqueStringForContext()
        Else
            Return MyBase.GetUniqueStringForContext() & " " & filtr.GetFilterDescription(True)
        End If
    End Function

    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overrides ReadOnly Property IsGrid As Boolean
        Get
            Return False
        End Get
    End Property

    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overrides ReadOnly Property IsDetailsForm As Boolean
        Get
            Return True
        End Get
    End Property

    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overrides ReadOnly Property KeyExistsInDatabase As Boolean
        Get
            ' Any mode other than NewRecord is treated as a key that already exists in the
            ' database.
            Return Me.FormDataMode <> FormDataMode.NewRecord
        End Get
    End Property

    Public Overrides Function GetItems() As FENSALIXDataRow()
        ' A details form always reports exactly one item, its current row, even when that row is
        ' Nothing.
        Return New FENSALIXDataRow() {Me.DataRow}
    End Function

    Public Overrides Function GetSelectedItem() As FENSALIXDataRow
        Return Me.DataRow
    End Function

    Public Overrides Function FindGrid() As ICCCDataGrid
        Return Nothing
    End Function

    Public Function GetContextName() As String Implements ICCCDataEntryForm.GetContextName
        Return Me.ScreenName
    End Function

    ''' <summary>
    ''' Caption precedence is the screen row's caption, then the data source caption plus "
    ''' Details", then the screen name plus " Details". Len of Nothing is 0, so a missing caption
    ''' falls through. Example: no screen caption and a source caption of "Orders" gives "Orders
    ''' Details".
    ''' </summary>
    Public Overrides Function GetScreenCaption() As String
        Dim ScreenCaption As String = Nothing
        Dim screenRow = FindScreenRow()
        If screenRow IsNot Nothing Then ScreenCaption = screenRow.ScreenCaption
        If Len(ScreenCaption) = 0 Then
            If m_tbl IsNot Nothing AndAlso m_tbl.DataSourceDefinitionRow IsNot Nothing AndAlso Len(m_tbl.DataSourceDefinitionRow.Caption) > 0 Then
                ScreenCaption = m_tbl.DataSourceDefinitionRow.Caption & " Details"
            Else
                ScreenCaption = Me.ScreenName & " Details"
            End If
        End If
        Return ScreenCaption
    End Function


#End Region

#Region "Keychars"

    ''' <summary>
    ''' Adds "DetailsForm:" plus the form name and the screen name to the base context, so
    ''' validation and store errors can be traced back to this screen.
    ''' </summary>
    Public Overrides Function CreateExecutionContext() As FENSALIXExecutionContext
        Dim ctx = MyBase.CreateExecutionContext()
        ctx.AddContextStrings("DetailsForm:" & Me.Name)
        ctx.AddScreenToContext(ScreenName)
        Return ctx
    End Function

    Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
        ' Ctrl+Alt+F opens the filter, but the key is still offered to the command list and the
        ' base handler afterwards.
        If e.Alt And e.Control Then
            Select Case e.KeyCode
                Case Keys.F
                    ShowFormFilter()
                    e.Handled = True
            End Select
        End If
        ' A key claimed by a command shortcut is consumed, so the base form never sees it.
        If m_cmds.KeysPressed(e.KeyData) Then
            e.Handled = True
            e.SuppressKeyPress = True
            Exit Sub
        End If
        MyBase.OnKeyDown(e)
    End Sub

#End Region


#Region "Commands"

    Public Overrides Function GetCommandOwner() As ICCCCommandOwner
        Return Me
    End Function


    ''' <summary>
    ''' One command list, created together with the form. Its CommandExecuting and CommandExecuted
    ''' events are forwarded to the form's events through the handlers below.
    ''' </summary>
    Private WithEvents m_cmds As New FENSALIXCommandList

    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Protected ReadOnly Property Commands As FENSALIXCommandList
        Get
            Return m_cmds
        End Get
    End Property

#Region "Command events"

    Public Event OKCommandExecuted As FENSALIXCommandEventHandler
    Protected Overridable Sub OnOKCommandExecuted(e As FENSALIXCommandEventArgs)
        RaiseEvent OKCommandExecuted(Me, e)
    End Sub
    Protected Overridable Sub OnOKCommandExecuting(e As FENSALIXCommandCancelEventArgs)
        RaiseEvent OKCommandExecuting(Me, e)
    End Sub
    Public Event OKCommandExecuting As FENSALIXCommandCancelEventHandler


    Public Event CancelCommandExecuted As FENSALIXCommandEventHandler
    Protected Overridable Sub OnCancelCommandExecuted(e As FENSALIXCommandEventArgs)
        RaiseEvent CancelCommandExecuted(Me, e)
    End Sub
    Protected Overridable Sub OnCancelCommandExecuting(e As FENSALIXCommandCancelEventArgs)
        RaiseEvent CancelCommandExecuting(Me, e)
    End Sub
    Public Event CancelCommandExecuting As FENSALIXCommandCancelEventHandler


    Public Event ApplyCommandExecuted As FENSALIXCommandEventHandler
    Protected Overridable Sub OnApplyCommandExecuted(e As FENSALIXCommandEventArgs)
        RaiseEvent ApplyCommandExecuted(Me, e)
    End Sub
    Protected Overridable Sub OnApplyCommandExecuting(e As FENSALIXCommandCancelEventArgs)
        RaiseEvent ApplyCommandExecuting(Me, e)
    End Sub
    Public Event ApplyCommandExecuting As FENSALIXCommandCancelEventHandler


    Public Event AddAnotherCommandExecuted As FENSALIXCommandEventHandler
    Protected Overridable Sub OnAddAnotherCommandExecuted(e As FENSALIXCommandEventArgs)
        RaiseEvent AddAnotherCommandExecuted(Me, e)
    End Sub
    Protected Overridable Sub OnAddAnotherCommandExecuting(e As FENSALIXCommandCancelEventArgs)
        RaiseEvent AddAnotherCommandExecuting(Me, e)
    End Sub
    Public Event AddAnotherCommandExecuting As FENSALIXCommandCancelEventHandler


    Public Event CommandExecuted As FENSALIXCommandEventHandler
    ''' <summary>
    ''' The general event is raised first. The specific event is then chosen by reference to the
    ''' default command instance, and any other command raises only the general event.
    ''' </summary>
    Public Overridable Sub OnCommandExecuted(e As FENSALIXCommandEventArgs)
        RaiseEvent CommandExecuted(Me, e)
        If e.Command Is OKCommand Then
            OnOKCommandExecuted(e)
        ElseIf e.Command Is CancelCommand Then
            OnCancelCommandExecuted(e)
        ElseIf e.Command Is ApplyCommand Then
            OnApplyCommandExecuted(e)
        ElseIf e.Command Is AddAnotherCommand Then
            OnAddAnotherCommandExecuted(e)
        End If
    End Sub

    Public Event CommandExecuting As FENSALIXCommandCancelEventHandler
    Public Overridable Sub OnCommandExecuting(e As FENSALIXCommandCancelEventArgs)
        ' The same cancel args are passed to the general handler and then the specific one, so a
        ' cancel set by the first is visible to the second.
        RaiseEvent CommandExecuting(Me, e)
        If e.Command Is OKCommand Then
            OnOKCommandExecuting(e)
        ElseIf e.Command Is CancelCommand Then
            OnCancelCommandExecuting(e)
        ElseIf e.Command Is ApplyCommand Then
            OnApplyCommandExecuting(e)
        ElseIf e.Command Is AddAnotherCommand Then
            OnAddAnotherCommandExecuting(e)
        End If
    End Sub

    Private Sub m_cmds_CommandExecuted(ByVal sender As Object, ByVal e As FENSALIXCommandEventArgs) Handles m_cmds.CommandExecuted
        OnCommandExecuted(e)
    End Sub

    Private Sub m_cmds_CommandExecuting(ByVal sender As Object, ByVal e As FENSALIXCommandCancelEventArgs) Handles m_cmds.CommandExecuting
        OnCommandExecuting(e)
    End Sub

#End Region


#Region "Default commands"

    ''' <summary>
    ''' Runs on every SetupControls. Each default command getter creates its command on first use
    ''' and attaches it to its toolbar control. ANDing with SupportsNavigation keeps a command that
    ''' is already disabled disabled and disables both navigation commands when navigation is off.
    ''' Initialise receives the table, which is Nothing before initialisation.
    ''' </summary>
    Protected Overridable Sub SetupCommands()
        m_cmds.EnsureCommandIsAdded(OKCommand)
        m_cmds.EnsureCommandIsAdded(CancelCommand)
        m_cmds.EnsureCommandIsAdded(ApplyCommand)
        m_cmds.EnsureCommandIsAdded(NextRecordCommand)
        m_cmds.EnsureCommandIsAdded(PreviousRecordCommand)
        m_cmds.EnsureCommandIsAdded(AddAnotherCommand)
        m_cmds.EnsureCommandIsAdded(AuditDetailsCommand)
        m_cmds.EnsureCommandIsAdded(ShowDataSourceOptionsCommand)
        PreviousRecordCommand.IsEnabled = PreviousRecordCommand.IsEnabled And m_blnSupportsNavigation
        NextRecordCommand.IsEnabled = NextRecordCommand.IsEnabled And m_blnSupportsNavigation

        m_cmds.Initialise(Me.DataTable, Me)

    End Sub

    ''' <summary>Gets whether the form is a simple maintanence form (not Main/Child, or parent/child)</summary>
    Protected Overridable Function GetIsSimpleMaintenanceForm() As Boolean
        ' A form counts as simple when its data source is a simple lookup, or when it contains no
        ' inner data grids and no tab controls.
        Dim Table = DataTable
        If Table IsNot Nothing Then
            If Table.DataSourceDefinitionRow IsNot Nothing AndAlso Table.DataSourceDefinitionRow.IsSimpleLookup = True Then
                Return True
            End If
        End If

        Dim innerGrids() = FENSALIXFormLibrary.GetAllChildControls(Of FENSALIXWinDataGrid)(Me, True)
        Dim Tabs() = FENSALIXFormLibrary.GetAllChildControls(Of Janus.Windows.UI.Tab.UITab)(Me, True)
        If innerGrids.Count = 0 AndAlso Tabs.Count = 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    Protected Sub CallSetupCommands()
        ' Command events are suspended while commands are added and changed, so setup does not
        ' trigger execute handlers. The Finally block turns them back on even when setup throws.
        m_cmds.SuspendEvents = True
        Try
            SetupCommands()
        Catch
            Throw
        Finally
            m_cmds.SuspendEvents = False
        End Try
    End Sub

#Region "Default commands instances"

    Private m_cmdOK As FENSALIXFormOKCommand
    <Category("Commands")>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property OKCommand As FENSALIXFormOKCommand
        Get
            ' Created on first read through the object factory, marked as a system command and
            ' attached to the toolbar's OK button. This reads DetailsToolbar, so it needs the
            ' toolbar to exist.
            If m_cmdOK Is Nothing Then
                m_cmdOK = FENSALIXObjectFactory.CreateObject(Of FENSALIXFormOKCommand)(Me)
                m_cmdOK.IsSystemCommand = True
                Me.DetailsToolbar.OKButton.Command = m_cmdOK
            End If
            Return m_cmdOK
        End Get
        Set(value As FENSALIXFormOKCommand)
            ' The setter swaps the command inside the list and rebinds the button. The same
            ' pattern is used for the other default commands.
            m_cmds.ReplaceCommand(m_cmdOK, value)
            m_cmdOK = value
            Me.DetailsToolbar.OKButton.Command = m_cmdOK
        End Set
    End Property

    Private m_cmdCancel As FENSALIXFormCancelCommand
    <Category("Commands")>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property CancelCommand As FENSALIXFormCancelCommand
        Get
            If m_cmdCancel Is Nothing Then
                ' Created lazily like the OK command and attached to the toolbar's Cancel button.
                m_cmdCancel = FENSALIXObjectFactory.CreateObject(Of FENSALIXFormCancelCommand)(Me)
                m_cmdCancel.IsSystemCommand = True
                Me.DetailsToolbar.CancelButton.Command = m_cmdCancel
            End If
            Return m_cmdCancel
        End Get
        Set(value As FENSALIXFormCancelCommand)
            m_cmds.ReplaceCommand(m_cmdCancel, value)
            m_cmdCancel = value
            Me.DetailsToolbar.CancelButton.Command = m_cmdCancel
        End Set
    End Property

    Private m_cmdApply As FENSALIXFormApplyCommand
    <Category("Commands")>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property ApplyCommand As FENSALIXFormApplyCommand
        Get
            If m_cmdApply Is Nothing Then
                ' Created lazily and attached to the toolbar's Apply button.
                m_cmdApply = FENSALIXObjectFactory.CreateObject(Of FENSALIXFormApplyCommand)(Me)
                m_cmdApply.IsSystemCommand = True
                Me.DetailsToolbar.ApplyButton.Command = m_cmdApply

            End If
            Return m_cmdApply
        End Get
        Set(value As FENSALIXFormApplyCommand)
            m_cmds.ReplaceCommand(m_cmdApply, value)
            m_cmdApply = value
            Me.DetailsToolbar.ApplyButton.Command = m_cmdApply
        End Set
    End Property

    Private m_cmdNextrecord As FENSALIXFormNextRecordCommand
    <Category("Commands")>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property NextRecordCommand As FENSALIXFormNextRecordCommand
        Get
            If m_cmdNextrecord Is Nothing Then
                ' Created lazily and bound to the toolbar's next record button; SetupCommands may
                ' then disable it when navigation is off.
                m_cmdNextrecord = FENSALIXObjectFactory.CreateObject(Of FENSALIXFormNextRecordCommand)(Me)
                m_cmdNextrecord.IsSystemCommand = True
                Me.DetailsToolbar.NextRecordButton.Command = m_cmdNextrecord

            End If
            Return m_cmdNextrecord
        End Get
        Set(value As FENSALIXFormNextRecordCommand)
            m_cmds.ReplaceCommand(m_cmdNextrecord, value)
            m_cmdNextrecord = value
            Me.DetailsToolbar.NextRecordButton.Command = m_cmdNextrecord
        End Set
    End Property

    Private m_cmdPreviousrecord As FENSALIXFormPreviousRecordCommand
    <Category("Commands")>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property PreviousRecordCommand As FENSALIXFormPreviousRecordCommand
        Get
            If m_cmdPreviousrecord Is Nothing Then
                ' Created lazily and bound to the toolbar's previous record button, with the same
                ' navigation rule as the next record command.
                m_cmdPreviousrecord = FENSALIXObjectFactory.CreateObject(Of FENSALIXFormPreviousRecordCommand)(Me)
                m_cmdPreviousrecord.IsSystemCommand = True
                Me.DetailsToolbar.PreviousRecordButton.Command = m_cmdPreviousrecord
            End If
            Return m_cmdPreviousrecord
        End Get
        Set(value As FENSALIXFormPreviousRecordCommand)
            m_cmds.ReplaceCommand(m_cmdPreviousrecord, value)
            m_cmdPreviousrecord = value
            Me.DetailsToolbar.PreviousRecordButton.Command = m_cmdPreviousrecord
        End Set
    End Property

    Private m_cmdAddAnother As FENSALIXFormAddAnotherCommand
    <Category("Commands")>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property AddAnotherCommand As FENSALIXFormAddAnotherCommand
        Get
            If m_cmdAddAnother Is Nothing Then
                ' Created lazily and bound to the Add Another button, which OnActivated also
                ' checks for focus.
                m_cmdAddAnother = FENSALIXObjectFactory.CreateObject(Of FENSALIXFormAddAnotherCommand)(Me)
                m_cmdAddAnother.IsSystemCommand = True
                Me.DetailsToolbar.AddAnotherButton.Command = m_cmdAddAnother
            End If
            Return m_cmdAddAnother
        End Get
        Set(value As FENSALIXFormAddAnotherCommand)
            m_cmds.ReplaceCommand(m_cmdAddAnother, value)
            m_cmdAddAnother = value
            Me.DetailsToolbar.AddAnotherButton.Command = m_cmdAddAnother
        End Set
    End Property

    Private m_cmdAuditDetails As FENSALIXFormAuditDetailsCommand
    <Category("Commands")>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property AuditDetailsCommand As FENSALIXFormAuditDetailsCommand
        Get
            If m_cmdAuditDetails Is Nothing Then
                ' Created lazily and bound to the toolbar's audit details control rather than to a
                ' button.
                m_cmdAuditDetails = FENSALIXObjectFactory.CreateObject(Of FENSALIXFormAuditDetailsCommand)(Me)
                m_cmdAuditDetails.IsSystemCommand = True
                Me.DetailsToolbar.FensalixAuditDetailsControl1.Command = m_cmdAuditDetails

            End If
            Return m_cmdAuditDetails
        End Get
        Set(value As FENSALIXFormAuditDetailsCommand)
            m_cmds.ReplaceCommand(m_cmdAuditDetails, value)
            m_cmdAuditDetails = value
            Me.DetailsToolbar.FensalixAuditDetailsControl1.Command = m_cmdAuditDetails
        End Set
    End Property

    Private m_cmdShowDataSource As FENSALIXFormShowDataSourceManagerCommand
    <Category("Commands")>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property ShowDataSourceOptionsCommand As FENSALIXFormShowDataSourceManagerCommand
        Get
            ' Unlike the other default commands, this one is not attached to any toolbar control.
            If m_cmdShowDataSource Is Nothing Then
                m_cmdShowDataSource = FENSALIXObjectFactory.CreateObject(Of FENSALIXFormShowDataSourceManagerCommand)(Me)
                m_cmdShowDataSource.IsSystemCommand = True
            End If
            Return m_cmdShowDataSource
        End Get
        Set(value As FENSALIXFormShowDataSourceManagerCommand)
            m_cmds.ReplaceCommand(m_cmdShowDataSource, value)
            m_cmdShowDataSource = value
        End Set
    End Property
#End Region

#End Region

#Region "GetCommands"


    ''' <summary>
    ''' Passing True runs CallSetupCommands first, so the default commands are in the list even if
    ''' SetupControls has never run.
    ''' </summary>
    Public Function GetCommands(EnsureCommandsAreSetup As Boolean) As FENSALIXCommandList Implements ICCCCommandOwner.GetCommands
        'Make sure the default commands are added,even if this is not a DataBinder.
        If EnsureCommandsAreSetup Then
            CallSetupCommands()
        End If
        Return m_cmds
    End Function


#End Region

#End Region
    Protected Overrides Function OnCreateDragDropHandler() As CCCbaseDragDropHandler
        ' Falls back to an attachment drag-drop handler when the base form supplies none.
        Dim handler = MyBase.OnCreateDragDropHandler()
        If handler Is Nothing Then
            Return FENSALIXObjectFactory.CreateObject(Of FENSALIXAttachmentDragDropHandler)(Me)
        Else
            Return handler
        End If
    End Function

    ''' <summary>
    ''' The base form returns Nothing; derived forms can supply a tab caption for this case.
    ''' </summary>
    Public Overridable Function GetTabCaptionWhenOpenModallyWithNoParentListForm() As String
        Return Nothing
    End Function

    Private Sub CCCbaseDetailsForm_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Passes False, so setup is not re-run during disposal; only commands already in the list
        ' are disposed.
        For Each cmd In GetCommands(False)
            cmd.Dispose()
        Next
    End Sub
End Class

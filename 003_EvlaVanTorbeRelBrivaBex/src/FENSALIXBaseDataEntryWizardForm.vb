' A wizard form that edits one FENSALIXDataRow and implements ICCCDataEntryForm around it. A
' caller usually passes the owning grid navigator and data mode to SetGridNavigator, then calls
' InitialiseFormForDataRow. That stores the row and its table, makes sure the table belongs to a
' FENSALIXDataSet, records the row as recent, sets up the commands and raises FormDataRowChanged.
' OnLoad throws if the form was never initialised, and the finish and cancel handlers then refresh
' the navigator or warn about unsaved changes. The row, table and data mode fields are the shared
' state that captions, change counts, context and the schedule overrides all read.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXBaseDataEntryWizardForm
    Inherits CCCbaseWizardForm
    Implements ICCCDataEntryForm

#Region "Events"

    Public Event FormDataRowChanged As EventHandler Implements ICCCDataEntryForm.FormDataRowChanged
    ''' <summary>
    ''' Subclasses can override this to act when the bound row changes. InitialiseFormForDataRow
    ''' calls it as its last step.
    ''' </summary>
    Protected Overridable Sub OnFormDataRowChanged()
        RaiseEvent FormDataRowChanged(Me, New EventArgs)
    End Sub

    Public Event CreateDataSet As FENSALIXCreateDataSetEventArgs.CCCCreateDataSetEventHandler
    Protected Overridable Sub OnCreateDataSet(ByVal e As FENSALIXCreateDataSetEventArgs)
        RaiseEvent CreateDataSet(Me, e)
    End Sub
    ''' <summary>
    ''' The interface entry point only forwards to the overridable protected raiser, so a subclass
    ''' override also covers calls made through ICCCDataEntryForm.
    ''' </summary>
    Private Sub ICCCDataEntryForm_OnCreateDataSet(ByVal e As FENSALIXCreateDataSetEventArgs) Implements ICCCDataEntryForm.OnCreateDataSet
        Me.OnCreateDataSet(e)
    End Sub

    Public Event CustomDefaultValues As FENSALIXDataRowEventArgs.FENSALIXDataRowEventHandler
    Protected Overridable Sub OnCustomDefaultValues(ByVal e As FENSALIXDataRowEventArgs)
        RaiseEvent CustomDefaultValues(Me, e)
    End Sub
    ''' <summary>
    ''' Forwards the interface call in the same way, so CustomDefaultValues handlers receive the row
    ''' event arguments.
    ''' </summary>
    Private Sub ICCCDataEntryForm_OnCustomDefaultValues(ByVal e As FENSALIXDataRowEventArgs) Implements ICCCDataEntryForm.OnCustomDefaultValues
        Me.OnCustomDefaultValues(e)
    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' The caption is chosen in order from three sources. The first is the screen row's caption. If
    ''' that is empty, the data source definition caption plus " Wizard" is used, and otherwise
    ''' ScreenName plus " Wizard". For example, with no screen row and a definition caption of
    ''' "Order", the result is "Order Wizard".
    ''' </summary>
    Public Overrides Function GetScreenCaption() As String
        Dim sCaption As String = Nothing
        Dim screenRow As FENSALIX_ScreenRow = Me.FindScreenRow()
        If Not (screenRow Is Nothing) Then
            sCaption = screenRow.ScreenCaption
        End If

        ' Len returns 0 for Nothing, so a missing screen row and an empty caption fall through to
        ' the same branch.
        If Len(sCaption) = 0 Then
            If Not m_tbl Is Nothing AndAlso
                Not m_tbl.DataSourceDefinitionRow Is Nothing AndAlso
                Len(m_tbl.DataSourceDefinitionRow.Caption) > 0 Then
                sCaption = m_tbl.DataSourceDefinitionRow.Caption + " Wizard"
            Else
                sCaption = ScreenName + " Wizard"
            End If
        End If

        Return sCaption

    End Function


    ''' <summary>
    ''' This is the row being edited. It is set only by InitialiseFormForDataRow_SetRow.
    ''' </summary>
    Dim m_Row As FENSALIXDataRow
    ''' <summary>
    ''' This is the table of m_Row. Nothing here means the form has not been initialised, which
    ''' CheckHasBeenInitialised and GetContextType both test.
    ''' </summary>
    Dim m_tbl As FENSALIXDataTable
    Protected m_FormDataMode As FormDataMode
    ''' <summary>
    ''' Starts as Auto, which matches the DefaultValue attribute on DisplayFullAuditDetails, so the
    ''' designer does not serialise the default.
    ''' </summary>
    Private m_DisplayFullAuditDetails As FullAuditDetails = FullAuditDetails.Auto
    Private m_ShowAuditDetailsControl As Boolean = True

#Region "Helper Functions"

    Public Function GetDisplayFullAuditDetailsSetting() As FullAuditDetails Implements ICCCDataEntryForm.GetDisplayFullAuditDetailsSetting
        Return Me.m_DisplayFullAuditDetails
    End Function

#End Region

#End Region

#Region "Constructors"

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)

        ' The base load runs first. The check then throws at runtime if InitialiseFormForDataRow
        ' was never called.
        CheckHasBeenInitialised()

        ' The audit control stays visible only for a row that is still attached and not deleted. A
        ' detached new row has no audit history to show.
        If Me.ShowAuditDetailsControl Then
            Me.AuditDetailsControl.Visible = (Me.DataRow IsNot Nothing AndAlso
                Me.DataRow.RowState <> DataRowState.Detached AndAlso
                    Me.DataRow.RowState <> DataRowState.Deleted)
        End If

    End Sub

#End Region

#Region "Button Handlers"

    ''' <summary>
    ''' Overridable so subclasses can present a different current item. The finish handler and the
    ''' schedule overrides all test this value.
    ''' </summary>
    Public Overridable Function CurrentItem() As Object
        Return DataRow
    End Function

    Public Overrides Sub OnWizardFinish(ByVal Sender As Object, ByVal e As EventArgs)
        ' A Nothing current item skips the navigator refresh, but the base finish handler still
        ' runs.
        If CurrentItem() IsNot Nothing Then
            'Record has been saved to the database

            If FormDataMode = FormDataMode.NewRecord Then
                'New, so added
                'Lookup many entities so refresh the combos with new item
                If Me.DataGridNavigator IsNot Nothing Then
                    ' For a new record, the list is reloaded before the item is selected, because
                    ' the new row is not in the navigator's list until the reload.
                    Me.DataGridNavigator.ReloadListToShowChangedData()
                    Me.DataGridNavigator.SetCurrentItem(CurrentItem())
                End If
            Else
                If Me.DataGridNavigator IsNot Nothing Then
                    ' For an existing record, the item is selected first and only that single row
                    ' is reloaded, which avoids reloading the whole list.
                    Me.DataGridNavigator.SetCurrentItem(CurrentItem())
                    Me.DataGridNavigator.ReloadSingleRowToShowChangedData(Me.DataRow())
                End If
            End If
        End If

        MyBase.OnWizardFinish(Sender, e)
    End Sub

    Protected Overridable Function GetChangesText() As String

        ' The summary text is what the cancel prompt shows. An empty summary suppresses the
        ' prompt.
        Return FENSALIXDataSetLibrary.SummariseDataSetChanges(Me.DataSet)

    End Function

    ''' <summary>
    ''' The warning appears only when the dataset has changes and does not merge them into an
    ''' original dataset, since merged changes are not lost on cancel.
    ''' </summary>
    Public Overrides Sub OnWizardCancel(ByVal Sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)

        'Warn that changes made will be lost
        If Not Me.DataSet Is Nothing AndAlso
            Not Me.DataSet.ShouldMergeChangesToOriginalDataSet AndAlso
            Me.DataSet.HasChanges() Then

            Dim sChangeText As String = GetChangesText()
            If Len(sChangeText) > 0 Then
                Dim sQuestion As String = "You have made the following changes:" + vbCrLf + sChangeText + vbCrLf + "Are you sure you want to Cancel and lose these changes?"
                Dim optConfirmLoseChanges As New FENSALIXButtonOption("&Confirm lose changes", "", MessagePresentationType.Danger)
                Dim optStayHere As New FENSALIXButtonOption("&Stay here", "")
                Dim chosen As FENSALIXButtonOption = FENSALIXMessagePresentation.ShowAskCustomQuestion(sQuestion, "Confirm Cancel", Me, Me.btnCancel, MessageIconType.QuestionMessage, Nothing, AutoBoolean.No, optConfirmLoseChanges, optStayHere, Nothing, Nothing, Nothing)
                ' Any result other than the confirm option, including Nothing if the dialog is
                ' dismissed, sets e.Cancel, so the wizard stays open.
                If chosen IsNot optConfirmLoseChanges Then
                    e.Cancel = True
                End If
            End If
        End If

        ' The base handler always runs and receives e with Cancel possibly already set.
        MyBase.OnWizardCancel(Sender, e)

    End Sub

    Public Overloads Sub Close(ByVal SuppressCancelWarning As Boolean) Implements ICCCDataEntryForm.Close
        MyBase.Close()
    End Sub

    ''' <summary>
    ''' Reports False when there is no dataset, for example before initialisation.
    ''' </summary>
    Public ReadOnly Property HasChanges() As Boolean Implements ICCCDataEntryForm.HasChanges
        Get
            If Not Me.DataSet Is Nothing Then
                Return Me.DataSet.HasChanges()
            Else
                Return False
            End If
        End Get
    End Property

    Public Function ValidateForm() As FENSALIXBrokenRulesList Implements ICCCDataEntryForm.ValidateForm
        'N.B. No need to validate as validation is performed by FENSALIXWindowsValidationProvider component
        Return Nothing
    End Function

    ''' <summary>
    ''' Always returns Nothing, so callers see an empty result of broken rules.
    ''' </summary>
    Public Function StoreChangesIfValid(ByVal IgnoreDataConflicts As Boolean) As FENSALIXBrokenRulesList Implements ICCCDataEntryForm.StoreChangesIfValid
        Return Nothing
    End Function

    Public Function GetDataCaption() As String Implements ICCCDataEntryForm.GetDataCaption
        Return ""
    End Function

    Private ReadOnly Property ICCCDataEntryForm_CountOfChangedRows() As Integer
        Get
            If Not Me.DataSet Is Nothing Then

                Dim iCount As Integer = Me.DataSet.GetCountOfChangedRows(Me.DataRow())
                If Me.HasChanges() Then iCount = iCount + 1
                Return iCount
            Else
                Return 0
            End If
        End Get
    End Property

    Public ReadOnly Property SavesChangesToDatabase() As Boolean Implements ICCCDataEntryForm.SavesChangesToDatabase
        Get
            ' True only when a dataset exists, its changes are not merged into an original
            ' dataset, and it does not allow data reloading.
            Return (Not Me.DataSet Is Nothing) AndAlso
                Not Me.DataSet.ShouldMergeChangesToOriginalDataSet AndAlso
                    Not Me.DataSet.AllowReloadData
        End Get
    End Property

    Public ReadOnly Property CurrentRowNeedsReloading() As Boolean Implements ICCCDataEntryForm.CurrentRowNeedsReloading
        Get
            ' A row with any pending dataset change is reported as needing a reload.
            Return HasChanges()
        End Get
    End Property


#End Region

#Region " Form Commands "

    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Ctrl+Alt+F opens the filter display. The key still goes on to the command check below,
        ' which may also mark it handled.
        If e.Alt And e.Control Then
            Select Case e.KeyCode
                Case Keys.F
                    'Filter
                    Me.ShowFormFilter()
                    e.Handled = True
            End Select
        End If

        ' When a form command consumes the keys, the base OnKeyDown is skipped and the key press
        ' is suppressed.
        If Me.Commands.KeysPressed(e.KeyData) Then
            e.Handled = True
            e.SuppressKeyPress = True
        Else
            MyBase.OnKeyDown(e)
        End If
    End Sub

    Overridable Sub ShowFormFilter()

        ' The filter display is built from the row, so it opens only for an attached, non-deleted
        ' row.
        If Not Me.DataRow Is Nothing AndAlso
            Me.DataRow.RowState <> DataRowState.Detached AndAlso
                Me.DataRow.RowState <> DataRowState.Deleted Then
            FENSALIXFormOpener.OpenFormModal(New FENSALIXFormFilterDisplay(Me.DataRow, Me), Me)
        End If

    End Sub


#End Region

#Region " Initialisation "

    Private m_DataGridNavigator As ICCCDataGridNavigator
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property DataGridNavigator() As ICCCDataGridNavigator Implements ICCCDataEntryForm.DataGridNavigator
        Get
            Return m_DataGridNavigator
        End Get
    End Property

    Public Overridable ReadOnly Property DataRow() As FENSALIXDataRow Implements ICCCDataEntryForm.DataRow
        Get
            Return m_Row
        End Get
    End Property


    <System.ComponentModel.Browsable(False)> _
    Public Overridable ReadOnly Property DataSet() As FENSALIXDataSet
        Get
            If m_tbl Is Nothing Then
                Return Nothing
            Else
                Return m_tbl.DataSet
            End If
        End Get
    End Property

    Public Overridable ReadOnly Property DataTable() As FENSALIXDataTable
        Get
            Return m_tbl
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property FormDataMode() As FormDataMode
        Get
            Return m_FormDataMode
        End Get
        Set(ByVal value As FormDataMode)
            m_FormDataMode = value
        End Set
    End Property
    Private ReadOnly Property IFormDataMode() As FormDataMode Implements ICCCDataEntryForm.FormDataMode
        Get
            Return m_FormDataMode
        End Get
    End Property

    ''' <summary>
    ''' The parameters shadow the property names inside this method, so DataGridNavigator and
    ''' FormDataMode here refer to the arguments.
    ''' </summary>
    Public Overridable Sub SetGridNavigator(ByVal FormDataMode As FormDataMode, ByVal DataGridNavigator As ICCCDataGridNavigator) Implements ICCCDataEntryForm.SetGridNavigator
        ' The navigator must not be Nothing. The later IsNot Nothing test is therefore only a
        ' guard around setting CallingForm.
        FENSALIXCheck.CheckNotNothing(DataGridNavigator, "DataGrid")
        m_DataGridNavigator = DataGridNavigator
        m_FormDataMode = FormDataMode
        If DataGridNavigator IsNot Nothing Then
            ' The calling form becomes the form that hosts the navigator, so it is not necessarily
            ' the navigator control itself.
            Me.CallingForm = DataGridNavigator.FindForm()
        End If

    End Sub

    Protected Overridable Sub UpdateRecordAsRecentRecord(ByVal Row As FENSALIXDataRow)
        FENSALIXRecentRecordLibrary.AddRecordAsRecent(Row)
    End Sub

    ''' <summary>
    ''' Reads row.Table straight away, so a Nothing row fails here. Overrides should keep m_tbl
    ''' consistent with m_Row.
    ''' </summary>
    Public Overridable Sub InitialiseFormForDataRow_SetRow(ByVal row As FENSALIXDataRow)
        m_Row = row
        m_tbl = m_Row.Table
    End Sub

    ''' <summary>
    ''' The row and table are set first because every later step reads them. SetupCommands passes
    ''' DataTable, and FormDataRowChanged handlers see the finished state. A Row that is not a
    ''' FENSALIXDataRow fails the CType, and a Nothing row fails on reading its Table.
    ''' </summary>
    Public Overridable Sub InitialiseFormForDataRow(ByVal Row As Object, ByVal MakeFieldsReadOnly As Boolean) Implements ICCCDataEntryForm.InitialiseFormForDataRow
        'N.B. MakeFieldsReadOnly = True if delete operation

        'This must be called when the form is created:
        Me.InitialiseFormForDataRow_SetRow(CType(Row, FENSALIXDataRow))

        ' Related items are reset before anything else reads them for the new row.
        ResetGetRelatedItems()

        If m_tbl.DataSet Is Nothing Then
            'The related table was added after the initial call to OnCreateDataSet 
            '(that occurs when the user presses the grid's New/PasteDataRow toolbar item)
            'So need to create a new FENSALIXDataSet and add all the tables added to the form by the user
            Dim ds As New FENSALIXDataSet()
            ' The reload flag is copied from the table so that SavesChangesToDatabase and other
            ' dataset checks read the same setting on the newly created dataset.
            ds.AllowReloadData = m_tbl.AllowReloadData
            ds.Tables.Add(m_tbl)
        End If

        ' Only existing records are added to the recent list, and only at runtime when the form
        ' has context. A new record may not exist in the database yet.
        If Not IsDesignTime AndAlso Me.FormDataMode <> FormDataMode.NewRecord AndAlso Me.ContextType = EvlaVan.TorbeRel.BrivaBex.ContextType.HasContext Then
            UpdateRecordAsRecentRecord(m_Row)
        End If

        SetupCommands()

        OnFormDataRowChanged()
    End Sub

    Protected Overridable Sub CheckHasBeenInitialised()
        ' Uses And, so both operands are evaluated. The exception is thrown only outside design
        ' time when no table has been set.
        If Not IsDesignTime And m_tbl Is Nothing Then
            Throw New FENSALIXTechnicalException("Form must be initialised using InitialiseForm")
        End If
    End Sub

    Public Overridable Function GetContextName() As String Implements ICCCDataEntryForm.GetContextName
        Return ScreenName
    End Function
    Private ReadOnly Property IScreenID() As Guid? Implements ICCCDataEntryForm.ScreenID
        Get
            Return ScreenID()
        End Get
    End Property

    ''' <summary>
    ''' Shadows re-exposes the base method as Protected so that the private interface implementation
    ''' below can call it.
    ''' </summary>
    Protected Shadows Function CallGetRelatedItems() As FENSALIXDataRow()
        Return MyBase.CallGetRelatedItems()
    End Function
    Private Function IGetRelatedItems() As FENSALIXDataRow() Implements ICCCDataEntryForm.GetRelatedItems
        Return Me.CallGetRelatedItems()
    End Function


    Public Overridable Sub AddColumnsForLoadingRowToEdit(ByVal v As FENSALIXDataViewDataSet, ByVal SelectedRow As FENSALIXDataRow) Implements ICCCDataEntryForm.AddColumnsForLoadingRowToEdit
        'Add any columns needed to retrieve row(s) to edit other than those added in OnCreateDataSet
        FENSALIXBindingSourceLibrary.AddColumnsToViewNeededByDataBinding(v, Me, SelectedRow)
    End Sub

    ''' <summary>
    ''' The setter only stores the value. It does not change the audit control, unlike
    ''' ShowAuditDetailsControl.
    ''' </summary>
    <System.ComponentModel.Description("If Auto, then audit details are only visible if space details form toolbar is sufficient. If Yes then always visible else not visible at all.")> _
    <System.ComponentModel.DefaultValue(FullAuditDetails.Auto)> _
    Public Property DisplayFullAuditDetails() As FullAuditDetails
        Get
            Return Me.m_DisplayFullAuditDetails
        End Get
        Set(ByVal value As FullAuditDetails)
            Me.m_DisplayFullAuditDetails = value
        End Set
    End Property

    Public Property ShowAuditDetailsControl() As Boolean 'Default set to True
        Get
            Return Me.m_ShowAuditDetailsControl
        End Get
        Set(ByVal Value As Boolean)
            ' Visibility is applied immediately. OnLoad may hide the control again afterwards if
            ' the row is detached or deleted.
            Me.m_ShowAuditDetailsControl = Value
            Me.AuditDetailsControl.Visible = Value
        End Set
    End Property


#End Region

#Region " Commands "

    Private m_cmdAuditDetails As FENSALIXFormAuditDetailsCommand
    <System.ComponentModel.Category("Commands")> _
    <System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Content)> _
    Public Property AuditDetailsCommand() As FENSALIXFormAuditDetailsCommand
        Get
            ' The command is created on first access through the object factory, marked as a
            ' system command and attached to the audit control. SetupCommands relies on this
            ' getter to create it.
            If Me.m_cmdAuditDetails Is Nothing Then
                Me.m_cmdAuditDetails = FENSALIXObjectFactory.CreateObject(Of FENSALIXFormAuditDetailsCommand)(Me)
                Me.m_cmdAuditDetails.IsSystemCommand = True
                Me.AuditDetailsControl.Command = Me.m_cmdAuditDetails
            End If

            Return Me.m_cmdAuditDetails
        End Get
        Set(ByVal Value As FENSALIXFormAuditDetailsCommand)
            ' The old instance is replaced in the Commands collection before the field changes, so
            ' the collection never holds both the old and the new command.
            Me.Commands.ReplaceCommand(Me.m_cmdAuditDetails, Value)
            Me.m_cmdAuditDetails = Value
            Me.AuditDetailsControl.Command = Me.m_cmdAuditDetails
        End Set
    End Property

    Protected Overrides Sub SetupCommands()
        ' Command events are suspended while the audit command is added and the commands are
        ' initialised against the table, so handlers do not run on a half-built set. Initialise
        ' needs m_tbl, so this runs after the row is set.
        Me.Commands.SuspendEvents = True
        Me.Commands.EnsureCommandIsAdded(Me.AuditDetailsCommand)
        Me.Commands.Initialise(Me.DataTable(), Me)
        Me.Commands.SuspendEvents = False
    End Sub

#End Region

#Region " Schedule "

    Public Overrides ReadOnly Property DataSourceID() As Guid
        Get
            ' With a non-blank current item, the row's table supplies the ID. Otherwise the base
            ' form's value is used.
            If Not FENSALIXBlankLibrary.IsBlank(CurrentItem()) Then
                Return Me.DataRow.Table.DataSourceID
            Else
                Return MyBase.DataSourceID
            End If
        End Get
    End Property

    Public Overrides Function GetDataTable() As FENSALIXDataTable
        If Not FENSALIXBlankLibrary.IsBlank(CurrentItem()) Then
            Return Me.DataRow.Table
        Else
            Return MyBase.GetDataTable()
        End If
    End Function

    Public Overrides Function GetFilter() As FENSALIXDataViewDataSet
        If Not FENSALIXBlankLibrary.IsBlank(CurrentItem()) Then
            ' Both arguments are False. The filter comes from the row itself whenever there is a
            ' current item.
            Return Me.DataRow.GetRowFilter(False, False)
        Else
            Return MyBase.GetFilter()
        End If
    End Function

    ''' <summary>
    ''' Checks run in order. An explicit non-HasContext setting is returned unchanged. A form with
    ''' no table or not visible asks to be ignored. New records have no context. An existing row
    ''' keeps HasContext unless its match in the original dataset is still Added.
    ''' </summary>
    Protected Overrides Function GetContextType() As ContextType
        If Me.ContextType <> ContextType.HasContext Then
            Return Me.ContextType
        ElseIf m_tbl Is Nothing OrElse Not Me.Visible Then
            Return ContextType.IgnoreMeImNotHere
        ElseIf Me.m_FormDataMode = FormDataMode.NewRecord Then
            Return ContextType.NoContext
        Else
            ' This starts from the stored setting, which is HasContext at this point, and is
            ' downgraded only by the Added-row check below.
            Dim context As ContextType = Me.ContextType
            If Not Me.DataSet.OriginalDataSet Is Nothing Then
                'Check if DataRow has just been added by the user
                Dim t As FENSALIXDataTable = Me.DataSet.OriginalDataSet.FindTableByDataSourceID(Me.DataRow.Table.DataSourceID)
                If Not t Is Nothing Then
                    'Find the matching row in the original table and if it has just been added then default context to no context
                    'so that the grid does not just display 1 row, but makes it easy for the user to add lots of rows in one go
                    Dim PK As Object() = FENSALIXDataSetLibrary.GetPrimaryKeyValues(Me.DataRow)
                    ' A row with no primary key values cannot be matched, so it keeps its context.
                    If Not PK Is Nothing AndAlso PK.Length > 0 Then
                        Dim r As System.Data.DataRow = t.FindMatchingRow(PK)
                        If Not r Is Nothing AndAlso r.RowState = DataRowState.Added Then
                            context = ContextType.NoContext
                        End If
                    End If
                End If
            End If
            Return context

        End If
    End Function

#End Region

    <System.ComponentModel.Browsable(False)> _
    Public Overrides ReadOnly Property IsGrid() As Boolean
        Get
            Return False
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Overrides ReadOnly Property IsDetailsForm() As Boolean
        Get
            Return True
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Overrides ReadOnly Property KeyExistsInDatabase() As Boolean
        Get
            ' Every mode other than NewRecord counts as already stored in the database.
            Return Me.FormDataMode <> FormDataMode.NewRecord
        End Get
    End Property

    Public Overrides Function GetItems() As FENSALIXDataRow()
        Dim rows As FENSALIXDataRow() = MyBase.GetItems()
        If FENSALIXBlankLibrary.IsBlank(rows) Then
            ' ReDim rows(0) gives a one-element array. A blank base result therefore becomes an
            ' array holding only this form's row.
            ReDim rows(0)
            rows(0) = Me.DataRow
            Return rows
        Else
            Return rows
        End If
    End Function

    Public Overrides Function GetSelectedItem() As FENSALIXDataRow
        Dim row As FENSALIXDataRow = MyBase.GetSelectedItem()
        ' When the base form has no selection, the edited row acts as the selected item.
        If FENSALIXBlankLibrary.IsBlank(row) Then
            Return Me.DataRow
        Else
            Return row
        End If
    End Function

    Public Overrides Function FindGrid() As ICCCDataGrid

        ' A details form has no grid, which matches IsGrid returning False.
        Return Nothing

    End Function

    Protected Overrides Sub SetupTabChangedHandlers()
        'Nothing to do
    End Sub

    Public Overrides ReadOnly Property CountOfChangedRows() As Integer Implements ICCCDataEntryForm.CountOfChangedRows
        Get
            If Not Me.DataSet Is Nothing Then

                ' Starts from the dataset's count for this row and adds one only when the row
                ' itself is Modified. For example, 2 plus a modified row gives 3, while an Added
                ' row adds nothing.
                Dim iCount As Integer = Me.DataSet.GetCountOfChangedRows(Me.DataRow())
                If Me.DataRow.RowState = DataRowState.Modified Then
                    iCount = iCount + 1
                End If
                Return iCount
            Else
                Return 0
            End If
        End Get
    End Property

    Protected Function GetFieldPermissions(ByVal Column As FENSALIXDataColumn) As FieldPermissions Implements ICCCDataEntryForm.GetFieldPermissions
        ' Permissions depend on both the current user's name and the column. Each call looks them
        ' up again rather than caching them.
        Return FENSALIXPermissionsLibrary.GetFieldPermissions(FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing), Column)
    End Function

End Class

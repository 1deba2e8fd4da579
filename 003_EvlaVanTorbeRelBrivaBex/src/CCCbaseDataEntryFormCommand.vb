Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Base of the commands a data entry (details) form owns: DataEntryForm is the owner as a data
''' entry form; the command validates and stores the form's changes and opens child forms over it.
''' </summary>
<System.ComponentModel.TypeConverter("System.ComponentModel.ExpandableObjectConverter")>
Public MustInherit Class CCCbaseDataEntryFormCommand
    Inherits CCCbaseCommand

    Protected Sub New()
        MyBase.New()
    End Sub

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden),
     System.ComponentModel.Browsable(False)>
    Public ReadOnly Property DataEntryForm() As ICCCDataEntryForm
        Get
            Return TryCast(Owner, ICCCDataEntryForm)
        End Get
    End Property

    Protected ReadOnly Property ScreenID() As Guid?
        Get
            If DataEntryForm Is Nothing Then Return Nothing
            Return DataEntryForm.ScreenID
        End Get
    End Property

    ''' <summary>
    ''' Validates the form and stores its changes, showing the broken rules to the user (who may
    ''' accept warnings); True when the changes were stored.
    ''' </summary>
    Protected Function AttemptValidateFormAndStoreChanges(ByVal ctl As Control) As Boolean
        Dim frm As CCCbaseForm = FindForm()
        Dim Rules As FENSALIXBrokenRulesList = DataEntryForm.ValidateForm()
        Rules = FENSALIXMessagePresentation.CheckValidationRulesWithUser(Rules, "Data Entry Form", DataEntryForm.GetDataCaption(), frm, ctl)
        If Rules IsNot Nothing AndAlso Not Rules.IsAllValid Then Return False

        Rules = DataEntryForm.StoreChangesIfValid(False)
        Rules = FENSALIXMessagePresentation.CheckValidationRulesWithUser(Rules, "Data Entry Form", DataEntryForm.GetDataCaption(), frm, ctl)
        Return Rules Is Nothing OrElse Rules.IsAllValid
    End Function

End Class

''' <summary>
''' Base of the next/previous record commands: stores the form's changes, moves the navigator
''' and shows the row it moved to.
''' </summary>
Public MustInherit Class CCCbaseFormNavigateCommand
    Inherits CCCbaseDataEntryFormCommand

    Protected Sub New(ByVal CommandName As String, ByVal CommandDescription As String, ByVal Icon As System.Drawing.Image, ByVal ParamArray ShortCutKeys() As Keys)
        MyBase.New()
        SetProperties(CommandName, CommandDescription, Icon, ShortCutKeys)
    End Sub

    Protected MustOverride Sub Navigate(ByVal Navigator As ICCCDataGridNavigator)

    Public Overrides Function GetIsEnabled() As Boolean
        Return MyBase.GetIsEnabled() AndAlso DataEntryForm IsNot Nothing AndAlso DataEntryForm.DataGridNavigator IsNot Nothing AndAlso DataEntryForm.FormDataMode <> FormDataMode.NewRecord
    End Function

    Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)
        Dim Navigator As ICCCDataGridNavigator = DataEntryForm.DataGridNavigator
        Dim hasChanges As Boolean = DataEntryForm.HasChanges
        If hasChanges Then
            If Not AttemptValidateFormAndStoreChanges(ctl) Then Exit Sub
            Navigator.ReloadSingleRowToShowChangedData(DataEntryForm.DataRow)
            Navigator.SetCurrentItem(DataEntryForm.DataRow)
        End If

        Navigate(Navigator)

        Dim Mode As FormDataMode = DataEntryForm.FormDataMode
        DataEntryForm.InitialiseFormForDataRow(Navigator.GetEditableRow(Mode, DataEntryForm), Mode = FormDataMode.ReadOnlyRecord)
    End Sub

End Class

''' <summary>
''' Stores the form's changes and keeps the form open.
''' </summary>
Public Class FENSALIXFormApplyCommand
    Inherits CCCbaseDataEntryFormCommand

    Protected Friend Sub New()
        MyBase.New()
        SetProperties("Apply", "Save data and keep the Data Entry form open", BrivaBexResourcesLibrary.Save, Keys.A Or Keys.Control Or Keys.Alt)
    End Sub

    Public Overrides Function GetIsEnabled() As Boolean
        Return MyBase.GetIsEnabled() AndAlso DataEntryForm IsNot Nothing AndAlso DataEntryForm.HasChanges
    End Function

    Public Overrides Function GetIsVisible() As Boolean
        Return MyBase.GetIsVisible() AndAlso DataEntryForm IsNot Nothing AndAlso DataEntryForm.SavesChangesToDatabase
    End Function

    Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)
        Dim WasNew As Boolean = DataEntryForm.FormDataMode = FormDataMode.NewRecord
        If AttemptValidateFormAndStoreChanges(ctl) Then
            Dim Navigator As ICCCDataGridNavigator = DataEntryForm.DataGridNavigator
            If Navigator IsNot Nothing Then
                If WasNew Then
                    Navigator.ReloadListToShowChangedData()
                Else
                    Navigator.ReloadSingleRowToShowChangedData(DataEntryForm.DataRow)
                End If
                Navigator.SetCurrentItem(DataEntryForm.DataRow)
                If WasNew Then
                    ' A new record once stored is edited from then on, so a second Apply updates it.
                    DataEntryForm.SetGridNavigator(FormDataMode.EditRecord, Navigator)
                    DataEntryForm.InitialiseFormForDataRow(Navigator.GetCurrentDataRowForEditing(DataEntryForm, DataEntryForm.DataRow), False)
                End If
            End If
        End If
    End Sub

End Class

''' <summary>
''' Stores the new record and starts another new record on the same form.
''' </summary>
Public Class FENSALIXFormAddAnotherCommand
    Inherits CCCbaseDataEntryFormCommand

    Protected Friend Sub New()
        MyBase.New()
        SetProperties("Save && Add Another", "Save data and start another new record", BrivaBexResourcesLibrary.NewRecord, Keys.N Or Keys.Control Or Keys.Alt)
    End Sub

    ''' <summary>Whether the list behind the form is reloaded to show each record stored.</summary>
    Public Property ReloadGridWhenAddAnother As Boolean = True

    Public Overrides Function GetIsVisible() As Boolean
        Return MyBase.GetIsVisible() AndAlso DataEntryForm IsNot Nothing AndAlso DataEntryForm.FormDataMode = FormDataMode.NewRecord AndAlso DataEntryForm.DataGridNavigator IsNot Nothing
    End Function

    Public Overrides Function GetIsEnabled() As Boolean
        Return MyBase.GetIsEnabled() AndAlso DataEntryForm IsNot Nothing AndAlso DataEntryForm.HasChanges
    End Function

    Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)
        If AttemptValidateFormAndStoreChanges(ctl) Then
            Dim Navigator As ICCCDataGridNavigator = DataEntryForm.DataGridNavigator
            If ReloadGridWhenAddAnother Then
                Navigator.ReloadListToShowChangedData()
                Navigator.SetCurrentItem(DataEntryForm.DataRow)
            End If
            DataEntryForm.SetGridNavigator(FormDataMode.NewRecord, Navigator)
            DataEntryForm.InitialiseFormForDataRow(Navigator.GetEditableRow(FormDataMode.NewRecord, DataEntryForm), False)
        End If
    End Sub

End Class

''' <summary>
''' Shows who created and last changed the form's record, and its audit records.
''' </summary>
Public Class FENSALIXFormAuditDetailsCommand
    Inherits CCCbaseDataEntryFormCommand

    Protected Friend Sub New()
        MyBase.New()
        SetProperties("Audit Details...", "Show the audit details of this record", BrivaBexResourcesLibrary.Details)
    End Sub

    ''' <summary>
    ''' The record the form edits.
    ''' </summary>
    Public Function GetMainRowFromForm() As FENSALIXDataRow
        If DataEntryForm Is Nothing Then Return Nothing
        Return DataEntryForm.DataRow
    End Function

    Public Overrides Function GetIsEnabled() As Boolean
        Dim row As FENSALIXDataRow = GetMainRowFromForm()
        Return MyBase.GetIsEnabled() AndAlso row IsNot Nothing AndAlso CType(row, DataRow).RowState <> DataRowState.Detached AndAlso CType(row, DataRow).RowState <> DataRowState.Added
    End Function

    Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)
        Dim row As FENSALIXDataRow = GetMainRowFromForm()
        If row Is Nothing Then Exit Sub
        Dim frm As FENSALIXAuditDetails = FENSALIXObjectFactory.CreateObject(Of FENSALIXAuditDetails)(Me)
        frm.Initialise(DataEntryForm, row)
        OpenChildForm(frm)
    End Sub

End Class

' Copies the selected validation rule into a new, unsaved rule that opens in the rule builder
' form. ExecuteCore creates the form through GetDataEntryForm, puts it in NewRecord mode and opens
' it as a child form. GetEditableRow, which supplies the row for a given mode, grid and form,
' reloads the selected rule's whole dataset. CopyValidationRuleDataSet and GetCopyOfValidationRule
' then turn that dataset into an editable copy with new GUID keys, whose rows are marked as added
' so that saving inserts them. While the command is visible it is enabled only for a single
' selected row.
Imports System.Windows.Forms
Imports EvlaVan.TorbeRel.VallaDor
Public Class FENSALIXValidationRuleCopyCommand
    Inherits CCCbaseGridCommand

    Public Sub New()
        SetProperties("Copy...", "Copy the Selected Validation Rule", BrivaBexResourcesLibrary.Copy, New Keys() {Keys.Control Or Keys.Alt Or Keys.C})
    End Sub

    ''' <summary>
    ''' Each read creates a new dataset and loads the rule by the row's DataValidationRuleID, so
    ''' every access queries again. The result is Nothing when there is not exactly one selected row
    ''' or when the selected row is not a validation rule row.
    ''' </summary>
    Private ReadOnly Property SelectedValidationRule As FENSALIXDataValidationRuleDataSet
        Get
            If Not Me.Grid.IsSingleRecordSelected Then Return Nothing

            Dim SelectedValidationRuleRow = TryCast(Me.Grid.SelectedRow, FENSALIX_DataValidationRuleRow)
            If SelectedValidationRuleRow IsNot Nothing Then
                Dim SelectedValidationRuleDataset As FENSALIXDataValidationRuleDataSet = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataValidationRuleDataSet)(Me)
                SelectedValidationRuleDataset.LoadValidationRule(SelectedValidationRuleRow.DataValidationRuleID.Value)
                Return SelectedValidationRuleDataset
            Else
                Return Nothing
            End If
        End Get
    End Property

    Protected Overrides Sub ExecuteCore(ctl As Control)
        ' This guard runs before any form is created, so an empty selection fails with a business
        ' message instead of a null reference later on.
        If Me.Grid.SelectedRow Is Nothing Then Throw New FENSALIXBusinessException("No record is selected to copy", Nothing)

        Dim objWatch = Stopwatch.StartNew()
        Dim frmViewDetails As ICCCDataEntryForm = Me.GetDataEntryForm()
        FENSALIXTrace.TraceMessage("Created details form", objWatch)
        FENSALIXCheck.CheckCondition(frmViewDetails IsNot Nothing, "A details form could not be created for table '{0}'", Me.Table.TableName)

        ' NewRecord mode is used because the copy is inserted as a separate rule, so the original
        ' row is never edited.
        Dim eFormDataMode As FormDataMode = FormDataMode.NewRecord
        Me.InitialiseForm(eFormDataMode, Me.Grid, frmViewDetails)
        ' The object from GetDataEntryForm must also be a Form. If it is not, CType throws
        ' InvalidCastException before OpenChildForm is called.
        Dim frmDetails As Form = CType(frmViewDetails, Form)
        Me.OpenChildForm(frmDetails)
        FENSALIXTrace.TraceMessage("Opened form '{0}'", frmDetails.Name)

    End Sub

    ''' <summary>
    ''' Subclasses can override this to supply a different data entry form. Returning Nothing makes
    ''' the CheckCondition in ExecuteCore fail.
    ''' </summary>
    Protected Overridable Function GetDataEntryForm() As ICCCDataEntryForm
        Return FENSALIXObjectFactory.CreateObject(Of FENSALIXValidationRuleBuilder)(Me)
    End Function

    Protected Overrides Function GetEditableRow(ByVal FormDataMode As FormDataMode, ByVal DataGridNavigator As ICCCDataGridNavigator, ByVal DataEntryForm As ICCCDataEntryForm) As FENSALIXDataRow
        ' Row 0 of ValidationRule is taken to be the rule itself. It is stamped with the current
        ' user and time so the copy records its own creator and does not carry the original's.
        Dim CopyCombinedValidationRuleDataSet As FENSALIXDataValidationRuleDataSet = GetCopyOfValidationRule(Me.SelectedValidationRule)
        CopyCombinedValidationRuleDataSet.ValidationRule(0).CreatedBy = FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing)
        CopyCombinedValidationRuleDataSet.ValidationRule(0).CreatedDate = FENSALIXDateTimeLibrary.Now
        Return CopyCombinedValidationRuleDataSet.ValidationRule(0)
    End Function

    Private Function CopyValidationRuleDataSet(ByVal OriginalValidationRuleDataSet As FENSALIXDataValidationRuleDataSet) As FENSALIXDataValidationRuleDataSet
        ' DataSet.Copy duplicates the schema and the rows. The loop below only changes load flags
        ' and never reloads data from storage.
        Dim TargetValidationRuleDataset As FENSALIXDataValidationRuleDataSet = CType(OriginalValidationRuleDataSet.Copy(), FENSALIXDataValidationRuleDataSet)

        ' Force load data for all tables
        For Each dstTable As Object In TargetValidationRuleDataset.Tables
            ' The copied tables already hold their rows, so they are flagged as loaded. Tables
            ' that are not FENSALIXDataTable are left unchanged.
            Dim dstFENSALIXTable As FENSALIXDataTable = TryCast(dstTable, FENSALIXDataTable)
            If dstFENSALIXTable IsNot Nothing Then dstFENSALIXTable.HasLoadedData = True
        Next

        Return TargetValidationRuleDataset
    End Function

    Protected Overridable Function GetCopyOfValidationRule(ByVal ValidationRuleToCopy As FENSALIXDataValidationRuleDataSet) As FENSALIXDataValidationRuleDataSet
        Dim CopyValidationRuleDataset As FENSALIXDataValidationRuleDataSet = Me.CopyValidationRuleDataSet(ValidationRuleToCopy)
        ' The dataset is made editable first, because the fields on row 0 are assigned straight
        ' after.
        FENSALIXDataSetLibrary.MakeDataSetEditable(CopyValidationRuleDataset)
        With CopyValidationRuleDataset.ValidationRule(0)
            ' Clearing the audit fields and IsFixed makes the copy an ordinary user rule. The
            ' export command refuses to export fixed rules, and the import command refuses to
            ' import them.
            .LastModifiedBy = Nothing
            .LastModifiedDate = Nothing
            .IsFixed = False
        End With

        ' New GUID keys for the rule, view and filter rows keep the copy from clashing with the
        ' original's primary keys.
        FENSALIXDataSetLibrary.ChangeRowsGUIDPrimaryKey(CopyValidationRuleDataset.ValidationRule)
        FENSALIXDataSetLibrary.ChangeRowsGUIDPrimaryKey(CopyValidationRuleDataset.View)
        FENSALIXDataSetLibrary.ChangeRowsGUIDPrimaryKey(CopyValidationRuleDataset.Filters)

        ' The rows are marked as added so that a save inserts new records instead of updating the
        ' original ones.
        FENSALIXDataSetLibrary.MarkRowsAsAdded(CopyValidationRuleDataset.ValidationRule)
        FENSALIXDataSetLibrary.MarkRowsAsAdded(CopyValidationRuleDataset.View)
        FENSALIXDataSetLibrary.MarkRowsAsAdded(CopyValidationRuleDataset.Filters)

        Return CopyValidationRuleDataset
    End Function

    Public Overrides Function GetIsEnabled() As Boolean
        Dim blnIsEnabled As Boolean = MyBase.GetIsEnabled()
        If Me.IsVisible Then
            ' When the command is not visible, the base result is returned unchanged.
            blnIsEnabled = blnIsEnabled AndAlso Me.Grid.IsSingleRecordSelected AndAlso Not Me.Grid.AreMultipleRecordsSelected
        End If
        Return blnIsEnabled
    End Function

End Class

' Saves the calling form's editable bulk update definition under a name, either as a personal
' entry or as a shared system entry. On construction it mirrors the calling form's personal/system
' choice and loads the existing saved definitions for that form's data source into a grid. OK
' validates the name and copies the calling form's view into a new data set. If the name is
' already taken it asks before replacing the old entry, then deletes and saves inside one
' transaction scope. On success it switches the calling form's option to match, closes, and raises
' OnActionSaved.
Imports System.Data.SqlClient
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.VallaDor.Authentication
Imports EvlaVan.TorbeRel.VallaDor.DataAccess
Imports EvlaVan.TorbeRel.VallaDor.Validation.FENSALIXDataValidation


Partial Class FENSALIXActionDataUpdatesFormSave

    Private m_DataSourceID As Guid?
    Private m_CallingForm As FENSALIXActionDataUpdatesForm
    ''' <summary>
    ''' Created on first refresh and reused afterwards; btnOK searches it for an existing definition
    ''' with the same name.
    ''' </summary>
    Private m_DataUpdateList As FENSALIX_ActionDataUpdateDataTable
    Private m_viewOriginal As FENSALIXDataViewDataSet

    ''' <summary>
    ''' Raised only after a successful save and after the dialog has closed, carrying the saved data
    ''' set.
    ''' </summary>
    Friend Event OnActionSaved(ByVal Sender As Object, ByVal e As FENSALIXActionSavedEventArgs)

    Public Sub New(CallingForm As FENSALIXActionDataUpdatesForm, DataSourceID As Guid?)
        MyBase.New()
        m_DataSourceID = DataSourceID
        InitializeComponent()

        m_CallingForm = CallingForm
        ' Setting Checked can fire CheckedChanged and refresh the list, so m_CallingForm must
        ' already be assigned.
        Me.optUpdatesMy.Checked = m_CallingForm.optActionsUser.Checked
        Me.optUpdatesSystem.Checked = Not Me.optUpdatesMy.Checked
        ' Explicit refresh covers the case where Checked did not change and no event fired.
        RefreshSavedUpdateList()
    End Sub

    Public Sub RefreshSavedUpdateList()
        ' The CheckedChanged handler can run before the constructor assigns m_CallingForm.
        If Not m_CallingForm Is Nothing Then
            If m_DataUpdateList Is Nothing Then m_DataUpdateList = FENSALIXObjectFactory.CreateObject(Of FENSALIX_ActionDataUpdateDataTable)(Me)
            ' Cleared so that Load replaces the rows instead of adding to them.
            m_DataUpdateList.Clear()
            Dim View As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(m_DataUpdateList)
            With View
                .Columns.AddAllColumns(False, False)
                .Filters.SetColumnFilter(m_DataUpdateList.DataSourceIDColumn, m_CallingForm.GetTable.DataSourceID)
                ' Personal lists show unshared rows created by the current user; system lists show
                ' every shared row from any creator.
                If Me.optUpdatesMy.Checked Then
                    .Filters.SetColumnFilter(m_DataUpdateList.IsSharedColumn, False)
                    .Filters.AddRow(LogicAndOr.And, m_DataUpdateList.CreatedByColumn, FilterOperator.OperatorEquals, FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing), False)
                Else
                    .Filters.SetColumnFilter(m_DataUpdateList.IsSharedColumn, True)
                End If
                m_DataUpdateList.TableAdapter.Load(m_DataUpdateList, View)
            End With

            Me.GridSavedUpdates.SetDataBinding(m_DataUpdateList, "")
        End If

    End Sub

    ''' <summary>
    ''' Only this radio button is handled, but toggling the pair changes it either way.
    ''' </summary>
    Private Sub optUpdatesMy_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles optUpdatesMy.CheckedChanged
        RefreshSavedUpdateList()
    End Sub

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        Dim Rules As New FENSALIXBrokenRulesList

        'Validate
        FENSALIXValidationLibrary.ValidateNotBlank(Me.txtUpdateName.Text, "Save Bulk Update Definition As", EnforcementLevel.StrictEnforcement, Rules)
        If Rules.IsAllValid Then
            ' Row 0 of the copy is the definition row, and its IsShared follows the system option.
            Dim DataSet As FENSALIXActionDataUpdateDataSet = m_CallingForm.EditableCopyOfView.Copy(txtUpdateName.Text)
            DataSet.FENSALIX_ActionDataUpdate(0).IsShared = optUpdatesSystem.Checked

            Rules.AppendRules(DataSet.Validate)
            If Rules.IsAllValid Then

                Try
                    Using tr As New FENSALIXTransactionScope()
                        Dim formatter As New CCCSQLLanguageFormatterADONET
                        ' The name is looked up only among the loaded rows, so a clash is checked
                        ' within the chosen personal or shared scope. Formatting the value as a
                        ' filter literal keeps quotes in the name from breaking the Select
                        ' expression.
                        Dim rows As FENSALIX_ActionDataUpdateRow() = Me.m_DataUpdateList.Select("ActionDataUpdateName=" & formatter.FormatFilterValue(GetType(System.String), Me.txtUpdateName.Text, FilterOperator.OperatorEquals, True))
                        If rows.Length > 0 Then
                            If FENSALIXMessagePresentation.ShowAskQuestion("Are you sure you want to overwrite the existing bulk update definition '" & Me.txtUpdateName.Text & "'?", "Confirm overwrite bulk update", Me, btnOK) Then
                                FENSALIXActionDataUpdateDataSet.DeleteDataView(rows(0).ActionDataUpdateID.Value)
                            Else
                                ' Leaving without Complete disposes the scope uncommitted.
                                Exit Sub
                            End If
                        End If

                        DataSet.Save()
                        ' Completed only after Save, so a failure in the delete or the save
                        ' commits neither.
                        tr.Complete()
                    End Using

                    If optUpdatesMy.Checked Then
                        m_CallingForm.optActionsUser.Checked = True
                    Else
                        m_CallingForm.optActionsSystem.Checked = True
                    End If

                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    Me.Close()

                    RaiseEvent OnActionSaved(Me.FindForm, New FENSALIXActionSavedEventArgs(DataSet))
                Catch ex As FENSALIXDataValidationException
                    FENSALIXMessagePresentation.ShowValidationMessage(ex.Rules, Me.FindForm(), btnOK)
                End Try
            Else
                FENSALIXMessagePresentation.ShowValidationMessage(Rules, Me.FindForm, btnOK)
            End If
        Else
            FENSALIXMessagePresentation.ShowValidationMessage(Rules, Me.FindForm(), btnOK)
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Public ReadOnly Property SavedUpdateName As String
        Get
            ' Still readable after the dialog closes.
            Return Me.txtUpdateName.Text
        End Get
    End Property


    Private Sub GridSavedUpdates_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridSavedUpdates.SelectionChanged
        If Not GridSavedUpdates.GetRow Is Nothing Then
            ' Picking a saved row fills in its name so that saving overwrites it.
            Me.txtUpdateName.Text = GridSavedUpdates.GetRow.Cells(1).Text
        End If
    End Sub


    Private Sub FENSALIXActionDataUpdatesFormSave_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim Column As Janus.Windows.GridEX.GridEXColumn = GridSavedUpdates.RootTable.Columns(1) 'indexing for column looks weird here, but it is correct
        Dim TextToFind As String = ""
        ' Preselects the entry that is selected on the calling form; if none is selected, the
        ' search is for an empty string.
        If Not m_CallingForm.GridSaved.GetRow Is Nothing Then TextToFind = m_CallingForm.GridSaved.GetRow.Cells(0).Text
        GridSavedUpdates.Find(Column, Janus.Windows.GridEX.ConditionOperator.Equal, TextToFind, -1, 1)
    End Sub
End Class

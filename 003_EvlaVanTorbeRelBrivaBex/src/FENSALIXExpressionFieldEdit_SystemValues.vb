' Inserts system-value tokens into an expression edit box chosen by the caller. Initialise stores
' that edit box, loads the system-values lookup, puts one row for each report criterion at the top
' of it, and binds the lookup to the dropdown. The plain button, the quoted and unquoted menu
' commands and the Add command all pass the selected row's TextToInsert to AddText, which replaces
' the edit box's current selection. Initialise must run before any insert, because the edit box is
' only stored there.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXExpressionFieldEdit_SystemValues
    Implements ICCCCommandOwner

#Region "Controls"
    Private m_txtExpression As Janus.Windows.GridEX.EditControls.EditBox
#End Region

#Region "Initialisation"
    Sub Initialise(EditBox As Janus.Windows.GridEX.EditControls.EditBox, Report As FENSALIXReportDataSet)
        m_txtExpression = EditBox

        Dim l = FENSALIXMetaData.GetSystemValuesLookup(Nothing)
        ' TryCast gives Nothing if the lookup holds some other table type; the criteria rows are
        ' then skipped, but the lookup is still bound.
        Dim dtSystemValues = TryCast(l.DataTable, FENSALIX_Reference_SystemValueDataTable)

        If Report IsNot Nothing AndAlso dtSystemValues IsNot Nothing Then
            ' Each row goes in at index 0, so iterating in descending name order leaves the
            ' criteria in ascending order at the top. For criteria A and B, B is inserted first,
            ' then A is inserted above it, giving A, B.
            For Each CriteriaRow In Report.Criteria.Select.OrderByDescending(Function(r) r.CriteriaName)
                'Add in the CSV Criterias to the dropdown for the Where and Parameter Sql
                Dim S_Row As FENSALIX_Reference_SystemValueRow = dtSystemValues.NewRow()
                S_Row.IsCAF = True
                S_Row.IsEditable = False
                S_Row.IsFixed = True
                S_Row.SystemValue = CriteriaRow.CriteriaName
                S_Row.SystemValueName = "Value (or List of Values) from Criteria that the user has entered from the Report."
                S_Row.SystemValueID = CriteriaRow.CriteriaName
                ' The tag wraps the criterion name, so criterion Region gives
                ' <criteriavalue:Region>.
                S_Row.SystemValueTag = "<criteriavalue:" & CriteriaRow.CriteriaName & ">"

                S_Row.CodeDataType = "System.String"

                dtSystemValues.Rows.InsertAt(S_Row, 0)
            Next
        End If

        cboDataField.Lookup = l

        btnAddSystemValueOptions.DropDownContextMenu = AddSystemValueContextMenu
        SetStandardMenuAppearance(AddSystemValueContextMenu)
    End Sub

#End Region

#Region "Control Events"
    Public ReadOnly Property SelectedSystemValueItem As FENSALIX_Reference_SystemValueRow
        Get
            Return cboDataField.GetSelectedRow(Of FENSALIX_Reference_SystemValueRow)()
        End Get
    End Property

    Private Sub btnAddSystemValue_Click(sender As Object, e As EventArgs) Handles btnAddSystemValue.Click, btnAddSystemValueOptions.Click
        Dim DataRow As FENSALIX_Reference_SystemValueRow = SelectedSystemValueItem
        If DataRow IsNot Nothing Then
            ' Auto lets the row choose its own quoting. Clearing the dropdown afterwards means the
            ' next insert needs a fresh pick.
            AddText(DataRow.TextToInsert(AutoBoolean.Auto))
            cboDataField.SelectedValue = Nothing
        End If
    End Sub
    Sub AddText(TextToAdd As String)
        m_txtExpression.SelectedText = TextToAdd
    End Sub

    Private Sub UiCommandManager1_CommandClick(sender As Object, e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiCommandManager1.CommandClick
        Dim DataRow As FENSALIX_Reference_SystemValueRow = SelectedSystemValueItem
        If DataRow IsNot Nothing Then
            ' Only these two commands insert text; any other command does nothing.
            If e.Command Is cmdAddWithQuotes Then
                AddText(DataRow.TextToInsert(AutoBoolean.True))
                cboDataField.SelectedValue = Nothing
                Exit Sub
            End If
            If e.Command Is cmdAddWithNoQuotes Then
                AddText(DataRow.TextToInsert(AutoBoolean.False))
                cboDataField.SelectedValue = Nothing
                Exit Sub
            End If
        End If
    End Sub

    Private Sub cboDataField_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboDataField.SelectedValueChanged
        Dim DataRow = SelectedSystemValueItem
        ' String values show the options button, whose menu offers quoted or unquoted inserts.
        ' Other values, and no selection, show the plain button.
        If DataRow IsNot Nothing AndAlso DataRow.IsString Then
            btnAddSystemValueOptions.Visible = True
            btnAddSystemValue.Visible = False
        Else
            btnAddSystemValueOptions.Visible = False
            btnAddSystemValue.Visible = True
        End If
    End Sub

    Private Sub cboDataField_TextChanged(sender As Object, e As EventArgs) Handles cboDataField.TextChanged

    End Sub
#End Region

#Region "Commands"
    Private m_lst As FENSALIXCommandList
    ''' <summary>
    ''' Returns a list of all the Commands on this UserControl in the correct order which the Buttons should appear in.
    '''  override this in each UserControl. Include all the controls Commands in the List and any child controls Commands (such as Lists etc).
    ''' </summary>
    Public Function GetCommands(EnsureCommandsAreSetup As Boolean) As FENSALIXCommandList Implements ICCCCommandOwner.GetCommands
        ' The list is built on the first call and the same instance is returned afterwards.
        If m_lst Is Nothing Then
            Dim lst = New FENSALIXCommandList()
            lst.Add(New FENSALIXExpressionFieldEdit_SystemValuesAddCommand(Me))
            m_lst = lst
        End If
        Return m_lst
    End Function

    ''' <summary>
    ''' Returns Nothing when the hosting form is not a CCCbaseForm.
    ''' </summary>
    Private Function ICCCCommandOwner_FindForm() As CCCbaseForm Implements ICCCCommandOwner.FindForm
        Return TryCast(Me.FindForm(), CCCbaseForm)
    End Function

#End Region

End Class

''' <summary>
''' Exposes the parent control's insert as a command, holding a reference to that parent.
''' </summary>
Public Class FENSALIXExpressionFieldEdit_SystemValuesAddCommand
    Inherits CCCbaseCommand

    Private m_parent As FENSALIXExpressionFieldEdit_SystemValues

#Region "Constructor"
    Public Sub New(ByVal parent As FENSALIXExpressionFieldEdit_SystemValues)
        MyBase.New()

        m_parent = parent

        Me.SetProperties("Add", "Add System Value", Nothing, New Keys() {})
    End Sub
#End Region

#Region "Execute Command"

    ''' <summary>
    ''' Uses Auto quoting like the plain button, but leaves the dropdown selection in place.
    ''' </summary>
    Protected Overrides Sub ExecuteCore(ctl As Control)
        Dim DataRow As FENSALIX_Reference_SystemValueRow = m_parent.SelectedSystemValueItem
        If DataRow IsNot Nothing Then
            m_parent.AddText(DataRow.TextToInsert(AutoBoolean.Auto))
        End If
    End Sub
#End Region

#Region "Intellisence"
    Public Overrides Function GetIsVisible() As Boolean
        Return MyBase.GetIsVisible()
    End Function
    Public Overrides Function GetIsEnabled() As Boolean
        Return MyBase.GetIsEnabled()
    End Function
#End Region

End Class

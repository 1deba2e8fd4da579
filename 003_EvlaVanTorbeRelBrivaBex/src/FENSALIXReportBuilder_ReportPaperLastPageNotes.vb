' Lets the user edit the notes printed on a paper report's last page, and shows a live preview of
' how those notes will render. On initialisation it copies the row's saved notes into the editor
' and builds four sample filter and criteria descriptions. It passes these with the notes to the
' report dataset's GetNotesText to fill the preview. Every edit writes the text back to the row
' and refreshes the preview. A system-value dropdown, with four extra filter entries, lets the
' user append field-code tokens either directly or through a formatting child form, and validation
' checks those codes through the report dataset.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXReportBuilder_ReportPaperLastPageNotes

  'Copes with enhanced "Footer Notes" functionality for Paper Reports

  Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
    MyBase.OnLoad(e)
    ' The title reads DataRow, so a row must already be assigned when the form loads.
    Text = "Add Notes to Paper Report (" & DataRow.ReportName & ")"
  End Sub

  Private ReadOnly Property ReportDefinition() As FENSALIXReportDataSet
    Get
      ' This is Nothing when there is no row or the row's DataSet is not a FENSALIXReportDataSet.
      If DataRow IsNot Nothing Then
        Return TryCast(DataRow.Table.DataSet, FENSALIXReportDataSet)
      End If
      Return Nothing
    End Get
  End Property

  Public Overloads Overrides Sub InitialiseFormForDataRow(ByVal Row As FENSALIX_ReportRow, _
      ByVal MakeFieldsReadOnly As Boolean)
    MyBase.InitialiseFormForDataRow(Row, MakeFieldsReadOnly)
    btnAddData.DropDownContextMenu = AddDataContextMenu
    BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(btnAddData)
    If Len(DataRow.PaperLastPageNotes) > 0 Then
      txtLastPageNotes.Text = DataRow.PaperLastPageNotes
    End If
    ' All four description fields must be filled before RefreshFooterNote, because the preview
    ' substitutes them into the notes; ReportDefinition must not be Nothing here.
    m_strReportFilter = ReportDefinition.GetFilterDescriptionForReport
    m_strUserFilter = GetSampleUserFilterDescriptionForFooter()
    m_strUserCriteria = GetSampleCriteriaDescriptionForFooter()
    m_strUserLinkedFilterText = GetSampleUserLinkedFilterTextForFooter()
    RefreshFooterNote()
    SetupDropdown()
    ' The handler is attached last, so setting the editor text above does not trigger StoreData
    ' and a preview before the sample descriptions exist; OnClosed detaches it again.
    AddHandler txtLastPageNotes.TextChanged, AddressOf txtLastPageNotes_TextChanged
  End Sub

  Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
    MyBase.OnClosed(e)
    RemoveHandler txtLastPageNotes.TextChanged, AddressOf txtLastPageNotes_TextChanged
  End Sub

  Private Sub SetupDropdown()   'same as normal System Data dropdown in reportdesigner/paper rpt, but has extra fields after
    ' The four extra rows below are added to a copy, not to the table GetSystemValues returns, so
    ' they appear only in this form's dropdown.
    Dim SystemValues As FENSALIX_Reference_SystemValueDataTable = _
      FENSALIXMetaData.GetSystemValues(Nothing).Copy  'same as normal stuff for System Data

    'Following lines start extra stuff that is only relevant to notes fields (for reports, not labels)
    Dim FilterSystemValueRow As FENSALIX_Reference_SystemValueRow = SystemValues.NewRow
    ' The ID becomes the token text, so choosing this row appends " <systemvalue:ReportFilterText>
    ' "; "(None)" is only the value shown in the list.
    FilterSystemValueRow.SystemValueID = "ReportFilterText"
    FilterSystemValueRow.SystemValueName = "Filter applied as part of the Report Definition"
    FilterSystemValueRow.SystemValue = "(None)"
    SystemValues.AddRow(FilterSystemValueRow)

    Dim UserFilterText As FENSALIX_Reference_SystemValueRow = SystemValues.NewRow
    UserFilterText.SystemValueID = "UserFilterText"
    UserFilterText.SystemValueName = "Filter applied to the Report by the user"
    UserFilterText.SystemValue = "(None)"
    SystemValues.AddRow(UserFilterText)

    Dim CriteriaText As FENSALIX_Reference_SystemValueRow = SystemValues.NewRow
    CriteriaText.SystemValueID = "UserCriteriaText"
    CriteriaText.SystemValueName = "Criteria applied to the Report by the user"
    CriteriaText.SystemValue = "(None)"
    SystemValues.AddRow(CriteriaText)

    Dim UserLinkedFilterText As FENSALIX_Reference_SystemValueRow = SystemValues.NewRow
    UserLinkedFilterText.SystemValueID = "UserLinkedFilterText"
    UserLinkedFilterText.SystemValueName = "Filter applied to the data the Report is linked to"
    UserLinkedFilterText.SystemValue = "(None)"
    SystemValues.AddRow(UserLinkedFilterText)
    cboSystemValues.SetDataBinding(SystemValues, "")
    FENSALIXJanusGridExLibrary.ExpandDropDownColumnsToFit(cboSystemValues)
  End Sub

  Protected Friend Overrides Function ValidateForm() As FENSALIXBrokenRulesList
    ' StoreData runs first so the row holds the current editor text before the base rules and the
    ' notes check read it.
    StoreData()
    Dim Broken As FENSALIXBrokenRulesList = MyBase.ValidateForm()
    If Broken.IsAllValid Then 'If AOK, run through validation from "Paper Last Page Notes" column
      ' The field-code check runs only when every base rule passes, and it adds at most one rule.
      Dim bnNoteIssue As FENSALIXBrokenRule = ReportDefinition.ValidateNotesText(DataRow.PaperLastPageNotes) 'this checks validity of field codes that are here
      If bnNoteIssue IsNot Nothing Then 'returns nothing if no problems
        Broken.Add(bnNoteIssue)
      End If
    End If
    Return Broken
  End Function

#Region "Add the Data"

  Private Sub btnAddData_Click(sender As Object, e As System.EventArgs) Handles btnAddData.Click
    AddSystemValuesButtonClicked(False)
  End Sub

  Private WithEvents m_SystemUserFormatForm As FENSALIXReportBuilder_SystemValueFormat

  Private m_CustomSystemValue As String = String.Empty
  ''' <summary>
  ''' With no formatted text stored, the plain token is returned, e.g. selecting UserCriteriaText
  ''' gives " &lt;systemvalue:UserCriteriaText&gt; "; otherwise the child form's formatted text is
  ''' used.
  ''' </summary>
  Private Function GetSystemValue_Value() As String
    If FENSALIXBlankLibrary.IsBlank(m_CustomSystemValue) Then
      GetSystemValue_Value = " <systemvalue:" & cboSystemValues.Value & "> "
    Else
      GetSystemValue_Value = m_SystemUserFormatForm.TextAfterBeenFormatted
    End If
  End Function

  ''' <summary>
  ''' Storing the formatted text first makes GetSystemValue_Value take its formatted branch, so the
  ''' appended text is what the child form produced.
  ''' </summary>
  Private Sub SystemValueFormatForm_OKButton_Clicked() Handles m_SystemUserFormatForm.OKButton_Clicked
    m_CustomSystemValue = m_SystemUserFormatForm.TextAfterBeenFormatted
    txtLastPageNotes.Text &= GetSystemValue_Value 'add
  End Sub

  Private Sub AddSystemValuesButtonClicked(ByVal IsFormatUsed As Boolean)
    Dim brokenlist As New FENSALIXBrokenRulesList
    ' A blank selection breaks the rules, so nothing is appended and the collected messages are
    ' shown instead.
    FENSALIXValidationLibrary.ValidateNotBlank(cboSystemValues.Value, "System Value", EnforcementLevel.StrictEnforcement, brokenlist)
    If FENSALIXBlankLibrary.IsBlank(cboSystemValues.Value) Then
      brokenlist.Add("System Data Value is not a valid selection from the list.", EnforcementLevel.StrictEnforcement)
    End If
    If brokenlist.IsAllValid Then
      If IsFormatUsed Then
        ' The format form receives the field code's data type, the padded token, the four sample
        ' descriptions and the dataset.
        m_SystemUserFormatForm = New FENSALIXReportBuilder_SystemValueFormat(FENSALIXDocumentLibrary.GetFieldCodeDataType(ReportDefinition, True, "<systemvalue:" & cboSystemValues.Value & ">"), _
                                                      " <systemvalue:" & cboSystemValues.Value & "> ", m_strReportFilter, m_strUserFilter, _
                                                      m_strUserCriteria, m_strUserLinkedFilterText, ReportDefinition)
        OpenChildForm(m_SystemUserFormatForm)
      Else
        ' Spaces around the token keep it apart from neighbouring text; appending fires
        ' TextChanged, which stores the notes and refreshes the preview.
        txtLastPageNotes.Text &= " <systemvalue:" & cboSystemValues.Value & "> "
      End If
    Else
      FENSALIXMessagePresentation.ShowMessage("Cannot Add System Data to footer note: " & brokenlist.GetBrokenRulesText, _
                              "Invalid Data", Me.ParentForm, Me, MessageIconType.ErrorMessage)
    End If
  End Sub

  Private Sub AddDataContextMenu_CommandClick(ByVal sender As Object, _
      ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles AddDataContextMenu.CommandClick
    ' Only the with-format command is handled, and only while a value is selected.
    If e.Command Is cmdAddWithFormat1 AndAlso cboSystemValues.Value IsNot Nothing Then
      Call AddSystemValuesButtonClicked(True)
    End If
  End Sub
#End Region

#Region "Supporting Code"
  ''' <summary>
  ''' These are set once during initialisation and reused for every preview and for the format form.
  ''' </summary>
  Private m_strReportFilter As String = ""
  Private m_strUserFilter As String = ""
  Private m_strUserCriteria As String = ""
  Private m_strUserLinkedFilterText As String = ""

  Private Sub txtLastPageNotes_TextChanged(ByVal sender As Object, _
      ByVal e As System.EventArgs)
    StoreData()
    RefreshFooterNote()
  End Sub

  Private Sub RefreshFooterNote()
    Try
      ' Any exception from rendering is shown in the preview instead of propagating, so typing a
      ' half-finished field code does not interrupt editing.
      txtPreview.Text = ReportDefinition.GetNotesText(DataRow.PaperLastPageNotes, _
              m_strReportFilter, m_strUserFilter, m_strUserCriteria, m_strUserLinkedFilterText)
    Catch ex As Exception
      txtPreview.Text = "Error whilst generating notes text: " & ex.Message
    End Try
  End Sub

  Private Function GetSampleUserFilterDescriptionForFooter() As String
    ' These are fixed example conditions, so the preview shows the layout of a filter description
    ' rather than any real user filter.
    Return CCCRDLCTablix.GetFormattedFilterDescriptionForReportFooter(
          "ColumnABC = 'XYZ'", "Column123 > 456")
  End Function

  Private Function GetSampleCriteriaDescriptionForFooter() As String
    Return "User Criteria:" & vbCrLf & "ColumnDEF InList AAA,BBB,FENSALIX" & _
        vbCrLf & "ColumnDate1 > 01/01/2000"
  End Function

  Private Function GetSampleUserLinkedFilterTextForFooter() As String
    Return "Linked Filter:" & vbCrLf & "Column1=Value"
  End Function

  Private Sub StoreData()
    ' Empty text is stored as Nothing rather than as an empty string, so a cleared editor leaves
    ' the row without notes.
    If Len(txtLastPageNotes.Text) = 0 Then
      DataRow.PaperLastPageNotes = Nothing
    Else
      DataRow.PaperLastPageNotes = txtLastPageNotes.Text
    End If
  End Sub
#End Region

End Class

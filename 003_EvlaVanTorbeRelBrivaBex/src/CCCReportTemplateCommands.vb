Imports EvlaVan.TorbeRel.VallaDor

''' <summary> Convert a valid Document Message into a Document Report version </summary>
Public Class CCCConvertDocMessageToDocReport

  Inherits CCCbaseReportGridCommand

  Public Sub New()
    MyBase.New()
    SetProperties("Convert Message to Report", "Convert the selected Document Message to a Document Report", _
                   BrivaBexResourcesLibrary.Navigate, New Keys() {})
  End Sub

  ''' <summary> If this is a Document Message, then display this, else hide it </summary>
  Public Overrides Function GetIsVisible() As Boolean
    ' The restricted report builder hides the command. GetIsEnabled repeats this check, so the
    ' command is disabled as well as hidden.
    If CCCFeatures.RestrictedReportBuilder Then
      Return False
    End If
    Return MyBase.GetIsVisible
  End Function

  ''' <summary> If this is a Document Message, then enable and execute this </summary>
  Public Overrides Function GetIsEnabled() As Boolean
    'Check permissions, and whether the Available field is true
    If CCCFeatures.RestrictedReportBuilder Then
      Return False
    End If
    ' The edit-permission check runs before the base check. It loads the selected report each
    ' time enablement is evaluated.
    If CanExecuteCommand() = False Then
      Return False
    End If
    'OK, can execute this command for this template
    Dim myRes As Boolean = MyBase.GetIsEnabled
    If IsVisible = True Then
      'If the main record in not selected, or we are adding a new record, disable
      myRes = myRes _
          AndAlso Grid.IsSingleRecordSelected _
          AndAlso Grid.AreMultipleRecordsSelected = False
    End If 'If not a record is selected, or we are adding a new record, disable
    ' Only rows flagged as both message and document qualify. A null flag counts as False.
    myRes = myRes AndAlso SelectedRow IsNot Nothing AndAlso (SelectedRow.IsMessage.GetValueOrDefault And SelectedRow.IsDocument.GetValueOrDefault)
    Return myRes
  End Function

  Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)
    'Try to get a valid report
    Dim objReportDS As CCCReportDataSet = GetSelectedReport(True)
    'Get All Permission Objects for this Report (Load Everything)
    Dim objObjectDS As New CCCPermissionObjectDataSet
    ' The permission objects are loaded while IsMessage still holds its original value, before
    ' the flags are rewritten below. Value throws if IsMessage is null.
    objObjectDS.LoadForReport(objReportDS, objReportDS.Report(0).IsMessage.Value)
    'Make Data Editable
    CCCDataSetLibrary.MakeDataSetEditable(objReportDS)
    'Change Message to Document Report
    With objReportDS.Report(0)
      ' Every output-type flag is set explicitly, so the row ends as a document report and
      ' nothing else.
      .IsReport = True
      .IsDocument = True
      .IsPaper = False
      .IsChart = False
      .IsGrid = False
      .IsExport = False
      .IsMessage = False
      .IsEmail = False
      .IsSMS = False
    End With
    'Update Permission Objects to Document Report
    CCCDataSetLibrary.MakeDataSetEditable(objObjectDS)
    ' Every loaded object action is retyped so its permissions follow the report's new kind.
    For Each objRow As CCC_Permission_ObjectActionRow In objObjectDS.ObjectAction
      objRow.ObjectType = "Report"
    Next
    Try
      ' The report is saved before the permission objects. If the second save fails, the report
      ' stays converted and the exception is shown.
      objReportDS.Save()
      objObjectDS.Save()
      'Update the details on the grid..
      Grid.ReloadListToShowChangedData()
      ' This is reached only after both saves and the grid reload have succeeded.
      CCCMessagePresentation.ShowMessage("Converted '" & objReportDS.Report(0).ReportName & "' Document Message into a Document Report", "Convert Success", Nothing, ctl, MessageIconType.InfoMessage)
    Catch ex As Exception
      CCCMessagePresentation.ShowExceptionMessage(ex, Nothing, ctl)
    End Try
  End Sub

  ''' <summary> If the Currently selected row is a template that cannot be edited, then don't display this command </summary>
  Private Function CanExecuteCommand() As Boolean
    ' In the development environment the per-report edit permission is not checked.
    If CCCEnvironmentLibrary.IsDevelopmentEnvironment Then
      Return True
    End If
    Dim objReportDS As CCCReportDataSet = GetSelectedReport(False)
    Dim objReportRow As CCC_ReportRow = Nothing
    If objReportDS Is Nothing = False Then
      objReportRow = objReportDS.ReportRow
    End If

    ' With no selected report row, the command cannot execute.
    If objReportRow Is Nothing = False Then

      If CCC_ReportDataTable.DoesUserHavePermissionToEditReport(objReportRow) Then
        Return True
      Else
        Return False
      End If
    End If
    'No row selected, return false
    Return False
  End Function

End Class

''' <summary> Convert a valid Document Report into a Document Message version </summary>
Public Class CCCConvertDocReportToDocMessage

  Inherits CCCbaseReportGridCommand

  Public Sub New()
    MyBase.New()
    SetProperties("Convert Report to Message", "Convert the selected Document Report to a Document Message", _
                   BrivaBexResourcesLibrary.Navigate, New Keys() {})
  End Sub

  ''' <summary> If this is a Document Report, then display this, else hide it </summary>
  Public Overrides Function GetIsVisible() As Boolean
    If CCCFeatures.RestrictedReportBuilder Then
      Return False
    End If
    Return MyBase.GetIsVisible
  End Function

  ''' <summary> If this is a Document Report, then enable and execute this </summary>
  Public Overrides Function GetIsEnabled() As Boolean
    'Check permissions, and whether the Available field is true
    If CCCFeatures.RestrictedReportBuilder Then
      Return False
    End If
    If CanExecuteCommand() = False Then
      Return False
    End If
    'OK, can execute this command for this template
    Dim myRes As Boolean = MyBase.GetIsEnabled
    If IsVisible = True Then
      'If the main record in not selected, or we are adding a new record, disable
      myRes = myRes _
          AndAlso Grid.IsSingleRecordSelected _
          AndAlso Grid.AreMultipleRecordsSelected = False
    End If 'If not a record is selected, or we are adding a new record, disable
    ' Only document rows whose IsMessage is False or null qualify. Not binds tighter than And
    ' here.
    myRes = myRes AndAlso SelectedRow IsNot Nothing AndAlso (Not SelectedRow.IsMessage.GetValueOrDefault And SelectedRow.IsDocument.GetValueOrDefault)
    Return myRes
  End Function

  Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)
    'Try to get a valid report
    Dim objReportDS As CCCReportDataSet = GetSelectedReport(True)
    'Get All Permission Objects for this Report (Load Everything)
    Dim objObjectDS As New CCCPermissionObjectDataSet
    ' At this point IsMessage still holds the original report value, before it is set to True
    ' below.
    objObjectDS.LoadForReport(objReportDS, objReportDS.Report(0).IsMessage.GetValueOrDefault)
    'Make Data Editable
    CCCDataSetLibrary.MakeDataSetEditable(objReportDS)
    'Change Report to Document Message
    With objReportDS.Report(0)
      ' Every output-type flag is set explicitly, so the row ends as a document message and
      ' nothing else.
      .IsReport = False
      .IsPaper = False
      .IsChart = False
      .IsGrid = False
      .IsExport = False
      .IsMessage = True
      .IsDocument = True
      .IsEmail = False
      .IsSMS = False
    End With
    'Update Permission Objects to Document Message
    CCCDataSetLibrary.MakeDataSetEditable(objObjectDS)
    For Each objRow As CCC_Permission_ObjectActionRow In objObjectDS.ObjectAction
      ' Every loaded object action is retyped so its permissions follow the message kind.
      objRow.ObjectType = "Message"
    Next
    Try
      ' The report is saved first. A failure in the permission save leaves the report already
      ' converted.
      objReportDS.Save()
      objObjectDS.Save()
      'Update the details on the grid..
      Grid.ReloadListToShowChangedData()
      CCCMessagePresentation.ShowMessage("Converted '" & objReportDS.Report(0).ReportName & "' Document Report into a Document Message", "Convert Success", Nothing, ctl, MessageIconType.InfoMessage)
    Catch ex As Exception
      CCCMessagePresentation.ShowExceptionMessage(ex, Nothing, ctl)
    End Try
  End Sub

  ''' <summary> If the Currently selected row is a template that cannot be edited, then don't display this command </summary>
  Private Function CanExecuteCommand() As Boolean
    If CCCEnvironmentLibrary.IsDevelopmentEnvironment Then
      Return True
    End If
    Dim objReportDS As CCCReportDataSet = GetSelectedReport(False)
    Dim objReportRow As CCC_ReportRow = Nothing
    If objReportDS Is Nothing = False Then
      objReportRow = objReportDS.ReportRow
    End If

    If objReportRow Is Nothing = False Then

      If CCC_ReportDataTable.DoesUserHavePermissionToEditReport(objReportRow) Then
        Return True
      Else
        Return False
      End If
    End If
    'No row selected, return false
    Return False
  End Function

End Class

''' <summary> Command to Copy a template record </summary>
Public Class CCCCopyTemplateCommand

  Inherits CCCbaseGridCommand

  Public Sub New()
    MyBase.New()
    SetProperties("Copy...", "Copy the selected template", BrivaBexResourcesLibrary.Copy, New Keys() {Keys.Control Or Keys.Alt Or Keys.C})
  End Sub

  <System.ComponentModel.Browsable(False)> _
  Public ReadOnly Property SelectedTemplate As CCC_Report_TemplateRow
    Get
      If Grid.SelectedRow Is Nothing Then
        Return Nothing
      Else
        ' The template is looked up by its ReportTemplateID. A DBNull value there fails the CInt
        ' conversion.
        Return CCC_Report_TemplateDataTable.FindRowForTemplateID(CInt(Grid.SelectedRow("ReportTemplateID")))
      End If
    End Get
  End Property

  ''' <summary>Get the data entry form used to edit this row. Defaults to the details form for the table.
  ''' Can be overridden to use a different form or if a form is expensive to create, to cache it's instance.</summary>
  Protected Overridable Function GetDataEntryForm() As ICCCDataEntryForm

    Return CCCObjectFactory.CreateObject(Of CCCReportTemplatesDetailsForm)(Me)

  End Function

  Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)
    'Check permissions in case the command was executed programmatically
    If GetIsEnabled() = False Then
      Throw New CCCBusinessException("Viewing Report Details is not currently allowed.", Nothing)
    End If
    If Grid.SelectedRow Is Nothing Then
      Throw New CCCBusinessException("No record is selected to copy", Nothing)
    End If

    Dim watch As Stopwatch = Stopwatch.StartNew
    Dim ChildForm As ICCCDataEntryForm = GetDataEntryForm()

    CCCTrace.TraceMessage("Created details form", watch)
    CCCCheck.CheckCondition(ChildForm IsNot Nothing, "A details form could not be created for table '{0}'", Table.TableName)

    'Need to set the mode first, so the AllowUFIMembershipEdits property is set correctly in the child form
    Dim FormDataMode As FormDataMode = FormDataMode.NewRecord
    InitialiseForm(FormDataMode, Grid, ChildForm)

    Dim frmDetail As CCCbaseDetailsForm = TryCast(ChildForm, CCCbaseDetailsForm)
    If frmDetail IsNot Nothing Then
      ' The copy is marked as edited from the start, so it counts as unsaved data even if the
      ' user changes nothing.
      frmDetail.HasUserEditedData = True
      If frmDetail.DataSet IsNot Nothing Then
        ' Reloading is turned off for the form's data set while it holds the unsaved copy.
        frmDetail.DataSet.AllowReloadData = False
      End If
    End If

    Dim form As Form = DirectCast(ChildForm, Form)
    OpenChildForm(form)

    CCCTrace.TraceMessage("Opened form '{0}'", form.Name)

  End Sub

  ''' <summary> Overridden to get the editbale row for the detail form.
  ''' Maybe called from multiple threads so shouldn't alter the state of the underlying dataset</summary>
  Protected Overrides Function GetEditableRow(ByVal FormDataMode As FormDataMode, ByVal DataGridNavigator As ICCCDataGridNavigator, ByVal DataEntryForm As ICCCDataEntryForm) As CCCDataRow
    'Now get the details for the form
    Dim thisTemplate As CCC_Report_TemplateRow = GetCopyOfTemplate(SelectedTemplate)
    ' Each call builds a new copy in a separate table, leaving the grid's data set unchanged.
    Return thisTemplate
  End Function

  ''' <summary> Get an exact copy of the selected template </summary>
  Protected Overridable Function GetCopyOfTemplate(ByVal TemplateToCopy As CCC_Report_TemplateRow) As CCC_Report_TemplateRow

    ' NewRow comes from a freshly created table, not from the table behind the grid.
    Dim newTemplate As CCC_Report_TemplateRow = CCCObjectFactory.CreateObject(Of CCC_Report_TemplateDataTable)(Me).NewRow
    ' The new row's own ID is kept here because CopyRowData overwrites it with the source
    ' template's ID.
    Dim newID As Integer? = newTemplate.ReportTemplateID

    'copy the values
    CCCDataSetLibrary.CopyRowData(TemplateToCopy, newTemplate)
    ' Without restoring the ID, the copy would carry the same key as its source.
    newTemplate.ReportTemplateID = newID 'Need to maintain the ID

    'add the new template to the table
    newTemplate.IsCAF = False
    newTemplate.IsFixed = False 'No longer fixed as I have changed the name
    'Function to set row name, with trimmed description.
    Dim strTemplateName As String = newTemplate.TemplateName
    ' The prefix adds 8 characters before the result is cut to the column's MaxLength. For
    ' example, a 45-character name becomes 53 characters before truncation to a 50-character
    ' limit.
    newTemplate.TemplateName = CCCStringLibrary.TruncateText(newTemplate.Table.TemplateNameColumn.MaxLength, "Copy of " & strTemplateName, True)
    newTemplate.Table.Rows.Add(newTemplate)
    Return newTemplate
  End Function

  Public Overrides Function GetIsEnabled() As Boolean
    'Check permissions, and whether the Available field is true
    Dim blnIsEnabled As Boolean = MyBase.GetIsEnabled
    If IsVisible = True Then
      'If the main record in not selected, or we are adding a new record, disable
      blnIsEnabled = blnIsEnabled AndAlso Grid.IsSingleRecordSelected AndAlso
                     Grid.AreMultipleRecordsSelected = False
    End If 'If not a record is selected, or we are adding a new record, disable
    'Return the current status
    Return blnIsEnabled
  End Function

End Class

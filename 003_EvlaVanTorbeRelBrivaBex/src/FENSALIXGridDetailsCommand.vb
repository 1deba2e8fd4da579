' Opens a data entry form for the grid's selected record, in edit mode when the user has edit
' permission on a table, else read-only. ExecuteCore ends any grid edit, checks visibility,
' enablement and selection, gets the form from GetDataEntryForm, sets its mode and opens it as a
' child form. GetDataEntryForm tries sources in order: a CreateDataEntryForm handler, then a field
' layout ID from the grid's data view or default data view, then a form created by name. That name
' is DataEntryFormName if set, else one derived from the table's data source and cached per table
' type.
Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXGridDetailsCommand
  Inherits CCCbaseGridCommand

  Private m_strDataEntryFormName As String

  Protected Overrides Function GetShouldDisableCommandInSearchMode() As Boolean
    Return False
  End Function
  Public Event CreateDataEntryForm As BrivaBexDetailsFormEventArgs.BrivaBexDetailsFormEventHandler

  Protected Friend Sub New()
    MyBase.SetProperties(
      "Open...",
      "Open a form to View/Edit the selected record",
      BrivaBexResourcesLibrary.Details,
      {Keys.Enter, Keys.OemPeriod Or Keys.Control Or Keys.Alt}
    )
  End Sub

  Protected Overrides Function GetCommandName() As String
    ' With a table and no edit permission the command shows as "View Record"; with no table the
    ' base name is kept.
    If (Me.Table Is Nothing) OrElse (Me.DoesUserHaveEditPermission) Then
      Return MyBase.GetCommandName
    Else
      Return "View Record"
    End If
  End Function

  Protected Overrides Function GetCommandDescription() As String
    If (Me.Table Is Nothing) OrElse (Me.DoesUserHaveEditPermission) Then
      Return MyBase.GetCommandDescription
    Else
      Return "Open a form to View the selected record (Read only)"
    End If
  End Function

  <Description("The Name of the Data Entry form used by this command to add a new record. NOTE: If left blank then the framework will try to work out the name of the form based on the data source."), _
   DefaultValue(CStr(Nothing))> _
  Public Property DataEntryFormName() As String
    Get
      Return Me.m_strDataEntryFormName
    End Get
    Set(ByVal value As String)
      Me.m_strDataEntryFormName = value
    End Set
  End Property

  <Browsable(False)> _
  Public Overrides Function GetIsEnabled() As Boolean
    Dim blnEnabled As Boolean = MyBase.GetIsEnabled

    ' Requires the command to be visible, a grid, and at least one selected record, on top of the
    ' base result.
    Return (blnEnabled _
      AndAlso Me.GetIsVisible() _
      AndAlso Not Me.Grid Is Nothing _
      AndAlso (Me.Grid.IsSingleRecordSelected _
      OrElse Me.Grid.AreMultipleRecordsSelected))
  End Function

  Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)
    ' Only a FENSALIXWinDataGrid has its edit mode ended here, before the checks below and
    ' before the form opens.
    If Me.Grid.IsCurrentlyEditingData Then
      Dim dataGrid As FENSALIXWinDataGrid = TryCast(Me.Grid, FENSALIXWinDataGrid)
      If dataGrid IsNot Nothing Then
        dataGrid.EndEditMode()
      End If
    End If

    ' A hidden command returns silently, while a visible but disabled one throws below.
    If Not (Me.GetIsVisible) Then Exit Sub

    If Not Me.GetIsEnabled() Then
      Throw New FENSALIXBusinessException("Viewing Details is not currently allowed.", Nothing)
    End If
    ' Enablement alone does not guarantee a SelectedRow, so a multi-select with no current row is
    ' refused here.
    If (Me.Grid.SelectedRow Is Nothing) Then
      Throw New FENSALIXBusinessException("No record is selected to edit", Nothing)
    End If

    Dim sw As Stopwatch = Stopwatch.StartNew()

    Dim dataEntryForm As ICCCDataEntryForm = Me.GetDataEntryForm()

    FENSALIXTrace.TraceMessage("Created details form", sw)
    ' Fails with the table name, or an empty name when there is no table, if no source produced a
    ' form.
    FENSALIXCheck.CheckCondition((Not (dataEntryForm Is Nothing)), "A details form could not be created for table '{0}'", If(Me.Table Is Nothing, String.Empty, Me.Table.TableName))

    Dim dataMode As FormDataMode
    If (Not (Me.Table Is Nothing)) AndAlso Me.DoesUserHaveEditPermission Then
      dataMode = FormDataMode.EditRecord
    Else
      dataMode = FormDataMode.ReadOnlyRecord
    End If


    Me.InitialiseForm(dataMode, Me.Grid, dataEntryForm)

    ' The data entry form must also be a Form; DirectCast throws InvalidCastException otherwise.
    Dim dataEntryFormAsForm As Form = DirectCast(dataEntryForm, Form)

    Me.OpenChildForm(dataEntryFormAsForm)
    FENSALIXTrace.TraceMessage("Details command created, initialised and Opened form '{0}'", sw, dataEntryFormAsForm.Name)
  End Sub

  Protected Overridable Sub OnCreateDataEntryForm(ByVal e As BrivaBexDetailsFormEventArgs)
    RaiseEvent CreateDataEntryForm(Me, e)
  End Sub

  ''' <summary>
  ''' Cache of the derived form name and the table type it was derived for, so the factory is asked
  ''' again only when the table type changes.
  ''' </summary>
  Private m_strDataEntryFormNameDerived As String
  Private m_strDataEntryFormNameDerivedTableType As Type

  Public Overridable Function GetDataEntryFormName() As String
    Dim strDataEntryFormName As String
    strDataEntryFormName = Nothing

    If Len(Me.m_strDataEntryFormName) > 0 Then
      ' The user has provided a DataEntryFormName, so use that form
      strDataEntryFormName = Me.m_strDataEntryFormName
    Else
      ' We don't have a hardcoded form to use. Let's try to work out
      ' the name ourselves, based on the DataSourceName
      ' NOTE: ---------------------------------------------
      ' NOTE: The WinDataGrid copies the table and often loads from an xml file,
      ' NOTE: in which case the DataSourceName is now unknown! In this case,
      ' NOTE: an user will have to stipulate the form at design time in the
      ' NOTE: DataEntryFormName property
      ' NOTE: ---------------------------------------------
      If (Not Me.Table Is Nothing) AndAlso Not Me.Table.DataSourceDefinition Is Nothing _
        AndAlso (Len(Me.m_strDataEntryFormNameDerived) = 0 OrElse (Me.m_strDataEntryFormNameDerivedTableType IsNot Me.Table.GetType())) Then
        Me.m_strDataEntryFormNameDerived = FENSALIXDataEntryFormFactory.GetFormNameForDataSource(Me.Table.DataSourceDefinition, False)
        Me.m_strDataEntryFormNameDerivedTableType = Me.Table.GetType()
      End If
      strDataEntryFormName = Me.m_strDataEntryFormNameDerived
    End If

    Return strDataEntryFormName
  End Function

  Public Overridable Function GetDataEntryForm() As ICCCDataEntryForm
    Dim detailsForm As ICCCDataEntryForm
    ' The second argument tells handlers whether this instance is a FENSALIXGridNewRecordCommand;
    ' a handler that sets DetailsForm skips every fallback below.
    Dim eventArg As New BrivaBexDetailsFormEventArgs(Nothing, TypeOf Me Is FENSALIXGridNewRecordCommand, False)

    Me.OnCreateDataEntryForm(eventArg)

    ' Find out if a value has being set in the detailsForm
    detailsForm = eventArg.DetailsForm

    If detailsForm Is Nothing Then
      Dim fieldLayoutID As Guid?
      Dim dataView As FENSALIXDataViewDataSet
      Dim dataViewRow As FENSALIX_DataViewRow

      Dim dataGrid As FENSALIXWinDataGrid = TryCast(Me.Grid, FENSALIXWinDataGrid)
      fieldLayoutID = Nothing
      If dataGrid IsNot Nothing Then
        ' The grid's current data view is tried first; the default data view is read only when
        ' that gave no field layout ID.
        dataView = dataGrid.DataView
        If dataView IsNot Nothing Then
          dataViewRow = dataView.GetMainDataViewRow
          If dataViewRow IsNot Nothing Then
            fieldLayoutID = dataViewRow.FieldLayoutID
          End If
        End If
        dataView = dataGrid.DefaultDataViewDataSet
        If fieldLayoutID.HasValue = False AndAlso dataView IsNot Nothing Then
          dataViewRow = dataView.GetMainDataViewRow
          If dataViewRow IsNot Nothing Then
            fieldLayoutID = dataViewRow.FieldLayoutID
          End If
        End If
      End If

      If fieldLayoutID.HasValue Then
        ' A field layout ID takes priority over any form name, including DataEntryFormName.
        Dim fieldLayoutDataSourceDetailsForm As FENSALIXFieldLayoutDataSourceDetails = FENSALIXObjectFactory.CreateObject(Of FENSALIXFieldLayoutDataSourceDetails)(Me)
        Dim fieldLayoutDataSet As FENSALIXFieldLayoutDataSet
        fieldLayoutDataSet = FENSALIXFieldLayoutDataSet.GetFieldLayout(fieldLayoutID.Value, Nothing)
        fieldLayoutDataSourceDetailsForm.Setup(fieldLayoutDataSet)
        detailsForm = fieldLayoutDataSourceDetailsForm
      Else
        ' Create the form here 
        Dim detailsFormName As String
        detailsFormName = Me.GetDataEntryFormName()
        ' An empty name leaves detailsForm as Nothing, which ExecuteCore reports as an error.
        If Len(detailsFormName) > 0 Then
          detailsForm = FENSALIXDataEntryFormFactory.CreateDetailsForm(detailsFormName)
        End If
      End If
    End If

    Return detailsForm

  End Function

End Class

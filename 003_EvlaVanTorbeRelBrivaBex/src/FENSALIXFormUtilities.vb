#Region " Imports "

Imports System.Windows.Forms

Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXDataBinding

#End Region

#Region " Specific DataEntry Form Command Classes "


#Region " Ok "

''' <summary>
''' Command to Save the changed data and close the Data Entry screen
''' </summary>
Public Class FENSALIXFormOKCommand
  Inherits CCCbaseDataEntryFormCommand


#Region " Constructors "

  ''' <summary>
  ''' Create a new instance of this command class
  ''' </summary>
  ''' <remarks>
  ''' Previously, the command name was "OK" but that was perceived to be ambiguous.
  ''' Now the name of this command is "Save && Close"
  ''' </remarks>
  Protected Friend Sub New()
    MyBase.New()

    SetProperties("Save && Close", _
            "Save data and close the Data Entry form" & vbNewLine & _
            "NOTE: Was previously called 'OK'", _
            BrivaBexResourcesLibrary.Save, _
            Keys.O Or Keys.Control Or Keys.Alt)

  End Sub

#End Region


  ''' <summary>
  ''' Determine whether the Command is neabled
  ''' </summary>
  ''' <returns>True iff there are changes to save</returns>
  Public Overrides Function GetIsEnabled() As Boolean
    ' Disabled when there is no form or it has no changes.
    Return MyBase.GetIsEnabled() AndAlso (IsNothing(DataEntryForm) = False AndAlso DataEntryForm.HasChanges() = True)
  End Function

  Public Overrides Function GetIsVisible() As Boolean
    Return MyBase.GetIsVisible()
  End Function

  ''' <summary>
  ''' Determine Icon for this command
  ''' </summary>
  ''' <value>
  ''' If underlying data entry form exists, not a DisposeOnSave window,
  '''         has changes to save, AND determine if singular or plural icon is approriate
  '''   Singular if data source has NO MORE than 1 row in which a change has been made
  '''   Plural   if data source HAS more than 1 row whose data has been changed
  ''' Otherwise, no icon is set 
  ''' </value>
  Public Overrides ReadOnly Property Icon() As System.Drawing.Image
    Get
      ' SaveAll is shown for 2 or more changed rows, and the base icon for 0 or 1 changed row.
      ' No icon is shown when the form does not save to the database or there is no form.
      If DataEntryForm IsNot Nothing AndAlso DataEntryForm.SavesChangesToDatabase AndAlso DataEntryForm.CountOfChangedRows > 1 Then
        Return BrivaBexResourcesLibrary.SaveAll
      ElseIf DataEntryForm IsNot Nothing AndAlso DataEntryForm.SavesChangesToDatabase Then
        Return MyBase.Icon
      Else
        Return Nothing
      End If
    End Get
  End Property


  ''' <summary>
  ''' Save data and close the Data Entry screen.
  ''' </summary>
  ''' <param name="ctl">Usually the Form of the data entry screen.</param>
  ''' <remarks>
  ''' If any changes need to be saved, validate the contents of the form, and if no errors
  ''' are raised save the data.
  ''' Close the form, if successful.
  ''' </remarks>
  Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)
    ' Read before saving, because once the changes are stored the form need not report them any
    ' more, and this value decides below whether the grid row is reloaded.
    Dim hasChanges As Boolean = DataEntryForm.HasChanges()
    ' When validation or storing fails, the grid is left alone and the form stays open.
    If AttemptValidateFormAndStoreChanges(ctl) Then

#Region " Synchronise the Data Grid Navigator "

      ' A new record gets a full list reload before it is made current. An edited record has
      ' only its own row reloaded, and only when it had changes.
      If DataEntryForm.FormDataMode = FormDataMode.NewRecord Then
        If DataEntryForm.DataGridNavigator IsNot Nothing Then
          DataEntryForm.DataGridNavigator.ReloadListToShowChangedData()
          DataEntryForm.DataGridNavigator.SetCurrentItem(DataEntryForm.DataRow)
        End If
      Else
        If DataEntryForm.DataGridNavigator IsNot Nothing Then
          If hasChanges Then
            ' Get the Data Grid to show the latest changes.  We refresh from the database so that
            ' database updated values fields (Created By, Updated By, etc) are shown.
            ' NOTE: There may well still be unsaved changes in other rows.

            DataEntryForm.DataGridNavigator.ReloadSingleRowToShowChangedData(DataEntryForm.DataRow)
            DataEntryForm.DataGridNavigator.SetCurrentItem(DataEntryForm.DataRow)
          End If
        End If
      End If

#End Region

      ' FindForm may return Nothing, in which case no DialogResult is set but the form is still
      ' closed.
      Dim frm As Form = FindForm()
      If frm IsNot Nothing Then
        ' Set before Close so that a caller using ShowDialog sees OK.
        frm.DialogResult = DialogResult.OK
      End If

      DataEntryForm.Close(True)
    End If
  End Sub


#Region " Command Properties "

  Public Overrides Function GetIsCoreCommand() As Boolean
    ' Counts as a core command only for a form that saves to the database.
    If DataEntryForm IsNot Nothing AndAlso DataEntryForm.SavesChangesToDatabase Then
      Return True
    Else
      Return False
    End If
  End Function

  Public Overrides Function GetCoreCommandColour() As System.Drawing.Color
    Return BrivaBexStandardAppearanceLibrary.CoreCommandColourPrimary
  End Function

#End Region

End Class

#End Region

#Region " Cancel "

''' <summary>
''' Command to 
'''  IF there are changes to saved data
'''       Undo any changes to data 
'''  ELSE WITHOUT ANY CHANGES TO SAVE
'''       handle as a normal Close command
''' </summary>
Public Class FENSALIXFormCancelCommand
  Inherits CCCbaseDataEntryFormCommand

#Region " Constructors "

  ''' <summary>
  ''' Create a new instance of this command class
  ''' </summary>
  Protected Friend Sub New()
    MyBase.New()

    SetProperties("Cancel", "Undo any changes to data and close the Data Entry form", _
           BrivaBexResourcesLibrary.Undo, _
           CType(Keys.Escape, Keys), CType(Keys.C Or Keys.Control Or Keys.Alt, Keys))

  End Sub

#End Region


  ''' <summary>
  ''' Determine whether the Command is enabled
  ''' </summary>
  ''' <returns>Always True</returns>
  Public Overrides Function GetIsEnabled() As Boolean
    ' Always enabled so that Escape can close the form even when there is nothing to undo.
    Return True
  End Function

  ''' <summary>
  ''' Determine Icon for this command
  ''' </summary>
  ''' <value>
  ''' If underlying data entry form exists, not a DisposeOnSave window,
  '''        AND has changes to save
  ''' Otherwise, no icon is set 
  ''' </value>
  Public Overrides ReadOnly Property Icon() As System.Drawing.Image
    Get
      ' The icon appears only when at least one row has changed. Otherwise the command reads
      ' "Close" with no icon.
      If DataEntryForm IsNot Nothing AndAlso DataEntryForm.SavesChangesToDatabase AndAlso DataEntryForm.CountOfChangedRows > 0 Then
        Return MyBase.Icon
      Else
        Return Nothing
      End If
    End Get
  End Property

  ''' <summary>
  ''' Get Name for this command
  ''' </summary>
  ''' <returns>"Cancel" if there are changes to undo, otherwise "Close"</returns>
  Protected Overrides Function GetCommandName() As String
    ' Properties are reset on every call so the description matches the name. Both branches keep
    ' the Undo icon and the Escape and Ctrl+Alt+C shortcuts.
    If DataEntryForm IsNot Nothing AndAlso DataEntryForm.HasChanges Then
      SetProperties("Cancel", "Undo any changes to data and close the Data Entry form", _
             BrivaBexResourcesLibrary.Undo, _
             CType(Keys.Escape, Keys), CType(Keys.C Or Keys.Control Or Keys.Alt, Keys))
      Return MyBase.GetCommandName()
    Else
      SetProperties("Close", "Close the Data Entry form", _
             BrivaBexResourcesLibrary.Undo, _
             CType(Keys.Escape, Keys), CType(Keys.C Or Keys.Control Or Keys.Alt, Keys))
      Return "Close"
    End If
  End Function

  ''' <summary>
  ''' If changes exists for this data entry screen, Undo changes, else perform a normal Close.
  ''' Then Close the Data Entry screen.
  ''' </summary>
  ''' <param name="ctl">Usually the Form of the data entry screen.</param>
  ''' <remarks>
  ''' If there were any changed to save, undo the changes.
  ''' Close the form, if successful.
  ''' </remarks>
  Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)

#Region " Refresh Data Grid / Data Grid Navigator if changes were abandoned "

    ' Only an existing row whose edits were abandoned is reloaded, because a new record has no
    ' stored row to reload.
    If DataEntryForm.CurrentRowNeedsReloading AndAlso DataEntryForm.FormDataMode <> FormDataMode.NewRecord Then

      Try
        If DataEntryForm.DataGridNavigator IsNot Nothing Then
          DataEntryForm.DataGridNavigator.ReloadSingleRowToShowChangedData(DataEntryForm.DataRow)
        End If
      Catch ex As Exception
        ' A failed reload is shown to the user but does not stop the form closing, unless
        ' running optimised for debugging, where it is rethrown.
        If FENSALIXEnvironmentLibrary.ShouldOptimiseForDebugging() Then Throw
        FENSALIXMessagePresentation.ShowExceptionMessage(ex, Nothing, ctl)
      End Try

    End If

#End Region

    Dim frm As Form = FindForm()
    If frm IsNot Nothing Then
      ' Set before Close so that a caller using ShowDialog sees Cancel.
      frm.DialogResult = DialogResult.Cancel
    End If

    ' Reached whether or not the reload succeeded. False here, where Save && Close passes True.
    DataEntryForm.Close(False)

  End Sub

End Class

#End Region


#Region " Navigation Buttons - Next / Previous Record "

#Region " Next "

''' <summary>
''' Command to   
''' 1) Validate the form and store the changes (if any)
''' 2) If 1) worked
'''    Find and display the next row
''' </summary>
Public Class FENSALIXFormNextRecordCommand
  Inherits CCCbaseFormNavigateCommand

#Region " Constructors "

  ''' <summary>
  ''' Create a new instance of this command class
  ''' </summary>
  Protected Friend Sub New()
    MyBase.New("Next record", _
                "Save any changes and then navigate to the Next record in the list.", _
                BrivaBexResourcesLibrary.NextRecord, _
                CType(Keys.Right Or Keys.Alt, Keys))
  End Sub

#End Region


  ''' <summary>
  ''' Determine whether the Command is enabled
  ''' </summary>
  ''' <returns>True if we can Navigate to the Next record</returns>
  Public Overrides Function GetIsEnabled() As Boolean
    ' Enabled only with a navigator that is not at end of data. With no navigator it stays
    ' disabled.
    Return MyBase.GetIsEnabled() AndAlso _
           (IsNothing(DataEntryForm) = False AndAlso DataEntryForm.DataGridNavigator IsNot Nothing AndAlso _
             DataEntryForm.DataGridNavigator.IsEndOfData = False)
  End Function

  ''' <summary>
  ''' Find and display the next row
  ''' </summary>
  ''' <param name="Navigator">Navigator</param>
  ''' <remarks>Calls Navigator.MoveNext()</remarks>
  Protected Overrides Sub Navigate(ByVal Navigator As ICCCDataGridNavigator)
    Navigator.MoveNext()
  End Sub

End Class

#End Region

#Region " Previous "

''' <summary>
''' Command to   
''' 1) Validate the form and store the changes (if any)
''' 2) If 1) worked
'''    Find and display the previous row
''' </summary>
Public Class FENSALIXFormPreviousRecordCommand
  Inherits CCCbaseFormNavigateCommand

#Region " Constructors "

  ''' <summary>
  ''' Create a new instance of this command class
  ''' </summary>
  Protected Friend Sub New()
    MyBase.New("Previous record", _
                "Save any changes and then navigate to the Previous record in the list.", _
                BrivaBexResourcesLibrary.PreviousRecord, _
                CType(Keys.Left Or Keys.Alt, Keys))
  End Sub

#End Region


  ''' <summary>
  ''' Determine whether the Command is enabled
  ''' </summary>
  ''' <returns>True if we can Navigate to the Previous record</returns>
  Public Overrides Function GetIsEnabled() As Boolean
    ' Enabled only with a navigator that is not at the beginning of data.
    Return MyBase.GetIsEnabled() AndAlso _
           (IsNothing(DataEntryForm) = False AndAlso DataEntryForm.DataGridNavigator IsNot Nothing AndAlso _
             DataEntryForm.DataGridNavigator.IsBeginningOfData = False)
  End Function

  ''' <summary>
  ''' Find and display the previous row
  ''' </summary>
  ''' <param name="Navigator">Navigator</param>
  ''' <remarks>Calls Navigator.MovePrevious()</remarks>
  Protected Overrides Sub Navigate(ByVal Navigator As ICCCDataGridNavigator)
    Navigator.MovePrevious()
  End Sub

End Class

#End Region

#End Region


#Region " Data Source Manager "

''' <summary>
''' Command to Open Data Source Manager form for a data source
''' </summary>
Public Class FENSALIXFormShowDataSourceManagerCommand
  Inherits CCCbaseDataEntryFormCommand

#Region " Constructors "

  ''' <summary>
  ''' Create a new instance of this command class
  ''' </summary>
  Protected Friend Sub New()
    MyBase.New()

    SetProperties("Data Source Manager...", _
                  "Open Data Source Manager screen for the data source", _
                  BrivaBexResourcesLibrary.DataSourceManager, _
                   Keys.S Or Keys.Control Or Keys.Alt)
  End Sub

#End Region

  ''' <summary>
  ''' Initialise this Data Entry Form Command with
  ''' </summary>
  ''' <param name="Table">The data table shown on the Data Entry form</param>
  ''' <param name="DataEntryForm">The data entry form on which this command is to be shown</param>
  Protected Friend Overrides Sub Initialise(Table As FENSALIXDataTable, DataEntryForm As ICCCCommandOwner)
    MyBase.Initialise(Table, DataEntryForm)

    ' Must follow MyBase.Initialise, which supplies the DataEntryForm whose caption is used
    ' here.
    CommandDescription = "Open Data Source Manager screen for the " & Me.DataEntryForm.GetDataCaption() & " data source"

  End Sub

#Region " Command Properties "

  ''' <summary>
  ''' Loaded fresh on every read into a new table, filtered to this table's DataSourceID. Only the
  ''' first matching row is used.
  ''' </summary>
  Private ReadOnly Property DataSourceRow() As FENSALIX_DataSourceRow
    Get
      ' A new editable dataset is created each time, so nothing loaded here is shared with the
      ' form being edited.
      Dim typedTable As FENSALIX_DataSourceDataTable = New FENSALIXDataSourceDataSetEditable().DataSource
      Dim view As FENSALIXDataViewDataSet = _
        FENSALIXDataViewDataSet.CreateDataViewDefault(typedTable)

      view.Filters.SetColumnFilter( _
          typedTable.DataSourceIDColumn, _
          Table.DataSourceID)

      CType(typedTable.TableAdapter, FENSALIX_DataSourceDataTableAdapter).Load(typedTable, view)
      If typedTable.Count > 0 Then
        Return typedTable(0)
      Else
        Throw New FENSALIXTechnicalException("Invalid Data Source")
      End If
    End Get
  End Property

  Private ReadOnly Property DataSourceOptionsAreApplicable() As Boolean
    Get
      ' When the data source is not found, the command is hidden rather than failing.
      Dim DataSource As FENSALIXDataSourceDataSet = FENSALIXMetaData.FindDataSource(Table.DataSourceID)

      Return IsNothing(DataSource) = False AndAlso FENSALIXDataSourceDataSetEditable.AllowSetDataSourceOptions(DataSource.DataSourceRow, True)
    End Get
  End Property

  ''' <summary>
  ''' Determine whether the menu item should appear
  ''' </summary>
  ''' <returns>True Iff Screen is still valid to access AND underlying data source is the sort of data source for which options may be set</returns>
  ''' <remarks>
  ''' Current screen can only be accessed if it is not based on a ComponentProcess where the current
  ''' Process User doesn't have access to get to the screen.
  ''' For example, a Dispatch showing outstanding DeliveryTickets, or Changes to Pending records.
  ''' </remarks>
  Public Overrides Function GetIsVisible() As Boolean
    ' The data source lookup runs on every visibility check.
    Return MyBase.GetIsVisible() AndAlso DataSourceOptionsAreApplicable
  End Function


  ''' <summary>
  ''' A FENSALIXField counts as focused when its inner DataControl has focus, and the field itself
  ''' is returned rather than the inner control. The first match in child order wins. Returns
  ''' Nothing when there is no form or nothing is focused.
  ''' </summary>
  Private Function FindCurrentControl() As Control
    Dim frm As CCCbaseForm = FindForm()
    If IsNothing(frm) = False Then
      For Each ctl As Control In FENSALIXFormLibrary.GetAllChildControls(frm, True)
        Dim fld As FENSALIXField = TryCast(ctl, FENSALIXField)
        If fld IsNot Nothing Then
          If fld.DataControl IsNot Nothing AndAlso fld.DataControl.Focused Then
            Return ctl
          End If
        End If
        If ctl.Focused Then
          Return ctl
        End If
        If ctl IsNot Nothing AndAlso ctl.Focused Then
          Return ctl
        End If
      Next
      Return Nothing
    Else
      Return Nothing
    End If
  End Function

#End Region

  ''' <summary>
  ''' Open Data Source Manager screen for the Data Entry form
  ''' </summary>
  ''' <param name="ctl">Usually the Form of the data entry screen.</param>
  Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)
    Try
      ' Taken first, while the data entry form still holds focus, so the manager screen can be
      ' told which control was active.
      Dim focusedControl As Control = FindCurrentControl()
      Dim settings As FENSALIXDataSourceManagerDetails = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataSourceManagerDetails)(Me)
      settings.OpenedFromScreenID = ScreenID
      settings.ScreenContext = DataEntryForm.GetContextName()
      settings.FocusedControl = focusedControl

      ' Reading DataSourceRow queries the database and throws FENSALIXTechnicalException when no
      ' row matches. That exception is caught below, so no screen opens.
      settings.InitialiseFormForDataRowCore(DataSourceRow, False)

      Me.OpenChildForm(settings)
    Catch ex As FENSALIXTechnicalException
      ' A situation such as missing a required key to filter data is dealt with by simply not opening a 
      ' child screen.  For example, no Site has been selected for the SiteList screen.
    Catch ex As Exception
      Throw
    End Try

  End Sub

End Class


#End Region


#End Region

Imports Janus.Windows.GridEX
Imports System.Drawing
Imports System.Text
Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Wizard step listing each import controller with its status and progress. It blocks moving
''' forward while any file has errors.
''' </summary>
Public Class FENSALIXImportWizardStep_ImportSummary
    Inherits FENSALIXBaseWizardStep

    ''' <summary>
    ''' Returns a typed reference to the parent wizard, if there is one.
    ''' </summary>
    ''' <value>The typed reference to the wizard. Nothing if there is no wizard</value>
    Public Shadows ReadOnly Property MyWizard() As ICCCImportDefinitionBuilderWizard
        Get
            ' CType throws if the wizard is not an ICCCImportDefinitionBuilderWizard. With no
            ' wizard it returns Nothing.
            Return CType(MyBase.MyWizard, ICCCImportDefinitionBuilderWizard)
        End Get
    End Property

    Public ReadOnly Property MyImportSession() As FENSALIXImportSession
        Get
            ' Needs a wizard. With none, MyWizard is Nothing and this throws.
            Return Me.MyWizard.ImportSession
        End Get
    End Property

    Public ReadOnly Property SelectedItem() As CCCbaseImportController
        Get
            ' A negative Row means there is no current row, for example when the list is empty.
            If GridImportFileList.Row < 0 Then
                Return Nothing
            Else
                ' TryCast gives Nothing for rows that are not import controllers, so every caller
                ' must handle Nothing.
                Return TryCast(GridImportFileList.GetRow(GridImportFileList.Row).DataRow, CCCbaseImportController)
            End If
        End Get
    End Property

#Region "Wizard Navigation Event Handlers (Arrive, Validate, Leave)"
    ''' <summary>
    ''' The grid and icons are rebuilt only when arriving going forward. Coming back from a later
    ''' step keeps the current grid.
    ''' </summary>
    Protected Overrides Sub OnWizardArriveAtStep(ByVal sender As Object, ByVal e As WizardArgs)
        ' Arriving at this step
        If e.Direction = NavigationDirection.Forward Then
            SetupGridIcons()
            RefreshGrid()
            SetupControls()
        End If
    End Sub

    Protected Overridable Sub SetupGridIcons()
        ' This grid uses icons, display them...
        Dim oldImageList As ImageList = Me.GridImportFileList.ImageList
        Me.GridImportFileList.ImageList = New ImageList()
        If oldImageList IsNot Nothing Then oldImageList.Dispose()
        ' Set the colour depth before adding any images. Changing it on an ImageList that already
        ' holds images clears them.
        Me.GridImportFileList.ImageList.ColorDepth = ColorDepth.Depth32Bit
        Me.GridImportFileList.ImageList.Images.Clear()
        ' A blank 1x1 image fills index 0, so ImportErrorStatus.None shows no icon. The image
        ' indexes given to the value list items below must follow the order of these Add calls.
        Me.GridImportFileList.ImageList.Images.Add(New Bitmap(1, 1), Color.Silver)
        Me.GridImportFileList.ImageList.Images.Add(BrivaBexResourcesLibrary.ThumbsUpSmall)
        Me.GridImportFileList.ImageList.Images.Add(BrivaBexResourcesLibrary.ExclamationSmall)
        Me.GridImportFileList.ImageList.Images.Add(BrivaBexResourcesLibrary.CriticalSmall)

        ' The status column, added when the design-time layout (lost with the .resx) gave none.
        If Me.GridImportFileList.RootTable.Columns.Count = 0 Then Me.GridImportFileList.RootTable.Columns.Add("ImportErrorStatus")
        Me.GridImportFileList.RootTable.Columns(0).HasValueList = True
        With Me.GridImportFileList.RootTable.Columns(0).ValueList
            .Add(New GridEXValueListItem(ImportErrorStatus.Unknown, "", 0))
            .Add(New GridEXValueListItem(ImportErrorStatus.Success, "Success", 1))
            .Add(New GridEXValueListItem(ImportErrorStatus.Warnings, "Warnings (Click Display Errors button to see details)", 2))
            .Add(New GridEXValueListItem(ImportErrorStatus.Errors, "Errors (Click Display Errors button to see details)", 3))
        End With
    End Sub

    Protected Overridable Sub RefreshGrid()
        ' Keeps the current row across the rebind, so the selection survives status changes and
        ' removals.
        FENSALIXJanusGridExLibrary.SetDataBindingKeepRowPosition(Me.GridImportFileList, Me.MyImportSession.FileImportControllers, "")

        ' Make sure buttons are enabled/disabled for the step
        SetupControls()
    End Sub

    Protected Overrides Sub OnWizardValidateStep(ByVal sender As Object, ByVal e As WizardArgs)
        Dim NotImportedSummaryBuilder As New StringBuilder

        If e.Direction = NavigationDirection.Forward Then
            ' Validating moving FROM this step onto the next one (not moving onto this one!)
            Dim BrokenRules As New FENSALIXBrokenRulesList

            ' Check the status of each Import used. If any are not complete (ie they still have errors) then
            ' display a warning message
            For Each controller As CCCbaseImportController In Me.MyImportSession.FileImportControllers
                ' Complete and TempDataWritten count as done. Any other stage adds its errors and
                ' the summary of data that will be skipped.
                If controller.ImportStage <> ImportStage.Completed And _
                   controller.ImportStage <> ImportStage.ReadyForPreviewInTempTables Then
                    BrokenRules.AppendRules(controller.ImportErrorsSummary)

                    Dim data As String = controller.GetDataThatWillNotBeImportedSummary()
                    If Len(data) > 0 Then
                        NotImportedSummaryBuilder.Append("- ")
                        NotImportedSummaryBuilder.AppendLine(data)
                    End If
                End If
            Next

            ' Warnings only give a Valid-level message, so the user can still move on. Any error
            ' gives an Invalid-level message, which blocks moving forward until those files are
            ' removed.
            If BrokenRules.IsAllValid = False Then
                If BrokenRules.IsAllValidAllowWarnings Then
                    If NotImportedSummaryBuilder.Length > 0 Then
                        e.BrokenRules.Add("One or more files contain warnings. The following data won't be imported due to errors:" & vbNewLine & NotImportedSummaryBuilder.ToString, EnforcementLevel.WarningEnforcement)
                    Else
                        e.BrokenRules.Add("One or more files contain warnings.", EnforcementLevel.WarningEnforcement)
                    End If
                Else
                    e.BrokenRules.Add("One or more files contain errors and cannot be imported." & vbNewLine & "To continue importing, remove the files with import errors from the list", EnforcementLevel.StrictEnforcement)
                End If
            End If

            ' Refresh the grid, which may have changed status
            RefreshGrid()
        End If
    End Sub

    Protected Overrides Sub OnWizardLeaveStep(ByVal sender As Object, ByVal e As CancelWizardArgs)
        ' Leaving this step
        If e.Direction = NavigationDirection.Backward Then
            ' Going back a step
            Dim ConfirmMessage As String
            If Me.MyImportSession.IsImportingComplete Then
                ConfirmMessage = "All data importing is complete. Returning to the previous step will reset the wizard, allowing importing to be repeated."
            Else
                ConfirmMessage = "One or more data imports are still in progress and not fully complete. Returning to the previous step will reset the wizard and undo any incomplete imports."
            End If
            ConfirmMessage &= vbNewLine & vbNewLine & _
                              "Are you sure you want to reset the wizard?"
            ' Only going backward can be cancelled here. Answering no keeps the user on this step.
            If FENSALIXMessagePresentation.ShowAskQuestion(ConfirmMessage, "Confirm Reset Wizard", Me.FindForm(), MyBase.MyWizard.WizardPreviousButton) Then
                e.Cancel = False
            Else
                e.Cancel = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' With no row selected, all three buttons are disabled.
    ''' </summary>
    Protected Overridable Sub SetupControls()
        Dim importer As CCCbaseImportController = Me.SelectedItem
        If importer Is Nothing Then
            Me.btnDisplayErrors.Enabled = False
            Me.btnPreview.Enabled = False
            Me.btnRemove.Enabled = False
        Else
            ' Enable/disable the display error button, which is only valid when there is actually some errors to display
            Me.btnDisplayErrors.Enabled = FENSALIXBrokenRulesList.GetRulesAreAllValid(importer.ImportErrorsSummary) = False

            ' Enable/Disable the preview button, which navigate to form of data in importer's table
            If importer.UsesTempTables Then
                ' With temp tables, preview is allowed once the import has started.
                Me.btnPreview.Enabled = (importer.ImportStage <> ImportStage.NotStarted)
            Else
                ' Without temp tables, imports done in batches cannot be previewed.
                Me.btnPreview.Enabled = (importer.ImportStage <> ImportStage.NotStarted AndAlso _
                                         importer.ImportDataInBatches = False)
            End If

            ' Enable/Disable the remove button, can only use if not imported yet
            Me.btnRemove.Enabled = (importer.ImportStage <> ImportStage.Completed)
        End If
    End Sub

#End Region

#Region "Preview data"
    Private Sub btnPreview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        PreviewDataForSelectedRow(TryCast(sender, Control))
    End Sub

    Protected Overridable Sub PreviewDataForSelectedRow(ByVal CallingControl As Control)
        ' Remove any messages from the screen
        FENSALIXMessagePresentation.RemoveAnyMessages()

        ' Open a form of the data
        Dim importer As CCCbaseImportController = Me.SelectedItem
        If importer Is Nothing Then
            FENSALIXMessagePresentation.ShowMessage("Please select a file first in order to preview the data.", _
                                               "No file selected", Me.FindForm, CallingControl, MessageIconType.WarningMessage)
        Else
            ' Checked again here, even though the button is disabled for NotStarted, because the
            ' method is overridable and callable directly.
            If importer.ImportStage = ImportStage.NotStarted Then
                FENSALIXMessagePresentation.ShowMessage("Data has not been imported and therefore is not available for preview.", _
                                                   "Cannot preview data", Me.FindForm, CallingControl, MessageIconType.WarningMessage)
            Else
                ' Create the form for Browsing the Data
                Dim frmShowImportData As CCCbaseForm = CreateDataPreviewForm(importer)

                ' Finally open the form
                Me.OpenChildForm(frmShowImportData)
            End If
        End If
    End Sub

    Private Sub BrowseDataFormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        Dim BrowseDataForm As FENSALIXBrowseDataSet = CType(sender, FENSALIXBrowseDataSet)
        ' When the user edited the data, the import is put back to TempDataWritten. That stage
        ' passes the forward validation check in OnWizardValidateStep.
        If BrowseDataForm.DataChanged Then
            ' Changes have been made, need to set status to allow saving again
            BrowseDataForm.ImportController.ImportStage = ImportStage.ReadyForPreviewInTempTables
        End If
    End Sub

    ''' <summary>
    ''' Builds the preview form, choosing read-only or editable, and sets up per-table custom views
    ''' for this import's data.
    ''' </summary>
    Protected Overridable Function CreateDataPreviewForm(ByVal importer As CCCbaseImportController) As CCCbaseForm
        ' Create the form for Browsing the Data
        Dim NewForm As FENSALIXBrowseDataSet = FENSALIXObjectFactory.CreateObject(Of FENSALIXBrowseDataSet)(Me)

        ' Initialise the form for the data in the import
        Dim OpenForEditing As Boolean
        ' The data is editable only when the import has errors or warnings and is still in one of
        ' these three stages. A Complete or error-free import opens read-only.
        If (importer.ImportErrorStatus = ImportErrorStatus.Errors _
            Or importer.ImportErrorStatus = ImportErrorStatus.Warnings) _
            AndAlso (importer.ImportStage = ImportStage.ReadyForPreviewInTempTables _
            Or importer.ImportStage = ImportStage.Completed _
            Or importer.ImportStage = ImportStage.Completed) Then

            ' Import has errors or warnings and the data can still be corrected
            OpenForEditing = True
        Else
            ' Either an error free import OR the import is complete already
            OpenForEditing = False
        End If
        ' OpenForEditing is passed for both editing arguments, so they always match.
        NewForm.Initialise(importer.DataSet, OpenForEditing, OpenForEditing)

        ' Add a handler so we can tell when changes are made to data in the UI
        NewForm.ImportController = importer
        ' This handler is the only place that moves the stage back after editing. An override of
        ' CreateDataPreviewForm that skips it loses that reset.
        AddHandler NewForm.FormClosed, AddressOf BrowseDataFormClosed

        ' reset the DataChanged flag now we're opening, 
        ' because there has been no changes
        If importer.ImportStage = ImportStage.ReadyForPreviewInTempTables Then
            ' Import has no errors but not yet written to the final database
            NewForm.DataChanged = True
        Else
            ' Either some errors OR in the database already
            NewForm.DataChanged = False
        End If

        ' prevent the form from being added to the context menu when it closes
        NewForm.ContextType = ContextType.IgnoreMeImNotHere

        ' This form will use all the data for the import 
        ' including redundant columns and all rows of data 
        ' from anywhere in the database where it is used.
        ' There's a few things we need to do to make this work:
        '	- If the FENSALIXDataTable already uses a Temp table to save the data into, 
        '	  then we just select all the columns (the FENSALIXDataViewDataSet will 
        '     automatically be filtered to the fileID)
        '	- If the FENSALIXDataTable is the final table, (ie we didn't use a Temp table) then we need to:
        '		- Expand the FENSALIXDataTable to have ALL the columns in the import
        '		- (The FENSALIXDataViewDataSet will automatically be filtered to the fileID)
        '	- We may have new stagingID's too, but we can just add filters if those columns 
        '	  exist in the FENSALIXDataViewDataSet in the table(only if its the final table and 
        '     we have expanded to use all the columns of the import)
        Dim dvdsArray As Dictionary(Of FENSALIXDataTable, FENSALIXDataViewDataSet) = BuildCustomViewsForDataPreview(importer)

        ' We need to allow reloading the data if we use temp tables, so that we can 
        ' reload using our custom views and filtering
        If importer.UsesTempTables Then
            ' Mark all the tables as allowing reloading to reload the final data
            importer.DataSet.AllowReloadData = True
        End If
        For Each table As FENSALIXDataTable In importer.DataSet.Tables
            ' If we have a custom view defined for this table then use it
            If dvdsArray.ContainsKey(table) Then
                ' Use the custom view we have just defined
                NewForm.AddCustomDataViewForTable(table, dvdsArray(table))
            End If

            ' With temp tables, marking the table as unloaded makes it reload through the custom
            ' view and its UniqueFileID filter. This depends on AllowReloadData having been set
            ' above.
            If importer.UsesTempTables Then
                ' weve just defined our custom view, so mark the data in the table as being blank
                table.HasLoadedData = False
            End If
        Next

        Return NewForm
    End Function

    ''' <summary>
    ''' Returns one view per table, holding every mapped field plus the error column if there is
    ''' one.
    ''' </summary>
    Protected Overridable Function BuildCustomViewsForDataPreview(ByVal importer As CCCbaseImportController) As Dictionary(Of FENSALIXDataTable, FENSALIXDataViewDataSet)
        ' Build a list of custom views, in a dictionary for each table
        Dim dvdsArray As New Dictionary(Of FENSALIXDataTable, FENSALIXDataViewDataSet)

        ' Make sure we select ALL the columns in the original file
        Dim LineFormats() As FENSALIX_FileImportDefinition_LineFormatRow = importer.ImportDefinition.LineFormats.Select(importer.ImportDefinition.LineFormats.IgnoreLineColumn.ColumnName & " = 0")
        For i As Integer = 0 To LineFormats.Length - 1
            Dim LineFormat As FENSALIX_FileImportDefinition_LineFormatRow = LineFormats(i)
            ' Every line format that is not ignored must map to a table in the dataset. A Nothing
            ' key makes the dictionary lookup throw.
            Dim table As FENSALIXDataTable = importer.DataSet.FindTableByDataSourceID(LineFormat.DataSourceID.Value)
            Dim dvds As FENSALIXDataViewDataSet = Nothing
            ' Several line formats can map to the same table. Reusing the view lets the selected
            ' columns build up across all of them.
            If dvdsArray.ContainsKey(table) Then
                dvds = dvdsArray(table)
            Else
                dvds = FENSALIXDataViewDataSet.CreateDataViewDefault(table)
            End If

            ' Make sure we select ALL the columns to display in the import
            For Each column As FENSALIX_FileImportDefinition_FieldRow In importer.ImportDefinition.Fields.SelectOrderedForLineFormat(LineFormat.FileImportDefinitionLineFormatID.Value)
                ' Fields with no data source column have nothing to select and are skipped.
                If Len(column.DataSourceColumnName) > 0 Then
                    dvds.Columns.EnsureColumnIsSelected(True, False, column.DataSourceColumnName)
                End If
            Next

            ' Only add the error column if the table has one...
            Dim colHasError As FENSALIXDataColumn = table.FindColumn("@HasError@", True)
            If colHasError IsNot Nothing Then
                ' The error column gets a fixed width of 400.
                dvds.Columns.EnsureColumnIsSelected(True, False, colHasError).ColumnWidth = 400
            End If

            ' Restricts the preview to the rows for this file's UniqueFileID. This only happens
            ' for temp tables that have that column.
            If importer.UsesTempTables AndAlso table.Columns.Contains("UniqueFileID") Then
                Dim FilterColumn As DataColumn = table.Columns("UniqueFileID")
                dvds.Filters.SetColumnFilter(FilterColumn, importer.UniqueFileID)
            End If

            ' update the alternative view for the table
            dvdsArray(table) = dvds
        Next

        Return dvdsArray
    End Function
#End Region

#Region "Display errors"
    Private Sub btnDisplayErrors_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDisplayErrors.Click
        DisplayErrorsForSelectedRow(TryCast(sender, Control))
    End Sub

    Protected Overridable Sub DisplayErrorsForSelectedRow(ByVal CallingControl As Control)
        ' Remove any messages from the screen
        FENSALIXMessagePresentation.RemoveAnyMessages()

        ' Open a form of the data
        Dim importer As CCCbaseImportController = Me.SelectedItem
        If importer Is Nothing Then
            FENSALIXMessagePresentation.ShowMessage("Please select a file first in order to view the errors associated with it.", _
                                               "No file selected", Me.FindForm, CallingControl, MessageIconType.ErrorMessage)
        ElseIf FENSALIXBrokenRulesList.GetRulesAreAllValid(importer.ImportErrorsSummary) Then
            FENSALIXMessagePresentation.ShowMessage("There are no errors associated with the file you have selected.", _
                                               "No errors for file", Me.FindForm, CallingControl, MessageIconType.InfoMessage)
        Else
            ' Create the form for Browsing the Data
            Dim frmShowImportData As FENSALIXImportWizardErrorsDisplay = FENSALIXObjectFactory.CreateObject(Of FENSALIXImportWizardErrorsDisplay)(Me)

            ' Initialise the form for the data in the import
            frmShowImportData.Initialise(importer)

            ' Finally open the form
            Me.OpenChildForm(frmShowImportData)
        End If
    End Sub
#End Region

#Region "Handle Buttons"
    Private Sub btnRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        Dim item As CCCbaseImportController = Me.SelectedItem
        If item IsNot Nothing Then
            ' First confirm the removal is valid...
            If FENSALIXMessagePresentation.ShowAskConfirmDelete("Import", "", 1, item.ImportShortDescription, Me.FindForm(), Me.btnRemove) Then
                ' remove this import file/database from the list
                Me.MyImportSession.FileImportControllers.Remove(item)

                ' Clear any temp tables used by the file
                Try
                    item.ClearTempDataAfterImport()
                Catch ex As Exception
                    ' ignore the errors
                End Try

                ' Refresh the UI
                RefreshGrid()
            End If
        End If
    End Sub
#End Region

#Region "Handle Grid Events (display, double-click, etc)"
    Private Sub GridImportFileList_DrawGridArea(ByVal sender As Object, ByVal e As DrawGridAreaEventArgs) Handles GridImportFileList.DrawGridArea
        ' Handle drawing the progress % complete
        If e.Column.Key = "ProgressPercent" Then
            ' The background is filled here because setting Handled skips the grid's own painting
            ' of this cell.
            e.Graphics.FillRectangle(e.BackBrush, e.Bounds)
            ' A DBNull value leaves Handled False, so the grid draws the cell normally.
            If Not e.Row.Cells(e.Column).Value Is DBNull.Value Then
                Dim val As Byte = CByte(e.Row.Cells(e.Column).Value)

                ' Draw a percentage bar of the status so far
                ' we will draw a bar by scaling for the total width defined by the column
                Dim r As Rectangle = Rectangle.Inflate(e.Bounds, -1, -3)
                ' Multiply before the integer division, since val \ 100 alone would be 0 for
                ' anything under 100. For example, a 104 pixel cell inflated to 102 wide, at 45%,
                ' gives 102 * 45 \ 100 = 45 pixels.
                r.Width = r.Width * val \ 100
                Dim b As System.Drawing.Brush
                ' Below 100 the bar is orange; at 100 it is green.
                If val < 100 Then
                    b = New System.Drawing.SolidBrush(Color.Orange)
                Else
                    b = New System.Drawing.SolidBrush(Color.ForestGreen)
                End If
                e.Graphics.FillRectangle(b, r)

                ' Draw the number percentage complete
                e.Graphics.DrawString(val & "%", e.Font, System.Drawing.Brushes.Black, e.Bounds.X + 35, e.Bounds.Y + 3)

                ' Only the brush created here is disposed. Brushes.Black is shared and must stay
                ' undisposed.
                b.Dispose()

                ' Don't draw normally
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub GridImportFileList_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles GridImportFileList.SelectionChanged
        SetupControls()
    End Sub

    Private Sub GridImportFileList_RowDoubleClick(ByVal sender As Object, ByVal e As RowActionEventArgs) Handles GridImportFileList.RowDoubleClick
        ' The grid is passed as the control the messages are anchored to.
        DisplayErrorsForSelectedRow(GridImportFileList)
    End Sub

    Private Sub GridImportFileList_FetchCellToolTipText(ByVal sender As Object, ByVal e As FetchCellToolTipTextEventArgs) Handles GridImportFileList.FetchCellToolTipText
        Dim importer As CCCbaseImportController = TryCast(e.Row.DataRow, CCCbaseImportController)
        If importer IsNot Nothing Then
            ' The tooltip shows the controller's Source for every cell in the row.
            e.ToolTipText = importer.Source
        End If
    End Sub
#End Region

End Class

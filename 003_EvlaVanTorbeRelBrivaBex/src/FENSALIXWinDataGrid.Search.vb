Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports EvlaVan.TorbeRel.VallaDor
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.Dock

Partial Public Class FENSALIXWinDataGrid 
   Inherits CCCbaseSystemUserControl 
   Implements ICCCDataGrid
   Implements ICCCCommandOwner
   Implements ICCCBindableControl
   Implements ICCCGridColumnCustomEditorProvider
   Implements IBrivaBexStandardAppearanceLibraryCustomAppearance

#Region "Commands"

   ''' <summary>
   ''' This command brings up a win form to show and 
   ''' manipulate the user definable view, throw data formatting etc..
   ''' </summary>
   <Category("Commands"), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Content)>
   Public Property ViewSettingsCommand() As FENSALIXGridViewSettingsCommand
     Get
       ' Commands are created lazily through the object factory with this grid as owner, and are
       ' flagged as system commands.
       If m_cmdViewSettings Is Nothing Then
         m_cmdViewSettings = FENSALIXObjectFactory.CreateObject(Of FENSALIXGridViewSettingsCommand)(Me)
         m_cmdViewSettings.IsSystemCommand = True
       End If
       Return m_cmdViewSettings
     End Get
     Set(value As FENSALIXGridViewSettingsCommand)
       ' The current field, not the property, is passed, so no default command is created only to
       ' be replaced. Replacing before the assignment keeps the old instance reachable for the
       ' swap.
       m_cmds.ReplaceCommand(m_cmdViewSettings, value)
       m_cmdViewSettings = value
     End Set
   End Property

   ''' <summary>
   ''' The picker follows the view settings command. Its enabled state changes only while the grid
   ''' is enabled, so a disabled grid never re-enables it. Without a grid, the picker is disabled.
   ''' </summary>
   Private Sub m_cmdViewSettings_PropertiesChanged(sender As Object, e As EventArgs) Handles m_cmdViewSettings.PropertiesChanged
     If m_DataGrid IsNot Nothing AndAlso DataViewPickerControl IsNot Nothing Then
       DataViewPickerControl.Visible = m_cmdViewSettings.GetIsVisible
       If Me.Enabled Then
         DataViewPickerControl.Enabled = m_cmdViewSettings.SelectingViewsIsEnabled
       End If
     ElseIf m_DataGrid Is Nothing AndAlso DataViewPickerControl IsNot Nothing Then
       DataViewPickerControl.Enabled = False
     End If
   End Sub

   ''' <summary>
   ''' Turns on bulk updates of data
   ''' </summary>
   <Category("Commands"), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Content)>
   Public Property BulkUpdatesCommand() As FENSALIXGridBulkUpdatesCommand
     Get
       ' This command is held on the button instead of in a field. The getter creates it and
       ' attaches it to the button. TryCast gives Nothing if the button holds a command of
       ' another type.
       If Me.btnBulkUpdates.Command Is Nothing Then
         Dim cmd As FENSALIXGridBulkUpdatesCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXGridBulkUpdatesCommand)(Me)
         cmd.IsSystemCommand = True
         Me.btnBulkUpdates.Command = cmd
       End If
       Return TryCast(Me.btnBulkUpdates.Command, FENSALIXGridBulkUpdatesCommand)
     End Get
     Set(value As FENSALIXGridBulkUpdatesCommand)
       ' The old command is replaced in the collection before the button takes the new one.
       m_cmds.ReplaceCommand(Me.btnBulkUpdates.Command, value)
       Me.btnBulkUpdates.Command = value
     End Set
   End Property

   ''' <summary>
   ''' Command used to display data source options
   ''' </summary>
   <Category("Commands"), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Content)>
   Public Property DisplayDataSourceOptionsCommand() As FENSALIXGridShowDataSourceManagerCommand
     Get
       If m_cmdDisplayDataSourceOptions Is Nothing Then
         m_cmdDisplayDataSourceOptions = FENSALIXObjectFactory.CreateObject(Of FENSALIXGridShowDataSourceManagerCommand)(Me)
         m_cmdDisplayDataSourceOptions.IsSystemCommand = True
       End If
       Return m_cmdDisplayDataSourceOptions
     End Get
     Set(value As FENSALIXGridShowDataSourceManagerCommand)
       m_cmds.ReplaceCommand(m_cmdDisplayDataSourceOptions, value)
       m_cmdDisplayDataSourceOptions = value
     End Set
   End Property

   ''' <summary>
   ''' Exports data to excel, also called from context menu
   ''' </summary>
   <Category("Commands"), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Content)>
   Public Property ExportToExcelCommand() As FENSALIXGridExportToExcelCommand
     Get
       If m_cmdExportToExcel Is Nothing Then
         m_cmdExportToExcel = FENSALIXObjectFactory.CreateObject(Of FENSALIXGridExportToExcelCommand)(Me)
         m_cmdExportToExcel.IsSystemCommand = True
       End If
       Return m_cmdExportToExcel
     End Get
     Set(value As FENSALIXGridExportToExcelCommand)
       m_cmds.ReplaceCommand(m_cmdExportToExcel, value)
       m_cmdExportToExcel = value
     End Set
   End Property

   ''' <summary>
   ''' Brings up the default report
   ''' </summary>
   <Category("Commands"), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Content)>
   Public Property DefaultReportCommand As FENSALIXGridDefaultReportCommand
     Get
       If m_cmdDefaultReport Is Nothing Then
         m_cmdDefaultReport = FENSALIXObjectFactory.CreateObject(Of FENSALIXGridDefaultReportCommand)(Me)
         m_cmdDefaultReport.IsSystemCommand = True
       End If
       Return m_cmdDefaultReport
     End Get
     Set(value As FENSALIXGridDefaultReportCommand)
       m_cmds.ReplaceCommand(m_cmdDefaultReport, value)
       m_cmdDefaultReport = value
     End Set
   End Property

#End Region

#Region "Search"

   Private Sub FindToolStripMenuItem_Click(sender As Object, e As EventArgs)
     ' Clicking the mode already showing closes the panel, but only when the user may hide it.
     ' Otherwise the click just sets the mode again.
     If Me.SearchPanelType = SearchPanelMode.ModeFind AndAlso m_AllowUserToShowOrHideFindPanel Then
       CloseSearchPanel()
     Else
       Me.SearchPanelType = SearchPanelMode.ModeFind
     End If
   End Sub

   Private Sub SearchToolStripMenuItem_Click(sender As Object, e As EventArgs)
     If Me.SearchPanelType = SearchPanelMode.ModeSearch AndAlso m_AllowUserToShowOrHideFindPanel Then
       CloseSearchPanel()
     Else
       Me.SearchPanelType = SearchPanelMode.ModeSearch
     End If
   End Sub

   ''' <summary>
   ''' Search for a matching row based on the primary key of the passed datarow.
   ''' </summary>
   ''' <param name="RowToFind">The datarow whos PK value will be used to find and move to a match on the grid</param>
   ''' <returns>True if a matching row was found</returns>
   Public Function FindRow(RowToFind As DataRow) As Boolean
     ' This starts from the current row and allows a full reload when the key is not among the
     ' loaded rows.
     Return FindRow(RowToFind, False, True)
   End Function

   ''' <summary>
   ''' Search for a matching row based on the primary key of the passed datarow.
   ''' </summary>
   ''' <param name="RowToFind">The datarow whos PK value will be used to find and move to a match on the grid</param>
   ''' <param name="StartAtTopOfList">If true then start the find at the top of the list, if not then start at the current selected row</param>
   ''' <returns>True if a matching row was found</returns>
   Public Function FindRow(RowToFind As DataRow, StartAtTopOfList As Boolean) As Boolean
     FindRow = FindRow(RowToFind, StartAtTopOfList, True)
   End Function

   ''' <summary>
   ''' Search for a matching row based on the primary key of the passed datarow.
   ''' </summary>
   ''' <param name="RowToFind">The datarow whos PK value will be used to find and move to a match on the grid</param>
   ''' <param name="StartAtTopOfList">If true then start the find at the top of the list, if not then start at the current selected row</param>
   ''' <returns>True if a matching row was found</returns>
   ''' <param name="AllowReloadingOfDataToFind">If true then the datagrid will reload ALL data if the find needs
   ''' to search through additional data that is not currently loaded. They will be kept in this loaded state after the call
   ''' so will be "more" loaded than the user defined data loading mode.
   ''' For compatibility reasons this defaults to TRUE which matches the original behaviour in v2 of our system.</param>
   Public Function FindRow(
   RowToFind As DataRow,
   StartAtTopOfList As Boolean,
   AllowReloadingOfDataToFind As Boolean) As Boolean
     Dim Found As Boolean

     If m_DataGrid IsNot Nothing Then
       ' The null check runs only when a grid exists. Without a grid, Nothing is accepted and
       ' False is returned.
       FENSALIXCheck.CheckNotNothing(RowToFind, "RowToFind")

       'Check all data has been loaded
       If Me.WaitForDataToLoad Then

         If StartAtTopOfList Then
           ' need to catch error if grid is empty.
           Try
             ' The row moves back only when it is past row 0. The Try absorbs the failure that
             ' setting Row raises on an empty grid.
             If m_DataGrid.Row > 0 Then m_DataGrid.Row = 0
           Catch ex As Exception
           End Try
         End If
         Found = FENSALIXJanusGridExLibrary.FindRow(m_DataGrid, RowToFind)

         ' if find failed and the data is only partially loaded we get all the data and try again.
         If Not Found AndAlso AllowReloadData AndAlso Me.IsDataPartiallyloaded Then
           ' The retry happens only when the first find missed, AllowReloadData is on, the data
           ' is partially loaded and the caller permits it. The grid then stays fully loaded.
           If AllowReloadingOfDataToFind = True Then
             If EnsureAllDataLoaded() = True Then
               Found = FENSALIXJanusGridExLibrary.FindRow(m_DataGrid, RowToFind)
             End If

           End If
         End If

         Return Found

       Else
         Return False
       End If
     End If

     Return False
   End Function

   ''' <summary>
   ''' Find the row with the given PK value
   ''' </summary>
   ''' <param name="PKValue">The PK value to find on the datatable</param>
   ''' <returns>True if found, False if not</returns>
   Public Function FindRow(PKValue As Object, StartAtTopOfList As Boolean) As Boolean
     Return FindRow(PKValue, StartAtTopOfList, True)
   End Function

   ''' <summary>
   ''' Find the row with the given PK value
   ''' </summary>
   ''' <param name="PKValue">The PK value to find on the datatable</param>
   ''' <returns>True if found, False if not</returns>
   ''' <param name="AllowReloadingOfDataToFind">If true then the datagrid will reload ALL data if the find needs
   ''' to search through additional data that is not currently loaded. They will be kept in this loaded state after the call
   ''' so will be "more" loaded than the user defined data loading mode.
   ''' For compatibility reasons this defaults to TRUE which matches the original behaviour in v2 of our system.</param>
   Public Function FindRow(PKValue As Object, StartAtTopOfList As Boolean, AllowReloadingOfDataToFind As Boolean) As Boolean Implements ICCCDataGrid.FindRow
     Dim KeyColumnName As String

     ' Only a single-column primary key is supported. A table with a composite key or no key
     ' returns False without searching.
     If DataTable IsNot Nothing AndAlso DataTable.PrimaryKey.Length = 1 Then
       'Find the column name of the PK of the datatable and then pass it through
       KeyColumnName = DataTable.PrimaryKey(0).ColumnName
       Return FindRow(KeyColumnName, PKValue, StartAtTopOfList, AllowReloadingOfDataToFind)
     Else
       Return False
     End If
   End Function

   ''' <summary>
   ''' Search for a row in the grid with the given column value
   ''' </summary>
   ''' <param name="KeyColumnName">The name of the column to search on</param>
   ''' <param name="KeyColumnValue">The value to find</param>
   ''' <param name="StartAtTopOfList">Set to true if you want to start finding at the top</param>
   ''' <param name="AllowReloadingOfDataToFind">If true then the datagrid will reload ALL data if the find needs
   ''' to search through additional data that is not currently loaded. They will be kept in this loaded state after the call
   ''' so will be "more" loaded than the user defined data loading mode.
   ''' For compatibility reasons this defaults to TRUE which matches the original behaviour in v2 of our system.</param>
   ''' <returns>True If successfully found</returns>
   Public Function FindRow(
   KeyColumnName As String,
   KeyColumnValue As Object,
   StartAtTopOfList As Boolean,
   AllowReloadingOfDataToFind As Boolean) As Boolean
     Dim KeyColumnType As Type
     Dim Found As Boolean

     If m_DataGrid IsNot Nothing Then
       'Cast the KeyColumnValue to the same type as the datatable column.
       Try
         ' Both failure cases return False rather than throwing. One is an unknown column name,
         ' where Columns returns Nothing and DataType throws. The other is a value that cannot
         ' convert. Converting makes, for example, the string "42" compare as 42 on an Int32
         ' column.
         KeyColumnType = DataTable.Columns(KeyColumnName).DataType
         KeyColumnValue = FENSALIXDataTypeConverter.Convert(KeyColumnValue, KeyColumnType)
       Catch ex As Exception
         Return False
       End Try

       'Check all data has been loaded
       If Me.WaitForDataToLoad Then

         ' An empty table returns False before any row move, find or reload is attempted.
         If DataTable.Rows.Count > 0 Then
           If StartAtTopOfList Then
             Try
               m_DataGrid.Row = 0
             Catch ex As Exception
             End Try
           End If
           Found = FENSALIXJanusGridExLibrary.FindRow(m_DataGrid, KeyColumnName, KeyColumnValue)

           ' if find failed and the data is only partially loaded we have to get the data.
           If Not Found And IsDataPartiallyloaded Then
             ' This retry depends only on the caller's flag and the partial-load state, not on
             ' AllowReloadData. Once the reload succeeds, the grid stays fully loaded after the
             ' call.
             If AllowReloadingOfDataToFind = True Then
               If EnsureAllDataLoaded() = True Then
                 Found = FENSALIXJanusGridExLibrary.FindRow(m_DataGrid, KeyColumnName, KeyColumnValue)
               End If
             End If
           End If

           Return Found
         Else
           Return False
         End If
       Else
         Return False
       End If
     End If

     Return False
   End Function

   ''' <summary>
   ''' Perform a find on the grid and move to it if found
   ''' </summary>
   ''' <param name="ColumnName">The name of the column to search on as a string</param>
   ''' <param name="ComparisonMethod">The comparison method to use: Starts With or Contains</param>
   ''' <param name="SuppressMessages">If true show no error messages on the screen</param>
   ''' <param name="StartAtTopOfList">If true then start the find at the top of the list - This is usually true in most cases.
   ''' E.g. When a search has just been clicked the start of the search obviously should start at the first record in the correct
   ''' sort order.</param>
   ''' <returns>True if search successful - Still true though if no records were found</returns>
   Public Function PerformFind(ColumnName As String,
                               ComparisonMethod As ComparisonMethod,
                               SuppressMessages As Boolean,
                               StartAtTopOfList As Boolean) As Boolean
     ' Passing Nothing as the text makes the text already in the find panel be used.
     Return PerformFind(ColumnName, ComparisonMethod, Nothing, SuppressMessages, StartAtTopOfList)
   End Function

   ''' <summary>
   ''' Perform a find on the grid and move to it if found
   ''' </summary>
   ''' <param name="ColumnName">The name of the column to search on as a string</param>
   ''' <param name="TextToSearchFor">The text to search for</param>
   ''' <param name="ComparisonMethod">The comparison method to use: Starts With or Contains</param>
   ''' <param name="SuppressMessages">If true show no error messages on the screen</param>
   ''' <returns>True if search successful - Still true though if no records were found</returns>
   Public Function PerformFind(ColumnName As String,
                               ComparisonMethod As ComparisonMethod,
                               TextToSearchFor As String,
                               SuppressMessages As Boolean) As Boolean
     ' This overload always starts the find at the top of the list.
     Return PerformFind(ColumnName, ComparisonMethod, TextToSearchFor, SuppressMessages, True)
   End Function

   ''' <summary>
   ''' Perform a find on the grid and move to it if found (Uses the paramaeters already entered in the find panel)
   ''' </summary>
   ''' <param name="SuppressMessages">If true show no error messages on the screen</param>
   ''' <param name="StartAtTopOfList">If true then start the find at the top of the list - This is usually true in most cases.
   ''' E.g. When a search has just been clicked the start of the search obviously should start at the first record in the correct
   ''' sort order.</param>
   ''' <returns>True if search successful - Still true though if no records were found</returns>
   Public Function PerformFind(SuppressMessages As Boolean, StartAtTopOfList As Boolean) As Boolean
     Dim Comparison As ComparisonMethod

     ' Without a find panel, the comparison falls back to Contains.
     If m_FindPanel IsNot Nothing Then
       Comparison = m_FindPanel.ComparisonMethod
     Else
       Comparison = VallaDor.ComparisonMethod.Contains
     End If

     Return PerformFind(Nothing, Comparison, Nothing, SuppressMessages, StartAtTopOfList)
   End Function


   'This method does a search, move and setting the currentrowselectedstate command up.
   'It does no check that the search criteria is specified. This is done by the calling method
   'and hence this is private.
   'Remember the position at the top of the find loop so we can compare if we've got back
   'to the same place again
   Private Function PerformFindCore(ColumnName As String,
                  ComparisonMethod As ComparisonMethod,
                  TextToSearchFor As String,
                  SuppressMessages As Boolean,
                  StartAtTopOfList As Boolean,
                  CallingControl As Control) As Boolean

     Dim FoundNone As Boolean = False
     Dim FoundAllAvailable As Boolean
     Dim op As ConditionOperator
     Dim c As GridEXColumn

     ' The guard requires more than one row, so a grid with a single row never searches. The
     ' caller then gets True.
     If m_DataGrid IsNot Nothing AndAlso
        m_DataGrid.RootTable IsNot Nothing AndAlso
        m_DataGrid.RowCount > 1 AndAlso
        m_DataGrid.Row >= 0 Then

       Dim RowPosition As Integer
       'Remember the row we're currently at at the top of the find
       RowPosition = m_DataGrid.Row
       ' RowPosition -1 makes Find start before the first row. It is also used when the current
       ' row index is at or beyond RecordCount, so the search never starts from a position
       ' outside the records.
       If StartAtTopOfList OrElse RowPosition >= m_DataGrid.RecordCount Then RowPosition = -1

       'Find the column
       c = m_DataGrid.RootTable.Columns(ColumnName)

       'Some messages
       FENSALIXCheck.CheckCondition(c IsNot Nothing, "The column '{0}' cannot be search on because it does not exist. If you passed this into MaintainDataForCombo in the OptionalColumnToFindOn parameter then check this is correct",
                                ColumnName)

       'Do the find
       FoundAllAvailable = False

       If Me.EnsureAllDataLoaded Then

         ' A column with a format string has the text converted to the column's type code and
         ' passed through String.Format. For example, "5" with "{0:000}" on an Int32 column
         ' becomes "005". If the conversion or formatting fails, the text is searched as typed.
         If Len(TextToSearchFor) > 0 AndAlso Len(c.FormatString) > 0 Then
           Try
             Dim value As Object
             value = TextToSearchFor
             value = Convert.ChangeType(value, c.DataTypeCode)
             TextToSearchFor = String.Format(c.FormatString, value)
           Catch ex As Exception
             'Treat as string search
           End Try
         End If

         'Set the criteria
         If ComparisonMethod = VallaDor.ComparisonMethod.Contains Then
           ' Any comparison other than Contains is treated as begins-with.
           op = ConditionOperator.Contains
         Else
           op = ConditionOperator.BeginsWith
         End If

         'Try from where we are
         If Not m_DataGrid.Find(c, op, TextToSearchFor, RowPosition, 1) Then
           ' The first Find runs forward from the remembered position. If it misses, the search
           ' wraps and runs once more from the top. FoundNone is set only when both passes miss,
           ' and a wrap is reported unless messages are suppressed.
           If m_DataGrid.RowCount > 0 Then
             FoundAllAvailable = True
             If m_DataGrid.Find(c, op, TextToSearchFor, -1, 1) Then
               FoundAllAvailable = True
             Else
               FoundNone = True
             End If
           End If
         End If

         If FoundNone Then
           If Not SuppressMessages Then

             'Build message
             Dim strTemp As String

             strTemp = CStr(IIf(op = ConditionOperator.Contains, "contains", "starts with"))

             'Can't find anything
             FENSALIXMessagePresentation.ShowMessage("No records were found where '" & c.Caption & "' " & strTemp & " '" & TextToSearchFor & "'", "No records found", Me.ParentForm, CallingControl, MessageIconType.WarningMessage, MessageType.FadingMessage)
           End If
         ElseIf FoundAllAvailable Then
           If Not SuppressMessages Then

             'Reached the end of the list and wrapped round
             FENSALIXMessagePresentation.ShowMessage("End of list reached, started the find again from the top of list", "End of list", Me.ParentForm, CallingControl, MessageIconType.InfoMessage)

           End If
         End If
       End If
     End If

     ' This is False only when a completed search found nothing. A skipped search (one row or
     ' fewer, no current row, or EnsureAllDataLoaded returning False) still returns True.
     Return Not FoundNone
   End Function

   ''' <summary>
   ''' Perform a find on the grid and move to it if found
   ''' </summary>
   ''' <param name="ColumnName">The name of the column to search on as a string</param>
   ''' <param name="TextToSearchFor">The text to search for</param>
   ''' <param name="ComparisonMethod">The comparison method to use: Starts With or Contains</param>
   ''' <param name="SuppressMessages">If true show no error messages on the screen</param>
   ''' <param name="StartAtTopOfList">If true then start the find at the top of the list - This is usually true in most cases.
   ''' E.g. When a search has just been clicked the start of the search obviously should start at the first record in the correct
   ''' sort order.</param>
   ''' <returns>True if search successful - Still true though if no records were found</returns>
   Public Function PerformFind(ColumnName As String,
                               ComparisonMethod As ComparisonMethod,
                               TextToSearchFor As String,
                               SuppressMessages As Boolean,
                               StartAtTopOfList As Boolean) As Boolean
     Dim Failures As FENSALIXBrokenRulesList

     If m_DataGrid IsNot Nothing AndAlso
        m_DataGrid.RootTable IsNot Nothing AndAlso
        m_DataGrid.RowCount > 1 AndAlso
        m_DataGrid.Row >= 0 Then

       'Check it's visible
       RefreshSearchPanel()

       ' The find panel can still be Nothing here, because RefreshSearchPanel creates it only
       ' when the effective mode is find.
       If m_FindPanel Is Nothing Then
         Return False

       Else

         'Get column
         If Len(ColumnName) > 0 Then
           ' A supplied column or text is written into the panel, and an empty one is read back
           ' from it. Validation and PerformFindCore then use the panel's values, so the panel
           ' and the search always agree.
           m_FindPanel.SelectFindColumn(ColumnName)
         Else
           ColumnName = m_FindPanel.ColumnName
         End If

         'Get text to search for
         If Len(TextToSearchFor) > 0 Then
           m_FindPanel.TextToSearchFor = TextToSearchFor
         Else
           TextToSearchFor = m_FindPanel.TextToSearchFor
         End If

         'Get comparison method
         m_FindPanel.ComparisonMethod = ComparisonMethod

         'Check for failures
         Failures = m_FindPanel.ValidateInput

         If Not Failures.IsAllValid Then
           'Can't find anything
           If Not SuppressMessages Then
             FENSALIXMessagePresentation.ShowValidationMessage(Failures, "Invalid selection", Me.ParentForm, m_FindPanel)
           End If
           Return False
         End If

         Return PerformFindCore(ColumnName,
                 m_FindPanel.ComparisonMethod,
                 m_FindPanel.TextToSearchFor,
                 SuppressMessages,
                 StartAtTopOfList,
                 m_FindPanel)
       End If

     Else
       Return True
     End If
   End Function

   ''' <summary>
   ''' Selects the find column
   ''' </summary>
   ''' <param name="ColumnName"></param>
   ''' <param name="ComparisonMethod"></param>
   ''' <returns></returns>
   Public Function SelectFindColumn(ColumnName As String, ComparisonMethod As ComparisonMethod) As Boolean
     ' When a search panel is showing, the mode stays as search. The column is then set only on a
     ' find panel created earlier, and False is returned if none exists.
     EnsureGridIsSetup(True)

     If EffectivePanelType = SearchPanelMode.None Then
       SearchPanelType = SearchPanelMode.ModeFind
     End If

     If m_FindPanel IsNot Nothing Then
       m_FindPanel.ComparisonMethod = ComparisonMethod
       Return m_FindPanel.SelectFindColumn(ColumnName)
     Else
       Return False
     End If

   End Function

   ''' <summary>
   ''' Close the search/find panel
   ''' </summary>
   Protected Friend Sub CloseSearchPanel()
     ' Closing does nothing when the user may not hide the panel. The close button and the menu
     ' toggles all rely on this.
     If m_AllowUserToShowOrHideFindPanel Then
       SearchPanelType = SearchPanelMode.None
       'Clear any search fields on close
       If m_SearchPanel IsNot Nothing AndAlso m_SearchPanel.DoesPanelHaveSearchFiltersDefined(True) Then
         m_SearchPanel.ClearSearch()
       End If

       If m_SearchPanel IsNot Nothing Then
         m_SearchPanel.ClosingSearchPanel()
       End If

       OnDataViewChanged(New FENSALIXDataViewChangedEventArgs(False, True, False, False, False))
     End If
   End Sub

   Private Sub btnSearchClose_Click(sender As Object, e As EventArgs) Handles btnSearchClose.Click
     CloseSearchPanel()
   End Sub

   Private Sub InitialiseSearchPanel()
     Me.btnSearchClose.Image = BrivaBexResourcesLibrary.CollapseUp
   End Sub

   ''' <summary>
   ''' Refresh the find panel depending on the effective panel type
   ''' </summary>
   Protected Overridable Sub RefreshSearchPanel()

     Commands.RefreshAllCommands()

     If EffectivePanelType = SearchPanelMode.ModeFind Then
       Me.uiPanelSearch.Closed = False
       If m_DataGrid IsNot Nothing Then
         ' Automatic sorting is off in search mode, and otherwise follows the view settings
         ' command.
         m_DataGrid.AutomaticSort = ViewSettingsCommand.AllowSorting
       End If

     ElseIf EffectivePanelType = SearchPanelMode.ModeSearch Then
       Me.uiPanelSearch.Closed = False
       If m_DataGrid IsNot Nothing Then
         m_DataGrid.AutomaticSort = False
       End If

     Else
       Me.uiPanelSearch.Closed = True
       If m_DataGrid IsNot Nothing Then
         m_DataGrid.AutomaticSort = ViewSettingsCommand.AllowSorting
       End If
     End If

     If Me.uiPanelSearch.Closed = False Then
       If m_DataGrid IsNot Nothing Then
         Me.btnSearchClose.Visible = AllowUserToShowOrHideFindPanel

         If m_FindPanel IsNot Nothing Then
           ' The handlers are removed before they are added again, so repeated refreshes never
           ' attach them twice. A refresh into search mode leaves them detached from the find
           ' panel.
           RemoveHandler m_FindPanel.EnterPressed, AddressOf SearchPanelEnterPressed
           RemoveHandler m_FindPanel.FindParamatersChanged, AddressOf FindParametersChanged
         End If

         If EffectivePanelType = SearchPanelMode.ModeFind Then
           Me.btnStartSearch.Image = BrivaBexResourcesLibrary.Find
           Me.btnStartSearch.ToolTipText = "Perform a find based on the entered criteria"
           Me.btnSearchClose.ToolTipText = "Collapse the find panel"

           'Add the find panel if it is not already there
           If m_FindPanel Is Nothing Then

             m_FindPanel = New FENSALIXGridFindPanel
             m_FindPanel.Dock = DockStyle.Fill
             FENSALIXFormLibrary.AddControl(Me.pnlSearchBox, m_FindPanel)
           End If
           AddHandler m_FindPanel.EnterPressed, AddressOf SearchPanelEnterPressed
           AddHandler m_FindPanel.FindParamatersChanged, AddressOf FindParametersChanged
           m_FindPanel.SetupFindPanel(m_DataGrid)

           'If we've performed a search and now we've swapped to find then clear any defined search
           If m_SearchPanel IsNot Nothing AndAlso m_SearchPanel.DoesPanelHaveSearchFiltersDefined(True) Then
             m_SearchPanel.ClearSearch()
             OnDataViewChanged(New FENSALIXDataViewChangedEventArgs(False, True, False, False, False))
           End If

           If m_SearchPanel IsNot Nothing Then
             m_SearchPanel.ClosingSearchPanel()
           End If

           Me.uiPanelSearch.AllowResize = Janus.Windows.UI.InheritableBoolean.True
           m_FindPanel.Visible = True
           If m_SearchPanel IsNot Nothing Then
             m_SearchPanel.Visible = False
           End If

         ElseIf EffectivePanelType = SearchPanelMode.ModeSearch Then
           Me.btnStartSearch.Image = BrivaBexResourcesLibrary.Search
           Me.btnStartSearch.ToolTipText = "Perform a search based on the entered criteria - This operation does ""partial matching"" for more accuracy"
           Me.btnSearchClose.ToolTipText = "Collapse the search panel"

           If m_SearchPanel Is Nothing Then
             m_SearchPanel = New FENSALIXGridSearchPanel
             m_SearchPanel.Dock = DockStyle.Fill
             FENSALIXFormLibrary.AddControl(Me.pnlSearchBox, m_SearchPanel)
           End If

           ' The search panel is set up again on every refresh with the current table, view and
           ' AllowReloadData setting.
           m_SearchPanel.SetupSearchPanel(DataTable, m_view, Me, AllowReloadData)
           m_SearchPanel.WriteViewDefinition(False, False)

           Me.uiPanelSearch.AllowResize = Janus.Windows.UI.InheritableBoolean.True
           m_SearchPanel.Visible = True
           If m_FindPanel IsNot Nothing Then
             m_FindPanel.Visible = False
           End If
         End If

         ' Sizing runs last because it reads SuggestedHeight from the panel that was just set up.
         AutoSizePanel()
       End If
     End If

   End Sub

   Public Sub SetFocusToSearchPanel()
     If m_SearchPanel IsNot Nothing AndAlso m_SearchPanel.Visible Then
       m_SearchPanel.SetFocusToSearchControl()
     End If
   End Sub

   ''' <summary>
   ''' True if the search panel is currently in search mode (And shwing on screen)
   ''' </summary>
   <Browsable(False)>
   Public ReadOnly Property IsSearchMode() As Boolean Implements ICCCDataGrid.IsSearchMode
     Get
       Return EffectivePanelType = SearchPanelMode.ModeSearch
     End Get
   End Property


   ''' <summary>
   ''' Take into consideration the Don't allow find or search option and set the panel mode accordingly.
   ''' </summary>
   ''' <value></value>
   ''' <returns></returns>
   ''' <remarks></remarks>
   Friend ReadOnly Property EffectivePanelType() As SearchPanelMode
     Get
       ' A mode whose allow flag is off resolves to None. The stored m_SearchPanelType is kept,
       ' so turning the flag back on restores that mode.
       If m_SearchPanelType = SearchPanelMode.ModeFind AndAlso m_blnAllowFindPanel = False Then
         Return SearchPanelMode.None
       ElseIf m_SearchPanelType = SearchPanelMode.ModeSearch AndAlso m_blnAllowSearchPanel = False Then
         Return SearchPanelMode.None
       Else
         Return m_SearchPanelType
       End If
     End Get
   End Property

   <DefaultValue(GetType(SearchPanelMode), NameOf(SearchPanelMode.None)), Description("Make the Search panel visible at the top of the grid if set to ModeGoto or ModeSearch. Set to None to hide. Note You cannot use Search if AllowReloadData is false. It can be set but will have no effect.")>
   Public Property SearchPanelType() As SearchPanelMode
     Get
       Return m_SearchPanelType
     End Get
     Set(value As SearchPanelMode)
       m_SearchPanelType = value
       ' Entering find mode makes the next find start from the top of the list.
       If EffectivePanelType() = FENSALIXWinDataGrid.SearchPanelMode.ModeFind Then m_blnStartFindAtTopOfList = True
       'Refresh the panel if required
       RefreshSearchPanel()
     End Set
   End Property

   Private Function GetHeightRequiredToFitSearchPanelButtons() As Integer
     ' This leaves 9 pixels below whichever of the two buttons sits lower.
     Return Math.Max(btnStartSearch.Bottom + 9, btnSearchClose.Bottom + 9)
   End Function

   ''' <summary>
   ''' Resizes the panel vertically to fit the amount of controls on it (Call after refresh is called)
   ''' </summary>
   ''' <remarks></remarks>
   Friend Sub AutoSizePanel()
     ' Desired height is the larger of the panel's suggested height and the button height. A
     ' non-negative MaximumSize height caps it. For example, with a max of 120: suggested 80 and
     ' buttons 60 give 80, while suggested 150 gives 120. With no panel for the mode, the height
     ' is left unchanged.
     Dim intMaximumHeight As Integer = uiPanelSearch.MaximumSize.Height
     Dim intDesiredHeight As Integer = -1

     If EffectivePanelType = SearchPanelMode.ModeFind AndAlso m_FindPanel IsNot Nothing Then
       intDesiredHeight = Math.Max(m_FindPanel.SuggestedHeight, GetHeightRequiredToFitSearchPanelButtons)
     ElseIf EffectivePanelType = SearchPanelMode.ModeSearch AndAlso m_SearchPanel IsNot Nothing Then
       intDesiredHeight = Math.Max(m_SearchPanel.SuggestedHeight, GetHeightRequiredToFitSearchPanelButtons)
     End If

     If intDesiredHeight >= 0 Then
       If intMaximumHeight >= 0 Then
         intMaximumHeight = Math.Min(intMaximumHeight, intDesiredHeight)
       Else
         intMaximumHeight = intDesiredHeight
       End If

       Me.uiPanelSearch.Height = intMaximumHeight
     End If

   End Sub

   Private Sub SearchPanelEnterPressed(sender As Object, e As EventArgs)
     Dim c As FENSALIXGridFindPanel

     If EffectivePanelType = SearchPanelMode.ModeFind Then
       c = TryCast(sender, FENSALIXGridFindPanel)
       If c IsNot Nothing Then c.SetSearchTextFocus()

       ' After the first find, later finds continue from the current row. They restart at the top
       ' only when the parameters change or find mode is set again.
       PerformFind(False, m_blnStartFindAtTopOfList)
       m_blnStartFindAtTopOfList = False

     End If
   End Sub

   Private Sub btnStartSearch_Click(sender As Object, e As EventArgs) Handles btnStartSearch.Click
     If EffectivePanelType = SearchPanelMode.ModeFind Then
       PerformFind(False, m_blnStartFindAtTopOfList)
       m_blnStartFindAtTopOfList = False

     Else
       m_SearchPanel.RunSearch()
       OnDataViewChanged(New FENSALIXDataViewChangedEventArgs(False, True, False, False, False))
       ' The saved state is cleared so the selection held before the search is not restored. Row
       ' 0 is selected instead, and only when the search left rows.
       If m_DataGrid.RowCount > 0 Then
         'Clear the record identifiers savedstate and reselect the first row
         m_StateBeforeLoad = Nothing
         SelectedRowNumber = 0
       End If

     End If
   End Sub

   Private Sub FindParametersChanged(sender As Object, e As EventArgs)
     ' Any change to the find column, text or comparison makes the next find start again from the
     ' top.
     m_blnStartFindAtTopOfList = True
   End Sub


#End Region

   ''' <summary>
   ''' Refreshes the menu - WARNING: SLOW - Don't call this unnecessarily
   ''' </summary>
   Public Sub SetupMenu()
     ' The old menu is disposed before a new one is built. When the right-click menu is off, the
     ' property is set to Nothing so the disposed menu is not left attached.
     If ContextMenuStrip IsNot Nothing Then
       ContextMenuStrip.Dispose()
     End If

     If ShowRightClickMenu Then
       ContextMenuStrip = New ContextMenuStrip
       Dim MenuBuilder As FENSALIXWinDataGridMenuBuilder = FENSALIXObjectFactory.CreateObject(Of FENSALIXWinDataGridMenuBuilder)(Me)
       MenuBuilder.Initialise(FENSALIXMenu.CreateMenu(ContextMenuStrip), Me)
       MenuBuilder.BuildMenu()
       BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(ContextMenuStrip, Nothing, Nothing, Nothing, Nothing, IsDesignTime)
     Else
       Me.ContextMenuStrip = Nothing
     End If
   End Sub

   ''' <summary>
   ''' Which part of the grid was clicked on to open it
   ''' </summary>
   <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)>
   Public Property GridAreaWhenMenuOpened As GridArea

#Region "Drag and drop"


#Region "Create drag drop handler"
   ''' <summary>
   ''' Implement this method to create and initialise a CCCbaseDragDropHandler object with its
   ''' DragDropType and minimally with the handler for the DataObjectRequired event.
   ''' </summary>
   ''' <remarks></remarks>
   Protected Overridable Function OnCreateDragDropHandler() As CCCbaseDragDropHandler
     ' This returns whatever handler a subscriber assigned, which is Nothing if no handler sets
     ' it.
     Dim e As DragDropHandlerEventArgs = FENSALIXObjectFactory.CreateObject(Of DragDropHandlerEventArgs)()
     RaiseEvent CreateDragDropHandler(Me, e)
     Return e.DragDropHandler
   End Function
   ''' <summary>
   ''' Event raised when the grid is requesting a dragdrophandler is created. 
   ''' </summary>
   ''' <remarks>Remember to set the DataObjectRequired event on the object you return otherwise you will recieve no objects.</remarks>
   Public Event CreateDragDropHandler As CreateDragDropHandlerEventHandler
#End Region

#End Region

   <Browsable(False)>
   Public ReadOnly Property ScreenID() As System.Nullable(Of System.Guid) Implements ICCCDataGrid.ScreenID
     Get
       Return BrivaBexLibrary.FindScreenIDForForm(Me.FindForm)
     End Get
   End Property

   Private ReadOnly Property ShouldDisableSettingOfCategories As Boolean Implements ICCCDataGrid.ShouldDisableSettingOfCategories
     Get
       Return DisableSettingOfCategories
     End Get
   End Property

   <DefaultValue(False)>
   Public Property DisableSettingOfCategories As Boolean

   'Try and scale toolbar buttons height
   Protected Overrides Sub ScaleControl(ByVal factor As SizeF, ByVal specified As BoundsSpecified)

     'Overrides scalecontrol to act upon the scaling of the control.

     'Check if factor does not equal (1,1)
     If factor <> New System.Drawing.SizeF(1, 1) Then

       ' Only heights scale. A factor of 1.5 turns a MaximumSize height of 30 into 45, and the
       ' width stays the same.
       uiPanelButtons.MaximumSize = New Size(uiPanelButtons.MaximumSize.Width, CInt(uiPanelButtons.MaximumSize.Height * factor.Height))
       uiPanelButtons.MinimumSize = New Size(uiPanelButtons.MinimumSize.Width, CInt(uiPanelButtons.MinimumSize.Height * factor.Height))

       btnNew.Font = BrivaBexStandardAppearanceLibrary.GetScaledDefaultFont
       btnDelete.Font = BrivaBexStandardAppearanceLibrary.GetScaledDefaultFont

     End If

     ' The base scaling runs after the panel limits are adjusted.
     MyBase.ScaleControl(factor, specified)

   End Sub

   Private Sub ExpandCollapseAllGroups(blnCollapse As Boolean)
     ' This does nothing when no grid is attached.
     If Me.DataGrid IsNot Nothing Then
       If blnCollapse Then
         DataGrid.CollapseGroups()
       Else
         DataGrid.ExpandGroups()
       End If

     End If
   End Sub

   ''' <summary>
   ''' Expands all groupings on the data grid.
   ''' </summary>
   ''' <remarks>Does nothing if the datagrid is not using groupings.
   ''' </remarks>
   Public Sub ExpandAllGroups()
     ExpandCollapseAllGroups(False)
   End Sub

   ''' <summary>
   ''' Collapses all groupings on the data grid
   ''' </summary>
   ''' <remarks>Does nothing if the datagrid is not using groupings.
   ''' </remarks>
   Public Sub CollapseAllGroups()
     ExpandCollapseAllGroups(True)
   End Sub



 End Class

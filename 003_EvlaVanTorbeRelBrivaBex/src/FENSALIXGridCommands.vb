Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Opens the grid's data entry form on a new record.
''' </summary>
Public Class FENSALIXGridNewRecordCommand
    Inherits FENSALIXGridDetailsCommand

    Protected Friend Sub New()
        MyBase.New()
        SetProperties("New...", "Add a new record", BrivaBexResourcesLibrary.NewRecord, Keys.Insert, Keys.N Or Keys.Control Or Keys.Alt)
    End Sub

    Protected Overrides Function GetShouldDisableCommandInSearchMode() As Boolean
        Return True
    End Function

    Protected Overrides Function GetCommandName() As String
        Return GetCommandNameAsSet()
    End Function

    Protected Overrides Function GetCommandDescription() As String
        Return GetCommandDescriptionAsSet()
    End Function

    ''' <summary>
    ''' Enabled when the user may add to the grid's table; no record needs to be selected.
    ''' </summary>
    Public Overrides Function GetIsEnabled() As Boolean
        Return GetIsEnabledForGrid() AndAlso GetIsVisible() AndAlso Grid IsNot Nothing AndAlso DoesUserHaveAddPermission
    End Function

    Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)
        Dim dataGrid As FENSALIXWinDataGrid = TryCast(Grid, FENSALIXWinDataGrid)
        If dataGrid IsNot Nothing AndAlso Grid.IsCurrentlyEditingData Then dataGrid.EndEditMode()
        If Not GetIsEnabled() Then
            Throw New FENSALIXBusinessException("Adding records is not currently allowed.", Nothing)
        End If

        Dim dataEntryForm As ICCCDataEntryForm = GetDataEntryForm()
        FENSALIXCheck.CheckCondition(dataEntryForm IsNot Nothing, "A details form could not be created for table '{0}'", Table.TableName)
        InitialiseForm(FormDataMode.NewRecord, Grid, dataEntryForm)
        OpenChildForm(DirectCast(dataEntryForm, Form))
    End Sub

End Class

''' <summary>
''' Opens the view settings (columns, filters, sort order, formatting) of the grid's data view and
''' applies the view saved there to the grid.
''' </summary>
Public Class FENSALIXGridViewSettingsCommand
    Inherits CCCbaseGridCommand

    Protected Friend Sub New()
        MyBase.New()
        SetProperties("View Settings...", "Change the columns, filters, sort order and formatting of this list", BrivaBexResourcesLibrary.ViewSettings, Keys.V Or Keys.Control Or Keys.Alt)
    End Sub

    Public Property AllowChangeColumns As Boolean = True
    Public Property AllowConditionalFormatting As Boolean = True
    Public Property AllowFiltering As Boolean = True
    Public Property AllowLinkedDataSourceColumns As Boolean = True
    Public Property AllowSavingLoadingViews As Boolean = True
    Public Property AllowSettingsRestoreDefault As Boolean = True
    Public Property AllowSorting As Boolean = True
    Public Property DataViewSaveOptions As DataViewSaveOptions = DataViewSaveOptions.SaveForBothAllAndCurrent

    Private m_blnSelectingViewsIsEnabled As Boolean = True
    Public Property SelectingViewsIsEnabled As Boolean
        Get
            Return m_blnSelectingViewsIsEnabled
        End Get
        Set(ByVal Value As Boolean)
            m_blnSelectingViewsIsEnabled = Value
            OnPropertiesChanged()
        End Set
    End Property

    Protected Overrides Function GetShouldDisableCommandInSearchMode() As Boolean
        Return False
    End Function

    Private m_Grid As FENSALIXWinDataGrid

    Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)
        m_Grid = TryCast(Grid, FENSALIXWinDataGrid)
        If m_Grid Is Nothing OrElse m_Grid.DataView Is Nothing Then Exit Sub

        Dim frm As FENSALIXDataViewSettings = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataViewSettings)(Me)
        frm.DataViewSaveOptions = DataViewSaveOptions
        ' The form selects and applies a view it saves through the grid's view picker.
        frm.ViewPicker = m_Grid.DataViewPickerControl
        AddHandler frm.DataViewChanged, AddressOf ViewSettings_DataViewChanged
        frm.Initialise(m_Grid.DataView, Grid.GetDataCaption(), AllowFiltering, AllowFiltering, AllowSorting, AllowChangeColumns, AllowSavingLoadingViews, AllowConditionalFormatting, True, Grid.GetContextName(), Grid.AllowReloadData, AllowSettingsRestoreDefault, AllowLinkedDataSourceColumns)
        OpenChildForm(frm)
    End Sub

    Private Sub ViewSettings_DataViewChanged(ByVal sender As Object, ByVal e As FENSALIXViewForReportChangedEventArgs)
        If m_Grid IsNot Nothing Then m_Grid.ApplyView(m_Grid.DataView, True, True, True, True, True, False)
    End Sub

End Class

''' <summary>
''' Opens the Data Source Manager on the grid's data source.
''' </summary>
Public Class FENSALIXGridShowDataSourceManagerCommand
    Inherits CCCbaseGridCommand

    Protected Friend Sub New()
        MyBase.New()
        SetProperties("Data Source Manager...", "Open Data Source Manager screen for the data source", BrivaBexResourcesLibrary.DataSourceManager, Keys.S Or Keys.Control Or Keys.Alt)
    End Sub

    Protected Overrides Function GetShouldDisableCommandInSearchMode() As Boolean
        Return False
    End Function

    Private Function GetDataSourceRow() As FENSALIX_DataSourceRow
        Dim typedTable As FENSALIX_DataSourceDataTable = New FENSALIXDataSourceDataSetEditable().DataSource
        Dim view As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(typedTable)
        view.Filters.SetColumnFilter(typedTable.DataSourceIDColumn, Table.DataSourceID)
        CType(typedTable.TableAdapter, FENSALIX_DataSourceDataTableAdapter).Load(typedTable, view)
        If typedTable.Count > 0 Then Return typedTable(0)
        Return Nothing
    End Function

    Public Overrides Function GetIsVisible() As Boolean
        If Not MyBase.GetIsVisible() OrElse Table Is Nothing Then Return False
        Dim DataSource As FENSALIXDataSourceDataSet = FENSALIXMetaData.FindDataSource(Table.DataSourceID)
        Return DataSource IsNot Nothing AndAlso FENSALIXDataSourceDataSetEditable.AllowSetDataSourceOptions(DataSource.DataSourceRow, True)
    End Function

    Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)
        Dim row As FENSALIX_DataSourceRow = GetDataSourceRow()
        If row Is Nothing Then Exit Sub
        Dim frm As FENSALIXDataSourceManagerDetails = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataSourceManagerDetails)(Me)
        frm.OpenedFromScreenID = Grid.ScreenID
        frm.ScreenContext = Grid.GetContextName()
        frm.InitialiseFormForDataRowCore(row, False)
        OpenChildForm(frm)
    End Sub

End Class

''' <summary>
''' Writes the rows the grid shows, with its columns, to an Excel file the user picks.
''' </summary>
Public Class FENSALIXGridExportToExcelCommand
    Inherits CCCbaseGridCommand

    Protected Friend Sub New()
        MyBase.New()
        SetProperties("Export to Excel...", "Export the rows of this list to an Excel file", BrivaBexResourcesLibrary.Export, Keys.X Or Keys.Control Or Keys.Alt)
    End Sub

    Protected Overrides Function GetShouldDisableCommandInSearchMode() As Boolean
        Return False
    End Function

    Public Overrides Function GetIsEnabled() As Boolean
        Return MyBase.GetIsEnabled() AndAlso Grid IsNot Nothing AndAlso Grid.RecordCount > 0
    End Function

    Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)
        Dim dataGrid As FENSALIXWinDataGrid = TryCast(Grid, FENSALIXWinDataGrid)
        If dataGrid Is Nothing OrElse Table Is Nothing Then Exit Sub
        Using sfd As New SaveFileDialog
            sfd.FileName = FENSALIXGeneralRegExLibrary.SanitizeStringForFileName(Grid.GetDataCaption()) & ".xlsx"
            sfd.DefaultExt = "xlsx"
            sfd.Filter = "Excel file (*.xlsx)|*.xlsx|All files (*.*)|*.*"
            sfd.Title = "Export to Excel..."
            If sfd.ShowDialog(ctl.FindForm()) <> DialogResult.OK Then Exit Sub
            Using fs As New System.IO.FileStream(sfd.FileName, System.IO.FileMode.Create)
                FENSALIXExportToExcelLibrary.ExportTableToExcel(New DataView(Table), dataGrid.DataView, True, fs, Nothing)
            End Using
            FENSALIXMessagePresentation.ShowMessage("Exported file '" & sfd.FileName & "'", "Export Success", ctl.FindForm(), ctl, MessageIconType.InfoMessage, MessageType.FadingMessage)
        End Using
    End Sub

End Class

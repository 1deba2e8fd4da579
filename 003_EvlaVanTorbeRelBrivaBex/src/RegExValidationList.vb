''' <summary>
''' Lists string database columns whose regular-expression validation replaces the default, and
''' provides grid commands to add and edit those rules. The list form's constructor gives the grid a
''' new-record command and a view-details command. Initialise then passes both commands the same
''' data set and builds a filtered, sorted view for the grid. Editing without a data set reloads the
''' selected column's data source and opens the column-options details form on its advanced tab,
''' saving the column options when it closes. Adding opens a column picker modally. Both close
''' handlers detach themselves and reload the grid so that changes show.
''' </summary>
Public Class FENSALIXDataSourceColumnOptionsDetailsFormInner
    Inherits CCCbaseDetailsForm(Of VallaDor.FENSALIX_DataSource_Column_OptionsRow, VallaDor.FENSALIXDataSourceDataSetEditable)
End Class

''' <summary>
''' Details command for a validation row. When it has no data set, it reloads the row into a freshly
''' loaded editable data set before opening the form, so the edit and the later save act on that
''' set.
''' </summary>
Public Class FENSALIXEditRegExValidationCommand
    Inherits FENSALIXGridDetailsCommand

    Public Property DataSource As VallaDor.FENSALIXDataSourceDataSetEditable = Nothing

    Protected Overrides Sub ExecuteCore(ctl As Control)
        ' When Initialise supplied a data set, the grid's rows come from its
        ' DataSourceColumnOptions table, so the base command's handling is used.
        If DataSource IsNot Nothing Then
            MyBase.ExecuteCore(ctl)
        Else
            ' If we have a grid   
            If Grid IsNot Nothing AndAlso Grid.IsSingleRecordSelected Then
                ' And we have something selected
                Dim currentColumn = TryCast(Grid.SelectedRow, VallaDor.FENSALIX_DataSource_Column_OptionsRow)
                If currentColumn IsNot Nothing Then
                    ' Then get the data source
                    Dim ds = VallaDor.FENSALIXObjectFactory.CreateObject(Of VallaDor.FENSALIXDataSourceDataSetEditable)
                    Dim dt = ds.DataSource
                    Dim v = VallaDor.FENSALIXDataViewDataSet.CreateDataViewDefault(dt)
                    v.Filters.SetColumnFilter(dt.DataSourceIDColumn, currentColumn.DataSourceID.Value)
                    dt.TableAdapter.Load(dt, v)
                    ds.LoadRelatedChildData(ds.DataSource)
                    ' And then find the related column that we have selected
                    Dim relatedColumns = ds.DataSourceColumnOptions.Where(Function(r) r.DataSourceColumnOptionsID.Value = currentColumn.DataSourceColumnOptionsID.Value)
                    If relatedColumns IsNot Nothing AndAlso relatedColumns.Count = 1 Then
                        currentColumn = relatedColumns(0)
                    End If
                    If currentColumn IsNot Nothing Then
                        ' Then open our details form for it
                        Dim frm As FENSALIXDataSourceColumnOptionsDetailsForm = VallaDor.FENSALIXObjectFactory.CreateObject(Of FENSALIXDataSourceColumnOptionsDetailsForm)()
                        frm.ShowOnlyAdvancedTab = True
                        ' The close handler saves the column options and refreshes the grid.
                        AddHandler frm.FormClosed, AddressOf ColumnOptionsDetailsForm_Closed
                        BrivaBex.FENSALIXFormOpener.OpenDataEntryForm(frm, currentColumn, ctl.FindForm)
                    Else
                        BrivaBex.FENSALIXMessagePresentation.ShowMessage("Could not load the column information to edit", "No Column Info", ctl.FindForm, ctl, MessageIconType.ErrorMessage, MessageType.DialogMessage)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Detaching first means the handler runs only once for this form. The save uses the data set
    ''' of the form, not the command's DataSource, and writes only the column-options table.
    ''' </summary>
    Private Sub ColumnOptionsDetailsForm_Closed(sender As Object, e As FormClosedEventArgs)
        Dim frm As FENSALIXDataSourceColumnOptionsDetailsForm = sender
        RemoveHandler frm.FormClosed, AddressOf ColumnOptionsDetailsForm_Closed
        Dim ds As VallaDor.FENSALIXDataSourceDataSetEditable = frm.DataSet
        If ds IsNot Nothing Then
            ' then save the changes on the column options
            ds.DataSourceColumnOptions.TableAdapter.Save(ds.DataSourceColumnOptions)
        End If
        If Grid IsNot Nothing Then
            ' then reload the grid in case there are updates in the columns
            Grid.ReloadListToShowChangedData()
        End If
    End Sub

End Class

''' <summary>
''' New-record command that skips straight to the column picker, passing it the command's data set,
''' which may be Nothing.
''' </summary>
Public Class FENSALIXNewRegExValidationCommand
    Inherits FENSALIXGridNewRecordCommand

    Public Property DataSource As VallaDor.FENSALIXDataSourceDataSetEditable = Nothing

    Protected Overrides Sub ExecuteCore(ctl As Control)
        ' Just directly open the column picker to choose the column
        Dim frm As FENSALIXRegExValidationPickColumnForm = VallaDor.FENSALIXObjectFactory.CreateObject(Of FENSALIXRegExValidationPickColumnForm)()
        frm.Initialise(DataSource)
        AddHandler frm.FormClosed, AddressOf PickColumnForm_Closed
        BrivaBex.FENSALIXFormOpener.OpenFormModal(frm, ctl.FindForm)
    End Sub

    Private Sub PickColumnForm_Closed(sender As Object, e As FormClosedEventArgs)
        Dim frm As FENSALIXRegExValidationPickColumnForm = sender
        RemoveHandler frm.FormClosed, AddressOf PickColumnForm_Closed
        ' The grid is reloaded only when the picker reports that it changed something.
        If frm.NeedToRefreshGrid Then
            If Grid IsNot Nothing Then
                Grid.ReloadListToShowChangedData()
            End If
        End If
    End Sub

End Class

Public Class FENSALIXRegExValidationList

    Private m_NewRegExValidationCommand As FENSALIXNewRegExValidationCommand = Nothing
    ''' <summary>
    ''' Created through the factory on first use, so the constructor and Initialise work on the same
    ''' command instance.
    ''' </summary>
    Private ReadOnly Property NewRegExValidationCommand As FENSALIXNewRegExValidationCommand
        Get
            If m_NewRegExValidationCommand Is Nothing Then
                m_NewRegExValidationCommand = EvlaVan.TorbeRel.VallaDor.FENSALIXObjectFactory.CreateObject(Of FENSALIXNewRegExValidationCommand)
            End If
            Return m_NewRegExValidationCommand
        End Get
    End Property

    Private m_EditRegExValidationCommand As FENSALIXEditRegExValidationCommand = Nothing
    Private ReadOnly Property EditRegExValidationCommand As FENSALIXEditRegExValidationCommand
        Get
            If m_EditRegExValidationCommand Is Nothing Then
                m_EditRegExValidationCommand = EvlaVan.TorbeRel.VallaDor.FENSALIXObjectFactory.CreateObject(Of FENSALIXEditRegExValidationCommand)
            End If
            Return m_EditRegExValidationCommand
        End Get
    End Property

    ''' <summary>
    ''' The commands are attached before Initialise runs, and Initialise later sets DataSource on
    ''' these same instances.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ' Need to do this so that the grid can be hooked into the form to get the form closed event for changes
        grdRegExValidationRules.NewRecordCommand = NewRegExValidationCommand
        grdRegExValidationRules.ViewDetailsCommand = EditRegExValidationCommand
    End Sub

    Public Sub Initialise(DataSource As VallaDor.FENSALIXDataSourceDataSetEditable)
        NewRegExValidationCommand.DataSource = DataSource
        EditRegExValidationCommand.DataSource = DataSource
        ' Just show the grid showing all the columns that have Validation ReGex's defined (if no show to show what can be chosen)
        Dim dt As VallaDor.FENSALIX_DataSource_Column_OptionsDataTable
        ' Without a data set an empty table from the factory is used and no DataSourceID filter is
        ' applied. The caption column is then shown and sorted first, so rows from different data
        ' sources can be told apart.
        If DataSource IsNot Nothing Then
            dt = DataSource.DataSourceColumnOptions
        Else
            dt = VallaDor.FENSALIXObjectFactory.CreateObject(Of VallaDor.FENSALIX_DataSource_Column_OptionsDataTable)()
        End If
        Dim v = grdRegExValidationRules.GetView(dt)
        If DataSource IsNot Nothing Then
            ' Uses the DataSourceID of the first row in the data set's DataSource table, so that
            ' table must hold at least one row.
            v.Filters.SetColumnFilter(dt.DataSourceIDColumn, DataSource.DataSource(0).DataSourceID.Value)
        End If
        ' Audit columns are excluded through a not-in-list filter on a comma-joined list, for
        ' example names X and Y give "X,Y". The filter is skipped when there are no names.
        Dim auditColNames = VallaDor.CCCDataSetLibrary.AuditColumnNames
        Dim auditColNamesStr = String.Join(",", auditColNames)
        If Len(auditColNamesStr) > 0 Then
            v.Filters.SetColumnFilter(dt.DataSourceColumnNameColumn, auditColNamesStr, VallaDor.FilterOperator.OperatorNotInList)
        End If
        ' Only rows with their own regex rather than the default, that are real database columns
        ' and hold strings, are listed.
        v.Filters.SetColumnFilter(dt.UseDefaultRegExValidationColumn, False)
        v.Filters.SetColumnFilter(dt.ColumnTypeColumn, VallaDor.ColumnType.DBColumn)
        v.Filters.SetColumnFilter(dt.CodeDataTypeColumn, "System.String")
        ' Column and sort setup runs only on the grid's first initialisation, so later calls don't
        ' add columns or sort orders again. The filters above are set on every call.
        If Not grdRegExValidationRules.GetHasBeenInitialised Then
            With dt
                v.Columns.AddPKColumns()
                If DataSource Is Nothing Then
                    v.Columns.EnsureColumnIsSelected(True, False, .DataSourceCaptionColumn)
                End If
                v.Columns.EnsureColumnsAreSelected(True, False, .DataSourceColumnNameColumn, .ValidationRegexColumn, .ValidationRegexMessageColumn, .ValidationRegexEnforcementLevelColumn, .ValidationRegexRuleTypeColumn)
                If DataSource Is Nothing Then
                    v.SortOrders.SetColumnSortOrder(VallaDor.SortDirection.Ascending, .DataSourceCaptionColumn, False)
                End If
                v.SortOrders.SetColumnSortOrder(VallaDor.SortDirection.Ascending, .DataSourceColumnNameColumn, False)
            End With
        End If
        grdRegExValidationRules.SetDataSource(dt, v)
    End Sub

    ''' <summary>
    ''' The grid raises this to get its details form; it uses the same advanced-tab-only form as the
    ''' edit command.
    ''' </summary>
    Private Sub grdRegExValidationRules_CreateDetailsForm(sender As Object, e As BrivaBexDetailsFormEventArgs) Handles grdRegExValidationRules.CreateDetailsForm
        Dim frm As FENSALIXDataSourceColumnOptionsDetailsForm = VallaDor.FENSALIXObjectFactory.CreateObject(Of FENSALIXDataSourceColumnOptionsDetailsForm)()
        frm.ShowOnlyAdvancedTab = True
        e.DetailsForm = frm
    End Sub
End Class

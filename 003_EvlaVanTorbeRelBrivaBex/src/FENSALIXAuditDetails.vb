Public Class FENSALIXAuditDetails
    Inherits FENSALIXBaseDialogForm
    Private m_row As TorbeRel.VallaDor.FENSALIXDataRow
    Private m_form As ICCCDataEntryForm
    Private m_AdditionalRows As New List(Of TorbeRel.VallaDor.FENSALIXDataRow)

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        FENSALIXFormLibrary.SetFormIcon(Me, BrivaBexResourcesLibrary.InfoSmall)
    End Sub

    ''' <summary>
    ''' The main row for which we are showing Audit data
    ''' </summary>
    Protected Overridable ReadOnly Property Row() As TorbeRel.VallaDor.FENSALIXDataRow
        Get
            Return m_row
        End Get
    End Property
    ''' <summary>
    ''' The form from which we came so we retain a reference to retrieve from it the current Context Name
    ''' </summary>
    Protected ReadOnly Property Form() As ICCCDataEntryForm
        Get
            Return m_form
        End Get
    End Property
    ''' <summary>
    ''' Returns any additional DataRows provided when the form was initialised
    ''' </summary>
    Protected ReadOnly Property AdditionalRows() As List(Of VallaDor.FENSALIXDataRow)
        Get
            Return m_AdditionalRows
        End Get
    End Property

    ''' <summary>
    ''' Initialise the form so all the Audit data details for the provided Data Row are retrieved and displayed
    ''' </summary>
    ''' <param name="form">The data entry form from which this Audit screen was opened</param>
    ''' <param name="MainDataRow">The DataRow that will be used to populate all the screen fields</param>
    ''' <remarks>Note that the provided MainDataRow needs to have all its [User Maintained] columns filled in to have been saved so that the correct Audit data can be retrieved for the row</remarks>
    Public Sub Initialise(ByVal form As ICCCDataEntryForm, ByVal MainDataRow As TorbeRel.VallaDor.FENSALIXDataRow)
        m_form = form
        m_row = MainDataRow

        'If there are any additional data rows, save them
        Dim rows() As TorbeRel.VallaDor.FENSALIXDataRow = Nothing
        If form IsNot Nothing Then
            rows = form.GetRelatedItems
        End If
        ' GetRelatedItems may return Nothing or an empty array. In both cases nothing is added.
        If rows IsNot Nothing AndAlso rows.Length > 0 Then
            m_AdditionalRows.AddRange(rows)
        End If

        'Set the Context option appropriately
        If form IsNot Nothing Then
            ' The current context name is shown beside the option so the user can see which
            ' context the filter will use.
            optContextCurrentOnly.Text = "Current Context Only" & " (" & form.GetContextName & ")"
        End If

    End Sub
    ''' <summary>
    ''' This is called in cases where the calling form instead of returning any related items explicitly
    ''' has them already available and hence they are passed in directly
    ''' </summary>
    Public Sub Initialise(ByVal form As ICCCDataEntryForm, ByVal MainDataRow As TorbeRel.VallaDor.FENSALIXDataRow, ByVal AdditionalRows As IEnumerable(Of VallaDor.FENSALIXDataRow))
        Initialise(form, MainDataRow)
        ' Rows passed in here are added after any returned by GetRelatedItems, so both sources are
        ' used. AdditionalRows must not be Nothing, because AddRange throws on Nothing.
        m_AdditionalRows.AddRange(AdditionalRows)
    End Sub

#Region "Form Load / Closing Events"
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(Me)

        SetupBasicAuditFields()
        LoadAuditTrailGrid()
        SetFormTitle()

        MyBase.OnLoad(e)
    End Sub
#End Region

    ''' <summary>
    ''' Returns the Context to apply to the Audit Trail query or nothing (which means all data regardless of Context)
    ''' </summary>
    Protected Overridable ReadOnly Property ContextToFilterFor() As String
        Get
            If Me.optContextCurrentOnly.Checked Then
                Dim Context As String = Nothing
                If Form IsNot Nothing Then
                    Context = Form.GetContextName
                End If
                Return Context
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Populate the basic Audit related fields
    ''' </summary>
    Protected Overridable Sub SetupBasicAuditFields()
        ' Initialise must have been called before the form loads, because the row is used here
        ' without a check.
        Dim R As VallaDor.FENSALIXDataRow = Row 'Cache the row

        Dim col As TorbeRel.VallaDor.CCCDataColumn
        col = R.Table.FindModifiedByAuditColumn
        If col IsNot Nothing Then
            lblLastModifiedBy.Text = VallaDor.FENSALIXBlankLibrary.NoBlank(R(col), "-")
        End If
        col = R.Table.FindModifiedDateAuditColumn
        If col IsNot Nothing Then
            lblLastModifiedOn.Text = VallaDor.FENSALIXBlankLibrary.NoBlank(R(col), "-")
        End If
        col = R.Table.FindCreatedByAuditColumn
        If col IsNot Nothing Then
            lblCreatedBy.Text = VallaDor.FENSALIXBlankLibrary.NoBlank(R(col), "-")
        End If
        col = R.Table.FindCreatedDateAuditColumn
        If col IsNot Nothing Then
            lblCreatedOn.Text = VallaDor.FENSALIXBlankLibrary.NoBlank(R(col), "-")
        End If
        col = R.Table.FindCreatedContextAuditColumn
        If col IsNot Nothing Then
            lblCreatedContext.Text = VallaDor.FENSALIXBlankLibrary.NoBlank(R(col), "-")
        Else
            lblCreatedContext.Text = "-"
        End If
        col = R.Table.FindCreatedProductNameAuditColumn
        If col IsNot Nothing Then
            lblCreatedProductName.Text = VallaDor.FENSALIXBlankLibrary.NoBlank(R(col), "-")
        Else
            lblCreatedProductName.Text = "-"
        End If

        'If no Last Modified information, hide it
        If Len(lblLastModifiedBy.Text) = 0 AndAlso Len(lblLastModifiedOn.Text) = 0 Then
            pnlLastModifiedInfo.Visible = False
        End If
        'If no Created Information...
        If Len(lblCreatedBy.Text) = 0 AndAlso Len(lblCreatedOn.Text) = 0 Then
            pnlCreatedInfo.Visible = False
        End If

        'If there is no basic audit info, hide the panel and expand the detailed list section to fill the dialog area
        If pnlLastModifiedInfo.Visible = False AndAlso pnlCreatedInfo.Visible = False Then
            panelBasicAudit.Visible = False
            ' The trail panel takes over the space of the hidden basic panel. For example, 316 +
            ' 109 gives a height of 425, starting at the top (0).
            panelFullAuditTrail.Height = panelFullAuditTrail.Height + panelBasicAudit.Height
            panelFullAuditTrail.Top = panelBasicAudit.Top
        End If

    End Sub

    ''' <summary>
    ''' Retrieve all the Audit data for the provided row and populate the Audit Grid
    ''' </summary>
    Protected Overridable Sub LoadAuditTrailGrid()
        'Cached Version of Datatable
        Dim t As VallaDor.FENSALIX_AuditTrailDataTable = VallaDor.FENSALIXObjectFactory.CreateObject(Of VallaDor.FENSALIX_AuditTrailDataTable)(Me)
        ' A new table and view are created on every call, so filters from an earlier load do not
        ' accumulate when the context option changes.
        Dim v As VallaDor.FENSALIXDataViewDataSet = VallaDor.FENSALIXDataViewDataSet.CreateDataView(t)

        'Only show Interesting columns by default
        v.Columns.EnsureColumnIsSelected(True, False, t.ModifiedOnColumn).ColumnWidth = 300 'This column needs to be maximised
        v.Columns.EnsureColumnsAreSelected(True, False, t.ModifiedByColumn, t.ChangeTypeDescriptionColumn, t.ChangeInfoColumn, t.ContextColumn, t.ProductNameColumn)
        'Hide some columns
        v.Columns.EnsureColumnsAreSelected(False, False, t.WhereClauseColumn, t.TableNameColumn, t.WasUpdatedColumn, t.MissingRecordsColumn)

        'Setup any filters
        LoadAuditTrailGrid_Filter(v, t)

        'Sort order
        v.SortOrders.SetColumnSortOrder(VallaDor.SortDirection.Descending, t.ModifiedOnColumn, False)

        'Add any conditional formatting
        VallaDor.FENSALIX_AuditTrailDataTable.AddConditionalFormatting(t, v)

        'Now set the datasource for our grid
        grdAuditList.SetDataSource(t, v)
    End Sub

    ''' <summary>
    ''' Given that the underlying Datatable and Dataview are available to add filters on, setup the filters 
    ''' appropriate to returning the Audit trail rows we are interested in
    ''' </summary>
    Protected Overridable Sub LoadAuditTrailGrid_Filter(ByVal v As VallaDor.FENSALIXDataViewDataSet, ByVal t As VallaDor.FENSALIX_AuditTrailDataTable)

        'Cache values
        Dim CurrentContext As String = ContextToFilterFor  'Note: may return Nothing to mean ANY context
        Dim R As VallaDor.FENSALIXDataRow = Row

        'Add a filter
        Dim f As VallaDor.CCC_DataView_FilterExpressionDataTable = v.Filters
        f.StartBracketBlock()
        f.AddRow(VallaDor.LogicAndOr.[And], t.WhereClauseColumn, VallaDor.FilterOperator.OperatorEquals, VallaDor.CCCDataSetLibrary.GetRowSQLWhereClause(R), False)
        f.AddRow(VallaDor.LogicAndOr.[And], t.TableNameColumn, VallaDor.FilterOperator.OperatorEquals, R.Table.TableName, False)
        ' Len of Nothing or an empty string is 0, so no context filter is added and every context
        ' is shown. This also happens when "Current Context Only" is chosen but there is no form.
        If Len(CurrentContext) > 0 Then
            f.AddRow(VallaDor.LogicAndOr.[And], t.ContextColumn, VallaDor.FilterOperator.OperatorEquals, CurrentContext, False)
        End If
        f.EndBracketBlock()
        'If there are any additional items, add them as well...
        If m_AdditionalRows IsNot Nothing Then
            For Each AddRow As VallaDor.FENSALIXDataRow In m_AdditionalRows

                f.StartBracketBlock()
                ' Each related row's block is joined to the earlier blocks with Or. Inside a
                ' block, the where clause, table name and optional context must all match.
                f.AddRow(VallaDor.LogicAndOr.[Or], t.WhereClauseColumn, VallaDor.FilterOperator.OperatorEquals, TorbeRel.VallaDor.CCCDataSetLibrary.GetRowSQLWhereClause(AddRow), False)
                f.AddRow(VallaDor.LogicAndOr.[And], t.TableNameColumn, VallaDor.FilterOperator.OperatorEquals, AddRow.Table.TableName, False)
                If Len(CurrentContext) > 0 Then
                    f.AddRow(VallaDor.LogicAndOr.[And], t.ContextColumn, VallaDor.FilterOperator.OperatorEquals, CurrentContext, False)
                End If
                f.EndBracketBlock()

            Next
        End If

    End Sub

    ''' <summary>
    ''' Construct an appropriate title for the Form e.g. "Audit Information For (Details: Description)"
    ''' </summary>
    Protected Overridable Sub SetFormTitle()
        Dim R As VallaDor.FENSALIXDataRow = Row

        Dim FormTitle As String
        ' An added row has no saved identity yet, so the title shows "New" instead of its
        ' description.
        If R.RowState = DataRowState.Added Then
            FormTitle = "Audit Information For (" & R.Table.DataSourceDefinitionRow.Caption & ": New)"
        Else
            FormTitle = "Audit Information For (" & R.Table.DataSourceDefinitionRow.Caption & ":" & R.GetRowDescription & ")"
        End If

        Text = FormTitle
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Close()
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)

        ' Escape and Enter both close the dialog before the base class handles the key.
        If e.KeyCode = Keys.Escape OrElse e.KeyCode = Keys.Enter Then
            Me.Close()
        End If

        MyBase.OnKeyDown(e)
    End Sub

    Private Sub optContextCurrentOnly_CheckedChanged(sender As Object, e As EventArgs) Handles optContextCurrentOnly.CheckedChanged
        ' CheckedChanged can fire before the form has loaded and before Initialise has set the
        ' row, so the grid is only rebuilt once the form exists. Switching between the two options
        ' always changes this button's state, so this one handler covers both directions.
        If Me.Created Then
            LoadAuditTrailGrid()
        End If
    End Sub
End Class

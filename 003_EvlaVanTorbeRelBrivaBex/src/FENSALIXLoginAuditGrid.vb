' Shows login audit rows in a grid, filtered to a date range and optionally to one user name, with
' the range defaulting to the last seven days. Initialise stores the user filter, loads the grid
' and only then sets the setup flag. After that, any change to either date picker reloads the grid
' with fresh filters.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXLoginAuditGrid
  ''' <summary>
  ''' Stays False until Initialise finishes, so the ValueChanged events raised by the date
  ''' assignments in New don't load the grid early.
  ''' </summary>
  Private m_blnHasBeenSetup As Boolean = False
  Private m_strFilterForUser As String = Nothing

  Public Sub New()
    ' This call is required by the Windows Form Designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
    Me.datFrom.Value = FENSALIXDateTimeLibrary.Today.AddDays(-7)
    Me.datTo.Value = FENSALIXDateTimeLibrary.Today
  End Sub

  Public Sub Initialise(ByVal FilterForUser As String)
    m_strFilterForUser = FilterForUser
    LoadGrid()
    m_blnHasBeenSetup = True
  End Sub

  Public Sub Initialise()
    Initialise(Nothing)
  End Sub

  Private Sub LoadGrid()
    Dim auditTable As FENSALIX_LoginAuditDataTable = Me.grdLoginAudit.GetTable(Of FENSALIX_LoginAuditDataTable)()
    Dim view As FENSALIXDataViewDataSet = Me.grdLoginAudit.GetView(auditTable)

    ' Column selection and sorting are set only on the grid's first load, and later reloads
    ' replace just the filters. Rows sort newest first, then by user name.
    If Me.grdLoginAudit.GetHasBeenInitialised = False Then
      view.Columns.AddPKColumns()
      view.Columns.EnsureColumnsAreSelected(True, False, _
                                            auditTable.NameColumn, auditTable.DateTimeColumn, _
                                            auditTable.TypeColumn, auditTable.IsSuccessColumn, auditTable.SourceColumn, auditTable.SystemTypeColumn)
      view.SortOrders.SetColumnSortOrder(SortDirection.Descending, auditTable.DateTimeColumn, True)
      view.SortOrders.SetColumnSortOrder(SortDirection.Ascending, auditTable.UserNameColumn, True)
    End If

    Dim vExpressions As FENSALIX_DataView_FilterExpressionDataTable = view.Filters

    vExpressions.RemoveAllNonUserExpressions()
    vExpressions.AddRow(LogicAndOr.[And], auditTable.DateTimeColumn, FilterOperator.OperatorGreaterThanOrEquals, Me.datFrom.Value, False)
    ' The upper bound is the day after the To date with a strict less-than, so a To date of the
    ' 10th at midnight takes every row before the 11th at 00:00.
    vExpressions.AddRow(LogicAndOr.[And], auditTable.DateTimeColumn, FilterOperator.OperatorLessThan, Me.datTo.Value.AddDays(1), False)
    ' A user name that is Nothing, empty or all spaces gives length 0 here, so no user filter is
    ' added.
    If Len(Trim(m_strFilterForUser)) > 0 Then
      vExpressions.AddRow(LogicAndOr.[And], auditTable.UserNameColumn, FilterOperator.OperatorEquals, m_strFilterForUser, False)
    End If

    Me.grdLoginAudit.SetDataSource(auditTable, view)
  End Sub

  Private Sub datX_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles datFrom.ValueChanged, datTo.ValueChanged
    If m_blnHasBeenSetup Then
      LoadGrid()
    End If
  End Sub

End Class

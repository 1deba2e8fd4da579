Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' Typed table for dashboard tab templates. It adds shared lookups that each load a fresh
''' table, and an in-memory add-or-update.
''' </summary>
Public Class FENSALIX_Dashboard_TabTemplateDataTable
    Inherits baseFENSALIX_Dashboard_TabTemplateDataTable

#Region "Constructors"

    ''' <summary>
    ''' Obsolete only to steer callers to FENSALIXObjectFactory. The factory builds instances
    ''' through the protected overload below.
    ''' </summary>
    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
    Public Sub New()
        ' WARNING: This class can only be instantiated using
        ' the FENSALIXObjectFactory class instead of calling
        ' the new constructor.

    End Sub

    Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
        ' Warning: This class should only be instantiated using
        '          the FENSALIXObjectFactory class, specifically
        '          the CreateObject(Of T As FENSALIXDataTable) function
        '          instead instead of calling The new constructor.
        '          The purpose of this constructor is so the
        '          FENSALIXObjectFactory can create an instance of this
        '          class without getting an Obsolete warning although
        '          a developer would.
        ' Parameters:
        '    -ThisOverloadIgnoresObsoleteWarning:  Creates the
        '         this protected constructor that ignores
        '         the Obsolete warning that the New Sub New
        '         constructor gives.
        ' This sub is intentionally just here to ignore the
        '   ThisOverloadIgnoresObsoleteWarning parameter.

    End Sub

#End Region

    ''' <summary>
    ''' Hook called after the select text is built. Only the base behaviour runs, so the text is
    ''' passed on unchanged.
    ''' </summary>
    Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)

        'Nothing to do yet here but return.

    End Sub

    ''' <summary>
    ''' Loads every template with only TabTemplateID and Name selected, sorted by Name
    ''' ascending. Rows from this table have no TabID or audit values loaded.
    ''' </summary>
    Public Shared Function GetTabTemplateTable() As FENSALIX_Dashboard_TabTemplateDataTable

        Dim myTable As FENSALIX_Dashboard_TabTemplateDataTable = _
                FENSALIXObjectFactory.CreateObject(Of FENSALIX_Dashboard_TabTemplateDataTable)()

        Dim Filter As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(myTable)

        'Columns:
        Filter.Columns.EnsureColumnsAreSelected( _
                                      False, False, _
                                      New DataColumn() _
                                      {myTable.TabTemplateIDColumn, _
                                      myTable.NameColumn})

        'Sort Orders:
        Filter.SortOrders.Clear()
        ' Clear comes first so the name sort is the only sort order applied.
        Filter.SortOrders.SetColumnSortOrder(SortDirection.Ascending, myTable.NameColumn)

        'Load the data into the table
        myTable.TableAdapter.Load(myTable, Filter)

        Return myTable
    End Function

    ''' <summary>
    ''' Returns Nothing when no template has this ID. It also returns Nothing when the matching
    ''' row's TabID reads as null.
    ''' </summary>
    Public Shared Function GetTabIDForTabTemplate( _
        ByVal TabTemplateID As Guid) As Guid?
        Dim myTable As FENSALIX_Dashboard_TabTemplateDataTable = _
                    FENSALIXObjectFactory.CreateObject(Of FENSALIX_Dashboard_TabTemplateDataTable)()
        Dim Filter As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(myTable)

        'Columns:
        Filter.Columns.EnsureColumnsAreSelected( _
                                      False, False, _
                                      New DataColumn() _
                                      {myTable.TabTemplateIDColumn, _
                                      myTable.TabIDColumn})

        'Filters:
        Filter.Filters.AddRow(LogicAndOr.And, myTable.TabTemplateIDColumn, _
                              FilterOperator.OperatorEquals, TabTemplateID, False)
        myTable.TableAdapter.Load(myTable, Filter)
        ' TabTemplateID is the primary key, so at most one row can match and only the first is
        ' read.
        If myTable.Rows.Count > 0 Then
            Return CType(myTable.Rows(0), FENSALIX_Dashboard_TabTemplateRow).TabID
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' The returned row carries only TabTemplateID, TabID and Name. The audit columns are not
    ''' loaded. Returns Nothing when no row matches.
    ''' </summary>
    Public Shared Function GetTabTemplateForTabTemplateID( _
        ByVal TabTemplateID As Guid) As FENSALIX_Dashboard_TabTemplateRow
        Dim myTable As FENSALIX_Dashboard_TabTemplateDataTable = _
                    FENSALIXObjectFactory.CreateObject(Of FENSALIX_Dashboard_TabTemplateDataTable)()
        Dim Filter As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(myTable)

        'Columns:
        Filter.Columns.EnsureColumnsAreSelected( _
                                      False, False, _
                                      New DataColumn() _
                                      {myTable.TabTemplateIDColumn, _
                                      myTable.TabIDColumn,
                                      myTable.NameColumn})

        'Filters:
        Filter.Filters.AddRow(LogicAndOr.And, myTable.TabTemplateIDColumn, _
                              FilterOperator.OperatorEquals, TabTemplateID, False)
        myTable.TableAdapter.Load(myTable, Filter)
        If myTable.Rows.Count > 0 Then
            Return CType(myTable.Rows(0), FENSALIX_Dashboard_TabTemplateRow)
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Names are not unique in this table, so the result may hold several rows. It is empty
    ''' when none match.
    ''' </summary>
    Public Shared Function GetTabTemplateTableByTemplateName(ByVal Name As String) As FENSALIX_Dashboard_TabTemplateDataTable

        Dim myTable As FENSALIX_Dashboard_TabTemplateDataTable = _
                FENSALIXObjectFactory.CreateObject(Of FENSALIX_Dashboard_TabTemplateDataTable)()

        Dim Filter As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(myTable)

        'Columns:
        Filter.Columns.AddAllColumns(False, True)

        'Filters:
        Filter.Filters.AddRow(LogicAndOr.And, myTable.NameColumn, _
                              FilterOperator.OperatorEquals, Name, False)

        'Load the data into the table
        myTable.TableAdapter.Load(myTable, Filter)

        Return myTable
    End Function

    ''' <summary>
    ''' Returns only the first row for the tab. Any further template rows with the same TabID
    ''' are ignored. Returns Nothing when there are none.
    ''' </summary>
    Public Shared Function GetTabTemplateRowByTabID(ByVal TabID As Guid?) As FENSALIX_Dashboard_TabTemplateRow
        Dim myTable As FENSALIX_Dashboard_TabTemplateDataTable = _
                           FENSALIXObjectFactory.CreateObject(Of FENSALIX_Dashboard_TabTemplateDataTable)()

        Dim Filter As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(myTable)

        'Columns:
        Filter.Columns.AddAllColumns(False, True)

        'Filters:
        Filter.Filters.SetColumnFilter(myTable.TabIDColumn, TabID)

        'Load the data into the table
        myTable.TableAdapter.Load(myTable, Filter)

        'Get the 1st row
        If myTable.Rows.Count > 0 Then
            Return myTable.Item(0)
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' Works only on rows already held in this table instance, and nothing here writes to the
    ''' database. One match is updated in place and no match adds a new row. With more than one
    ''' match, nothing changes.
    ''' </summary>
    Public Sub UpdateTabTemplate( _
        ByVal TabTemplateID As Guid, _
        ByVal TabID As Guid, _
        ByVal Name As String)

        Dim filter As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(Me)

        filter.Columns.AddAllColumns(False, True)
        filter.Filters.SetColumnFilter(TabTemplateIDColumn, TabTemplateID)


        Dim SelectedRows As FENSALIX_Dashboard_TabTemplateRow()
        ' Select runs against this table's loaded rows, not the data source.
        SelectedRows = [Select](filter)


        If SelectedRows IsNot Nothing AndAlso _
                  SelectedRows.Length = 1 Then
            With SelectedRows(0)


                .Name = Name
                .TabID = TabID

            End With
        ElseIf SelectedRows IsNot Nothing AndAlso _
                     SelectedRows.Length = 0 Then

            'Create the row
            Dim myRow As FENSALIX_Dashboard_TabTemplateRow = NewRowWithDefaults()
            ' The key is set before Rows.Add, because TabTemplateID is the primary key and may
            ' not be null.
            myRow.TabTemplateID = TabTemplateID
            myRow.Name = Name
            myRow.TabID = TabID

            Rows.Add(myRow)
        End If
    End Sub
End Class

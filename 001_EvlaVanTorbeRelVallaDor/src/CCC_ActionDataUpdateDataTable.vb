
''' <summary>
''' Typed table of saved data-update actions. Add_CCC_ActionDataUpdateRow creates each row with its
''' data source ID and attaches it to the table. CustomDefaultValues marks new rows as saved and
''' unshared on top of the base defaults. CreateDataViewForViewList builds a view of this table
''' filtered by data source and creator; the one-argument form uses the "[System]" user name.
''' </summary>
Public Class CCC_ActionDataUpdateDataTable
    Inherits baseCCC_ActionDataUpdateDataTable
    
    <Obsolete("Use CCCObjectFactory to create this DataTable")>
    Public Sub New()
        MyBase.New()
    End Sub
    
    ''' <summary>
    ''' The Boolean is never read. It only gives derived classes a second signature without the
    ''' Obsolete attribute, so calling it raises no warning.
    ''' </summary>
    Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
        MyBase.New()
    End Sub
    
    Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
        
    End Sub
    
    Public Shared ReadOnly Property SystemUserName As String
        Get
            Return "[System]"
        End Get
    End Property
    
    Private Function New_CCC_ActionDataUpdateRow(ByVal DataSourceID As Guid) As CCC_ActionDataUpdateRow
        Dim newCCC_ActionDataUpdateRow As CCC_ActionDataUpdateRow = DirectCast(Me.NewRow(), CCC_ActionDataUpdateRow)
        newCCC_ActionDataUpdateRow.DataSourceID  = DataSourceID
        Return newCCC_ActionDataUpdateRow
    End Function
    
    Public Overrides Sub CustomDefaultValues(Row As CCC_ActionDataUpdateRow)
        MyBase.CustomDefaultValues(Row)
        Row.IsSavedAction = True
        Row.IsShared = False
    End Sub
    
    Public Function Add_CCC_ActionDataUpdateRow(ByVal DataSourceID As Guid) As CCC_ActionDataUpdateRow
        Dim aRow As CCC_ActionDataUpdateRow = Me.New_CCC_ActionDataUpdateRow(DataSourceID)
        Me.Rows.Add(aRow)
        Return aRow
    End Function
    
    Public Function CreateDataViewForViewList(ByVal DataSourceID As Nullable(Of Guid), _
                ByVal UserName As String) As CCCDataViewDataSet
        ' This check comes first because reading DataSourceID.Value on an empty Nullable would
        ' throw.
        CCCCheck.CheckCondition((DataSourceID.HasValue), "DataSourceID has no value")
        Dim ds As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(Me)
        ds.Columns.AddAllColumns(false, false)
        ds.Filters.SetColumnFilter(Me.DataSourceIDColumn, DataSourceID.Value)
        ds.Filters.SetColumnFilter(Me.CreatedByColumn, UserName)
        Return ds
    End Function
    
    Public Function CreateDataViewForViewList(ByVal DataSourceID As Nullable(Of Guid)) As CCCDataViewDataSet
        Return Me.CreateDataViewForViewList(DataSourceID, SystemUserName)
    End Function
    
    ''' <summary>
    ''' MyBase is not called, so whatever the base does here is skipped; SetLinkedColumns below is
    ''' emptied the same way.
    ''' </summary>
    Public Overrides Sub DefaultValuesFromMetaData(Row As CCCDataRow)
        
    End Sub
    
    Public Overrides Sub SetLinkedColumns(Row As CCCDataRow, ColumnsAlreadyLoaded As CCCDataColumn(), LinkedColumnsNeeded As CCCDataColumn())
        
    End Sub
End Class

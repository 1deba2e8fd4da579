Public Class CCC_vDashboard_Widget_ReportDataTable
    Inherits baseCCC_vDashboard_Widget_ReportDataTable

    <Obsolete("Use CCCObjectFactory to create this DataTable")>
    Public Sub New()
        Me.New(False)
    End Sub

    Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
        'always initialize custom code by calling in the overload called
        'ThisOverloadIgnoresObsoleteWarning so users of the DataTable can
        'ignore the Obsolete warning when they use it
        MyBase.New()
        'initialization code goes below
    End Sub

    Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
        'This method is called immediately after this table is built and initialized (default CommandText property = SELECT FROM query). 
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub

    ''' <summary>
    ''' Find a particular dashboard widget by its ID
    ''' </summary>
    Public Shared Function FindWidget(WidgetID As Guid) As CCC_vDashboard_Widget_ReportRow

        ' Each call builds a new table and loads it from the data source. The result is
        ' Nothing unless exactly one row matches, so no match and several matches look the
        ' same to the caller.
        Dim Widget As CCC_vDashboard_Widget_ReportRow
        Dim DT As CCC_vDashboard_Widget_ReportDataTable = CCCObjectFactory.CreateObject(Of CCC_vDashboard_Widget_ReportDataTable)()
        Dim CCCDataView As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(DT)
        CCCDataView.Columns.AddAllColumns(False, True)

        ' The filter must be set before Load so that only rows for this WidgetID are fetched.
        CCCDataView.Filters.SetColumnFilter(DT.WidgetIDColumn, WidgetID)

        DT.TableAdapter.Load(DT, CCCDataView)

        If DT.Rows.Count = 1 Then
            Widget = DT(0)
        Else
            Widget = Nothing
        End If

        Return Widget

    End Function

End Class

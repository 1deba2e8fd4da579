''' <summary>
''' Presents a report's columns as one searchable list. Lookups by name or by data-source column ID
''' try the report itself first, then each subreport that is not an attachment, in the order
''' AllocatedSubReports yields them, and finally the report's data source; the first match is
''' returned, or Nothing. The listing methods and the sort-order flag go straight to the data
''' source, so enumerating columns gives only data-source columns even though the find methods can
''' return report or subreport columns. The report and its data source are captured once at
''' construction.
''' </summary>
Public Class CCCContainerReportAndDataSourceColumnList
    Implements ICCCAvailableColumnList


#Region "Member variables"
    Private m_Report As CCCReportDataSet
    Private m_DataSource As CCCDataSourceDataSet
#End Region


#Region "Properties"
    Public ReadOnly Property DataSourceDefinition As CCCDataSourceDataSet Implements ICCCAvailableColumnList.DataSourceDefinition
        Get
            Return Me.m_DataSource
        End Get
    End Property
#End Region


#Region "Constructor"
    Public Sub New(ByVal Report As CCCReportDataSet)
        Me.m_Report = Report
        ' The data source definition is fetched once here. If the report's data source changes
        ' later, this list keeps using the one obtained now.
        Me.m_DataSource = Report.GetDataSourceDefinition()
    End Sub
#End Region


#Region "Methods"

    ''' <summary>
    ''' Tries to find the column first in the report, then the report's subreports, and failing that, looks 
    ''' at the underlying datasource
    ''' </summary>
    Public Function FindByColumnName(ByVal ColumnName As String) As ICCCAvailableColumn Implements ICCCAvailableColumnList.FindByColumnName
        Dim Column As ICCCAvailableColumn = Me.m_Report.FindByColumnName(ColumnName)
        If Column Is Nothing Then
            ' Subreports are searched in collection order and the first match wins, so when two
            ' subreports share a column name, the earlier one's column is returned.
            For Each SRA As CCC_Report_AllocatedSubReportRow In Me.m_Report.AllocatedSubReports
                If SRA.IsAttachment.Value = False Then
                    ' The report given by ReportOrReplacement is searched rather than the
                    ' allocation itself; when it is Nothing, that subreport is passed over.
                    Dim ChildReport As CCCReportDataSet = SRA.ReportOrReplacement
                    If ChildReport IsNot Nothing Then
                        Column = ChildReport.FindByColumnName(ColumnName)
                        If Column IsNot Nothing Then
                            Exit For
                        End If
                    End If
                End If
            Next
        End If
        ' The data source is the last fallback. If it has no match either, Nothing is returned to
        ' the caller.
        If Column Is Nothing Then
            Column = Me.m_DataSource.FindByColumnName(ColumnName)
        End If
        Return Column
    End Function

    ''' <summary>
    ''' Tries to find the column first in the report, then the report's subreports, and failing that, looks 
    ''' at the underlying datasource
    ''' </summary>
    Public Function FindByDataSourceColumnID(ByVal DataSourceColumnID As System.Guid) As ICCCAvailableColumn Implements ICCCAvailableColumnList.FindByDataSourceColumnID
        Dim Column As ICCCAvailableColumn = Me.m_Report.FindByDataSourceColumnID(DataSourceColumnID)
        If Column Is Nothing Then
            ' ID lookups follow the same report, subreport, data source order as FindByColumnName,
            ' with the same first-match-wins rule.
            For Each SRA As CCC_Report_AllocatedSubReportRow In Me.m_Report.AllocatedSubReports
                If SRA.IsAttachment.Value = False Then
                    Dim ChildReport As CCCReportDataSet = SRA.ReportOrReplacement
                    If ChildReport IsNot Nothing Then
                        Column = ChildReport.FindByDataSourceColumnID(DataSourceColumnID)
                        If Column IsNot Nothing Then
                            Exit For
                        End If
                    End If
                End If
            Next
        End If
        If Column Is Nothing Then
            Column = Me.m_DataSource.FindByDataSourceColumnID(DataSourceColumnID)
        End If
        Return Column
    End Function

    ''' <summary>
    ''' Returns all columns available on the report's datasource
    ''' </summary>
    Public Function GetColumnsAsTable(ByVal IncludeHiddenColumns As Boolean, ByVal OriginalView As CCCDataViewDataSet) As CCC_DataView_ColumnDataTable Implements ICCCAvailableColumnList.GetColumnsAsTable
        Return Me.m_DataSource.GetColumnsAsTable(IncludeHiddenColumns, OriginalView)
    End Function

    ''' <summary>
    ''' Returns all available columns
    ''' </summary>
    Public Function GetAllColumns() As IEnumerable(Of ICCCAvailableColumn) Implements ICCCAvailableColumnList.GetAllColumns
        ' Only the data source's columns are enumerated; columns that exist only on the report or
        ' a subreport are not included.
        Return Me.m_DataSource.GetAllColumns()
    End Function

    Public ReadOnly Property IncludeSortOrderWhenColumnIsNotVisible() As Boolean Implements ICCCAvailableColumnList.IncludeSortOrderWhenColumnIsNotVisible
        Get
            Return Me.m_DataSource.IncludeSortOrderWhenColumnIsNotVisible
        End Get
    End Property
#End Region

End Class

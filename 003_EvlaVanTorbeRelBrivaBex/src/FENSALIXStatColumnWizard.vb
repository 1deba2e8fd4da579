' Hosts a three-step wizard that builds a statistical report column. The data-source, filter and
' final steps are added in that order and share the Filter, ColumnDataSourceLink, Column and
' AggregateFunction properties held here. The wizard's DataSet and DataRow are exposed as the
' report definition and the report column row being filled in. GetSummary turns the current
' choices into readable text, which the final step shows.
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXObjectFactory

Partial Public Class FENSALIXStatColumnWizard
    Inherits FENSALIXBaseDataEntryWizardForm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' CType throws if DataSet is not a FENSALIXReportDataSet.
    ''' </summary>
    Public ReadOnly Property ReportDefinition() As FENSALIXReportDataSet
        Get
            Return CType(DataSet, FENSALIXReportDataSet)
        End Get
    End Property

    Public Shadows ReadOnly Property DataRow() As FENSALIX_Report_ColumnRow
        Get
            Return CType(MyBase.DataRow, FENSALIX_Report_ColumnRow)
        End Get
    End Property

    Public Property Filter() As FENSALIXDataViewDataSet

    Public Property ColumnDataSourceLink() As FENSALIX_DataSource_LinkRow

    Public Property Column() As FENSALIXDataSourceLinkedAvailableColumn

    ''' <summary>
    ''' Count is the default, so until a step changes it, the summary and the final step treat the
    ''' column as a row count, which needs no Column.
    ''' </summary>
    Public Property AggregateFunction() As AggregateFunction = Global.EvlaVan.TorbeRel.VallaDor.AggregateFunction.Count

    Public Overrides Sub OnWizardInitialise()
        ' Steps run in the order they are added, and the final step reads the choices set by the
        ' two earlier steps.
        AddWizardStep(CreateObject(Of FENSALIXStatColumnWizard_DataSource)(Me))
        AddWizardStep(CreateObject(Of FENSALIXStatColumnWizard_Filter)(Me))
        AddWizardStep(CreateObject(Of FENSALIXStatColumnWizard_FinalStep)(Me))
    End Sub

    Public Function GetSummary() As String
        Dim sb As New System.Text.StringBuilder()
        Dim mainDataSource As String = ReportDefinition.DataSourceDefinition.DataSourceRow.Caption

        Dim relatedDataSource As String = "(unspecified child data source)"
        Dim relatedColumnDescription As String = "(unspecified column)"
        ' Column takes precedence over ColumnDataSourceLink because its Link already names the
        ' child source. If neither is set, both placeholder texts stay.
        If Column IsNot Nothing Then
            relatedColumnDescription = Column.LinkedAvailableColumn.Caption
            relatedDataSource = Column.Link.ChildDataSourceLinkCaption
        ElseIf ColumnDataSourceLink IsNot Nothing Then
            relatedDataSource = ColumnDataSourceLink.ChildDataSourceLinkCaption
        End If


        Dim filterDescription As String = ""
        If Filter IsNot Nothing Then filterDescription = Filter.GetFilterDescription(True, " ")

        sb.AppendLine("Statistical Column calculated as follows...")
        sb.Append("For each row in the main report (from the '" & mainDataSource & "' data source)")
        ' Count describes the related rows themselves, so the column description is left out of
        ' that sentence.
        If AggregateFunction = Global.EvlaVan.TorbeRel.VallaDor.AggregateFunction.Count Then
            sb.AppendLine(" get the Count of related rows from the '" & relatedDataSource & "' data source.")
        Else
            sb.AppendLine(" get the " & AggregateFunction.ToString() & " of the '" & relatedColumnDescription & "' column from all the related rows in the '" & relatedDataSource & "' data source.")
        End If

        ' An empty filter description adds no line, and that includes the case where Filter is
        ' Nothing.
        If Len(filterDescription) > 0 Then
            sb.AppendLine("Only including rows in the related data where... " & filterDescription)
        End If
        Return sb.ToString()
    End Function

End Class

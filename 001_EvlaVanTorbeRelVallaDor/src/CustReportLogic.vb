Imports EvlaVan.TorbeRel.VallaDor.DataAccess


Public Class FENSALIXReportDataLibrary
    ''' <summary>
    ''' Splits a 25MB budget by report size and clamps the result to 1..50. A size of zero or less
    ''' gives 10. e.g. 1MB gives 25, 100KB gives 256 capped to 50, and 10MB gives 2 because CInt
    ''' rounds 2.5 to even.
    ''' </summary>
    Public Shared Function NumberReportsToSaveAtOneTime(ReportSize As Integer) As Integer
        'The report should be left to run at full speed on the server.
        'The number it can save at one time should be based on the size 
        'and shouldn't be too high so that the buffer can't be filled up and
        'cause issues on the server.
        'n.b. If you need to return the Total Number of documents the report needs
        'to save set the MaxNumberDocsRemaining on the Report Row.
        Dim DistributionByteLimit As Integer = 25 * 1024 * 1024 '25MB

        Dim NumberReports As Integer = 10
        If ReportSize > 0 Then
            NumberReports = CInt(DistributionByteLimit / ReportSize)
            ' At 50MB or more the ratio rounds to 0, so at least one report is always saved.
            If NumberReports <= 0 Then NumberReports = 1
            If NumberReports > 50 Then
                Return 50
            Else
                Return NumberReports
            End If
        Else
            Return NumberReports
        End If

    End Function

End Class

''' <summary>
''' RowDescription is compared first, case-insensitively. Printed date, then due date, only break
''' ties, oldest first. A missing date counts as DateTime.MinValue and sorts ahead of any set date.
''' </summary>
Public Class FENSALIXCompareDocumentRowStrings
    'order the documents oldest at the top by printed date/due date/time they were created
    Implements IComparer(Of FENSALIX_DocumentRow)
    Public Overridable Function Compare(ByVal x As FENSALIX_DocumentRow, ByVal y As FENSALIX_DocumentRow) As Integer Implements System.Collections.Generic.IComparer(Of FENSALIX_DocumentRow).Compare
        Dim Result As Integer
        Result = String.Compare(x.RowDescription, y.RowDescription, True)
        ' DocumentID is the last key and is compared as text, not by value.
        If Result = 0 Then
            If x.PrintedDate.GetValueOrDefault < y.PrintedDate.GetValueOrDefault Then
                Result = -1
            ElseIf x.PrintedDate.GetValueOrDefault > y.PrintedDate.GetValueOrDefault Then
                Result = 1
            ElseIf x.DueDate.GetValueOrDefault < y.DueDate.GetValueOrDefault Then
                Result = -1
            ElseIf x.DueDate.GetValueOrDefault > y.DueDate.GetValueOrDefault Then
                Result = 1
            Else
                'In case there are any off chance there are ever identical printed/due dates
                'e.g. unlikely right now but an export may build up a document and self contained
                'stored procedure running a loop INSERTing the rows in an intake table too fast
                'and getting the exact same datetime in Sql AS GETDATE()
                Result = String.Compare(x.DocumentID.Value.ToString, y.DocumentID.Value.ToString, True)
            End If
        Else
            Return Result
        End If
        Return Result
    End Function
End Class
''' <summary>
''' Envelopes sort by description case-insensitively, then by EnvelopeID compared as text.
''' </summary>
Public Class FENSALIXCompareEnvelopeDocumentRowStrings
    Implements IComparer(Of FENSALIX_EnvelopeRow)
    Public Overridable Function Compare(ByVal x As FENSALIX_EnvelopeRow, ByVal y As FENSALIX_EnvelopeRow) As Integer Implements System.Collections.Generic.IComparer(Of FENSALIX_EnvelopeRow).Compare
        Dim Result As Integer
        Result = String.Compare(x.RowDescription, y.RowDescription, True)
        If Result = 0 Then
            Result = String.Compare(x.EnvelopeID.Value.ToString, y.EnvelopeID.Value.ToString, True)
        Else
            Return Result
        End If
        Return Result
    End Function
End Class

Public Class FENSALIXReportDataTable
    Inherits FENSALIXDataTable

    Private m_ReportDefinition As FENSALIXReportDataSet
    Private m_UserViewForReportDataSource As FENSALIXDataViewDataSet
    Private m_DataTableAdapter As FENSALIXReportDataTableAdapter

    Public Property UserViewForReportDataSource() As FENSALIXDataViewDataSet
        Get
            Return m_UserViewForReportDataSource
        End Get
        Set(ByVal value As FENSALIXDataViewDataSet)
            m_UserViewForReportDataSource = value
        End Set
    End Property
    Private _GenerateChartSQL As Boolean
    Public Property GenerateChartSQL() As Boolean
        Get
            Return _GenerateChartSQL
        End Get
        Set(ByVal value As Boolean)
            _GenerateChartSQL = value
        End Set
    End Property

    ''' <summary>
    ''' DataTable.Clone and Copy call CreateInstance, so passing the definition makes copies the
    ''' same type with the same data source ID.
    ''' </summary>
    Protected Overrides Function CreateInstance() As DataTable
        Return New FENSALIXReportDataTable(m_ReportDefinition)
    End Function
    Public Sub New(Report As FENSALIXReportDataSet)
        MyBase.New("ReportTable")

        'There's a Report Chart that needs an ExtendedDataCol row, so added the 
        'relationship onto the DataTable using a Tag.
        If Report.ReportRow.DataSourceID.HasValue Then
            ' An ID that is set but equal to Guid.Empty is treated as no data source.
            If Not Report.ReportRow.DataSourceID.Equals(Guid.Empty) Then
                Me.SetDataSourceID(Report.ReportRow.DataSourceID.Value)
            End If
        End If

        Me.m_ReportDefinition = Report
        Me.m_dstDataSourceDefinition = Report.DataSourceDefinition
        Me.AllowReloadData = True
        Me.UserProps = Report.UserProps
    End Sub

    Protected Overrides Function GetDataTableAdapter() As FENSALIXDataTableAdapter
        ' The adapter is created once and reused, but initialised on every call so the current
        ' definition, user view and UserProps are applied.
        If m_DataTableAdapter Is Nothing Then
            m_DataTableAdapter = FENSALIXObjectFactory.CreateObject(Of FENSALIXReportDataTableAdapter)()
        End If
        Dim rda As FENSALIXReportDataTableAdapter = m_DataTableAdapter

        rda.Initialise(Me.m_ReportDefinition, Me.m_UserViewForReportDataSource)
        rda.UserProps = Me.UserProps
        Return m_DataTableAdapter
    End Function
    Public ReadOnly Property TableAdapter() As FENSALIXReportDataTableAdapter
        Get
            Return MyBase.TableAdapter
        End Get
    End Property
    Public ReadOnly Property ReportDefinition() As FENSALIXReportDataSet
        Get
            Return m_ReportDefinition
        End Get
    End Property

    Public Overrides Function Clone() As System.Data.DataTable
        Dim cctbl As FENSALIXReportDataTable = MyBase.Clone()

        ' The report definition, view and data source definition are shared with the copy, not
        ' duplicated.
        cctbl.m_UserViewForReportDataSource = m_UserViewForReportDataSource
        cctbl.m_ReportDefinition = Me.ReportDefinition
        cctbl.m_dstDataSourceDefinition = Me.DataSourceDefinition

        'Copy the ReportColumnInfo rows from the source datatable to 
        'the copy's columns.
        For Each dataCol As DataColumn In Me.Columns
            Dim col As FENSALIXDataColumn = TryCast(dataCol, FENSALIXDataColumn)
            If Not col Is Nothing Then
                ' ReportColumnInfo is matched by ordinal and copied only when the name also
                ' matches. A copy whose columns differ gets none for the mismatched ones.
                Dim colCopy As FENSALIXDataColumn = TryCast(cctbl.Columns(col.Ordinal), FENSALIXDataColumn)
                If Not colCopy Is Nothing Then
                    'Check the column names are the same.
                    If col.ColumnName = colCopy.ColumnName Then colCopy.ReportColumnInfo = col.ReportColumnInfo
                End If
            End If
        Next

        Return cctbl

    End Function

    Public Overrides Function GetDBInfoQueryWillBeExecutedUsing() As FENSALIXDatabaseConnectInfo
        Return DataSourceDefinition.GetDBInfoQueryWillBeExecutedUsing
    End Function

    Public Overridable Sub SetTextCase()
        For Each dataCol As DataColumn In Me.Columns
            Dim col As FENSALIXDataColumn = TryCast(dataCol, FENSALIXDataColumn)
            If Not col Is Nothing Then
                SetTextCaseForColumn(col)
            End If
        Next
        ' AcceptChanges marks the rewritten values, and any other pending edits, as unchanged, so
        ' they no longer show as modified.
        AcceptChanges()
    End Sub
    Public Overridable Sub SetTextCaseForColumn(column As FENSALIXDataColumn)

        'Set the TextCase values set in the ReportColumn tables/CommunityToolbox screen colitem info screen
        If column.ReportColumnInfo Is Nothing Then Exit Sub
        ' Only String columns with a TextCaseID go on, so from here columnTextCase always has a
        ' value.
        If Not column.ReportColumnInfo.TextCaseID.HasValue OrElse Not column.DataType Is GetType(String) Then Exit Sub

        'Only update and overwrite if the NoCaseEnforced flag is passed in. 
        ' Assume that if the flag isn't no default then it should be set.
        ' To set NoCaseEnforced - access database directly 
        '                       - remove the TextCaseID from the string on the Screen.
        Dim columnTextCase As TextCase? = column.ReportColumnInfo.TextCaseID
        ' A NoCaseEnforced column takes the case of its ColumntoCopyFrom column, unless that
        ' column is also unset or NoCaseEnforced.
        If Not columnTextCase.HasValue OrElse columnTextCase.Value = TextCase.NoCaseEnforced Then
            Dim copyFromColumn As FENSALIX_Report_ColumnRow = Nothing
            Dim custColumn As FENSALIX_Report_ColumnRow = TryCast(column.ReportColumnInfo, FENSALIX_Report_ColumnRow)
            If Not custColumn Is Nothing Then copyFromColumn = custColumn.ColumntoCopyFrom
            If Not copyFromColumn Is Nothing Then
                If copyFromColumn.TextCaseID.HasValue Then
                    If copyFromColumn.TextCaseID.Value <> TextCase.NoCaseEnforced Then columnTextCase = copyFromColumn.TextCaseID
                End If
            End If
        End If

        If columnTextCase.GetValueOrDefault <> TextCase.NoCaseEnforced Then
            Dim rows() As DataRow = Me.Select()
            For Each row As DataRow In rows
                ' Null values are left alone. Only non-null text is rewritten.
                If Not row.IsNull(column) Then row(column) = FENSALIXStringLibrary.ChangeValueCase(columnTextCase.GetValueOrDefault, CStr(row(column)))
            Next
        End If

    End Sub

End Class

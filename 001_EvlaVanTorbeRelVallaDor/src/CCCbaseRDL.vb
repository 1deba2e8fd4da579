Imports System.Text
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXReportDataSet

Public Class CCCbaseRDL

    Public Property RDLSuffix As String = ""

    ''' <summary>
    ''' GetDataSetName appends RDLSuffix itself, not this fallback. An unset suffix therefore
    ''' gives "1" here but no suffix on dataset names.
    ''' </summary>
    Public Overridable Function GetRDLSuffix() As String
        If Len(RDLSuffix) = 0 Then
            Return "1"
        Else
            Return RDLSuffix
        End If
    End Function

    Public Function GetDataSetName(GenerateChartSQL As Boolean) As String
        'this is an override for the CCRRDLLibrary function so if we change the dataset name in teh library then we also need to change it here
        'We want to have the RDL suffix on the end of the dataset names but we also want to not have the chart suffix at the end when we are getting the data for the SQL statement
        Return CCCRDLLibrary.GetDataSetName(GenerateChartSQL) & RDLSuffix
    End Function

    Private m_dstReport As FENSALIXReportDataSet
    Private m_dstUserViewForReport As FENSALIXDataViewDataSet
    Private m_dstUserViewForReportDataSource As FENSALIXDataViewDataSet
    Private m_DrillthroughReportsForLinkColumns As Dictionary(Of String, String)
    Private m_DrillthroughReportOriginalReportNameForLinkColumns As Dictionary(Of String, String)
    Private m_DrillthroughReports_DataSourceLinksForLinkColumns As Dictionary(Of String, Guid)
    Public Shared Property DefaultFontSize As Nullable(Of Decimal)

#Region "Basic report properties"

    Public ReadOnly Property Report As FENSALIXReportDataSet
        Get
            Return m_dstReport
        End Get
    End Property

    Public ReadOnly Property ReportRow As FENSALIX_ReportRow
        Get
            ' Assumes the report table holds at least one row; only the first is used.
            Return Report.Report.Item(0)
        End Get
    End Property

    Public ReadOnly Property ViewForReport As FENSALIXDataViewDataSet
        Get
            Return m_dstUserViewForReport
        End Get
    End Property

    Public ReadOnly Property ViewForReportDataSource As FENSALIXDataViewDataSet
        Get
            Return m_dstUserViewForReportDataSource
        End Get
    End Property

    Public ReadOnly Property DrillThroughReportsForLinkColumns() As Dictionary(Of String, String)
        Get
            Return m_DrillthroughReportsForLinkColumns
        End Get
    End Property

    Public ReadOnly Property DrillthroughReportOriginalReportNameForLinkColumns() As Dictionary(Of String, String)
        Get
            Return m_DrillthroughReportOriginalReportNameForLinkColumns
        End Get
    End Property

    Public ReadOnly Property DrillthroughReports_DataSourceLinksForLinkColumns() As Dictionary(Of String, Guid)
        Get
            Return m_DrillthroughReports_DataSourceLinksForLinkColumns
        End Get
    End Property

#End Region

    Private m_DrillthroughReports_SubReportsForLinkColumns As Dictionary(Of String, FENSALIXReportDataSet)
    Private m_DrillthroughReports_SubReportRowForLinkColumns As Dictionary(Of String, FENSALIX_Report_AllocatedSubReportRow)

    Public ReadOnly Property DrillthroughReports_SubReportsForLinkColumns() As Dictionary(Of String, FENSALIXReportDataSet)
        Get
            Return m_DrillthroughReports_SubReportsForLinkColumns
        End Get
    End Property

    Public ReadOnly Property DrillthroughReports_SubReportRowForLinkColumns() As Dictionary(Of String, FENSALIX_Report_AllocatedSubReportRow)
        Get
            Return m_DrillthroughReports_SubReportRowForLinkColumns
        End Get
    End Property

    ''' <summary>
    ''' Counts sub-reports laid out in the body. Drill-through, attachment and linked separate
    ''' sub-reports are excluded, and an unset flag counts as False. Returns 0 before
    ''' Initialise.
    ''' </summary>
    Public ReadOnly Property NonDrillthroughSubReportCount As Integer
        Get
            If Report Is Nothing Then
                Return 0
            Else
                Return Report.AllocatedSubReports.Where(Function(r) Not r.IsDrillthroughReport.GetValueOrDefault() AndAlso Not r.IsAttachment.GetValueOrDefault() AndAlso Not r.IsLinkedSeparateSubReport.GetValueOrDefault()).Count
            End If
        End Get
    End Property

#Region "Shared Methods"

    ''' <summary>
    ''' This is used in RDL reports to track the current vertical position in the body so sub-reports can be spaced out
    ''' </summary>
    ''' <returns></returns>
    Public Property TopLocation As Single = 0
#End Region

#Region "Init"

    ''' <summary>
    ''' The data source view is optional, and the footer methods treat a missing view as adding
    ''' no text.
    ''' </summary>
    Public Sub Initialise(dstReport As FENSALIXReportDataSet, dstUserViewForReport As FENSALIXDataViewDataSet)
        Initialise(dstReport, dstUserViewForReport, Nothing)
    End Sub

    ''' <summary>
    ''' Report must be assigned before the dictionaries are built, because that step reads
    ''' Report.AllocatedSubReports.
    ''' </summary>
    Public Overridable Sub Initialise(dstReport As FENSALIXReportDataSet, dstUserViewForReport As FENSALIXDataViewDataSet, dstUserViewForReportDataSource As FENSALIXDataViewDataSet)
        m_dstUserViewForReport = dstUserViewForReport
        m_dstReport = dstReport
        m_dstUserViewForReportDataSource = dstUserViewForReportDataSource

        InitialiseLinkedReportsForLinkColumnsDictionary()
    End Sub

    ''' <summary>
    ''' All five dictionaries are recreated on each call and share the same keys. The
    ''' drill-through writers look a caption up in one dictionary and then rely on it being
    ''' present in the others.
    ''' </summary>
    Public Overridable Sub InitialiseLinkedReportsForLinkColumnsDictionary()
        m_DrillthroughReportsForLinkColumns = New Dictionary(Of String, String)
        m_DrillthroughReports_DataSourceLinksForLinkColumns = New Dictionary(Of String, Guid)
        m_DrillthroughReportOriginalReportNameForLinkColumns = New Dictionary(Of String, String)
        m_DrillthroughReports_SubReportsForLinkColumns = New Dictionary(Of String, FENSALIXReportDataSet)
        m_DrillthroughReports_SubReportRowForLinkColumns = New Dictionary(Of String, FENSALIX_Report_AllocatedSubReportRow)
        Dim i As Integer = 1
        ' The number counts every ordered sub-report, not only drill-through ones, so the
        ' third sub-report named Sales becomes Sales3 even when the first two are not
        ' drill-throughs. A repeated DrillthroughColumnName overwrites the earlier entry.
        For Each rowSR In Report.AllocatedSubReports.SelectOrdered(FENSALIX_Report_AllocatedSubReportDataTable.SubReportFilterType.SubReport)
            If rowSR.IsDrillthroughReport.GetValueOrDefault() Then
                ' Keys are drill-through column names, but they are later looked up with a
                ' column caption using the default case-sensitive comparer, so the two must
                ' match exactly.
                m_DrillthroughReportsForLinkColumns(rowSR.DrillthroughColumnName) = $"{rowSR.ReportName}{i}"
                m_DrillthroughReportOriginalReportNameForLinkColumns(rowSR.DrillthroughColumnName) = rowSR.ReportName
                m_DrillthroughReports_DataSourceLinksForLinkColumns(rowSR.DrillthroughColumnName) = rowSR.DataSourceLinkID.GetValueOrDefault()
                Dim dstRDL = rowSR.Report
                m_DrillthroughReports_SubReportsForLinkColumns(rowSR.DrillthroughColumnName) = dstRDL
                m_DrillthroughReports_SubReportRowForLinkColumns(rowSR.DrillthroughColumnName) = rowSR
            End If
            i += 1
        Next
    End Sub

    ''' <summary>
    ''' ActionInfo and ToolTip are written only when the caption has a drill-through entry and a
    ''' non-empty expression results; otherwise the writer is left untouched. The four end calls
    ''' close BookmarkLink, Action, Actions and ActionInfo, so ToolTip becomes a sibling of
    ''' ActionInfo inside the element the caller has open.
    ''' </summary>
    Protected Overridable Sub WriteDrillThroughAction(xmlWriter As System.Xml.XmlWriter, ReportColumn As FENSALIX_Report_ColumnRow)
        If ReportColumn IsNot Nothing Then
            Dim DrillThroughParams As String = ""
            If DrillThroughReportsForLinkColumns.ContainsKey(ReportColumn.Caption) Then
                DrillThroughParams = WriteDrillThroughParameters(ReportColumn, Nothing)
            End If

            If Len(DrillThroughParams) > 0 Then
                xmlWriter.WriteStartElement("ActionInfo")
                xmlWriter.WriteStartElement("Actions")
                xmlWriter.WriteStartElement("Action")
                xmlWriter.WriteStartElement("BookmarkLink")
                xmlWriter.WriteString(DrillThroughParams)
                With xmlWriter
                    .WriteEndElement()
                    .WriteEndElement()
                    .WriteEndElement()
                    .WriteEndElement()
                End With
                ' The ContainsKey check above guarantees this key, since the parameters are
                ' only non-empty in that branch.
                xmlWriter.WriteElementString("ToolTip", $"Click to open the linked report - {DrillthroughReportOriginalReportNameForLinkColumns(ReportColumn.Caption)}")
            End If
        End If
    End Sub

    Protected Overridable Function WriteDrillThroughParameters(ReportColumn As FENSALIX_Report_ColumnRow, BrokenRules As FENSALIXBrokenRulesList) As String
        If Report.ReportRow.ReportTypeID.GetValueOrDefault() = ReportType.Aggregated Then
            Return WriteDrillThroughParametersAggregationReport(ReportColumn)
        Else
            Return WriteDrillThroughParameters_NonAggregationReport(ReportColumn)
        End If
    End Function

    ''' <summary>
    ''' Only columns shown by default and grouped are considered; a Nothing ShowByDefault or
    ''' aggregation type excludes the column. With ReturnValid the result is all or nothing: for
    ''' group-by columns A, B and C where C has no match, the valid list is empty and the
    ''' invalid list holds C.
    ''' </summary>
    Public Shared Function GetColumnsToLinkAggregatedData(Report As FENSALIXReportDataSet, SubReport As FENSALIXReportDataSet, ReturnValid As Boolean) As List(Of String)
        Dim aliValid As New List(Of String)
        Dim aliInvalid As New List(Of String)
        For Each rowReportColumn In Report.Columns.Where(Function(row) row.ShowByDefault IsNot Nothing AndAlso row.ShowByDefault.Value AndAlso row.ColumnAggregationTypeID IsNot Nothing AndAlso row.ColumnAggregationTypeID = AggregateFunction.GroupBy)
            If GetColumnForLinkToAggregatedData(rowReportColumn, SubReport) Is Nothing Then
                aliInvalid.Add(rowReportColumn.Caption)
            Else
                aliValid.Add(rowReportColumn.Caption)
            End If
        Next
        If ReturnValid Then
            'If one column is missing from the sub-report table then we return nothing, since we need the conditions for a drill-through function to be satisfied in all cases
            If aliInvalid.Count > 0 Then
                aliValid.Clear()
            End If
            Return aliValid
        Else
            Return aliInvalid
        End If
    End Function

    ''' <summary>
    ''' Match order is the same caption first, then a data source column named like the parent
    ''' caption, then a data source column whose caption or alternative caption equals it
    ''' ignoring case. Each candidate must pass ColumnTypesAreMatching. The first that passes
    ''' wins, and Nothing means no link.
    ''' </summary>
    Public Shared Function GetColumnForLinkToAggregatedData(ParentReportColumn As FENSALIX_Report_ColumnRow, SubReport As FENSALIXReportDataSet) As FENSALIX_Report_ColumnRow

        Dim rowReportColumn As FENSALIX_Report_ColumnRow = SubReport.Columns.FindByCaption(ParentReportColumn.Caption)

        If Not ColumnTypesAreMatching(rowReportColumn, ParentReportColumn) Then
            rowReportColumn = Nothing
        End If
        'First check if this report column actually refers to the same column in the datasource as the parent report (even though the caption may have been changed in the main report)
        If rowReportColumn Is Nothing Then
            rowReportColumn = SubReport.Columns.FindByDataSourceColumnName(ParentReportColumn.Caption)

            If Not ColumnTypesAreMatching(rowReportColumn, ParentReportColumn) Then
                rowReportColumn = Nothing
            End If
        End If

        'Now check for alternative captions in the DataSource
        If rowReportColumn Is Nothing Then
            ' Without a data source definition the third search is skipped.
            Dim dstDataSource = SubReport.DataSourceDefinition
            If dstDataSource IsNot Nothing Then
                'First check to see if there is a DataSource column in the sub-report with the same caption or alternative-caption as the ReportColumn.Caption
                For Each rowDataSourceColumn In dstDataSource.Columns.Select().Where(Function(r) (String.Equals(r.Caption, ParentReportColumn.Caption, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(r.AlternativeCaption, ParentReportColumn.Caption, StringComparison.OrdinalIgnoreCase)))
                    rowReportColumn = SubReport.Columns.FindByDataSourceColumnName(rowDataSourceColumn.DataSourceColumnName)

                    If Not ColumnTypesAreMatching(rowReportColumn, ParentReportColumn) Then
                        rowReportColumn = Nothing
                    End If
                    If rowReportColumn IsNot Nothing Then
                        Exit For
                    End If
                Next
            End If
        End If
        Return rowReportColumn
    End Function

    ''' <summary>
    ''' Two expression columns always match, and an expression column matches only a
    ''' System.String column. Otherwise the CodeDataType strings must be equal. Nothing on
    ''' either side never matches.
    ''' </summary>
    Private Shared Function ColumnTypesAreMatching(Col1 As FENSALIX_Report_ColumnRow, Col2 As FENSALIX_Report_ColumnRow) As Boolean
        If Col1 IsNot Nothing AndAlso Col2 IsNot Nothing Then
            If Col1.IsReportColumnExpressionTextSet AndAlso Col2.IsReportColumnExpressionTextSet Then
                Return True
            ElseIf Col1.IsReportColumnExpressionTextSet OrElse Col2.IsReportColumnExpressionTextSet Then
                If Col1.IsReportColumnExpressionTextSet AndAlso Col2.CodeDataType = "System.String" Then
                    Return True
                ElseIf Col2.IsReportColumnExpressionTextSet AndAlso Col1.CodeDataType = "System.String" Then
                    Return True
                Else
                    Return False
                End If
            ElseIf Col1.CodeDataType = Col2.CodeDataType Then
                Return True
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Called only for captions present in the drill-through dictionaries; the indexer throws
    ''' otherwise.
    ''' </summary>
    Protected Overridable Function WriteDrillThroughParametersAggregationReport(ReportColumn As FENSALIX_Report_ColumnRow) As String
        Dim subReport As FENSALIXReportDataSet = DrillthroughReports_SubReportsForLinkColumns(ReportColumn.Caption)

        Dim sb As New System.Text.StringBuilder

        Dim aliColumnsToLinkOn As List(Of String) = GetColumnsToLinkAggregatedData(Report, subReport, True)

        ' An empty list means at least one group-by column has no match in the sub-report. The
        ' empty string returned then suppresses the action.
        If aliColumnsToLinkOn.Count > 0 Then
            Dim arrColumnNames() As String = aliColumnsToLinkOn.ToArray
            If arrColumnNames Is Nothing Then
                ReDim arrColumnNames(-1)
            End If

            Dim i As Integer = 1
            sb.Append("=""http://report?")

            'This is the name of the report that is being drilled into
            Dim m_drillThroughDefaultReport As String = DrillThroughReportsForLinkColumns(ReportColumn.Caption)
            sb.Append("ReportName=").Append(Uri.EscapeDataString(m_drillThroughDefaultReport))

            If arrColumnNames.Length > 0 Then sb.Append("&ReportColumnNames=").Append(Uri.EscapeDataString(String.Join(",", arrColumnNames)))

            For Each reportColumnName In arrColumnNames
                If i = 1 Then
                    sb.Append("&" & Uri.EscapeDataString(reportColumnName)).Append("=""")
                Else
                    sb.Append(" & ""&" & Uri.EscapeDataString(reportColumnName)).Append("=""")
                End If

                i += 1

                'This is a reference to the value of this column on the main main report.  This is just the column name in RDL format -
                '  It doesn't have any formatting within it
                sb.Append(" & ")
                sb.Append(GetDrillThroughExpressionForColumnValue(reportColumnName))
            Next

        End If

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Creates the expression which will be placed in the action section of the drillthrough report. The expression will look something like this:
    '''     =http://report?ReportName=Deal Summary&COM_NAME_CALC=" & 
    '''          EscapeURL([" & GetDrillThroughColumnParameterName(MainReportColumn) & "]) & _
    '''     "&COM_NAME_CALC=" & 
    '''          EscapeURL([" & GetDrillThroughColumnParameterName(MainReportColumn) & "]) & _
    '''
    ''' </summary>
    ''' <returns></returns>
    Protected Overridable Function WriteDrillThroughParameters_NonAggregationReport(ReportColumn As FENSALIX_Report_ColumnRow) As String
        'This builds up the string value which will be placed in the action section of the textbox for the report
        ' and returns the string which will be assigned to that action
        Dim sb As New StringBuilder

        'A typical bookmark might be the following:
        '=http://report?ReportName=Deal Summary&fieldcontact=" & 
        '          EscapeURL("'"&Fields!COM_NAME_CALC.Value&"'") & _
        ' "&parametercontact=" & 
        '          EscapeURL("'"&Parameters!imageContact.Value&"'") & _
        ' "&param_fund_1=" & 
        '          EscapeURL("'"&Parameters!paramFund1.Value&"'")
        '

        Dim SubReportRow As FENSALIX_Report_AllocatedSubReportRow = DrillthroughReports_SubReportRowForLinkColumns(ReportColumn.Caption)

        ' Stops here when the caption has no sub-report dataset.
        Dim SubReport As FENSALIXReportDataSet = DrillthroughReports_SubReportsForLinkColumns(ReportColumn.Caption)
        FENSALIXCheck.CheckCondition(SubReport IsNot Nothing, "Could not determine the caption of the column to link to for the drill-through report")

        ' The two arrays are parallel. Entry n of the main-report keys pairs with entry n of
        ' the sub-report keys, and both come from the same link row, so they have the same
        ' length.
        Dim arrMainReportParentColumnIDs() As String = GetKeyFieldsForDataSourceLinkID(SubReportRow, True)
        Dim arrSubReportParentColumnIDs() As String = GetKeyFieldsForDataSourceLinkID(SubReportRow, False)

        Dim i As Integer = 1
        sb.Append("=""http://report?")

        Dim m_drillThroughDefaultReport As String = DrillThroughReportsForLinkColumns(ReportColumn.Caption)

        sb.Append("ReportName=").Append(Uri.EscapeDataString(m_drillThroughDefaultReport))

        Dim aliColumnMatches As New List(Of ReportColumnNameItem)

        Dim MainReportParentColumnID As String, SubReportParentColumnID As String
        Dim Col1 As FENSALIX_DataSource_ColumnRow, Col2 As FENSALIX_DataSource_ColumnRow
        For iCol = 0 To arrMainReportParentColumnIDs.Length - 1
            MainReportParentColumnID = arrMainReportParentColumnIDs(iCol)
            SubReportParentColumnID = arrSubReportParentColumnIDs(iCol)

            Dim strSubReportColumnCaption As String = Nothing

            ' The caption comes from the sub-report column first, then from its data source
            ' definition. If neither gives one, the build stops.
            Dim colSubReportColumn As FENSALIX_Report_ColumnRow = SubReport.Columns.FindByDataSourceColumnName(SubReportParentColumnID)
            If colSubReportColumn IsNot Nothing Then
                strSubReportColumnCaption = colSubReportColumn.Caption
            Else
                'Try to get the caption from the DataSource
                Col2 = SubReport.DataSourceDefinition.Columns.FindByDataSourceColumnName(SubReportParentColumnID)
                If Col2 IsNot Nothing Then strSubReportColumnCaption = Col2.Caption
            End If
            FENSALIXCheck.CheckCondition(Len(strSubReportColumnCaption) > 0, "Could not determine the caption of the column to link to for the drill-through report")

            ' Assumes the main key field exists in the main data source. A key field not shown
            ' as a main-report column is skipped, so fewer parameters than key fields can be
            ' passed.
            Col1 = Report.GetDataSourceDefinition.Columns.FindByDataSourceColumnName(MainReportParentColumnID)
            Dim colMainReportColumn As FENSALIX_Report_ColumnRow = Report.Columns.FindByDataSourceColumnName(Col1.DataSourceColumnName)
            If colMainReportColumn IsNot Nothing Then
                'We need to add the report column name so that it is passed as a parameter to the drillthrough report
                aliColumnMatches.Add(New ReportColumnNameItem With {.MainReportColumnName = colMainReportColumn.Caption, .SubReportColumnCaption = strSubReportColumnCaption})
            End If
        Next

        Dim blnFirstColumnName As Boolean = True
        ' ReportColumnNames lists the sub-report captions in the same order as the name/value
        ' pairs written below. The comma is written as %2C, matching the joined and escaped
        ' list in the aggregated path.
        For Each col As ReportColumnNameItem In aliColumnMatches
            If blnFirstColumnName Then
                sb.Append("&ReportColumnNames=")
            End If
            If Not blnFirstColumnName Then
                sb.Append(Uri.EscapeDataString(","))
            End If
            sb.Append(Uri.EscapeDataString(col.SubReportColumnCaption))

            blnFirstColumnName = False
        Next


        Dim j As Integer = 0

        For Each col As ReportColumnNameItem In aliColumnMatches

            If j = 0 Then
                ' Parameter names are sub-report captions, while the values read the matching
                ' main-report fields, because the captions can differ between the two reports.
                sb.Append("&" & Uri.EscapeDataString(col.SubReportColumnCaption)).Append("=""")
            Else
                sb.Append(" & ""&" & Uri.EscapeDataString(col.SubReportColumnCaption)).Append("=""")
            End If

            j += 1

            'This is a reference to the value of this column on the main main report.  This is just the column name in RDL format -
            '  It doesn't have any formatting within it
            sb.Append(" & ")
            sb.Append(GetDrillThroughExpressionForColumnValue(col))

            i += 1
        Next

        'If j = 0 Then we have not added any parameters to the string. In this case, we close the quoted expression
        If j = 0 Then
            sb.Append("""")
        End If

        Return sb.ToString
    End Function

    Protected Structure ReportColumnNameItem
        Dim SubReportColumnCaption As String
        Dim MainReportColumnName As String
    End Structure

    ''' <summary>
    ''' For "&amp;" this emits Replace(expr, "&amp;", "%26"). The character sits inside a quoted
    ''' RDL literal, so it must be one that needs no quoting there.
    ''' </summary>
    Private Function AddRDLEscapeCodeToEscapeCharacter(ByVal CharacterToEscape As Char, Expresssion As String) As String
        Dim sb As New StringBuilder

        sb.Append("Replace(")
        sb.Append(Expresssion)
        sb.Append(", """)
        sb.Append(CharacterToEscape)
        sb.Append(""", """)
        sb.Append(Uri.EscapeDataString(CStr(CharacterToEscape)))
        sb.Append(""")")

        Return sb.ToString
    End Function


    ''' <summary>
    ''' The three calls nest into Replace(Replace(Replace(Fields!X.Value.ToString(), "&amp;",
    ''' "%26"), "=", "%3D"), "?", "%3F"). Their order does not matter because none of the codes
    ''' contains &amp;, = or ?.
    ''' </summary>
    Protected Overridable Function GetDrillThroughExpressionForColumnValue(ReportColumnName As String) As String
        ' The same CleanColumnName is used in WriteSubreportParameters, so both Fields!
        ' references name the same dataset field.
        Dim strColumnName As String = "Fields!" & CCCRDLLibrary.CleanColumnName(ReportColumnName) & ".Value.ToString()"

        'We need to escape certain key characters
        strColumnName = AddRDLEscapeCodeToEscapeCharacter("&"c, strColumnName)
        strColumnName = AddRDLEscapeCodeToEscapeCharacter("="c, strColumnName)
        strColumnName = AddRDLEscapeCodeToEscapeCharacter("?"c, strColumnName)

        Return strColumnName

    End Function

    Protected Function GetDrillThroughExpressionForColumnValue(col As ReportColumnNameItem) As String
        Return GetDrillThroughExpressionForColumnValue(col.MainReportColumnName)
    End Function

    ''' <summary>
    ''' Parameters are named subreportParam1..N in key-field order, so the sub-report must
    ''' declare parameters with those names. No Parameters element is written when there are no
    ''' key fields.
    ''' </summary>
    Protected Overridable Sub WriteSubreportParameters(writer As System.Xml.XmlWriter, SubReportRow As FENSALIX_Report_AllocatedSubReportRow)

        Dim arrMainReportParentColumnIDs() As String = GetKeyFieldsForDataSourceLinkID(SubReportRow, True)

        If arrMainReportParentColumnIDs IsNot Nothing AndAlso arrMainReportParentColumnIDs.Length > 0 Then
            Dim i As Integer = 1

            writer.WriteStartElement("Parameters")
            For Each KeyFieldID As String In arrMainReportParentColumnIDs
                writer.WriteStartElement("Parameter")
                writer.WriteAttributeString("Name", "subreportParam" & i.ToString)
                Dim rowDSC As FENSALIX_DataSource_ColumnRow = Report.GetDataSourceDefinition.Columns.FindByDataSourceColumnName(KeyFieldID)
                ' Unlike the drill-through path, a key field with no main-report column stops
                ' here instead of being skipped.
                Dim rowReportColumn As FENSALIX_Report_ColumnRow = Report.Columns.FindByDataSourceColumnName(rowDSC.DataSourceColumnName)
                FENSALIXCheck.CheckNotNothing(rowReportColumn, "rowReportColumn")
                ' The raw field value is passed because it does not go into a query string.
                writer.WriteElementString("Value", "=Fields!" & CCCRDLLibrary.CleanColumnName(rowReportColumn.Caption) & ".Value")
                writer.WriteEndElement()
                i += 1
            Next
            writer.WriteEndElement()
        End If
    End Sub

    ''' <summary>
    ''' The link may point either way. When the main report's data source is the link's parent,
    ''' the main keys are the parent keys and the sub-report keys are the child keys; otherwise
    ''' the two are swapped. An array is always returned, empty when nothing matches.
    ''' </summary>
    Protected Overridable Function GetKeyFieldsForDataSourceLinkID(SubReportRow As FENSALIX_Report_AllocatedSubReportRow, GetForMainReport As Boolean) As String()
        Dim aliKeyFields As New List(Of String)

        If SubReportRow IsNot Nothing Then
            Dim rowLink As FENSALIX_DataSource_LinkRow = Report.FindDataSourceLink(SubReportRow, False)
            If rowLink IsNot Nothing Then
                FENSALIXCheck.CheckNotNothing(rowLink, "DataSourceLink for Report '" + Report.ReportRow.ReportName + "'")
                If GetForMainReport Then
                    ' Requires ReportRow.DataSourceID to have a value.
                    If rowLink.ParentDataSourceID = Report.ReportRow.DataSourceID.Value Then
                        aliKeyFields.AddRange(rowLink.GetParentKeyFields)
                    Else
                        aliKeyFields.AddRange(rowLink.GetChildKeyFields)
                    End If
                Else
                    If rowLink.ParentDataSourceID = Report.ReportRow.DataSourceID.Value Then
                        aliKeyFields.AddRange(rowLink.GetChildKeyFields)
                    Else
                        aliKeyFields.AddRange(rowLink.GetParentKeyFields)
                    End If
                End If
            Else
                ' Without a link row, only the default system link yields keys, and then both
                ' sides get the main report's primary key columns. Any other link id yields
                ' none.
                If SubReportRow.DataSourceLinkID = FENSALIXDataViewDataSet.uidDEFAULTSYSTEM Then
                    For Each rowDSC In Report.GetDataSourceDefinition.Columns.GetPrimaryKeyColumns
                        aliKeyFields.Add(rowDSC.DataSourceColumnName)
                    Next
                End If
            End If
        End If

        ' The snapshot column is appended to both the main and the sub-report lists. This
        ' keeps the parallel arrays aligned and makes it the last parameter.
        If SubReportRow IsNot Nothing AndAlso SubReportRow.GetShouldUseOfflineDataForChildReport(Report) Then
            aliKeyFields.Add(FENSALIXMetaData.SnapshotIDVirtualDataSourceColumnName)
        End If

        Return aliKeyFields.ToArray
    End Function

    ''' <summary>
    ''' Returns True only for a non-numeric column counted with Count. That is the column
    ''' aggregation on aggregated reports, or the chart aggregation when formatting a chart or
    ''' gauge. The type falls back to the data source column, and an unknown type returns False.
    ''' </summary>
    Protected Overridable Function ShouldformatBeRemovedFromColumn(rowReportColumn As FENSALIX_Report_ColumnRow, IsChartOrGaugeFormat As Boolean) As Boolean
        FENSALIXCheck.CheckNotNothing(rowReportColumn, "rowReportColumn")
        Dim IsNumericCol As Boolean = False
        Dim strDataType As String = rowReportColumn.CodeDataType
        If Len(strDataType) = 0 Then
            Dim rowDSC As FENSALIX_DataSource_ColumnRow = Report.FindDataSourceColumnDefinition(rowReportColumn)
            If rowDSC IsNot Nothing Then
                strDataType = rowDSC.CodeDataType
            End If
        End If
        If Len(strDataType) = 0 Then
            Return False
        Else
            ' For example, System.Int32 becomes int32. Types not listed, such as unsigned
            ' integers, count as non-numeric.
            Select Case strDataType.ToLower.Replace("system.", "")
                Case "byte", "int16", "int32", "int64", "decimal", "double", "single"
                    IsNumericCol = True
            End Select
        End If

        Dim IsAggregatedReport As Boolean = (Report.ReportRow.ReportTypeID.GetValueOrDefault() = ReportType.Aggregated)

        'If this is a count column then we do want to show the data even though it might be a number.
        ' So, if we have enumerated the column with a comma then we want to remove the comma
        If Not IsNumericCol Then
            If IsAggregatedReport Then
                If rowReportColumn.ColumnAggregationTypeID.GetValueOrDefault() = AggregateFunction.Count OrElse (IsChartOrGaugeFormat AndAlso rowReportColumn.ChartAggregationTypeID.GetValueOrDefault() = AggregateFunction.Count) Then
                    'If this is a count column then we do want to show the data even though it might be a number. So, if we have enumerated the column with a comma then we want to remove the comma
                    Return True
                End If
            Else
                If IsChartOrGaugeFormat AndAlso rowReportColumn.ChartAggregationTypeID.GetValueOrDefault() = AggregateFunction.Count Then
                    'If this is a count column then we do want to show the data even though it might be a number. So, if we have enumerated the column with a comma then we want to remove the comma
                    Return True
                End If
            End If
        End If
        Return False
    End Function

#End Region

#Region "Footer notes"

    ''' <summary>
    ''' Used to generate the text which will go into the footer of the report
    ''' </summary>
    Public Function GetFooterNotesText() As String
        ' Without last-page notes no filter text is built and an empty string is returned.
        If Len(ReportRow.PaperLastPageNotes) > 0 Then
            'Create a string of the filters that are in operation on this report (since they may be used in the lower footer paragraph as place-holders)
            Dim strFilterDescriptionsForLowerFooter As String = Report.GetFilterDescriptionForReport()
            Dim strUserFilterDescriptionForReport As String = GetUserFilterDescriptionForReport()
            Dim strCriteriaDescriptionForReport As String = GetCriteriaDescriptionForReport()
            Dim strLinkedFilterDescriptionForReport As String = GetLinkedFilterDescriptionForReport()

            'Create the text which will be inserted into the header and footer (with any place-holders being substituted with the appropriate text values)
            Return Report.GetNotesText(ReportRow.PaperLastPageNotes, strFilterDescriptionsForLowerFooter, strUserFilterDescriptionForReport, strCriteriaDescriptionForReport, strLinkedFilterDescriptionForReport)
        Else
            Return String.Empty
        End If
    End Function

    ''' <summary>
    ''' This returns teh description of the user filters that are applied to the report
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetUserFilterDescriptionForReport() As String
        Dim ViewDescriptionofDatasource As String = ""
        If ViewForReportDataSource IsNot Nothing Then
            ViewDescriptionofDatasource = ViewForReportDataSource.GetFilterDescription(False)
        End If

        Dim ViewDescriptionOfReport As String = ""
        If ViewForReport IsNot Nothing Then
            ViewDescriptionOfReport = ViewForReport.GetFilterDescription(False)
        End If

        Return CCCRDLCTablix.GetFormattedFilterDescriptionForReportFooter(ViewDescriptionofDatasource, ViewDescriptionOfReport)
    End Function

    ''' <summary>
    ''' This returns teh description of the criteria that are applied to the report
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetCriteriaDescriptionForReport() As String
        ' This always returns text, with (None) when empty, while the linked filter
        ' description returns an empty string when there is none.
        Dim UserViews As New FENSALIXReportUserViews(Me.Report, Me.ViewForReport, Me.ViewForReportDataSource)
        Dim ReturnCriteriaDescription As String = FENSALIXDataViewDataSet.BuildCriteriaDescription(UserViews.GetCriteria, vbNewLine)
        If Len(ReturnCriteriaDescription) > 0 Then
            Return "User Criteria:" & vbNewLine & ReturnCriteriaDescription
        Else
            Return "User Criteria: (None)"
        End If
    End Function

    ''' <summary>
    ''' This returns the description of the linked filter that is applied to the report
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetLinkedFilterDescriptionForReport() As String
        ' Empty when there is no data source view or it has no linked filter text.
        Dim ReturnCriteriaDescription As String = ""
        If ViewForReportDataSource IsNot Nothing Then
            ReturnCriteriaDescription = ViewForReportDataSource.GetLinkedFilterText()
        End If
        If Len(ReturnCriteriaDescription) > 0 Then
            ReturnCriteriaDescription = "Linked filter:" & vbNewLine & ReturnCriteriaDescription
        End If
        Return ReturnCriteriaDescription
    End Function

#End Region

End Class

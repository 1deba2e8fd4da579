Option Strict On
Option Explicit On

Imports EvlaVan.TorbeRel.VallaDor.FENSALIXDataSet
Imports System.Text
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXServer
Imports EvlaVan.TorbeRel.ClientServerCommon

Namespace DataAccess
    Partial Public Class CCCSQLLanguageWriter

        ''' <summary>Calculates the percentage of a report column definition.  The denomanator is the <see cref="FENSALIXDataViewDataSet.FENSALIX_DataView_ColumnRow"/> in the report.  The 
        ''' numerator is the current FENSALIXDataView_ColumnRow.  If displaying it as a percentage (<see cref="FENSALIXDataSet.FENSALIX_ReportRow.DisplayValuesAsPercentages"/> ) 
        ''' then the value is multiplied by 100. Prior to dividing the denominator and numerator, they  both 
        ''' are cast as DECIMAL(19,2) to ensure we don't lose any precision.  If <see cref="FENSALIX_Report_ColumnRow.TreatDivideByZeroAs0"/>, we use a CASE
        ''' statement to ensure the denominator will not be 0.  If it is 0, the result of the entire expression will be 100 instead of treating the 
        ''' column value that line as invalid and not including it in the total row.  If <see cref="FENSALIX_Report_ColumnRow.TreatDivideByZeroAs0"/> is
        ''' False, the result of the expression is 0 when the denominator is 0.
        ''' <para>In both cases the value is cast to DECIMAL(19,2).</para></summary>
        ''' <param name="Col">The column to be reported on.  If <see cref="FENSALIXReportDataSet.FENSALIX_Report_ColumnRow.DisplayValuesAsPercentages"/>
        ''' is False then this column contains the calculated percentage.
        ''' <para>The column is based on the combination of either <see cref="FENSALIX_Report_ColumnRow.ColumnExpressionText"/> or a user-defined field which is based 
        ''' on an underlying expression or <see cref="FENSALIX_Report_ColumnRow.ColumnEntityReferenceFieldID"/> combined with <see cref="FENSALIX_Report_ColumnRow.ColumnFieldName"/>.</para>
        ''' <para><see cref="FENSALIX_Report_ColumnRow.DenominatorColumnExpressionText"/> is the alternative for a userdefined field.</para></param>
        ''' <param name="AggFunc">Based if this should not be combined with <see cref="FENSALIX_Report_ColumnRow.ColumnAggregationTypeID"/>, like Sum, Max, Avg, etc.</param>
        ''' <param name="IncludeSuffix">If we should include the <see cref="FENSALIX_Report_ColumnRow.DenominatorColumnAggregationTypeID"/> as part of the column name
        ''' (<code>"_&lt;<see cref="FENSALIX_Report_ColumnRow.DenominatorColumnAggregationTypeID"/>&gt;"</code>) or not.</param>
        ''' <returns></returns>
        Public Function GetReportColumnPercentSQL_Denominator(ByVal Col As ICCCAvailableColumn, ByVal AggFunc As Boolean, ByVal IncludeSuffix As Boolean) As String
            Dim ColRow As FENSALIX_Report_ColumnRow = TryCast(Col, FENSALIX_Report_ColumnRow)
            Dim RepDS As FENSALIXReportDataSet = TryCast(ColRow.Table.DataSet, FENSALIXReportDataSet)

            Dim Text As String

            Dim TreatDivideByZeroAs0 As Boolean = CBool(If(ColRow.TreatDivideByZeroAs0, False))
            ' DenominatorColumnExpressionText must name a column in the data source definition, or
            ' reading CodeDataType fails.
            Dim DenomColDataType As Type = FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(RepDS.DataSourceDefinition.FindByColumnName(ColRow.DenominatorColumnExpressionText).CodeDataType)
            Dim Suffix As String = ""
            ' Summary reports are not expected here. Debug.Fail only stops debug builds, and the
            ' SQL is still produced either way.
            Select Case RepDS.ReportRow.ReportTypeID
                Case ReportType.Aggregated
                    Dim IsSummaryReport As Boolean? = RepDS.ReportRow.ReportTypeID = ReportType.Aggregated
                    Debug.Fail("GetReportColumnPercentSQL - ReportType of Summary")
                Case Else
                    'Nothing to do
            End Select

            If IncludeSuffix Then
                ' A Sum denominator gives "_SUM". Only the non-aggregate branch appends this to
                ' the column name; the aggregate branch passes IncludeSuffix to the formatter
                ' instead.
                Suffix = "_" & ColRow.DenominatorColumnAggregationTypeID.ToString.ToUpper
            End If

            If AggFunc Then

                Dim ColumnAggregationTypeID As String = GetAggregateFunction(ColRow.DenominatorColumnAggregationTypeID, DataFilteringType.SQLServer_Database)

                ' This refers to the column named after the caption plus "__Denominator", e.g.
                ' Sales__Denominator, which must exist in the query this expression runs against.
                Dim FormattedColumnName As String = FormatColumnValueForAggregateFunctionInner(ColRow.DenominatorColumnAggregationTypeID, ColRow.Caption & "__Denominator", True, DenomColDataType, ColRow, IncludeSuffix)
                Text = ColumnAggregationTypeID & "(" & FormattedColumnName & ")"
            ElseIf ColRow.DenominatorColumnAggregationTypeID = AggregateFunction.Count OrElse ColRow.DenominatorColumnAggregationTypeID = AggregateFunction.CountDistinct Then
                Text = "1"
            Else
                Text = FormatColumnValueForAggregateFunctionInner(ColRow.DenominatorColumnAggregationTypeID, ColRow.Caption & "__Denominator" & Suffix, True, DenomColDataType, ColRow, False)
            End If
            Return Text
        End Function

        ''' <summary>Calculates the percentage of a report column definition.  The numerator is the <see cref="FENSALIXDataViewDataSet.FENSALIX_DataView_ColumnRow"/> in the report.  The 
        ''' default denomanator is the current FENSALIXDataView_ColumnRow.  If displaying it as a percentage then the value is multiplied by 100. Prior to dividing the
        ''' numerator and denominator, they are both cast as DECIMAL(19,2) which ensures that we don't lose any precision.  If 
        ''' <see cref="FENSALIX_Report_ColumnRow.TreatDivideByZeroAs0"/> we use a CASE statement to ensure the denominator will not be 0.  If true 
        ''' return 100 instead of treating the column value that line as invalid and not including it in the total row.  
        ''' If <see cref="FENSALIX_Report_ColumnRow.TreatDivideByZeroAs0"/> is False, the result of the expression 
        ''' is 0 when the denominator is 0.</summary>
        ''' <param name="Col">The column to be reported on.  If <see cref="FENSALIXReportDataSet.FENSALIX_Report_ColumnRow.DisplayValuesAsPercentages"/>
        ''' is False then this column contains the calculated percentage.
        ''' <para>The column is based on the combination of either <see cref="FENSALIX_Report_ColumnRow.ColumnExpressionText"/> or a user-defined field which is based 
        ''' on an underlying expression or <see cref="FENSALIX_Report_ColumnRow.ColumnEntityReferenceFieldID"/> combined with <see cref="FENSALIX_Report_ColumnRow.ColumnFieldName"/>.</para>
        ''' <para><see cref="FENSALIX_Report_ColumnRow.DenominatorColumnExpressionText"/> is the alternative for a userdefined field.</para></param>
        ''' <param name="AggFunc">Based if this should not be combined with <see cref="FENSALIX_Report_ColumnRow.ColumnAggregationTypeID"/>, like Sum, Max, Avg, etc.</param>
        ''' <param name="IncludeSuffix">If we should include the <see cref="FENSALIX_Report_ColumnRow.ColumnTotalAggregationTypeID"/> as part of the column name
        ''' (<code>"_&lt;<see cref="FENSALIX_Report_ColumnRow.ColumnTotalAggregationTypeID"/>&gt;"</code>) or not.</param>
        ''' <param name="ReferToDataSourceColumn">If this column is referencing the datasource column or if numerator is doing an aggregate percent as in 
        ''' <see cref="DisplayValuesAsPercentages_Enum.AggregatePercent_Agg"/> or <see cref="DisplayValuesAsPercentages_Enum.AggregatePercent_NoAgg"/></param>
        ''' <returns></returns>
        Public Function GetReportColumnPercentSQL_Numerator(ByVal Col As ICCCAvailableColumn, ByVal AggFunc As Boolean, ByVal IncludeSuffix As Boolean, ByVal ReferToDataSourceColumn As Boolean) As String
            Dim ColRow As FENSALIX_Report_ColumnRow = TryCast(Col, FENSALIX_Report_ColumnRow)
            Dim RepDS As FENSALIXReportDataSet = TryCast(ColRow.Table.DataSet, FENSALIXReportDataSet)

            Dim Text As String

            Dim TreatDivideByZeroAs0 As Boolean = CBool(If(ColRow.TreatDivideByZeroAs0, False))
            ' ColumnExpressionText must name a column in the data source definition, or the data
            ' type lookup fails.
            Dim NumColDataType As Type = FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(RepDS.DataSourceDefinition.FindByColumnName(ColRow.ColumnExpressionText).CodeDataType)
            Select Case RepDS.ReportRow.ReportTypeID
                Case ReportType.Aggregated
                    Dim IsSummaryReport As Boolean? = RepDS.ReportRow.ReportTypeID = ReportType.Aggregated
                    Debug.Fail("GetReportColumnPercentSQL - ReportType of Summary")
                Case Else
                    'Nothing to do
            End Select

            If IncludeSuffix Then
                Dim Suffix = "_" & ColRow.ColumnTotalAggregationTypeID.ToString.ToUpper
            End If

            If AggFunc Then

                Dim ColumnAggregationTypeID As String = GetAggregateFunction(ColRow.ColumnAggregationTypeID, DataFilteringType.SQLServer_Database)

                Dim FormattedColumnName As String = FormatColumnValueForAggregateFunctionInner(ColRow.ColumnAggregationTypeID, ColRow.Caption & "__Numerator", True, NumColDataType, ColRow, IncludeSuffix)
                Text = ColumnAggregationTypeID & "(" & FormattedColumnName & ")"
            ElseIf ColRow.ColumnTotalAggregationTypeID = AggregateFunction.Count OrElse ColRow.ColumnTotalAggregationTypeID = AggregateFunction.CountDistinct Then
                Text = "1"
            ElseIf ColRow.ColumnAggregationTypeID = AggregateFunction.Count Then
                Text = "1"
            Else
                ' Unlike the denominator, this plain reference does not go through
                ' FormatColumnValueForAggregateFunctionInner and never carries a suffix.
                Text = SQLLanguageFormatter.FormatDBObjectName(ColRow.Caption & "__Numerator")
            End If
            Return Text
        End Function

        ''' <summary>Calculates the percentage of a report column definition.  The numerator is the <see cref="FENSALIXDataViewDataSet.FENSALIX_DataView_ColumnRow"/> in the report.  The 
        ''' default denomanator is the current FENSALIXDataView_ColumnRow.  If displaying it as a percentage then the value is multiplied by 100. Prior to dividing the
        ''' numerator and denominator, they are both cast as DECIMAL(19,2) which ensures that we don't lose any precision.  If 
        ''' <see cref="FENSALIX_Report_ColumnRow.TreatDivideByZeroAs0"/> we use a CASE statement to ensure the denominator will not be 0.  If true 
        ''' return 100 instead of treating the column value that line as invalid and not including it in the total row.  
        ''' If <see cref="FENSALIX_Report_ColumnRow.TreatDivideByZeroAs0"/> is False, the result of the expression 
        ''' is 0 when the denominator is 0.</summary>
        ''' <param name="Col">The column to be reported on.  If <see cref="FENSALIXReportDataSet.FENSALIX_Report_ColumnRow.DisplayValuesAsPercentages"/>
        ''' is False then this column contains the calculated percentage.
        ''' <para>The column is based on the combination of either <see cref="FENSALIX_Report_ColumnRow.ColumnExpressionText"/> or a user-defined field which is based 
        ''' on an underlying expression or <see cref="FENSALIX_Report_ColumnRow.ColumnEntityReferenceFieldID"/> combined with <see cref="FENSALIX_Report_ColumnRow.ColumnFieldName"/>.</para>
        ''' <para><see cref="FENSALIX_Report_ColumnRow.DenominatorColumnExpressionText"/> is the alternative for a userdefined field.</para></param>
        ''' <param name="AggFunc">Based if this should not be combined with <see cref="FENSALIX_Report_ColumnRow.ColumnAggregationTypeID"/>, like Sum, Max, Avg, etc.</param>
        ''' <param name="IncludeSuffix">If we should include the <see cref="FENSALIX_Report_ColumnRow.ColumnTotalAggregationTypeID"/> as part of the column name
        ''' (<code>"_&lt;<see cref="FENSALIX_Report_ColumnRow.ColumnTotalAggregationTypeID"/>&gt;"</code>) or not.</param>
        ''' <returns></returns>
        Public Function GetReportColumnPercentSQL(ByVal Col As ICCCAvailableColumn, ByVal AggFunc As Boolean, ByVal IncludeSuffix As Boolean) As String
            'If this is true, we want our calculations to be multiplied by 100 to show percentages
            Dim DisplayAsPercentage As Boolean = True
            ' Col must be a FENSALIX_Report_ColumnRow in a FENSALIXReportDataSet. Otherwise a cast
            ' yields Nothing and the next member access throws.
            Dim ColRow As FENSALIX_Report_ColumnRow = TryCast(Col, FENSALIX_Report_ColumnRow)
            Dim RepDS As FENSALIXReportDataSet = TryCast(ColRow.Table.DataSet, FENSALIXReportDataSet)
            Dim TreatDivideByZeroAs0 As Boolean = CBool(If(ColRow.TreatDivideByZeroAs0, False))
            Dim NumeratorSQL As String = Me.GetReportColumnPercentSQL_Numerator(Col, AggFunc, IncludeSuffix, False)
            Dim DenominatorSQL As String = Me.GetReportColumnPercentSQL_Denominator(Col, AggFunc, IncludeSuffix)
            ' Output shape: CASE WHEN CAST(den AS DECIMAL(19,2)) = 0 THEN x ELSE CAST(CAST(num AS
            ' DECIMAL(19,2))/CAST(den AS DECIMAL(19,2)) * 100 AS DECIMAL(19,2)) END. The
            ' denominator SQL appears twice. Example: numerator 3 and denominator 8 give 37.50,
            ' while denominator 0 gives 100 with TreatDivideByZeroAs0 and 0 without it.
            Dim Sql As New StringBuilder

            'If we are to treat dividing by 0 as a 0, we want to make sure that Denominator CAN equal zero but we don't divide by 0
            Sql.Append("CASE ")
            'the Denominator will always be an aggregate, so we always want to check to see if it equals 0, No condition needed
            'Always cast the 0 to make sure it is the datatype being compared to, regardless of what we're calculating
            Sql.Append("WHEN ").Append("CAST(").Append(DenominatorSQL).Append(" AS DECIMAL(19,2))").Append(" = 0").Append(" THEN ")
            If TreatDivideByZeroAs0 Then
                'If we are treating as 0, then we return the full percentage
                If DisplayAsPercentage Then
                    Sql.Append("100")
                Else
                    Sql.Append("1")
                End If
                'Else, we are not treating as a 0, so we return 0
            Else
                Sql.Append("0")
            End If
            Sql.Append(" ELSE ")
            'Here IncludeSuffix is false because the Numerator and Denominator columns should be noting that they are denominators (__InfoCount)
            'And the percentage should be noting the total (__TotalPercent) 
            Sql.Append("CAST(")
            'We should always be casting to a Decimal, not checking data types of values.  Always cast to a Decimal
            'Since we are in the ELSE clause, we've already (by default) tested that the denominator is NOT 0.  So we should divide the two numbers
            Sql.Append("CAST(").Append(NumeratorSQL).Append(" AS DECIMAL(19,2)").Append(")")
            ' Dividing two DECIMAL(19,2) values in SQL Server keeps at least six decimal places,
            ' so the digits survive the multiplication by 100.
            Sql.Append("/")
            Sql.Append("CAST(").Append(DenominatorSQL).Append(" AS DECIMAL(19,2)").Append(")")
            If DisplayAsPercentage Then
                Sql.Append(" * 100")
            End If
            ' The outer cast rounds the scaled quotient to two places, so 1 out of 3 gives 33.33.
            Sql.Append(" AS DECIMAL(19,2)").Append(")")
            Sql.Append(" END")

            Return Sql.ToString
        End Function

        Public Overridable Function GetObjectNameWithDatabaseName_Offline(strObjectName As String, ByVal DataSourceDefinition As FENSALIXDataSourceDataSet, ByVal AlwaysIncludeSchema As Boolean) As String
            Dim DBInfo As FENSALIXDatabaseConnectInfo = FENSALIXDatabaseConnectInfoList.FindOfflineDatabaseConnectInfo(DataSourceDefinition)
            ' This is the fallback logical name when no offline connect info exists. If it is not
            ' a known logical name either, it is used as a physical name with the suffix.
            Dim LogicalNameOfDBDataWillComeFrom As String = "FENSALIXOffline"
            If DBInfo IsNot Nothing Then
                LogicalNameOfDBDataWillComeFrom = DBInfo.LogicalDatabaseName
            End If

            ' Passing Nothing for the DBInfo makes the database come from this logical name alone.
            Return GetObjectNameWithDatabaseName(strObjectName, LogicalNameOfDBDataWillComeFrom, AlwaysIncludeSchema, Nothing)
        End Function
        Public Function GetObjectNameWithDatabaseName_Offline(strObjectName As String, ByVal DataSourceDefinition As FENSALIXDataSourceDataSet) As String
            ' The two-argument form always includes the schema.
            Return Me.GetObjectNameWithDatabaseName_Offline(strObjectName, DataSourceDefinition, True)
        End Function

        ''' <summary>Builds the name of the data source (table, view, or stored procedure name) based on the 
        ''' specified FENSALIXDataSource record.</summary>
        ''' <param name="DataSourceDefinition">The current DataSource</param>
        ''' <returns>DataSourceDefinition.DataSourceRow.DataSourceName</returns>
        ''' <remarks></remarks>
        Public Overridable Function GetDBObjectName(ByVal DataSourceDefinition As FENSALIXDataSourceDataSet, ByVal UseOfflineData As Boolean, ByVal DBInfoDataWillComeFrom As FENSALIXDatabaseConnectInfo) As String
            FENSALIXCheck.CheckNotNothing(DataSourceDefinition, "DataSourceDefinition")

            Dim DataSourceRow As FENSALIX_DataSourceRow = DataSourceDefinition.DataSourceRow

            Dim Name As String
            If UseOfflineData Then
                ' Offline data uses the offline object name, so DataSourceName is required only in
                ' the online branch.
                Dim DBObjectName As String = DataSourceDefinition.GetOfflineDBObjectName


                Dim DBInfo As FENSALIXDatabaseConnectInfo = FENSALIXDatabaseConnectInfoList.FindOfflineDatabaseConnectInfo(DataSourceDefinition)
                Dim LogicalNameOfDBDataWillComeFrom As String = "FENSALIXOffline"
                If DBInfo IsNot Nothing Then
                    LogicalNameOfDBDataWillComeFrom = DBInfo.LogicalDatabaseName
                End If

                ' A DBInfoDataWillComeFrom that is not Nothing is used as-is downstream and
                ' overrides the offline logical name. The offline connect info is looked up by
                ' name only when no DBInfo is passed.
                Name = GetObjectNameWithDatabaseName(DBObjectName, LogicalNameOfDBDataWillComeFrom, True, DBInfoDataWillComeFrom)
            Else
                FENSALIXCheck.CheckNotBlank(DataSourceRow.DataSourceName, "DataSourceName")

                Dim LogicalNameOfDBDataWillComeFrom As String = Nothing
                ' Online precedence is the passed DBInfo's logical name, then its physical name,
                ' then the data source row's DatabaseName. If all are blank, the default database
                ' is chosen downstream.
                If DBInfoDataWillComeFrom IsNot Nothing Then
                    LogicalNameOfDBDataWillComeFrom = DBInfoDataWillComeFrom.LogicalDatabaseName
                    If Len(LogicalNameOfDBDataWillComeFrom) = 0 Then
                        LogicalNameOfDBDataWillComeFrom = DBInfoDataWillComeFrom.PhysicalDatabaseName
                    End If
                End If
                If Len(LogicalNameOfDBDataWillComeFrom) = 0 AndAlso Len(DataSourceDefinition.DataSourceRow.DatabaseName) > 0 Then
                    LogicalNameOfDBDataWillComeFrom = DataSourceDefinition.DataSourceRow.DatabaseName
                End If


                ' Online names pass False, so a schema is added only when a server prefix forces
                ' it.
                Name = GetObjectNameWithDatabaseName(DataSourceRow.DataSourceName, LogicalNameOfDBDataWillComeFrom, False, DBInfoDataWillComeFrom)
            End If

            If Name.IndexOf("(") >= 0 Then
                'This is a tablefunction called as a table
            End If
            Return Name

        End Function

        ''' <summary>Builds a fully qualified database object name based on the physical database name, an object name, and how much
        ''' of the object name can be normalized.</summary>
        ''' <param name="DBObjectName">The object name to qualify.</param>
        ''' <param name="LogicalNameOfDBDataWillComeFrom">The name of the logical database as specified in the environment config data.
        ''' This needs to be converted to the PhysicalDBName and then will be added to the DBObjectName.
        ''' <para>A value of "*" will indicate the current database</para></param>
        ''' <param name="AlwaysIncludeSchema">Indicates if a schema (user) is needed based on SQL2005 rules.</param>
        ''' <param name="DBInfoDataWillComeFrom">The databasename to qualify vs the logicalnameOfDBDataWillComeFrom.
        ''' This is used to specify a database explicitly.</param>
        ''' <remarks>If the LogicalDBName isn't found as a configured database, then it'll be check against
        ''' the predefined variables setting.  If none are found, then we'll add the DBSuffix to the 
        ''' logicalDBName for the query
        ''' <para>If AlwaysIncludeSchema is true, then a schema is ALWAYS added.  If it's false then
        ''' the schema will be added only if the two database names are different.  For the "dbo" and "db_datareader"
        ''' schema type databases, they are always the same, so the schema can be left off.</para>
        ''' <para>This ensures that we were passing out a string to the calling routine of whatever syntax it needs.
        ''' We may be returning [databasename].[dbo].[table] or  [server].[databasename].dbo.[table] or [databasename].[schema].[table]</para></remarks>
        Public Overridable Function GetObjectNameWithDatabaseName(ByVal DBObjectName As String, _
                                                                  ByVal LogicalNameOfDBDataWillComeFrom As String, _
                                                                  ByVal AlwaysIncludeSchema As Boolean, _
                                                                  ByVal DBInfoDataWillComeFrom As FENSALIXDatabaseConnectInfo _
                                                                  ) As String
            Return GetObjectNameWithDatabaseNameAndServerName(DBObjectName, LogicalNameOfDBDataWillComeFrom, Nothing, AlwaysIncludeSchema, DBInfoDataWillComeFrom)
        End Function

        ''' <summary>Builds a fully qualified database object name based on the physical database name, an object name, and how much
        ''' of the object name can be normalized.</summary>
        ''' <param name="DBObjectName">The object name to qualify.</param>
        ''' <param name="LogicalNameOfDBDataWillComeFrom">The name of the logical database as specified in the environment config data.
        ''' This needs to be converted to the PhysicalDBName and then will be added to the DBObjectName.
        ''' <para>A value of "*" will indicate the current database</para></param>
        ''' <param name="LogicalNameOfDBQueryWillBeExecutedUsing">The name of the logical (or physical database) as specified in the environment config data.
        ''' Used to help determine the server name portion this database call
        ''' <para>A value of "*" will indicate the current database</para></param>
        ''' <param name="AlwaysIncludeSchema">Indicates if a schema (user) is needed based on SQL2005 rules.</param>
        ''' <param name="DBInfoDataWillComeFrom">The databasename to qualify vs the logicalnameOfDBDataWillComeFrom.
        ''' This is used to specify a database explicitly.</param>
        ''' <remarks>If the LogicalDBName isn't found as a configured database, then it'll be check against
        ''' the predefined variables setting.  If none are found, then we'll add the DBSuffix to the 
        ''' logicalDBName for the query
        ''' <para>If AlwaysIncludeSchema is true, then a schema is ALWAYS added.  If it's false then
        ''' the schema will be added only if the two database names are different.  For the "dbo" and "db_datareader"
        ''' schema type databases, they are always the same, so the schema can be left off.</para>
        ''' <para>This ensures that we were passing out a string to the calling routine of whatever syntax it needs.
        ''' We may be returning [databasename].[dbo].[table] or  [server].[databasename].dbo.[table] or [databasename].[schema].[table]</para></remarks>
        Public Overridable Function GetObjectNameWithDatabaseNameAndServerName(ByVal DBObjectName As String, _
                                                                  ByVal LogicalNameOfDBDataWillComeFrom As String, _
                                                                  ByVal LogicalNameOfDBQueryWillBeExecutedUsing As String, _
                                                                  ByVal AlwaysIncludeSchema As Boolean, _
                                                                  ByVal DBInfoDataWillComeFrom As FENSALIXDatabaseConnectInfo _
                                                                  ) As String
            ' DBObjectName must not be Nothing. A name starting with "(" is returned as given,
            ' with no database qualifier and no formatting.
            If DBObjectName.StartsWith("(") Then
                'This is specified to be a table returned from a table function.  Referencing a specified table
                'never / ever needs a database name (or schema name) in front of it.
                Return DBObjectName
            End If

            ' AlwaysIncludeSchema goes ByRef and can come back True when a server name is
            ' prefixed. The separator below must therefore be chosen after this call, not before
            ' it.
            Dim DBName As String = GetDatabaseNameAndServerName(AlwaysIncludeSchema, LogicalNameOfDBDataWillComeFrom, LogicalNameOfDBQueryWillBeExecutedUsing, DBInfoDataWillComeFrom)
            ' With no database part, only the object name is formatted, and the connection's
            ' current database resolves it.
            If Len(DBName) = 0 Then
                Return m_SQLFormatter.FormatDBObjectName(DBObjectName)
            Else
                Dim sb As New System.Text.StringBuilder
                sb.Append(DBName)
                If AlwaysIncludeSchema Then
                    sb.Append(m_SQLFormatter.BetweenDBAndTableIncludingSchema)
                Else
                    sb.Append(m_SQLFormatter.BetweenDBAndTableNotIncludingSchema)
                End If
                sb.Append(m_SQLFormatter.FormatDBObjectName(DBObjectName))
                Return sb.ToString
            End If

        End Function

        ''' <summary>Gets the Database (and server) portion of an object name (and determines if we need
        ''' a schema name)</summary>
        ''' <param name="AlwaysIncludeSchema">May be updated based on whether a schema name is necessary.</param>
        ''' <param name="LogicalNameOfDBDataWillComeFrom">The name of the logical database as specified in the environment config data.
        ''' This will have a value if we're trying to query data on a different server</param>
        ''' <param name="LogicalNameOfDBQueryWillBeExecutedUsing">The name of the logical (or physical database) as specified in the environment config data.
        ''' Used to help determine the server name portion this database call</param>
        ''' <param name="DBInfoDataWillComeFrom">The database that data will come from.</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Function GetDatabaseNameAndServerName(ByRef AlwaysIncludeSchema As Boolean, _
                                                                 ByVal LogicalNameOfDBDataWillComeFrom As String, _
                                                                 ByVal LogicalNameOfDBQueryWillBeExecutedUsing As String, _
                                                                 ByVal DBInfoDataWillComeFrom As FENSALIXDatabaseConnectInfo) As String
            Dim DBInfoQueryWillBeExecutedUsing As FENSALIXDatabaseConnectInfo = Nothing
            ' When no executing database is given, the current database stands in. If there is no
            ' current database either, the name stays blank and the server prefix check below is
            ' skipped.
            If Len(LogicalNameOfDBQueryWillBeExecutedUsing) = 0 AndAlso FENSALIXDatabaseConnectInfo.CurrentDBInfo IsNot Nothing Then
                LogicalNameOfDBQueryWillBeExecutedUsing = FENSALIXDatabaseConnectInfo.CurrentDBInfo.LogicalDatabaseName
            End If


            Dim FormatedReturnDBName As String = ""
            ' An empty logical name and no DBInfo mean the default database. If that is Nothing
            ' too, an empty string is returned and the caller leaves the object name unqualified.
            If Len(LogicalNameOfDBDataWillComeFrom) = 0 AndAlso DBInfoDataWillComeFrom Is Nothing Then
                DBInfoDataWillComeFrom = FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo
                If DBInfoDataWillComeFrom IsNot Nothing Then
                    FormatedReturnDBName = Me.FormatDBInfoDatabaseNameWithSuffix(DBInfoDataWillComeFrom)
                End If
            ElseIf LogicalNameOfDBDataWillComeFrom = "*" AndAlso DBInfoDataWillComeFrom Is Nothing Then
                DBInfoDataWillComeFrom = FENSALIXDatabaseConnectInfo.CurrentDBInfo
                If DBInfoDataWillComeFrom IsNot Nothing Then
                    FormatedReturnDBName = Me.FormatDBInfoDatabaseNameWithSuffix(DBInfoDataWillComeFrom)
                End If
            Else
                If DBInfoDataWillComeFrom Is Nothing Then
                    DBInfoDataWillComeFrom = FENSALIXDatabaseConnectInfoList.FindDatabaseConnectInfo(LogicalNameOfDBDataWillComeFrom)
                End If

                If DBInfoDataWillComeFrom IsNot Nothing Then
                    'When the logicalDBName (who to call) is NOT on the same server 
                    'as the DB we are calling from, add the server name before server and DB.
                    'The server name will be whatever the servername is (probably a linked server).
                    'We are NOT making that call.  We are ALWAYS calling with a stored proc on
                    'this actual server.  We just need to pass to that proc the name of the
                    'server that the data is on. 
                    'Example: [LinkedServer].[clientdata].[dbo].[arTranHT]
                    FormatedReturnDBName = Me.FormatDBInfoDatabaseNameWithSuffix(DBInfoDataWillComeFrom)
                    ' A server prefix is considered only when the executing database's logical
                    ' name differs from the source's, ignoring case. The same logical name never
                    ' yields a server-qualified name.
                    If Len(LogicalNameOfDBQueryWillBeExecutedUsing) > 0 _
                     AndAlso Not String.Equals(LogicalNameOfDBQueryWillBeExecutedUsing, DBInfoDataWillComeFrom.LogicalDatabaseName, StringComparison.OrdinalIgnoreCase) Then
                        ' This variable starts as Nothing, so the lookup always runs on this path.
                        If DBInfoQueryWillBeExecutedUsing Is Nothing Then
                            DBInfoQueryWillBeExecutedUsing = FENSALIXDatabaseConnectInfoList.FindDatabaseConnectInfo(LogicalNameOfDBQueryWillBeExecutedUsing)
                        End If
                        ' DefaultDatabaseDBInfo is dereferenced here, so it must be set whenever
                        ' the source and executing databases differ by name. A source server of
                        ' "(local)" never gets a server prefix, even when the server checks
                        ' differ.
                        If (Not FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo.GetIsForSameServer(DBInfoDataWillComeFrom) OrElse Not DBInfoDataWillComeFrom.GetIsForSameServer(DBInfoQueryWillBeExecutedUsing)) _
                         AndAlso Not String.Equals(DBInfoDataWillComeFrom.ServerName, "(local)", StringComparison.OrdinalIgnoreCase) Then
                            'If the DB we are calling into is NOT built on the same server as the DB we are querying from then the data is
                            'on a different machine
                            FormatedReturnDBName = Me.m_SQLFormatter.FormatDBObjectName(DBInfoDataWillComeFrom.ServerName) & "." & FormatedReturnDBName
                            ' The server-qualified name is written with a schema part. The flag is
                            ' raised so the caller picks the schema-including separator.
                            AlwaysIncludeSchema = True
                        End If
                    End If
                Else
                    ' A logical name not found in the connect info list is used as a physical name
                    ' with the suffix added. Only the message store name is redirected to the
                    ' default database first.
                    If LogicalNameOfDBDataWillComeFrom = "CCCMessageStore" Then
                        DBInfoDataWillComeFrom = FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo
                        If DBInfoDataWillComeFrom IsNot Nothing Then
                            FormatedReturnDBName = Me.FormatDBInfoDatabaseNameWithSuffix(DBInfoDataWillComeFrom)
                        Else
                            FormatedReturnDBName = Me.FormatPhysicalDatabaseNameWithSuffix(LogicalNameOfDBDataWillComeFrom)
                        End If
                    Else
                        FormatedReturnDBName = Me.FormatPhysicalDatabaseNameWithSuffix(LogicalNameOfDBDataWillComeFrom)
                    End If
                End If
            End If
            ' Every non-empty result has already gone through FormatDBObjectName, so the caller
            ' appends it without formatting it again.
            Return FormatedReturnDBName
        End Function

        Public Overridable Function FormatDBInfoDatabaseNameWithSuffix(ByVal DBInfo As FENSALIXDatabaseConnectInfo) As String
            ' DBSuffix is applied before formatting. Reassigning the ByVal parameter leaves the
            ' caller's variable unchanged.
            DBInfo = FENSALIXDatabaseConnectInfo.GetAPIDBInfoWithDBSuffix(DBInfo, Me.DBSuffix)
            Return Me.m_SQLFormatter.FormatDBObjectName(DBInfo.PhysicalDatabaseName)
        End Function
        Public Overridable Function FormatPhysicalDatabaseNameWithSuffix(ByVal PhysicalDatabaseName As String) As String
            PhysicalDatabaseName = FENSALIXDatabaseConnectInfo.GetAPIDBInfoNameWithDBSuffix(PhysicalDatabaseName, Me.DBSuffix, Nothing)
            Return Me.m_SQLFormatter.FormatDBObjectName(PhysicalDatabaseName)
        End Function

        Public Overridable Function GetDBObjectAlias(ByVal DataSourceDefinition As FENSALIXDataSourceDataSet) As String
            Return Me.m_SQLFormatter.GetDBObjectAlias(DataSourceDefinition)
        End Function

        Public Shared Function GetAggregateFunction(ByVal ColumnAggregationTypeID As AggregateFunction?, ByVal DataFilteringType As DataFilteringType) As String
            Select Case ColumnAggregationTypeID
                ' "GROUP BY" is a clause, not a function. Callers that write Name(column) must
                ' leave GroupByText out, as BuildGrandTotalsQuerySQL does.
                Case AggregateFunction.GroupByText
                    Return "GROUP BY"
                Case AggregateFunction.Sum
                    Return "SUM"
                Case AggregateFunction.Average
                    Return "AVG"
                Case AggregateFunction.Minimum
                    Return "MIN"
                Case AggregateFunction.Maximum
                    Return "MAX"
                Case AggregateFunction.Count
                    Return "COUNT"
                Case AggregateFunction.StandardDeviation
                    Return "STDEV"
                ' SQL Server gets COUNT here and takes the DISTINCT keyword from
                ' GetAggregateFunctionExpression. Only the in-memory filter uses the single
                ' COUNTDISTINCT name.
                Case AggregateFunction.CountDistinct
                    If DataFilteringType = DataFilteringType.ADO_NET_InMemory Then
                        Return "COUNTDISTINCT"
                    Else
                        Return "COUNT"
                    End If
                ' Nothing or any unlisted value gives an empty string rather than an exception.
                Case Else
                    Return ""
            End Select
        End Function

        ''' <summary>Attempts to get an <see cref="AggregateFunction"/> that matches the given
        ''' column aggregation type (i.e. "Group By", "Average", "Standard Deviation").
        ''' </summary>
        ''' <param name="ColumnAggregationType">Used to find the <see cref="AggregateFunction"/></param>
        ''' <returns>The matched <see cref="AggregateFunction"/> or
        ''' Nothing if a match couldn't be found</returns>
        Public Shared Function TryGetAggregateFunctionFromString(ByVal ColumnAggregationType As String) As AggregateFunction?

            ' The input must not be Nothing. Matching ignores case and surrounding spaces, so "
            ' sum " gives Sum. Only these keywords are accepted, not spelled-out names such as
            ' "Average".
            Select Case ColumnAggregationType.ToUpper().Trim()
                Case "GROUP BY"
                    Return AggregateFunction.GroupByText
                Case "SUM"
                    Return AggregateFunction.Sum
                Case "AVG"
                    Return AggregateFunction.Average
                Case "MIN"
                    Return AggregateFunction.Minimum
                Case "MAX"
                    Return AggregateFunction.Maximum
                ' "COUNT" always parses to Count, so the SQL Server text for Count Distinct does
                ' not map back to it. Only "COUNTDISTINCT" gives CountDistinct.
                Case "COUNT"
                    Return AggregateFunction.Count
                Case "STDEV"
                    Return AggregateFunction.StandardDeviation
                Case "COUNTDISTINCT"
                    Return AggregateFunction.CountDistinct
                Case Else
                    Return Nothing
            End Select

        End Function

        ''' <summary>Returns an <see cref="AggregateFunction"/> that matches the given
        ''' column aggregation type (i.e. "Group By", "Average", "Standard Deviation").
        ''' </summary>
        ''' <param name="ColumnAggregationType">Used to find the <see cref="AggregateFunction"/></param>
        ''' <returns>The matched <see cref="AggregateFunction"/></returns>
        ''' <exception cref="FENSALIXBusinessException"></exception>
        Public Shared Function GetAggregateFunctionFromString(ByVal ColumnAggregationType As String) As AggregateFunction

            Dim aggFunc = TryGetAggregateFunctionFromString(ColumnAggregationType)

            If aggFunc.HasValue Then
                Return aggFunc.Value
            Else
                ' Unknown text, including an empty or all-space string, raises a business
                ' exception carrying the text as given.
                Throw New FENSALIXBusinessException(
                         String.Format("Unknown AggregateFunction '{0}'", ColumnAggregationType))
            End If

        End Function

        Public Shared Function GetAggregateFunctionExpression(ByVal ColumnAggregationTypeID As AggregateFunction?, ByVal DataFilteringType As DataFilteringType) As String
            Dim IsCountDistinct As Boolean? = ColumnAggregationTypeID = AggregateFunction.CountDistinct
            ' IsCountDistinct is Nothing when no aggregate is given. That case enters the block
            ' but fails the IsNot Nothing test, so "DISTINCT " is returned only for Count Distinct
            ' against SQL Server.
            If IsCountDistinct OrElse IsCountDistinct Is Nothing Then
                If DataFilteringType = EvlaVan.TorbeRel.VallaDor.DataFilteringType.SQLServer_Database AndAlso IsCountDistinct IsNot Nothing Then
                    ' The trailing space keeps the keyword apart from the column value written
                    ' after it.
                    Return "DISTINCT "
                End If
                Return ""
            Else
                Return ""
            End If
        End Function

        ''' <summary>Adds a COUNT(*) As _RecordCount to the front of the builtQuery (from 
        ''' BuildSelectQuerySQL, adding indents to the original SQL and ending with the As table name
        ''' for the from part of hte statement.</summary>
        ''' <returns></returns>
        Public Overridable Function BuildGrandTotalsQuerySQL(ByVal Table As FENSALIXDataTable, _
                                                             ByVal v As FENSALIXDataViewDataSet, _
                                                             ByVal DBInfoDataWillComeFrom As FENSALIXDatabaseConnectInfo, _
                                                             ByVal DBInfoQueryWillBeExecutedUsing As FENSALIXDatabaseConnectInfo, _
                                                             ByVal AggregateLevelCollapsedByDefault As Boolean?, _
                                                             ByVal ParentAggregateToggleValues As List(Of String) _
                                                         ) As String
            Dim Sql As New StringBuilder
            Dim newV As FENSALIXDataViewDataSet = v.Copy
            ' The built query is wrapped below as a derived table. SQL Server rejects ORDER BY
            ' there unless TOP, OFFSET or FOR XML is present, and order cannot change a count.
            newV.IgnoreSortOrder = True
            newV.UseLocalCopiesOfValues = v.UseLocalCopiesOfValues

            Dim AggregateQuery As String
            ' Any value, True or False, selects the group query. That path adds no total columns,
            ' so the outer SELECT holds only COUNT(*).
            If AggregateLevelCollapsedByDefault IsNot Nothing Then
                'This query is for a group, not the full list.  Need some group level values either summed or counted
                AggregateQuery = BuildSelectQuerySQLWithAggregates(Table, _
                                                                   Table.DataSourceDefinition, _
                                                                   newV, _
                                                                   Table.UseOfflineData, _
                                                                   DBInfoDataWillComeFrom, _
                                                                   DBInfoQueryWillBeExecutedUsing, _
                                                                   Nothing, _
                                                                   Nothing, _
                                                                   AggregateLevelCollapsedByDefault, _
                                                                   ParentAggregateToggleValues _
                                                               )
            Else
                For Each DataViewColumn As FENSALIX_DataView_ColumnRow In newV.Columns.SelectOrdered
                    If DataViewColumn.ColumnTotalAggregationTypeID IsNot Nothing AndAlso DataViewColumn.ColumnTotalAggregationTypeID <> AggregateFunction.GroupByText Then
                        ' Each total starts with ", " because COUNT(*) is inserted ahead of the
                        ' totals after the loop.
                        Sql.Append(", ")
                        Dim AggFunction As AggregateFunction = DataViewColumn.ColumnTotalAggregationTypeID.GetValueOrDefault
                        ' Every totalled view column must exist in Table, since its DataType is
                        ' read right away.
                        Dim FoundColumn As DataColumn = FENSALIXDataSetLibrary.FindColumn(Table, DataViewColumn.DataViewColumnName, True)
                        Dim AggFunctionName As String = GetAggregateFunction(AggFunction, DataFilteringType.SQLServer_Database)
                        Dim AggFunctionExpression As String = GetAggregateFunctionExpression(AggFunction, DataFilteringType.SQLServer_Database)
                        Dim ColumnValue As String = DataViewColumn.DataViewColumnName
                        ColumnValue = FormatColumnValueForAggregateFunctionInner(AggFunction, ColumnValue, True, FoundColumn.DataType, Nothing, False)
                        Dim ColumnAlias As String = SQLLanguageFormatter.FormatDBObjectName(DataViewColumn.DataViewColumnName)
                        ' This writes Name(Distinct Value) AS Alias. The DISTINCT slot is empty
                        ' except for Count Distinct, so a Sum total reads SUM( value) AS alias.
                        Sql.AppendFormat("{0}({2} {1}) AS {3}", AggFunctionName, ColumnValue, AggFunctionExpression, ColumnAlias)
                        ' The outer aggregate refers to the column by name, so the inner query
                        ' must select it even when the view did not.
                        newV.Columns.EnsureColumnIsSelected(False, False, FoundColumn)
                    End If
                Next

                'This query is just the query with the prefixed aggregate columns.
                AggregateQuery = BuildSelectQuerySQL(Table, _
                                                     Table.DataSourceDefinition, _
                                                     newV, _
                                                     Table.UseOfflineData, _
                                                     DBInfoDataWillComeFrom, _
                                                     0, _
                                                     DBInfoQueryWillBeExecutedUsing, _
                                                     Nothing, _
                                                     Nothing)
            End If

            ' If nothing is selected, the inner text starts "select from ", which is not valid
            ' SQL. For example, "select from T" becomes "SELECT * FROM T".
            If AggregateQuery.StartsWith("select from ", StringComparison.OrdinalIgnoreCase) Then
                AggregateQuery = "SELECT * FROM " & AggregateQuery.Substring(Len("select from "))
            End If
            'Add 1 indentation
            AggregateQuery = AggregateQuery.IndentString(1).TrimStart

            ' This is inserted at position 0 after the loop so COUNT(*) leads the select list,
            ' ahead of the ", "-prefixed totals.
            Sql.Insert(0, "SELECT COUNT(*) As " & m_SQLFormatter.FormatDBObjectName("_RecordCount"))
            Sql.AppendLine()
            Sql.AppendLine("FROM")
            Sql.Append("(")
            Sql.Append(AggregateQuery)
            ' SQL Server requires an alias on a derived table.
            Sql.Append(") AS " & m_SQLFormatter.FormatDBObjectName("_AggregateCalcTable"))

            Return Sql.ToString()

        End Function


    End Class

End Namespace

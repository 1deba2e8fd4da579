Option Strict Off
Option Explicit On

Imports System.Data.Common
Imports System.Data.SqlClient

''' <summary>
''' The table adapters that read FENSALIXDatabaseSchemaDataSet from a database's own catalogue:
''' INFORMATION_SCHEMA on SQL Server, and information_schema of the connection's current
''' database where the connection is a MySQL one (MySQL or MariaDB). The caller sets Connection;
''' a table name may hold the SQL wildcard %.
''' </summary>
Namespace FENSALIXDatabaseSchemaDataSetTableAdapters

    ''' <summary>
    ''' What the schema adapters share: the connection, the choice of SQL by provider and the fill.
    ''' </summary>
    Public MustInherit Class FENSALIXSchemaTableAdapterBase
        Inherits Global.System.ComponentModel.Component

        ''' <summary>
        ''' The connection the adapter reads through; opened and closed by each fill when it is
        ''' closed.
        ''' </summary>
        Public Property Connection As DbConnection

        ''' <summary>
        ''' When set (the default), the table is cleared before it is filled.
        ''' </summary>
        Public Property ClearBeforeFill As Boolean = True

        ''' <summary>
        ''' True where the connection is a MySQL one; the provider is told by the connection's
        ''' type name, as FENSALIXDataObjectFactory does.
        ''' </summary>
        Protected ReadOnly Property IsMySQL As Boolean
            Get
                Return Connection IsNot Nothing AndAlso String.Equals(Connection.GetType().Name, "MySqlConnection", StringComparison.OrdinalIgnoreCase)
            End Get
        End Property

        Protected Function CreateCommand(ByVal CommandText As String, ByVal TableName As String) As DbCommand
            If Connection Is Nothing Then Throw New InvalidOperationException("The Connection of " & Me.GetType().Name & " is not set.")
            Dim cmd As DbCommand = Connection.CreateCommand()
            cmd.CommandText = CommandText
            cmd.CommandType = Global.System.Data.CommandType.Text
            If TableName IsNot Nothing Then
                Dim prm As DbParameter = cmd.CreateParameter()
                prm.ParameterName = "@TableName"
                prm.DbType = DbType.String
                prm.Value = TableName
                cmd.Parameters.Add(prm)
            End If
            Return cmd
        End Function

        Private Function CreateDataAdapter() As DbDataAdapter
            If IsMySQL Then
                Return TryCast(Activator.CreateInstance("MySql.Data", "MySql.Data.MySqlClient.MySqlDataAdapter").Unwrap(), DbDataAdapter)
            End If
            Return New SqlDataAdapter()
        End Function

        ''' <summary>
        ''' Runs the SQL with the table name as its @TableName parameter and fills the table with
        ''' the rows it returns. Returns the number of rows read.
        ''' </summary>
        Protected Function FillTable(ByVal dataTable As DataTable, ByVal CommandText As String, ByVal TableName As String) As Integer
            If Me.ClearBeforeFill Then dataTable.Clear()
            Using cmd As DbCommand = CreateCommand(CommandText, TableName)
                Using da As DbDataAdapter = CreateDataAdapter()
                    da.SelectCommand = cmd
                    Return da.Fill(dataTable)
                End Using
            End Using
        End Function

        ''' <summary>
        ''' The SQL CASE that gives the .NET type name of a column from its database type name.
        ''' </summary>
        Protected Shared Function CodeDataTypeCase(ByVal DataTypeExpression As String, ByVal Mappings As String(,)) As String
            Dim sb As New System.Text.StringBuilder("CASE " & DataTypeExpression)
            For i As Integer = 0 To Mappings.GetLength(0) - 1
                sb.Append(" WHEN '").Append(Mappings(i, 0)).Append("' THEN '").Append(Mappings(i, 1)).Append("'")
            Next
            sb.Append(" ELSE '' END")
            Return sb.ToString()
        End Function

        Protected Shared ReadOnly SQLServerTypes As String(,) = {
            {"image", "System.Byte()"}, {"varbinary", "System.Byte()"}, {"binary", "System.Byte()"}, {"timestamp", "System.Byte()"}, {"rowversion", "System.Byte()"},
            {"uniqueidentifier", "System.Guid"}, {"tinyint", "System.Byte"}, {"smallint", "System.Int16"}, {"int", "System.Int32"}, {"bigint", "System.Int64"},
            {"smalldatetime", "System.DateTime"}, {"datetime", "System.DateTime"}, {"date", "System.DateTime"}, {"datetime2", "System.DateTime"},
            {"time", "System.TimeSpan"}, {"datetimeoffset", "System.DateTimeOffset"},
            {"real", "System.Single"}, {"float", "System.Double"}, {"smallmoney", "System.Decimal"}, {"money", "System.Decimal"}, {"decimal", "System.Decimal"}, {"numeric", "System.Decimal"},
            {"sql_variant", "System.Object"}, {"text", "System.String"}, {"ntext", "System.String"}, {"char", "System.String"}, {"nchar", "System.String"},
            {"varchar", "System.String"}, {"nvarchar", "System.String"}, {"xml", "System.String"}, {"bit", "System.Boolean"}}

        ''' <summary>
        ''' MySQL types by COLUMN_TYPE first (a Guid is held as char(38), a flag may be tinyint(1)),
        ''' then by DATA_TYPE.
        ''' </summary>
        Protected Shared ReadOnly MySQLColumnTypes As String(,) = {
            {"char(38)", "System.Guid"}, {"char(36)", "System.Guid"}, {"tinyint(1)", "System.Boolean"}, {"bit(1)", "System.Boolean"}}
        Protected Shared ReadOnly MySQLTypes As String(,) = {
            {"tinyblob", "System.Byte()"}, {"blob", "System.Byte()"}, {"mediumblob", "System.Byte()"}, {"longblob", "System.Byte()"}, {"binary", "System.Byte()"}, {"varbinary", "System.Byte()"},
            {"tinyint", "System.Byte"}, {"smallint", "System.Int16"}, {"mediumint", "System.Int32"}, {"int", "System.Int32"}, {"bigint", "System.Int64"},
            {"datetime", "System.DateTime"}, {"timestamp", "System.DateTime"}, {"date", "System.DateTime"}, {"time", "System.TimeSpan"},
            {"float", "System.Single"}, {"double", "System.Double"}, {"real", "System.Double"}, {"decimal", "System.Decimal"}, {"numeric", "System.Decimal"},
            {"char", "System.String"}, {"varchar", "System.String"}, {"tinytext", "System.String"}, {"text", "System.String"}, {"mediumtext", "System.String"}, {"longtext", "System.String"},
            {"enum", "System.String"}, {"set", "System.String"}, {"json", "System.String"}, {"bit", "System.Boolean"}}

        Protected Shared Function MySQLCodeDataType(ByVal ColumnTypeExpression As String, ByVal DataTypeExpression As String) As String
            Dim ByColumnType As String = CodeDataTypeCase(ColumnTypeExpression, MySQLColumnTypes)
            Return "COALESCE(NULLIF(" & ByColumnType & ", ''), " & CodeDataTypeCase(DataTypeExpression, MySQLTypes) & ")"
        End Function

    End Class

    ''' <summary>
    ''' Reads the tables and views whose name is like the given one.
    ''' </summary>
    Public Class DBTablesTableAdapter
        Inherits FENSALIXSchemaTableAdapterBase

        Public Overridable Function Fill(ByVal dataTable As FENSALIXDatabaseSchemaDataSet.DBTablesDataTable, ByVal TableName As String) As Integer
            Dim sql As String
            If IsMySQL Then
                sql = "SELECT TABLE_NAME AS ObjectName, CASE WHEN TABLE_TYPE = 'VIEW' THEN 1 ELSE 0 END AS IsView" &
                      " FROM information_schema.TABLES WHERE TABLE_SCHEMA = DATABASE() AND TABLE_NAME LIKE @TableName ORDER BY TABLE_NAME"
            Else
                sql = "SELECT TABLE_NAME AS ObjectName, CAST(CASE WHEN TABLE_TYPE = 'VIEW' THEN 1 ELSE 0 END AS BIT) AS IsView" &
                      " FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME LIKE @TableName ORDER BY TABLE_NAME"
            End If
            Return FillTable(dataTable, sql, TableName)
        End Function

    End Class

    ''' <summary>
    ''' Reads the columns of the tables and views whose name is like the given one. Fill also
    ''' reads each column's lookup (the table and column its single-column foreign key refers to);
    ''' FillBasic leaves the lookup empty. FillBySQLText reads the columns a query returns.
    ''' </summary>
    Public Class DBColumnsTableAdapter
        Inherits FENSALIXSchemaTableAdapterBase

        Public Overridable Function Fill(ByVal dataTable As FENSALIXDatabaseSchemaDataSet.DBColumnsDataTable, ByVal TableName As String) As Integer
            Return FillTable(dataTable, BuildSQL(True), TableName)
        End Function

        Public Overridable Function FillBasic(ByVal dataTable As FENSALIXDatabaseSchemaDataSet.DBColumnsDataTable, ByVal TableName As String) As Integer
            Return FillTable(dataTable, BuildSQL(False), TableName)
        End Function

        Private Function BuildSQL(ByVal WithLookups As Boolean) As String
            If IsMySQL Then
                Dim LookupName As String = "NULL"
                Dim LookupPK As String = "NULL"
                If WithLookups Then
                    Dim FromKeys As String = " FROM information_schema.KEY_COLUMN_USAGE k WHERE k.TABLE_SCHEMA = c.TABLE_SCHEMA AND k.TABLE_NAME = c.TABLE_NAME" &
                        " AND k.COLUMN_NAME = c.COLUMN_NAME AND k.REFERENCED_TABLE_NAME IS NOT NULL" &
                        " AND (SELECT COUNT(*) FROM information_schema.KEY_COLUMN_USAGE k2 WHERE k2.CONSTRAINT_SCHEMA = k.CONSTRAINT_SCHEMA AND k2.TABLE_NAME = k.TABLE_NAME AND k2.CONSTRAINT_NAME = k.CONSTRAINT_NAME) = 1" &
                        " ORDER BY k.CONSTRAINT_NAME LIMIT 1)"
                    LookupName = "(SELECT k.REFERENCED_TABLE_NAME" & FromKeys
                    LookupPK = "(SELECT k.REFERENCED_COLUMN_NAME" & FromKeys
                End If
                Return "SELECT c.TABLE_NAME AS ObjectName, CASE WHEN t.TABLE_TYPE = 'VIEW' THEN 1 ELSE 0 END AS IsView," &
                       " c.COLUMN_NAME AS ColumnName, c.COLUMN_DEFAULT AS DefaultValue," &
                       " CASE WHEN c.DATA_TYPE IN ('tinytext', 'text', 'mediumtext', 'longtext', 'json') THEN -1 ELSE c.CHARACTER_MAXIMUM_LENGTH END AS MaxTextLength," &
                       " CASE WHEN c.IS_NULLABLE = 'YES' THEN 1 ELSE 0 END AS IsNullable," &
                       " CASE WHEN c.COLUMN_KEY = 'PRI' THEN 1 ELSE 0 END AS IsPK," &
                       " CASE WHEN c.EXTRA LIKE '%auto_increment%' THEN 1 ELSE 0 END AS IsIdentity," &
                       " " & MySQLCodeDataType("c.COLUMN_TYPE", "c.DATA_TYPE") & " AS CodeDataType," &
                       " CASE WHEN c.DATA_TYPE = 'char' AND c.COLUMN_TYPE NOT IN ('char(36)', 'char(38)') THEN 1 ELSE 0 END AS ShouldTrimText," &
                       " " & LookupName & " AS LookupName, " & LookupPK & " AS LookupPK," &
                       " c.DATA_TYPE AS DBColumnType" &
                       " FROM information_schema.COLUMNS c INNER JOIN information_schema.TABLES t ON t.TABLE_SCHEMA = c.TABLE_SCHEMA AND t.TABLE_NAME = c.TABLE_NAME" &
                       " WHERE c.TABLE_SCHEMA = DATABASE() AND c.TABLE_NAME LIKE @TableName" &
                       " ORDER BY c.TABLE_NAME, c.ORDINAL_POSITION"
            Else
                Dim Lookup As String = ""
                Dim LookupColumns As String = "CAST(NULL AS NVARCHAR(128)) AS LookupName, CAST(NULL AS NVARCHAR(128)) AS LookupPK"
                If WithLookups Then
                    ' The lookup is the table and column a single-column foreign key on this
                    ' column refers to.
                    Lookup = " OUTER APPLY (SELECT TOP 1 pk.TABLE_NAME AS LookupName, pk.COLUMN_NAME AS LookupPK" &
                             " FROM INFORMATION_SCHEMA.KEY_COLUMN_USAGE fk" &
                             " INNER JOIN INFORMATION_SCHEMA.REFERENTIAL_CONSTRAINTS rc ON rc.CONSTRAINT_SCHEMA = fk.CONSTRAINT_SCHEMA AND rc.CONSTRAINT_NAME = fk.CONSTRAINT_NAME" &
                             " INNER JOIN INFORMATION_SCHEMA.KEY_COLUMN_USAGE pk ON pk.CONSTRAINT_SCHEMA = rc.UNIQUE_CONSTRAINT_SCHEMA AND pk.CONSTRAINT_NAME = rc.UNIQUE_CONSTRAINT_NAME AND pk.ORDINAL_POSITION = fk.ORDINAL_POSITION" &
                             " WHERE fk.TABLE_SCHEMA = c.TABLE_SCHEMA AND fk.TABLE_NAME = c.TABLE_NAME AND fk.COLUMN_NAME = c.COLUMN_NAME" &
                             " AND (SELECT COUNT(*) FROM INFORMATION_SCHEMA.KEY_COLUMN_USAGE fk2 WHERE fk2.CONSTRAINT_SCHEMA = fk.CONSTRAINT_SCHEMA AND fk2.CONSTRAINT_NAME = fk.CONSTRAINT_NAME) = 1" &
                             " ORDER BY fk.CONSTRAINT_NAME) lk"
                    LookupColumns = "lk.LookupName, lk.LookupPK"
                End If
                Return "SELECT c.TABLE_NAME AS ObjectName, CAST(CASE WHEN t.TABLE_TYPE = 'VIEW' THEN 1 ELSE 0 END AS BIT) AS IsView," &
                       " c.COLUMN_NAME AS ColumnName, c.COLUMN_DEFAULT AS DefaultValue, c.CHARACTER_MAXIMUM_LENGTH AS MaxTextLength," &
                       " CAST(CASE WHEN c.IS_NULLABLE = 'YES' THEN 1 ELSE 0 END AS BIT) AS IsNullable," &
                       " CAST(CASE WHEN EXISTS(SELECT * FROM INFORMATION_SCHEMA.TABLE_CONSTRAINTS tc INNER JOIN INFORMATION_SCHEMA.KEY_COLUMN_USAGE k" &
                       " ON k.CONSTRAINT_SCHEMA = tc.CONSTRAINT_SCHEMA AND k.CONSTRAINT_NAME = tc.CONSTRAINT_NAME" &
                       " WHERE tc.CONSTRAINT_TYPE = 'PRIMARY KEY' AND k.TABLE_SCHEMA = c.TABLE_SCHEMA AND k.TABLE_NAME = c.TABLE_NAME AND k.COLUMN_NAME = c.COLUMN_NAME) THEN 1 ELSE 0 END AS BIT) AS IsPK," &
                       " CAST(ISNULL(COLUMNPROPERTY(OBJECT_ID(QUOTENAME(c.TABLE_SCHEMA) + '.' + QUOTENAME(c.TABLE_NAME)), c.COLUMN_NAME, 'IsIdentity'), 0) AS BIT) AS IsIdentity," &
                       " CAST(" & CodeDataTypeCase("c.DATA_TYPE", SQLServerTypes) & " AS VARCHAR(25)) AS CodeDataType," &
                       " CAST(CASE WHEN c.DATA_TYPE IN ('char', 'nchar') THEN 1 ELSE 0 END AS BIT) AS ShouldTrimText," &
                       " " & LookupColumns & "," &
                       " c.DATA_TYPE AS DBColumnType" &
                       " FROM INFORMATION_SCHEMA.COLUMNS c INNER JOIN INFORMATION_SCHEMA.TABLES t ON t.TABLE_SCHEMA = c.TABLE_SCHEMA AND t.TABLE_NAME = c.TABLE_NAME" &
                       Lookup &
                       " WHERE c.TABLE_NAME LIKE @TableName" &
                       " ORDER BY c.TABLE_NAME, c.ORDINAL_POSITION"
            End If
        End Function

        ''' <summary>
        ''' Fills the table with the columns the given query returns, read from the query's result
        ''' schema without reading its rows. Each row's ObjectName is "SQLDatasource".
        ''' </summary>
        Public Overridable Function FillBySQLText(ByVal dataTable As FENSALIXDatabaseSchemaDataSet.DBColumnsDataTable, ByVal SQLText As String) As Integer
            If Me.ClearBeforeFill Then dataTable.Clear()
            Dim WasClosed As Boolean = (Connection IsNot Nothing AndAlso Connection.State = ConnectionState.Closed)
            Dim Count As Integer = 0
            Using cmd As DbCommand = CreateCommand(SQLText, Nothing)
                If WasClosed Then Connection.Open()
                Try
                    Using reader As DbDataReader = cmd.ExecuteReader(CommandBehavior.SchemaOnly Or CommandBehavior.KeyInfo)
                        Dim SchemaTable As DataTable = reader.GetSchemaTable()
                        For Each col As DataRow In SchemaTable.Rows
                            Dim Ordinal As Integer = CInt(col("ColumnOrdinal"))
                            If SchemaTable.Columns.Contains("IsHidden") AndAlso Not col.IsNull("IsHidden") AndAlso CBool(col("IsHidden")) Then Continue For
                            Dim FieldType As Type = CType(col("DataType"), Type)
                            Dim row As FENSALIXDatabaseSchemaDataSet.DBColumnsRow = dataTable.NewDBColumnsRow()
                            row.ObjectName = "SQLDatasource"
                            row.IsView = False
                            row.ColumnName = CStr(col("ColumnName"))
                            If FieldType Is GetType(String) Then
                                Dim Size As Long = If(col.IsNull("ColumnSize"), -1L, CLng(col("ColumnSize")))
                                ' An unbounded text column, e.g. nvarchar(max), gives -1.
                                If Size <= 0 OrElse Size >= Integer.MaxValue Then Size = -1
                                row.MaxTextLength = CInt(Size)
                            End If
                            row.IsNullable = col.IsNull("AllowDBNull") OrElse CBool(col("AllowDBNull"))
                            row.IsPK = Not col.IsNull("IsKey") AndAlso CBool(col("IsKey"))
                            row.IsIdentity = Not col.IsNull("IsAutoIncrement") AndAlso CBool(col("IsAutoIncrement"))
                            row.CodeDataType = If(FieldType Is GetType(Byte()), "System.Byte()", FieldType.ToString())
                            row.ShouldTrimText = False
                            row.DBColumnType = reader.GetDataTypeName(Ordinal)
                            dataTable.AddDBColumnsRow(row)
                            Count += 1
                        Next
                    End Using
                Finally
                    If WasClosed Then Connection.Close()
                End Try
            End Using
            dataTable.AcceptChanges()
            Return Count
        End Function

    End Class

    ''' <summary>
    ''' Reads the foreign keys on the tables whose name is like the given one, and the foreign
    ''' keys that refer to those tables.
    ''' </summary>
    Public Class DBForeignKeysTableAdapter
        Inherits FENSALIXSchemaTableAdapterBase

        Public Overridable Function Fill(ByVal dataTable As FENSALIXDatabaseSchemaDataSet.DBForeignKeysDataTable, ByVal TableName As String) As Integer
            Dim sql As String
            If IsMySQL Then
                ' A MySQL primary key is always named PRIMARY, so a unique key is named by its
                ' table and its name together, as DBForeignKeysPKColumnsTableAdapter names it.
                sql = "SELECT rc.CONSTRAINT_NAME AS ForeignKeyName, CONCAT(rc.REFERENCED_TABLE_NAME, '.', rc.UNIQUE_CONSTRAINT_NAME) AS UniqueKeyName," &
                      " rc.TABLE_NAME AS ForeignKeyTableName, rc.REFERENCED_TABLE_NAME AS UniqueKeyTableName" &
                      " FROM information_schema.REFERENTIAL_CONSTRAINTS rc" &
                      " WHERE rc.CONSTRAINT_SCHEMA = DATABASE() AND (rc.TABLE_NAME LIKE @TableName OR rc.REFERENCED_TABLE_NAME LIKE @TableName)" &
                      " ORDER BY rc.CONSTRAINT_NAME"
            Else
                sql = "SELECT rc.CONSTRAINT_NAME AS ForeignKeyName, rc.UNIQUE_CONSTRAINT_NAME AS UniqueKeyName," &
                      " fk.TABLE_NAME AS ForeignKeyTableName, pk.TABLE_NAME AS UniqueKeyTableName" &
                      " FROM INFORMATION_SCHEMA.REFERENTIAL_CONSTRAINTS rc" &
                      " INNER JOIN INFORMATION_SCHEMA.TABLE_CONSTRAINTS fk ON fk.CONSTRAINT_SCHEMA = rc.CONSTRAINT_SCHEMA AND fk.CONSTRAINT_NAME = rc.CONSTRAINT_NAME" &
                      " INNER JOIN INFORMATION_SCHEMA.TABLE_CONSTRAINTS pk ON pk.CONSTRAINT_SCHEMA = rc.UNIQUE_CONSTRAINT_SCHEMA AND pk.CONSTRAINT_NAME = rc.UNIQUE_CONSTRAINT_NAME" &
                      " WHERE fk.TABLE_NAME LIKE @TableName OR pk.TABLE_NAME LIKE @TableName" &
                      " ORDER BY rc.CONSTRAINT_NAME"
            End If
            Return FillTable(dataTable, sql, TableName)
        End Function

    End Class

    ''' <summary>
    ''' Reads the columns of the foreign keys DBForeignKeysTableAdapter reads for the same name.
    ''' </summary>
    Public Class DBForeignKeysFKColumnsTableAdapter
        Inherits FENSALIXSchemaTableAdapterBase

        Public Overridable Function Fill(ByVal dataTable As FENSALIXDatabaseSchemaDataSet.DBForeignKeysFKColumnsDataTable, ByVal TableName As String) As Integer
            Dim sql As String
            If IsMySQL Then
                sql = "SELECT k.CONSTRAINT_NAME AS ForeignKeyName, k.COLUMN_NAME" &
                      " FROM information_schema.KEY_COLUMN_USAGE k" &
                      " WHERE k.TABLE_SCHEMA = DATABASE() AND k.REFERENCED_TABLE_NAME IS NOT NULL AND (k.TABLE_NAME LIKE @TableName OR k.REFERENCED_TABLE_NAME LIKE @TableName)" &
                      " ORDER BY k.CONSTRAINT_NAME, k.ORDINAL_POSITION"
            Else
                sql = "SELECT k.CONSTRAINT_NAME AS ForeignKeyName, k.COLUMN_NAME" &
                      " FROM INFORMATION_SCHEMA.KEY_COLUMN_USAGE k" &
                      " INNER JOIN INFORMATION_SCHEMA.REFERENTIAL_CONSTRAINTS rc ON rc.CONSTRAINT_SCHEMA = k.CONSTRAINT_SCHEMA AND rc.CONSTRAINT_NAME = k.CONSTRAINT_NAME" &
                      " INNER JOIN INFORMATION_SCHEMA.TABLE_CONSTRAINTS pk ON pk.CONSTRAINT_SCHEMA = rc.UNIQUE_CONSTRAINT_SCHEMA AND pk.CONSTRAINT_NAME = rc.UNIQUE_CONSTRAINT_NAME" &
                      " WHERE k.TABLE_NAME LIKE @TableName OR pk.TABLE_NAME LIKE @TableName" &
                      " ORDER BY k.CONSTRAINT_NAME, k.ORDINAL_POSITION"
            End If
            Return FillTable(dataTable, sql, TableName)
        End Function

    End Class

    ''' <summary>
    ''' Reads the columns of every primary and unique key of the database.
    ''' </summary>
    Public Class DBForeignKeysPKColumnsTableAdapter
        Inherits FENSALIXSchemaTableAdapterBase

        Public Overridable Function Fill(ByVal dataTable As FENSALIXDatabaseSchemaDataSet.DBForeignKeysPKColumnsDataTable) As Integer
            Dim sql As String
            If IsMySQL Then
                sql = "SELECT k.COLUMN_NAME, k.TABLE_NAME, CONCAT(k.TABLE_NAME, '.', k.CONSTRAINT_NAME) AS UniqueKeyName" &
                      " FROM information_schema.KEY_COLUMN_USAGE k" &
                      " INNER JOIN information_schema.TABLE_CONSTRAINTS tc ON tc.CONSTRAINT_SCHEMA = k.CONSTRAINT_SCHEMA AND tc.TABLE_NAME = k.TABLE_NAME AND tc.CONSTRAINT_NAME = k.CONSTRAINT_NAME" &
                      " WHERE k.TABLE_SCHEMA = DATABASE() AND tc.CONSTRAINT_TYPE IN ('PRIMARY KEY', 'UNIQUE')" &
                      " ORDER BY k.TABLE_NAME, k.CONSTRAINT_NAME, k.ORDINAL_POSITION"
            Else
                sql = "SELECT k.COLUMN_NAME, k.TABLE_NAME, k.CONSTRAINT_NAME AS UniqueKeyName" &
                      " FROM INFORMATION_SCHEMA.KEY_COLUMN_USAGE k" &
                      " INNER JOIN INFORMATION_SCHEMA.TABLE_CONSTRAINTS tc ON tc.CONSTRAINT_SCHEMA = k.CONSTRAINT_SCHEMA AND tc.CONSTRAINT_NAME = k.CONSTRAINT_NAME" &
                      " WHERE tc.CONSTRAINT_TYPE IN ('PRIMARY KEY', 'UNIQUE')" &
                      " ORDER BY k.TABLE_NAME, k.CONSTRAINT_NAME, k.ORDINAL_POSITION"
            End If
            Return FillTable(dataTable, sql, Nothing)
        End Function

    End Class

End Namespace

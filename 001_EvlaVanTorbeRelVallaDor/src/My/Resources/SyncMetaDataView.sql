-- Lists the data source definitions in which this database differs from <SERVER>.
-- Each row: ChangeDescription, DataSourceName, DataSourceColumnName.
SELECT 'Data source added' AS ChangeDescription, s.DataSourceName, CAST(NULL AS nvarchar(128)) AS DataSourceColumnName
FROM <SERVER>.dbo._CCC_DataSource s
WHERE NOT EXISTS (SELECT 1 FROM dbo._CCC_DataSource d WHERE d.DataSourceID = s.DataSourceID)
UNION ALL
SELECT 'Data source removed', d.DataSourceName, NULL
FROM dbo._CCC_DataSource d
WHERE NOT EXISTS (SELECT 1 FROM <SERVER>.dbo._CCC_DataSource s WHERE s.DataSourceID = d.DataSourceID)
UNION ALL
SELECT 'Data source changed', s.DataSourceName, NULL
FROM <SERVER>.dbo._CCC_DataSource s
INNER JOIN dbo._CCC_DataSource d ON d.DataSourceID = s.DataSourceID
WHERE ISNULL(d.LastModifiedDate, '19000101') <> ISNULL(s.LastModifiedDate, '19000101')
UNION ALL
SELECT 'Column added', sds.DataSourceName, s.DataSourceColumnName
FROM <SERVER>.dbo._CCC_DataSource_Column s
LEFT JOIN <SERVER>.dbo._CCC_DataSource sds ON sds.DataSourceID = s.DataSourceID
WHERE NOT EXISTS (SELECT 1 FROM dbo._CCC_DataSource_Column d WHERE d.DataSourceColumnID = s.DataSourceColumnID)
UNION ALL
SELECT 'Column removed', dds.DataSourceName, d.DataSourceColumnName
FROM dbo._CCC_DataSource_Column d
LEFT JOIN dbo._CCC_DataSource dds ON dds.DataSourceID = d.DataSourceID
WHERE NOT EXISTS (SELECT 1 FROM <SERVER>.dbo._CCC_DataSource_Column s WHERE s.DataSourceColumnID = d.DataSourceColumnID)
UNION ALL
SELECT 'Column changed', sds.DataSourceName, s.DataSourceColumnName
FROM <SERVER>.dbo._CCC_DataSource_Column s
INNER JOIN dbo._CCC_DataSource_Column d ON d.DataSourceColumnID = s.DataSourceColumnID
LEFT JOIN <SERVER>.dbo._CCC_DataSource sds ON sds.DataSourceID = s.DataSourceID
WHERE ISNULL(d.LastModifiedDate, '19000101') <> ISNULL(s.LastModifiedDate, '19000101')
ORDER BY 2, 3

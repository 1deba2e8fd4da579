-- Makes the data source definitions of this database the same as those of <SERVER>:
-- rows missing there are deleted, rows that differ are replaced, rows missing here are inserted.
SET XACT_ABORT ON
BEGIN TRANSACTION

DELETE d FROM dbo._CCC_DataSource_Column d
WHERE NOT EXISTS (SELECT 1 FROM <SERVER>.dbo._CCC_DataSource_Column s
                  WHERE s.DataSourceColumnID = d.DataSourceColumnID
                    AND ISNULL(s.LastModifiedDate, '19000101') = ISNULL(d.LastModifiedDate, '19000101'))
   OR NOT EXISTS (SELECT 1 FROM <SERVER>.dbo._CCC_DataSource s INNER JOIN dbo._CCC_DataSource ds ON ds.DataSourceID = s.DataSourceID
                  WHERE s.DataSourceID = d.DataSourceID
                    AND ISNULL(s.LastModifiedDate, '19000101') = ISNULL(ds.LastModifiedDate, '19000101'))

DELETE d FROM dbo._CCC_DataSource d
WHERE NOT EXISTS (SELECT 1 FROM <SERVER>.dbo._CCC_DataSource s
                  WHERE s.DataSourceID = d.DataSourceID
                    AND ISNULL(s.LastModifiedDate, '19000101') = ISNULL(d.LastModifiedDate, '19000101'))

INSERT INTO dbo._CCC_DataSource
SELECT s.* FROM <SERVER>.dbo._CCC_DataSource s
WHERE NOT EXISTS (SELECT 1 FROM dbo._CCC_DataSource d WHERE d.DataSourceID = s.DataSourceID)

INSERT INTO dbo._CCC_DataSource_Column
SELECT s.* FROM <SERVER>.dbo._CCC_DataSource_Column s
WHERE NOT EXISTS (SELECT 1 FROM dbo._CCC_DataSource_Column d WHERE d.DataSourceColumnID = s.DataSourceColumnID)

COMMIT TRANSACTION

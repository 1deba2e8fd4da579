CREATE TABLE Settings (Name varchar(50) NOT NULL PRIMARY KEY, Value varchar(200) NULL)

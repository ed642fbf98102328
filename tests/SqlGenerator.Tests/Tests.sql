-- The tests' database for the SQL Server stand-in: one table with a value of each type family and
-- a row of NULLs, and one plain table.
CREATE TABLE [All Types] (Id int, Name varchar(20), [Unit Price] money, Active bit, Photo image, Created datetime);
INSERT INTO [All Types] VALUES (1, 'O''Brien', 1.25, 1, X'1AFF', '2006-03-01 09:30:00');
INSERT INTO [All Types] VALUES (2, NULL, NULL, NULL, NULL, NULL);
CREATE TABLE Plain (Code int);

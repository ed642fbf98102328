-- The tests' database for the SQL Server stand-in: one table with a value of each type family, a
-- row of NULLs and a row with a false bit, and one plain table.
CREATE TABLE [All Types] (Id int, Name nvarchar(20), [Unit Price] money, Active bit, Photo image, Created datetime, Amount decimal(5,2), Token uniqueidentifier, Data varbinary(4));
INSERT INTO [All Types] VALUES (1, 'O''Brien', 1.25, 1, X'1AFF', '2006-03-01 09:30:00.123', 2.5, '6F9619FF-8B86-D011-B42D-00C04FC964FF', X'01FE');
INSERT INTO [All Types] VALUES (2, NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL);
INSERT INTO [All Types] (Id, Active) VALUES (3, 0);
CREATE TABLE Plain (Code int);

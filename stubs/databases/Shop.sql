-- Sample database for the SQL Server stand-in: tables declared with SQL Server type names.
CREATE TABLE Customers (CustomerID int NOT NULL PRIMARY KEY, Name varchar(50), City nvarchar(30), Active bit, Joined datetime);
INSERT INTO Customers VALUES (1, 'Anna''s Books', 'Berlin', 1, '2006-03-01 09:30:00');
INSERT INTO Customers VALUES (2, 'Bob Miller', NULL, 0, '2007-11-15 00:00:00');

CREATE TABLE [Order Items] (OrderID int NOT NULL, Product nvarchar(40), Price money, Quantity int, Weight float, Label image);
INSERT INTO [Order Items] VALUES (1, 'Pencil', 1.25, 10, 0.5, X'1AFF');
INSERT INTO [Order Items] VALUES (2, 'Paper', 4.5, 2, NULL, NULL);

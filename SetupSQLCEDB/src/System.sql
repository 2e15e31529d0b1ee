-- The System.sdf schema. Make a database with: sqlite3 System.sdf < System.sql
CREATE TABLE [User] ([UID] int NOT NULL PRIMARY KEY, [Name] nvarchar(255), [Password] nvarchar(255));
INSERT INTO [User] ([UID], [Name], [Password]) VALUES (1, 'admin', NULL);
CREATE TABLE [System] ([CurrentVersion] nvarchar(50) NOT NULL);
INSERT INTO [System] ([CurrentVersion]) VALUES ('1.0.0.0');

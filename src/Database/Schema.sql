-- Tables of the project database that the viewer reads and writes (SQL Server, T-SQL).
-- Run once on an empty database; the SQLite stand-in in stubs/ runs it on first open.

CREATE TABLE [dbo].[ixuser] (
    [Id] int NOT NULL PRIMARY KEY,
    [Name] nvarchar(255) NOT NULL
)
GO

CREATE TABLE [dbo].[ixGroup] (
    [Id] int NOT NULL PRIMARY KEY,
    [Name] nvarchar(255) NOT NULL
)
GO

-- Links between objects; XId 1: user Id1 is a member of group Id2.
CREATE TABLE [dbo].[ixXTab] (
    [XId] int NOT NULL,
    [Id1] int NOT NULL,
    [Id2] int NOT NULL,
    PRIMARY KEY ([XId], [Id1], [Id2])
)
GO

CREATE FUNCTION [dbo].[spSplitString] (@list nvarchar(max), @delimiter nchar(1))
RETURNS @parts TABLE ([PNR] nvarchar(4000))
AS
BEGIN
    DECLARE @pos int = CHARINDEX(@delimiter, @list)
    WHILE @pos > 0
    BEGIN
        INSERT INTO @parts VALUES (LEFT(@list, @pos - 1))
        SET @list = SUBSTRING(@list, @pos + 1, LEN(@list))
        SET @pos = CHARINDEX(@delimiter, @list)
    END
    INSERT INTO @parts VALUES (@list)
    RETURN
END
GO

-- Plan displays; Groups holds group ids separated by ';'.
CREATE TABLE [dbo].[T_FM_PLAN_VIEW] (
    [UID] uniqueidentifier NOT NULL PRIMARY KEY,
    [Name] nvarchar(255) NOT NULL,
    [DisplayName] nvarchar(255) NULL,
    [Description] nvarchar(max) NULL,
    [Groups] nvarchar(max) NULL,
    [Active] bit NOT NULL DEFAULT (0),
    [CRUID] int NULL,
    [CRDAT] datetime NULL,
    [CHUID] int NULL,
    [CHDAT] datetime NULL,
    [SORT] int NULL
)
GO

-- Written by SqlBulkCopy by column position: keep this column order.
CREATE TABLE [dbo].[T_FM_PLAN_VIEW_VALUES] (
    [PLAN_VIEW_UID] uniqueidentifier NOT NULL,
    [APP] int NOT NULL,
    [NAME] nvarchar(255) NOT NULL,
    [VALUE] nvarchar(max) NULL
)
GO

-- Users: '' for everyone, ';<user id>;' for one user.
CREATE TABLE [dbo].[T_FM_Themenbericht_Schema] (
    [ID] int IDENTITY(1,1) PRIMARY KEY,
    [Name] nvarchar(255) NOT NULL,
    [Data] nvarchar(max) NOT NULL,
    [Users] nvarchar(max) NOT NULL DEFAULT (''),
    [Bereich] nvarchar(100) NOT NULL,
    [CRUID] int NULL,
    [CRDAT] datetime NULL,
    [Preview] varbinary(max) NULL,
    [temp] bit NOT NULL DEFAULT (0)
)
GO

-- NAME 'ELDATIAView_URL': the address of the web app.
CREATE TABLE [dbo].[WebConfig] (
    [NAME] nvarchar(100) NOT NULL PRIMARY KEY,
    [VALUE] nvarchar(max) NULL
)
GO

CREATE TABLE [dbo].[T_FM_ERRORLOG] (
    [ID] uniqueidentifier NOT NULL DEFAULT (NEWID()) PRIMARY KEY,
    [Date] datetime NOT NULL,
    [Thread] varchar(255) NOT NULL,
    [Level] varchar(20) NOT NULL,
    [Logger] varchar(255) NOT NULL,
    [User] varchar(255) NOT NULL,
    [Message] text NOT NULL,
    [Exception] text NULL
)
GO

-- DB trace (PlugInManager.DBTrace); UID is the user id.
CREATE TABLE [dbo].[T_FM_TRACE] (
    [ID] int IDENTITY(1,1) PRIMARY KEY,
    [UID] int NOT NULL,
    [Application] nvarchar(100) NOT NULL,
    [Category] nvarchar(100) NOT NULL,
    [Action] nvarchar(100) NOT NULL,
    [Value] nvarchar(max) NULL,
    [Details] nvarchar(max) NULL,
    [Computer] nvarchar(100) NULL,
    [CRDAT] datetime NOT NULL
)
GO

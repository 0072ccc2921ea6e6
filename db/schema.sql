-- Schema of the tables that the admin pages use, for the SQLite stand-in of SQL Server, and the
-- administrator's account (user level -1 has every permission).
CREATE TABLE [Users] ([UserID] INTEGER PRIMARY KEY, [UserName] TEXT NOT NULL UNIQUE, [Password] TEXT NOT NULL, [FullName] TEXT, [UserLevel] INTEGER NOT NULL DEFAULT 0);
CREATE TABLE [UserLevelPermissions] ([UserLevelID] INTEGER NOT NULL, [TableName] TEXT NOT NULL, [Permission] INTEGER NOT NULL, PRIMARY KEY ([UserLevelID], [TableName]));
CREATE TABLE [HomeSection] ([ID] INTEGER PRIMARY KEY, [Position] TEXT, [Title_AR] TEXT, [Title_EN] TEXT, [Photo] TEXT, [Caption_AR] TEXT, [Caption_EN] TEXT, [Description_AR] TEXT, [Description_EN] TEXT, [LinkAR] TEXT, [LinkEN] TEXT, [BootStrapIcon] TEXT, [Sort_AR] INTEGER, [Sort_EN] INTEGER, [Show_AR] BIT, [Show_EN] BIT, [Special_AR] BIT, [Special_EN] BIT, [UserID_Add] INTEGER, [Date_Add] DATETIME, [UserID_Edit] INTEGER, [Date_Edit] DATETIME);
CREATE TABLE [LogUsers] ([Id] INTEGER PRIMARY KEY, [DateTime] DATETIME, [Script] TEXT, [User] TEXT, [Action] TEXT, [Table] TEXT, [Field] TEXT);
CREATE TABLE [Applications] ([ApplicationID] INTEGER PRIMARY KEY, [ApplicationName] TEXT NOT NULL);
CREATE TABLE [ApplicationServices] ([ApplicationServiceID] INTEGER PRIMARY KEY, [ApplicationID] INTEGER NOT NULL, [ServiceName] TEXT NOT NULL, [ServiceDescription] TEXT NOT NULL);
CREATE TABLE [Companies] ([CompanyID] INTEGER PRIMARY KEY, [CompanyName] TEXT NOT NULL, [Email] TEXT);
CREATE TABLE [CompanyApplicationServices] ([ID] INTEGER PRIMARY KEY, [CompanyID] INTEGER, [ApplicationID] INTEGER, [ApplicationServiceID] INTEGER, [FromDate] DATETIME, [ToDate] DATETIME, [IsActive] BIT, [IsPaid] BIT, [UserID_Add] INTEGER, [Date_Add] DATETIME, [UserID_Edit] INTEGER, [Date_Edit] DATETIME);
CREATE TABLE [Languages] ([LanguageID] INTEGER PRIMARY KEY, [LanguageName] TEXT NOT NULL);
CREATE TABLE [Company_About] ([AboutID] INTEGER PRIMARY KEY, [CompanyID] INTEGER, [Title] TEXT);
CREATE TABLE [Company_AboutDictionary] ([DictionaryID] INTEGER PRIMARY KEY, [AboutID] INTEGER NOT NULL, [LanguageID] INTEGER NOT NULL, [Title] TEXT NOT NULL, [Description] TEXT);
CREATE TABLE [CompanyRequestRegeister] ([ID] INTEGER PRIMARY KEY, [CompanyName] TEXT NOT NULL, [CompanyMail] TEXT NOT NULL, [CompanyPhone] TEXT NOT NULL, [CompnyAddress] TEXT NOT NULL, [CompanyPassword] TEXT NOT NULL, [IsConfirmed] BIT NOT NULL DEFAULT 0, [RegisterDate] DATETIME NOT NULL);
INSERT INTO [Users] ([UserID], [UserName], [Password], [FullName], [UserLevel]) VALUES (1, 'admin', 'admin', 'Administrator', -1);

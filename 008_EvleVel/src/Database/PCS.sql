-- PCS.mdb in its plainest working form: the tables and columns that the suite's SQL reads and
-- writes, and the rows the programs start from. The build runs it through sqlite3 into
-- bin/Database/PCS.mdb (a SQLite file under the Access name, opened by the Jet stand-in in
-- stubs/Data). Column types are Jet's: TEXT (compared without case, as Jet does), INTEGER (Long),
-- DOUBLE, DATETIME (a day number: 1 = 31 Dec 1899, the fraction is the time), YESNO (-1 = Yes,
-- 0 = No, never empty) and COUNTER ids.

-- Accounts and their settings (UsrAccountID_FK / UserID_FK hold the account's login name)
CREATE TABLE UsrAccountMaster (UserID INTEGER PRIMARY KEY AUTOINCREMENT, UsrLogInName TEXT COLLATE NOCASE, UsrPwd TEXT COLLATE NOCASE,
  UsrAccountTypeID_FK INTEGER, UsrProfileID_FK INTEGER, Status TEXT COLLATE NOCASE, BlockWebSearch TEXT COLLATE NOCASE,
  EnableSafeSearch TEXT COLLATE NOCASE, DefaultApplied TEXT COLLATE NOCASE);
CREATE TABLE UsrComp_InternetUsageSpecMaster (UsrUsageSpecID INTEGER PRIMARY KEY AUTOINCREMENT, UsrAccountID_FK TEXT COLLATE NOCASE,
  ProfileID_FK INTEGER, ComputerHour INTEGER, Computer_App_StyleID_FK INTEGER, InternetHour INTEGER, Internet_App_StyleID_FK INTEGER,
  CreatedDate DATETIME, UpdatedDate DATETIME, DayName TEXT COLLATE NOCASE, Computer_FromTime TEXT COLLATE NOCASE,
  Computer_EndTime TEXT COLLATE NOCASE, Internet_FromTime TEXT COLLATE NOCASE, Internet_EndTime TEXT COLLATE NOCASE);
CREATE TABLE UsrWindowsConfigRestriction (UsrAccountID_FK TEXT COLLATE NOCASE, WindowsPolicyID_FK INTEGER, IsRestricted YESNO NOT NULL DEFAULT 0);
CREATE TABLE TrnWebFilterCategory (TrnWebFilterCategoryID INTEGER PRIMARY KEY AUTOINCREMENT, UserID_FK TEXT COLLATE NOCASE, CategoryID_FK INTEGER);
CREATE TABLE UsrProgramAccessMaster (UsrAccountID_FK TEXT COLLATE NOCASE, ProfileID_FK INTEGER, ProgramName TEXT COLLATE NOCASE,
  ProgramRestrictionStyleID_FK INTEGER);
CREATE TABLE UsrProgramBlocked (UsrProgramUsageID INTEGER PRIMARY KEY AUTOINCREMENT, UsrAccountID_FK TEXT COLLATE NOCASE, ProgramName TEXT COLLATE NOCASE);
CREATE TABLE UsrLockOut (UsrAccountID_FK TEXT COLLATE NOCASE, LockFromDate DATETIME, LockEndDate DATETIME, LockDays INTEGER,
  LockOutStatus TEXT COLLATE NOCASE);
CREATE TABLE UsrSuspendedRestriction (UsrAccountID_FK TEXT COLLATE NOCASE, RestrictionFromDate DATETIME, RestrictionEndDate DATETIME,
  RestrictionDays INTEGER, SuspendedRestrictionStatus TEXT COLLATE NOCASE);
CREATE TABLE UsrSiteRestrictionList (UsrSiteListID INTEGER PRIMARY KEY AUTOINCREMENT, UsrAccountID_FK TEXT COLLATE NOCASE,
  SiteName TEXT COLLATE NOCASE, IsTrusted YESNO NOT NULL DEFAULT 0, DisableRestriction YESNO NOT NULL DEFAULT 0);
CREATE TABLE UsrTempPwd (UsrExtensionID INTEGER PRIMARY KEY AUTOINCREMENT, UsrAccountID_FK TEXT COLLATE NOCASE, UsrExtensionPwd TEXT COLLATE NOCASE,
  PwdSetFor TEXT COLLATE NOCASE, LogInTimeExtension TEXT COLLATE NOCASE, ExtendedTime TEXT COLLATE NOCASE);
CREATE TABLE UsrReportSchedule (UsrReportScheduleID INTEGER PRIMARY KEY AUTOINCREMENT, UsrAccountID_FK TEXT COLLATE NOCASE,
  ReportTypeID_FK INTEGER, ReportFrequencyID_FK INTEGER, FromDate DATETIME, EndDate DATETIME, SendDateTime DATETIME);
CREATE TABLE UsrWarningSettingsMaster (InitialWarningTime INTEGER, WarningIntervalTime DOUBLE, WarningNotificationType TEXT COLLATE NOCASE);

-- Usage logs
CREATE TABLE UsrLogInMaster (UsrTransID INTEGER PRIMARY KEY AUTOINCREMENT, UsrAccountID_FK TEXT COLLATE NOCASE, LogInDate DATETIME, LogOutDate DATETIME);
CREATE TABLE UsrInternetLogInMaster (UsrTransID INTEGER PRIMARY KEY AUTOINCREMENT, UsrAccountID_FK TEXT COLLATE NOCASE, LogInDate DATETIME, LogOutDate DATETIME);
CREATE TABLE UsrInternetTransactionDetail (UsrInternetTransID INTEGER PRIMARY KEY AUTOINCREMENT, UsrAccountID_FK TEXT COLLATE NOCASE,
  SiteName TEXT COLLATE NOCASE, UsedDateTime DATETIME);
CREATE TABLE UsrProgramTransactionDetail (UsrProgramTransID INTEGER PRIMARY KEY AUTOINCREMENT, UsrAccountID_FK TEXT COLLATE NOCASE,
  ProgramName TEXT COLLATE NOCASE, UsageDate DATETIME, StartDateTime DATETIME, EndDateTime DATETIME);
CREATE TABLE MstSupportLogMaster (SupportLogID INTEGER PRIMARY KEY AUTOINCREMENT, EmailAddress TEXT COLLATE NOCASE, Subject TEXT COLLATE NOCASE,
  Message MEMO COLLATE NOCASE, SupportLogDate DATETIME);

-- Settings of the installation
CREATE TABLE setup (SetupID INTEGER PRIMARY KEY AUTOINCREMENT, Password TEXT COLLATE NOCASE);
CREATE TABLE MstAdminEmailSettings (EmailAddress TEXT COLLATE NOCASE, SMTPServer TEXT COLLATE NOCASE, PortNumber INTEGER,
  UserName TEXT COLLATE NOCASE, EmailPWD TEXT COLLATE NOCASE, WebFiltering TEXT COLLATE NOCASE, CompressEmailReports TEXT COLLATE NOCASE);
CREATE TABLE MstServerList (ServerID INTEGER PRIMARY KEY AUTOINCREMENT, ServerURL TEXT COLLATE NOCASE, SQLDataSource TEXT COLLATE NOCASE,
  SQLUserID TEXT COLLATE NOCASE, SQLPassword TEXT COLLATE NOCASE, SQLDatabaseName TEXT COLLATE NOCASE, IsPrimary YESNO NOT NULL DEFAULT 0);

-- Master data
CREATE TABLE MstPredefinedProfile (ProfileID INTEGER PRIMARY KEY, ProfileCategory TEXT COLLATE NOCASE, ProfileDescription TEXT COLLATE NOCASE,
  ComputerHour INTEGER, InternetHour INTEGER, Computer_App_StyleID_FK INTEGER, Internet_App_StyleID_FK INTEGER);
CREATE TABLE MstPredefined_Comp_Internet_UsageDaySpecDetail (MstDayDetailID INTEGER PRIMARY KEY, ProfileID_FK INTEGER, DayName TEXT COLLATE NOCASE,
  Column_Start INTEGER, Column_End INTEGER, Internet_Column_Start INTEGER, Internet_Column_End INTEGER);
CREATE TABLE MstWindowsConfigPolicy (PolicyID INTEGER PRIMARY KEY, PolicyName TEXT COLLATE NOCASE);
CREATE TABLE MstWebFilterCategory (CategoryID INTEGER PRIMARY KEY, CategoryDescription TEXT COLLATE NOCASE, ParentID INTEGER);
CREATE TABLE MstKeywordsURLs (KeywordID INTEGER PRIMARY KEY AUTOINCREMENT, Keywords TEXT COLLATE NOCASE, CategoryDescriptionID_FK INTEGER,
  CategoryID_FK INTEGER, Restricted_Category TEXT COLLATE NOCASE);
CREATE TABLE MstInstantMessenger (IMID INTEGER PRIMARY KEY AUTOINCREMENT, IMName TEXT COLLATE NOCASE, IMEXEName TEXT COLLATE NOCASE);
CREATE TABLE MstDefaultWebFiltering (CategoryID_FK INTEGER, ForChild TEXT COLLATE NOCASE, ForYoung TEXT COLLATE NOCASE,
  ForAdolescent TEXT COLLATE NOCASE, ForTeen TEXT COLLATE NOCASE);
CREATE TABLE MstDefaultAdvancedRestriction (PolicyID_FK INTEGER, ForChild TEXT COLLATE NOCASE, ForYoung TEXT COLLATE NOCASE,
  ForAdolescent TEXT COLLATE NOCASE, ForTeen TEXT COLLATE NOCASE);
CREATE TABLE MstDefaultProgramBlock (Program TEXT COLLATE NOCASE, ForChild TEXT COLLATE NOCASE, ForYoung TEXT COLLATE NOCASE,
  ForAdolescent TEXT COLLATE NOCASE, ForTeen TEXT COLLATE NOCASE);
CREATE TABLE MstReportType (ReportTypeID INTEGER PRIMARY KEY, ReportName TEXT COLLATE NOCASE);
CREATE TABLE MstReportFrequencyType (ReportFrequencyID INTEGER PRIMARY KEY, ReportFrequencyType TEXT COLLATE NOCASE);
CREATE TABLE UsrBypass_list (BypassID INTEGER PRIMARY KEY AUTOINCREMENT, bypass_Keywords TEXT COLLATE NOCASE);

-- First run: no admin password yet
INSERT INTO setup (Password) VALUES (NULL);
INSERT INTO UsrWarningSettingsMaster VALUES (10, 5, 'Y');
-- The update server: this machine; its database is Database\PCS.mdb (see stubs/Data/SqlClient.vb)
INSERT INTO MstServerList (ServerURL, SQLDataSource, SQLUserID, SQLPassword, SQLDatabaseName, IsPrimary)
  VALUES ('127.0.0.1', '127.0.0.1', '', '', 'PCS', -1);

-- Profiles: computer hours / internet hours a day and the allowed hours, as a change to the profile
-- writes them (ResetComputerUsage, 001_PelteTro/src/frmEditUser.LoadAndSubmit.vb)
INSERT INTO MstPredefinedProfile VALUES (1, 'Child', 'Ages 5 to 8: 2 computer hours from 7:00 to 18:00, 2 internet hours', 2, 2, 1, 1);
INSERT INTO MstPredefinedProfile VALUES (2, 'Young', 'Ages 9 to 12: 4 computer hours from 7:00 to 20:00, 4 internet hours', 4, 4, 1, 1);
INSERT INTO MstPredefinedProfile VALUES (3, 'Adolescent', 'Ages 13 to 15: 6 computer hours from 7:00 to 22:00, 6 internet hours', 6, 6, 1, 1);
INSERT INTO MstPredefinedProfile VALUES (4, 'Teen', 'Ages 16 to 18: 8 computer hours from 7:00 to 23:00, 8 internet hours', 8, 8, 1, 1);
INSERT INTO MstPredefinedProfile VALUES (5, 'Adult', 'Administrator: no restrictions', 24, 24, 1, 1);
INSERT INTO MstPredefinedProfile VALUES (6, 'Standard', 'Standard user: computer all day, 5 internet hours', 24, 5, 1, 1);
INSERT INTO MstPredefinedProfile VALUES (7, 'Custom', 'Administrator: your own settings', 24, 24, 1, 1);
-- Allowed hours per day: computer grid columns are hours (from-hour, to-hour), internet grid
-- columns half hours (first and last half hour: the whole day); Monday to Sunday in MstDayDetailID order.
WITH d(n, day) AS (VALUES (1,'Monday'),(2,'Tuesday'),(3,'Wednesday'),(4,'Thursday'),(5,'Friday'),(6,'Saturday'),(7,'Sunday')),
     p(id, f, t) AS (VALUES (1,7,18),(2,7,20),(3,7,22),(4,7,23),(5,0,24),(6,0,24),(7,0,24))
INSERT INTO MstPredefined_Comp_Internet_UsageDaySpecDetail
  SELECT (p.id - 1) * 7 + d.n, p.id, d.day, p.f, p.t, 1, 48 FROM p, d ORDER BY 1;

-- The Windows policies, numbered as the restriction code applies them (1 NoControlPanel ... 9 DisableCMD)
INSERT INTO MstWindowsConfigPolicy VALUES (1, 'Remove Control Panel'), (2, 'Hide drives in My Computer'), (3, 'Remove Run from the Start menu'),
  (4, 'Remove Add or Remove Programs'), (5, 'Prevent changes to the Taskbar and Start menu'), (6, 'Remove Display in Control Panel'),
  (7, 'Remove access to Windows Update'), (8, 'Remove Task Manager'), (9, 'Prevent access to the command prompt'),
  (10, 'Prevent access to registry editing tools'), (11, 'Remove Folder Options');
INSERT INTO MstDefaultAdvancedRestriction VALUES (1,'Y','Y','Y','N'), (2,'Y','Y','N','N'), (3,'Y','Y','Y','N'), (4,'Y','Y','Y','Y'),
  (5,'Y','Y','N','N'), (6,'Y','Y','N','N'), (7,'Y','Y','Y','Y'), (8,'Y','Y','Y','N'), (9,'Y','Y','Y','Y'), (10,'Y','Y','Y','Y'), (11,'Y','N','N','N');

-- Web filtering: top categories have ParentID 0; profile 4 gets category 1 and its children;
-- the instant messengers 13, 15 and 17 under 2; Facebook is 73.
INSERT INTO MstWebFilterCategory VALUES (1, 'Adult Content', 0), (3, 'Pornography', 1), (4, 'Nudity', 1), (5, 'Gambling', 1),
  (6, 'Violence', 1), (7, 'Drugs and Alcohol', 1), (8, 'Weapons', 1), (9, 'Hate', 1), (10, 'Dating', 1),
  (2, 'Chat and Instant Messaging', 0), (11, 'Chat Rooms', 2), (12, 'Web Mail', 2), (13, 'MSN Messenger', 2), (14, 'ICQ', 2),
  (15, 'Yahoo Messenger', 2), (16, 'Google Talk', 2), (17, 'AOL Instant Messenger', 2),
  (70, 'Social Networking', 0), (71, 'MySpace', 70), (72, 'Twitter', 70), (73, 'Facebook', 70);
-- CategoryID_FK 1 = a site, 2 = a keyword
INSERT INTO MstKeywordsURLs (Keywords, CategoryDescriptionID_FK, CategoryID_FK, Restricted_Category) VALUES
  ('porn', 3, 2, NULL), ('xxx', 3, 2, NULL), ('nude', 4, 2, NULL), ('casino', 5, 2, NULL), ('poker', 5, 2, NULL),
  ('gore', 6, 2, NULL), ('drugs', 7, 2, NULL), ('guns', 8, 2, NULL), ('hate', 9, 2, NULL), ('dating', 10, 2, NULL),
  ('chat', 11, 2, NULL), ('webmail', 12, 2, NULL), ('http://messenger.msn.com/', 13, 1, 'msnmsgr.exe'),
  ('http://www.icq.com/', 14, 1, 'icq.exe'), ('http://messenger.yahoo.com/', 15, 1, 'YahooMessenger.exe'),
  ('http://www.google.com/talk/', 16, 1, 'googletalk.exe'), ('http://www.aim.com/', 17, 1, 'aim.exe'),
  ('myspace', 71, 2, NULL), ('twitter', 72, 2, NULL), ('facebook', 73, 2, NULL), ('http://www.facebook.com/', 73, 1, NULL);
INSERT INTO MstDefaultWebFiltering SELECT CategoryID, 'Y', 'Y', CASE WHEN CategoryID = 1 OR ParentID IN (1, 2) THEN 'Y' ELSE 'N' END,
  CASE WHEN CategoryID = 1 OR ParentID = 1 THEN 'Y' ELSE 'N' END FROM MstWebFilterCategory;
INSERT INTO MstInstantMessenger (IMName, IMEXEName) VALUES ('MSN Messenger', 'msnmsgr.exe'), ('Yahoo Messenger', 'YahooMessenger.exe'),
  ('AOL Instant Messenger', 'aim.exe'), ('ICQ', 'icq.exe'), ('Google Talk', 'googletalk.exe');
INSERT INTO MstDefaultProgramBlock VALUES ('msnmsgr.exe','Y','Y','N','N'), ('YahooMessenger.exe','Y','Y','N','N'), ('aim.exe','Y','Y','N','N'),
  ('icq.exe','Y','Y','N','N'), ('googletalk.exe','Y','N','N','N'), ('regedit.exe','Y','Y','Y','Y'), ('cmd.exe','Y','Y','Y','N');
-- Proxy bypass entries (the agent leaves the two Facebook ones out when Facebook is filtered)
INSERT INTO UsrBypass_list (bypass_Keywords) VALUES ('localhost'), ('127.0.0.1'), ('*.microsoft.*'), ('*.windowsupdate.*'),
  ('*.facebook.*'), ('*facebook*');

-- Reports: the type names hold Computer, Website or Program, which the report forms look for
INSERT INTO MstReportType VALUES (1, 'Computer Usage'), (2, 'Visited Websites'), (3, 'Program Usage');
INSERT INTO MstReportFrequencyType VALUES (1, 'Daily'), (2, 'Weekly'), (3, 'Monthly');

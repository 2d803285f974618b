-- ProTest.mdb: the main database, as SQLite schema text (the build makes the file from it).
CREATE TABLE Pool (
  PoolId INTEGER PRIMARY KEY AUTOINCREMENT,
  Name TEXT COLLATE NOCASE,            -- Jet compared names case-insensitively; SaveNewPool looks the id up by name
  Volume INT, Surface TEXT, Indoor BIT NOT NULL DEFAULT 0, Type TEXT, WaterSource TEXT,
  Builder TEXT, BuiltDate DATETIME, SanitiserType TEXT, AcidType TEXT, Notes TEXT,
  RegoId TEXT, RegoDueDate DATETIME);
CREATE INDEX IX_Pool_Name ON Pool (Name);
CREATE TABLE Client (
  ClientId INTEGER PRIMARY KEY AUTOINCREMENT,
  RegoId TEXT, Surname TEXT, FirstNameOrInitial TEXT, RegoDate DATETIME,
  AddressNo TEXT, Address TEXT, Suburb TEXT, State TEXT, Country TEXT, PostCode TEXT,
  HomePhone TEXT, WorkPhone TEXT, MobilePhone TEXT, Fax TEXT, EmailAddress TEXT,
  Rented BIT NOT NULL DEFAULT 0, ReadCityPapers BIT NOT NULL DEFAULT 0, ReadLocalPapers BIT NOT NULL DEFAULT 0,
  ReadMags BIT NOT NULL DEFAULT 0, ReadFliers BIT NOT NULL DEFAULT 0, ReadNewsletters BIT NOT NULL DEFAULT 0,
  ShowsNational BIT NOT NULL DEFAULT 0, ShowsLocalFetes BIT NOT NULL DEFAULT 0, Groups TEXT,
  MarketingPhone BIT NOT NULL DEFAULT 0, MarketingLetters BIT NOT NULL DEFAULT 0, MarketingAds BIT NOT NULL DEFAULT 0,
  HowFriend BIT NOT NULL DEFAULT 0, HowPrintAd BIT NOT NULL DEFAULT 0, HowTV BIT NOT NULL DEFAULT 0,
  HowRadio BIT NOT NULL DEFAULT 0, HowWeb BIT NOT NULL DEFAULT 0,
  HowOther BIT NOT NULL DEFAULT 0,     -- must never be NULL (M1)
  HowDescription TEXT, OurGood TEXT, OurBad TEXT, OurIdeal TEXT,
  MaritalStatus TEXT, AgeGroup TEXT, Gender TEXT);
CREATE TABLE Chemicals (
  ChemicalId INTEGER PRIMARY KEY AUTOINCREMENT, PoolId INT, Type TEXT, Description TEXT,
  RateCoverage TEXT, Rate TEXT, Dosage SINGLE, Units TEXT, DosageDueDate DATETIME);
CREATE INDEX IX_Chemicals_PoolId ON Chemicals (PoolId);
CREATE TABLE Equipment (
  EquipmentId INTEGER PRIMARY KEY AUTOINCREMENT, PoolId INT, Type TEXT, Brand TEXT, Model TEXT,
  Notes TEXT, SaltLevel SINGLE, DateNew DATETIME);
CREATE INDEX IX_Equipment_PoolId ON Equipment (PoolId);
CREATE TABLE Reminders (
  ReminderId INTEGER PRIMARY KEY AUTOINCREMENT, PoolId INT, OriginalDate DATETIME, ActionType TEXT,
  Type TEXT, Description TEXT, DueDate DATETIME, SystemRemind BIT NOT NULL DEFAULT 0);
CREATE INDEX IX_Reminders_PoolId ON Reminders (PoolId);
CREATE TABLE Tests (
  TestId INTEGER PRIMARY KEY AUTOINCREMENT, PoolId INT, TestDate DATETIME, WaterAppearance TEXT,
  pH SINGLE, Sanitiser1 SINGLE, Sanitiser2 SINGLE, Stabiliser INT, TotalAlkalinity INT, CalciumHardness INT,
  SaltLevel SINGLE, Notes TEXT, TestType TEXT, SanitiserType TEXT);
CREATE INDEX IX_Tests_PoolId ON Tests (PoolId);
CREATE TABLE GeneralInfo (
  SummerStart SMALLINT, WinterStart SMALLINT, UnitMeasureType TEXT, InternetConnect BIT NOT NULL DEFAULT 0);
CREATE TABLE Log (
  LogId INTEGER PRIMARY KEY AUTOINCREMENT, ActionTimestamp DATETIME, ClientRegoId TEXT, PoolRegoId TEXT,
  ObjectAction TEXT, ObjectType TEXT, ObjectData TEXT);
CREATE TABLE Message (
  MessageId INTEGER PRIMARY KEY AUTOINCREMENT, MsgTimestamp DATETIME, ClientRegoId TEXT, PoolRegoId TEXT,
  Subject TEXT, Message TEXT, ChemicalDetails TEXT, WaterTestHistory TEXT);
-- the report tables (DBGateway.CheckDBUpdateToDate creates them where they are missing)
CREATE TABLE TreatmentProgram (OrderNum INT, Step TEXT, Details TEXT);
CREATE TABLE MaintenanceProgram (OrderNum INT, Details TEXT);
CREATE TABLE TmtRptSettings (TmtReportPic BLOB, TmtReportAd BLOB);

-- NMDB: My Number (personal number) data. Run by the SQL Server stand-in when the database is
-- first created. Plain T-SQL, batches separated by GO. Restore and per-client export work on
-- these tables by JimushoID and KomonsakiID (CmmImportExportDac).

-- Storage area registration: a row means the office has a number storage area (none shipped).
CREATE TABLE M_CmmNumberHokankoInfo (
  JimushoID varchar(10) NOT NULL, AuthID varchar(100) NULL,
  LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID))
GO
-- Number data per client and number ID; NumberValue (the encoded number) is not named in the
-- first commit.
CREATE TABLE M_CmmNumberBasicInfo (
  JimushoID varchar(10) NOT NULL, KomonsakiID varchar(5) NOT NULL, NumberID int NOT NULL,
  NumberValue varbinary(max) NULL,
  RowVersion rowversion, LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, KomonsakiID, NumberID))
GO
-- Who a number belongs to: NumberShoriID Kmn (client) / Jug (employee) / Trh (business partner);
-- DataKubun 9 self, 1 spouse, 2 other family.
CREATE TABLE M_CmmNumberInfo (
  JimushoID varchar(10) NOT NULL, KomonsakiID varchar(5) NOT NULL, NumberID int NOT NULL,
  NumberShoriID varchar(3) NOT NULL, DataKubun int NULL, Name nvarchar(100) NULL,
  JugyoinNumberID int NULL,
  RowVersion rowversion, LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, KomonsakiID, NumberID))
GO
-- Number IDs per client (MyNumberSaibanDac.GetNumber).
CREATE TABLE M_CmmNumberSaibanList (
  JimushoID varchar(10) NOT NULL, KomonsakiID varchar(5) NOT NULL, CurrentNumber int NOT NULL DEFAULT 0,
  LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, KomonsakiID))
GO
-- My Number access log (FwkMyNumberUtilLogic.LogRegist): one row per logged action.
CREATE TABLE T_CmmNumberLog (
  LogGuid varchar(50) NOT NULL, JimushoID varchar(10) NOT NULL, Shoribi datetime NULL,
  Shori nvarchar(50) NULL, AccountName nvarchar(100) NULL, KomonsakiID varchar(5) NULL,
  KomonsakiName nvarchar(100) NULL, Naiyo nvarchar(400) NULL, Biko nvarchar(1000) NULL,
  LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (LogGuid))
GO

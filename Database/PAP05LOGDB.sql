-- PAP05LOGDB: backup and restore history. Run by the SQL Server stand-in when the database is
-- first created. Plain T-SQL, batches separated by GO. RowVersion columns are skipped on insert.

CREATE TABLE T_CmmBackupDataHistory (
  JimushoID varchar(10) NOT NULL, DataHistoryID int NOT NULL, BRKbn int NULL,
  KomonsakiID varchar(5) NULL, KomonsakiName nvarchar(100) NULL, HojinKojinKbn int NULL,
  FromJigyoNendo datetime NULL, ToJigyoNendo datetime NULL, BRUpdate datetime NULL,
  BackupDrive nvarchar(200) NULL, BackupDriveKind nvarchar(50) NULL,
  RowVersion rowversion, LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, DataHistoryID))
GO
CREATE TABLE T_CmmBackupSubSystemDataHistory (
  JimushoID varchar(10) NOT NULL, DataHistoryID int NOT NULL, SubSystemDataHistoryID int NOT NULL,
  SubSystemID varchar(3) NULL, FromJigyoNendo datetime NULL, ToJigyoNendo datetime NULL,
  RowVersion rowversion, LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, DataHistoryID, SubSystemDataHistoryID))
GO
CREATE TABLE T_CmmBackupProgramHistory (
  JimushoID varchar(10) NOT NULL, ProgramHistoryID int NOT NULL, BRKbn int NOT NULL,
  SubSystemName nvarchar(50) NULL, DisplayVersion varchar(20) NULL, Revision varchar(20) NULL,
  Nendo varchar(10) NULL, BRUpdate datetime NULL, BackupDrive nvarchar(200) NULL,
  BackupDriveKind nvarchar(50) NULL, LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, ProgramHistoryID, BRKbn))
GO
-- Numbering for FwkSaibanLogic.GetLogNumber (the history IDs above).
CREATE TABLE M_FwkSaibanList (
  JimushoID varchar(10) NOT NULL, NumberKey varchar(50) NOT NULL, CurrentNumber int NOT NULL DEFAULT 0,
  LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, NumberKey))
GO
INSERT INTO M_FwkSaibanList (JimushoID, NumberKey, CurrentNumber) VALUES ('Jalnorex00', 'BackupDataHistory', 0);
INSERT INTO M_FwkSaibanList (JimushoID, NumberKey, CurrentNumber) VALUES ('Jalnorex00', 'BackupSubDataHistory', 0);
INSERT INTO M_FwkSaibanList (JimushoID, NumberKey, CurrentNumber) VALUES ('Jalnorex00', 'ProgramHistoryID', 0);
GO

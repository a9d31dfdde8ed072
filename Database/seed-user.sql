-- Fixture for a fresh install, run by the start after Pap05DB.sql (not part of the schema):
-- the office 'Jalnorex00' (the ID the code hard-codes) and one sign-in user 'admin' with
-- administrator, all-clients and all-functions flags, and the office's backup settings row
-- (M_CmmBackupInfo: backup to a drive, nothing scheduled) that the backup menu reads. No licence data.
INSERT INTO M_CmmJimushoInfo (JimushoID, JimushoName, KanryoHyojiKbn, LastUpdateUserID, LastUpdateTime) VALUES ('Jalnorex00', N'テスト会計事務所', 0, 'admin', GETDATE());
INSERT INTO M_FwkUser (JimushoID, UserID, UserName, UserNameRyakusyo, Password, AdminiPermission, KomonsakiUserKbn, KomonsakiPermissionFlg, FuncPermissionFlg, FormMode, SortNumber, LastUpdateUserID, LastUpdateTime) VALUES ('Jalnorex00', 'admin', N'管理者', N'管理者', NULL, 1, 0, 1, 1, 0, 1, 'admin', GETDATE());
INSERT INTO T_FwkSubSystemPermission (JimushoID, UserID, SubSystemID, LastUpdateUserID, LastUpdateTime) VALUES ('Jalnorex00', 'admin', 'Cmm', 'admin', GETDATE());
INSERT INTO M_CmmBackupInfo (JimushoID, BackupSakiYuriChk, BackupSakiDriveChk, BackupSakiHirobaChk, BackupSakiKbn, AutomaticStartingChk, EverydayChk, SundayChk, MondayChk, TuesdayChk, WednesdayChk, ThursdayChk, FridayChk, SaturdayChk, ShutdownChk, RestorationKbn, DeleteKbn, ExecutionChk, BackupCapacityChk, FileInfoChk, KomonsakiLibChk, JimushoFolderChk, AutoServiceChk, AutomaticMyNumber, LastUpdateUserID, LastUpdateTime) VALUES ('Jalnorex00', 0, 1, 0, '1', 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 1, 1, 0, 0, 0, 0, 0, 0, 0, 'admin', GETDATE());
GO

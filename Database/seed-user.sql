-- Fixture for a fresh install, run by the start after Pap05DB.sql (not part of the schema):
-- the office 'Jalnorex00' (the ID the code hard-codes) and one sign-in user 'admin' with
-- administrator, all-clients and all-functions flags. No licence data.
INSERT INTO M_CmmJimushoInfo (JimushoID, JimushoName, KanryoHyojiKbn, LastUpdateUserID, LastUpdateTime) VALUES ('Jalnorex00', N'テスト会計事務所', 0, 'admin', GETDATE());
INSERT INTO M_FwkUser (JimushoID, UserID, UserName, UserNameRyakusyo, Password, AdminiPermission, KomonsakiUserKbn, KomonsakiPermissionFlg, FuncPermissionFlg, FormMode, SortNumber, LastUpdateUserID, LastUpdateTime) VALUES ('Jalnorex00', 'admin', N'管理者', N'管理者', NULL, 1, 0, 1, 1, 0, 1, 'admin', GETDATE());
INSERT INTO T_FwkSubSystemPermission (JimushoID, UserID, SubSystemID, LastUpdateUserID, LastUpdateTime) VALUES ('Jalnorex00', 'admin', 'Cmm', 'admin', GETDATE());
GO

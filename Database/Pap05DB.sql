-- Pap05DB: schema and the rows a fresh install needs (no licence rows, no keys, no expiry dates).
-- Run by the SQL Server stand-in (stubs/SqlServer) when the database is first created.
-- Plain T-SQL: CREATE TABLE / CREATE VIEW / INSERT ... VALUES, batches separated by GO.
-- Column names follow the first commit's SQL; types are the plainest SQL Server types.
-- RowVersion columns are rowversion: the code leaves them out of its column lists or inserts NULL.
-- A table that a program or data backup exports (M_FwkDataList) ends in RowVersion, LastUpdateUserID,
-- LastUpdateTime: the restore (Fwk_DatalistDac) imports all but a table's last three columns.
-- The office ID 'Jalnorex00' is the one the code itself hard-codes (CmmSystemVersionInfoLogic).

------------------------------------------------------------------------------------------------
-- Framework tables (M_Fwk*, T_Fwk*)
------------------------------------------------------------------------------------------------
CREATE TABLE M_FwkUser (
  JimushoID varchar(10) NOT NULL, UserID varchar(15) NOT NULL, UserName nvarchar(50) NULL,
  UserNameRyakusyo nvarchar(20) NULL, Password nvarchar(50) NULL, InternalID int NULL,
  WindowsAccount nvarchar(50) NULL, WindowsPassword nvarchar(50) NULL, KeiriSystemKbn int NULL,
  AdminiPermission bit NOT NULL DEFAULT 0, KomonsakiUserKbn bit NOT NULL DEFAULT 0,
  KomonsakiPermissionFlg bit NOT NULL DEFAULT 0, FuncPermissionFlg bit NOT NULL DEFAULT 0,
  FormMode bit NOT NULL DEFAULT 0, OutputInitChk int NOT NULL DEFAULT 0, SortNumber int NULL,
  RowVersion rowversion, LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, UserID))
GO
CREATE TABLE T_FwkLoginUser (
  JimushoID varchar(10) NOT NULL, UserID varchar(15) NOT NULL, LoginAccount nvarchar(100) NULL,
  TerminalGuid varchar(50) NOT NULL,
  RowVersion rowversion, LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, UserID, TerminalGuid))
GO
CREATE TABLE T_FwkExclusion (
  ExclusionGuid varchar(50) NOT NULL, JimushoID varchar(10) NOT NULL, UserID varchar(15) NULL,
  NaibuID int NULL, FromNendo datetime NULL, ToNendo datetime NULL,
  SystemFromNendo datetime NULL, SystemToNendo datetime NULL,
  SubSystemID varchar(3) NULL, DetailesFuncID varchar(50) NULL, TerminalGuid varchar(50) NULL,
  RowVersion rowversion, LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (ExclusionGuid))
GO
CREATE TABLE T_FwkSubSystemPermission (
  JimushoID varchar(10) NOT NULL, UserID varchar(15) NOT NULL, SubSystemID varchar(3) NOT NULL,
  RowVersion rowversion, LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, UserID, SubSystemID))
GO
CREATE TABLE T_FwkKomonsakiPermission (
  JimushoID varchar(10) NOT NULL, KomonsakiID varchar(5) NOT NULL, UserID varchar(15) NOT NULL,
  RowVersion rowversion, LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, KomonsakiID, UserID))
GO
-- Function permissions (FuncID of M_FwkFuncList per user); no first-commit SQL names it: the
-- framework's FuncPermissionDac reads and writes it.
CREATE TABLE T_FwkFuncPermission (
  JimushoID varchar(10) NOT NULL, UserID varchar(15) NOT NULL, FuncID varchar(20) NOT NULL,
  RowVersion rowversion, LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, UserID, FuncID))
GO
CREATE TABLE M_FwkFuncList (
  FuncID varchar(20) NOT NULL, FuncName nvarchar(50) NULL, SortNumber int NULL,
  ManagerFlg bit NOT NULL DEFAULT 0,
  PRIMARY KEY (FuncID))
GO
-- Subsystem list. ToKigen/TrialFlg/LicenseCount are licence columns: left empty here.
CREATE TABLE M_FwkSystemControl (
  JimushoID varchar(10) NOT NULL, SubSystemID varchar(3) NOT NULL, SubSystemName nvarchar(50) NULL,
  SortNumber int NULL, ToKigen datetime NULL, TrialFlg bit NOT NULL DEFAULT 0,
  LicenseCount int NOT NULL DEFAULT 0,
  RowVersion rowversion, LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, SubSystemID))
GO
CREATE TABLE T_FwkVersionControl (
  JimushoID varchar(10) NOT NULL, SubSystemID varchar(3) NOT NULL, DataVersion int NOT NULL,
  Revision varchar(20) NULL, DisplayVersion varchar(20) NULL,
  RowVersion rowversion, LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, SubSystemID, DataVersion))
GO
-- Tables per subsystem read by backup, restore, rollover and conversion.
-- TableAttribute 2 = per client (JimushoID+NaibuID); NendoKbn 1 = physical name is TableName+DataVersion;
-- Option3 '0' = ordinary client table (the code filters on '0', '1' and '3'); Option5 '2' = sticky-note table.
CREATE TABLE M_FwkDataList (
  TableName varchar(100) NOT NULL, SubSystemID varchar(3) NOT NULL, TableAttribute int NOT NULL,
  NendoKbn bit NOT NULL DEFAULT 0, Option2 varchar(10) NULL, Option3 varchar(10) NULL,
  Option4 varchar(10) NULL, Option5 varchar(10) NULL,
  PRIMARY KEY (TableName, SubSystemID))
GO
CREATE TABLE M_FwkSaibanList (
  JimushoID varchar(10) NOT NULL, NumberKey varchar(50) NOT NULL, CurrentNumber int NOT NULL DEFAULT 0,
  LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, NumberKey))
GO
CREATE TABLE M_FwkSystemInfo (
  JimushoID varchar(10) NOT NULL, ConvertFlg bit NOT NULL DEFAULT 0,
  LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID))
GO
CREATE TABLE M_FwkConvertManagement (
  JimushoID varchar(10) NOT NULL, ConvertID int NOT NULL, ConvertName nvarchar(100) NULL,
  ConvertDllName varchar(100) NULL, ConvertLogicClassName varchar(200) NULL,
  ConvertMethodName varchar(100) NULL, SubSystemID varchar(3) NULL, SubSystemVersion int NULL,
  ConvertFlg bit NOT NULL DEFAULT 0, ConvertOrder int NULL,
  LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, ConvertID))
GO
CREATE TABLE M_FwkDwldControl (
  JimushoID varchar(10) NOT NULL, DownloadType int NULL,
  DownloadSunday bit NOT NULL DEFAULT 0, DownloadMonday bit NOT NULL DEFAULT 0,
  DownloadTuesday bit NOT NULL DEFAULT 0, DownloadWednesday bit NOT NULL DEFAULT 0,
  DownloadThursday bit NOT NULL DEFAULT 0, DownloadFriday bit NOT NULL DEFAULT 0,
  DownloadSaturday bit NOT NULL DEFAULT 0, DownloadEveryday bit NOT NULL DEFAULT 0,
  DownloadHour int NULL, DownloadMinute int NULL,
  LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID))
GO
CREATE TABLE M_FwkReportList (
  ClassName varchar(200) NOT NULL, SubSystemID varchar(3) NOT NULL, SubSystemVersion int NOT NULL,
  ItemSettingUmu bit NOT NULL DEFAULT 0,
  PRIMARY KEY (ClassName, SubSystemID, SubSystemVersion))
GO
-- PrintItemTransferDac catches error 2627 on these two: the keys must be unique.
CREATE TABLE M_FwkPrintItemSetting (
  JimushoID varchar(10) NOT NULL, ClassName varchar(200) NOT NULL, JigyoNendo int NOT NULL,
  ItemID varchar(50) NOT NULL, TeishutsuPrintUmu bit NOT NULL DEFAULT 0, HikaePrintUmu bit NOT NULL DEFAULT 0,
  LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, ClassName, JigyoNendo, ItemID))
GO
CREATE TABLE M_FwkPrintItemSettingUser (
  JimushoID varchar(10) NOT NULL, UserID varchar(15) NOT NULL, ClassName varchar(200) NOT NULL,
  JigyoNendo int NOT NULL, ItemID varchar(50) NOT NULL,
  TeishutsuPrintUmu bit NOT NULL DEFAULT 0, HikaePrintUmu bit NOT NULL DEFAULT 0,
  LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, UserID, ClassName, JigyoNendo, ItemID))
GO
-- Per-client tree state; rollover copies it by JimushoID+NaibuID (columns after NaibuID are a guess).
CREATE TABLE T_FwkTreeControl (
  JimushoID varchar(10) NOT NULL, NaibuID int NOT NULL, SubSystemID varchar(3) NOT NULL,
  TreeKey varchar(100) NOT NULL, TreeValue nvarchar(400) NULL,
  RowVersion rowversion, LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, NaibuID, SubSystemID, TreeKey))
GO
-- Message master read by FwkMessageInfoLogic (GetMessageInfo / ShowMessage).
-- MessageLevel: 1 information (OK), 2 question (Yes/No), 3 warning (OK), 4 error (OK), 5 Yes/No/Cancel, 6 OK/Cancel.
-- Placeholders: {KEY} is replaced by the value passed with KEY (e.g. {SYORINAME}, {1}, {vbCrLf}).
CREATE TABLE M_FwkMessage (
  MessageID varchar(100) NOT NULL, MessageLevel int NOT NULL DEFAULT 1,
  MessageTitle nvarchar(100) NULL, MessageContents nvarchar(2000) NULL,
  PRIMARY KEY (MessageID))
GO
-- Fixed guide texts of forms (FwkFixGuideLogic.GetGuideData); none ship.
CREATE TABLE M_FwkFixGuide (
  FormID varchar(100) NOT NULL, GuideText nvarchar(2000) NULL,
  PRIMARY KEY (FormID))
GO
-- Per-user settings of the framework gateways: sign-ins of the online custody service (Dorvera),
-- the portal (Hiroba) and the freee API, the supply-order app, print-item setting kind ('1' per
-- user), the update-navigator flag. Passwords are stored as the screens hand them over.
CREATE TABLE M_FwkUserServiceSetting (
  JimushoID varchar(10) NOT NULL, UserID varchar(15) NOT NULL,
  DorveraMemberSetting int NOT NULL DEFAULT 0, DorveraUserID nvarchar(100) NULL, DorveraPassword nvarchar(200) NULL,
  HirobaMemberSetting int NOT NULL DEFAULT 0, HirobaUserID nvarchar(100) NULL, HirobaPassword nvarchar(200) NULL,
  KomonsakiBoxMember bit NOT NULL DEFAULT 0,
  FreeeMailAddress nvarchar(200) NULL, FreeePassword nvarchar(200) NULL, FreeeAppID nvarchar(200) NULL,
  FreeeSecret nvarchar(200) NULL, FreeeRefreshToken nvarchar(1000) NULL,
  SupplyOrderDisplayFlg bit NOT NULL DEFAULT 0, SupplyOrderID nvarchar(100) NULL, SupplyOrderPassword nvarchar(200) NULL,
  PrintItemSettingKbn varchar(1) NULL, NetNaviShowFlg bit NOT NULL DEFAULT 0,
  LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, UserID))
GO
-- The office's client link with the online custody service (FwkConst.JimushoRenkeiKbn) and the
-- link state of each client (FwkConst.KomonsakiRenkeiStatus / KomonsakiRenkeiUpdateKbn).
CREATE TABLE M_FwkDorveraJimushoInfo (
  JimushoID varchar(10) NOT NULL, KomonsakiRenkeiKbn int NULL,
  KomonsakiRenkeiID nvarchar(100) NULL, KomonsakiRenkeiPassword nvarchar(200) NULL,
  LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID))
GO
CREATE TABLE T_FwkKomonsakiRenkei (
  JimushoID varchar(10) NOT NULL, KomonsakiID varchar(5) NOT NULL, DorveraClientNo varchar(50) NULL,
  KomonsakiRenkeiStatus int NOT NULL DEFAULT 0, UpdateKbn int NULL, UpdateTime datetime NULL,
  LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, KomonsakiID))
GO
-- Finger-vein templates and their comments per user (slot 1 unsuffixed, slots 2-10 suffixed).
CREATE TABLE T_FwkJomon (
  JimushoID varchar(10) NOT NULL, UserID varchar(15) NOT NULL,
  Informationfingerveins nvarchar(4000) NULL, Informationfingerveins2 nvarchar(4000) NULL,
  Informationfingerveins3 nvarchar(4000) NULL, Informationfingerveins4 nvarchar(4000) NULL,
  Informationfingerveins5 nvarchar(4000) NULL, Informationfingerveins6 nvarchar(4000) NULL,
  Informationfingerveins7 nvarchar(4000) NULL, Informationfingerveins8 nvarchar(4000) NULL,
  Informationfingerveins9 nvarchar(4000) NULL, Informationfingerveins10 nvarchar(4000) NULL,
  Comments nvarchar(100) NULL, Comments2 nvarchar(100) NULL, Comments3 nvarchar(100) NULL,
  Comments4 nvarchar(100) NULL, Comments5 nvarchar(100) NULL, Comments6 nvarchar(100) NULL,
  Comments7 nvarchar(100) NULL, Comments8 nvarchar(100) NULL, Comments9 nvarchar(100) NULL,
  Comments10 nvarchar(100) NULL,
  LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, UserID))
GO
-- Password of a subsystem's data of a client (FrmCmmSubsystemPasswordSetti).
CREATE TABLE T_FwkSubSystemPassword (
  JimushoID varchar(10) NOT NULL, KomonsakiID varchar(5) NOT NULL, SubSystemID varchar(3) NOT NULL,
  Password nvarchar(50) NULL, LastUpdateUserName nvarchar(50) NULL,
  LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, KomonsakiID, SubSystemID))
GO
------------------------------------------------------------------------------------------------
-- Common (Cmm) tables
------------------------------------------------------------------------------------------------
CREATE TABLE M_CmmJimushoInfo (
  JimushoID varchar(10) NOT NULL, JimushoName nvarchar(100) NULL, ZipCode varchar(20) NULL,
  Address1 nvarchar(100) NULL, Address2 nvarchar(100) NULL, Tel varchar(20) NULL,
  Fax varchar(20) NULL, ContactAddress1 nvarchar(100) NULL, ContactAddress2 nvarchar(100) NULL,
  ContactTel varchar(20) NULL, HomePageAddress nvarchar(200) NULL, MailAddress nvarchar(200) NULL,
  Todofuken nvarchar(10) NULL, ZeirishiHoujinKbn int NULL, ShikibetsuNumber varchar(20) NULL,
  ZeirishiName nvarchar(100) NULL, Furigana nvarchar(100) NULL,
  ShozokuZeirishikai nvarchar(100) NULL, Shibu nvarchar(100) NULL, ZeirishiNumber varchar(20) NULL,
  ZeimushoCode varchar(20) NULL, ZeimushoName nvarchar(100) NULL, ZeirishiSelect int NULL,
  ZeirishiEntryKbn int NULL, KanryoHyojiKbn bit NOT NULL DEFAULT 0,
  ExportFolderPath nvarchar(200) NULL, RiyoshaID varchar(50) NULL, RowVersion rowversion,
  LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID))
GO
CREATE TABLE M_CmmKomonsakiInfo (
  JimushoID varchar(10) NOT NULL, NaibuID int NOT NULL, KomonsakiID varchar(5) NOT NULL,
  KomonsakiName nvarchar(100) NULL, HojinKojinKbn bit NOT NULL DEFAULT 0, FukushaKbn bit NULL,
  ShuseishinkokuKbn bit NULL, FukusuJigyoKbn bit NULL, ParentKbn bit NOT NULL DEFAULT 1,
  ParentNaibuID int NULL, ZennenNaibuID int NULL, GroupID int NULL, HyojiName nvarchar(100) NULL,
  KomonsakiNameFurigana nvarchar(100) NULL, Kensakukey nvarchar(50) NULL,
  FromJigyoNendo datetime NULL, ToJigyoNendo datetime NULL, Yago nvarchar(100) NULL,
  YagoFurigana nvarchar(100) NULL, ZipCode varchar(20) NULL, Address1 nvarchar(100) NULL,
  Address2 nvarchar(100) NULL, AddressFurigana1 nvarchar(100) NULL,
  AddressFurigana2 nvarchar(100) NULL, Tel1 varchar(20) NULL, Tel2 varchar(20) NULL,
  Fax varchar(20) NULL, DaihyoshaName nvarchar(100) NULL, DaihyoshaNameFurigana nvarchar(100) NULL,
  DaihyoshaZipCode varchar(20) NULL, DaihyoshaAddress1 nvarchar(100) NULL,
  DaihyoshaAddress2 nvarchar(100) NULL, DaihyoshaAddressFurigana1 nvarchar(100) NULL,
  DaihyoshaAddressFurigana2 nvarchar(100) NULL, DaihyoshaTel varchar(20) NULL,
  DaihyoshaKeitaiTel varchar(20) NULL, JigyoShumoku nvarchar(100) NULL,
  HomePageAddress nvarchar(200) NULL, MailAddress nvarchar(200) NULL,
  KanyoZeirishi nvarchar(100) NULL, KanyoZeirishiTel varchar(20) NULL, TantoshaID1 varchar(15) NULL,
  TantoshaName1 nvarchar(100) NULL, TantoshaID2 varchar(15) NULL, TantoshaName2 nvarchar(100) NULL,
  TantoshaID3 varchar(15) NULL, TantoshaName3 nvarchar(100) NULL, KanyoStartDate datetime NULL,
  KanyoEndDate datetime NULL, SetsuritsuDate datetime NULL, Kisu int NULL,
  FromKazeiKikan datetime NULL, ToKazeiKikan datetime NULL, ShimebiMonth int NULL,
  ShimebiDay int NULL, JigyoTsukisu int NULL, Shihonkin decimal(15,0) NULL,
  ShihonTsumitatekin decimal(15,0) NULL, HakkoKabusu int NULL, HakkozumiKabusu int NULL,
  Todofuken nvarchar(10) NULL, TeishutsusakiZeimushoCode varchar(20) NULL,
  TeishutsusakiZeimushoName nvarchar(100) NULL, SeiriCode varchar(20) NULL,
  TodofukenZeiJimushoCode varchar(20) NULL, TodofukenZeiJimushoName nvarchar(100) NULL,
  ShikuchosonYakubaCode varchar(20) NULL, ShikuchosonYakubaName nvarchar(100) NULL,
  AoiroShinkokuKbn int NULL, KazeiKbn int NULL, ShohizeiShoriHoho int NULL,
  ShirekojoAnbunKbn int NULL, ShohizeigakuHasuShori int NULL, JigyobunruiKbn int NULL,
  JigyoKbn1 int NULL, JigyoName1 nvarchar(100) NULL, JigyoKbn2 int NULL,
  JigyoName2 nvarchar(100) NULL, JigyoKbn3 int NULL, JigyoName3 nvarchar(100) NULL,
  JigyoKbn4 int NULL, JigyoName4 nvarchar(100) NULL, JigyoKbn5 int NULL,
  JigyoName5 nvarchar(100) NULL, ItemName1 nvarchar(100) NULL, ItemNaiyo1 nvarchar(100) NULL,
  ItemName2 nvarchar(100) NULL, ItemNaiyo2 nvarchar(100) NULL, ItemName3 nvarchar(100) NULL,
  ItemNaiyo3 nvarchar(100) NULL, ItemName4 nvarchar(100) NULL, ItemNaiyo4 nvarchar(100) NULL,
  ItemName5 nvarchar(100) NULL, ItemNaiyo5 nvarchar(100) NULL, ItemName6 nvarchar(100) NULL,
  ItemNaiyo6 nvarchar(100) NULL, NewYearsDayAddress1 nvarchar(100) NULL,
  NewYearsDayAddress2 nvarchar(100) NULL, ShinkokushoShuruiKbn int NULL,
  AoiroSpecialKojoKbn int NULL, Birthday datetime NULL, Seibetsu int NULL,
  SetainushiName nvarchar(100) NULL, Tsudukigara nvarchar(20) NULL,
  KanyuGroupName nvarchar(100) NULL, ShinkokushoSofuKbn int NULL, Zeirishiho30Jo bit NULL,
  Zeirishiho33Jo2 bit NULL, SozokuStartDate datetime NULL, ShikibetsuNumber varchar(20) NULL,
  HojinNumber varchar(20) NULL, RowVersion rowversion,
  LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, NaibuID))
GO
CREATE TABLE M_CmmKomonsakiShoriKbn (
  JimushoID varchar(10) NOT NULL, NaibuID int NOT NULL, SubSystemID varchar(3) NOT NULL,
  SubSystemUseFlg bit NOT NULL DEFAULT 0, FromJigyoNendo datetime NULL, ToJigyoNendo datetime NULL,
  DataVersion int NULL, ShorijokyoKbn bit NULL DEFAULT 0, ConvertKbn bit NOT NULL DEFAULT 0,
  RowVersion rowversion, LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, NaibuID, SubSystemID))
GO
CREATE TABLE M_CmmKomonsakiEigyoSeiseki (
  JimushoID varchar(10) NOT NULL, NaibuID int NOT NULL, Kisu int NOT NULL, KishuHiduke datetime NULL,
  KimatsuHiduke datetime NULL, RowVersion rowversion, LastUpdateUserID varchar(15) NULL,
  LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, NaibuID, Kisu))
GO
CREATE TABLE M_CmmKomonsakiValue (
  JimushoID varchar(10) NOT NULL, KomonsakiID varchar(5) NOT NULL, CorporateID varchar(50) NULL,
  RowVersion rowversion, LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, KomonsakiID))
GO
CREATE TABLE M_CmmKomonsakiKanyoZeirishiInfo (
  JimushoID varchar(10) NOT NULL, NaibuID int NOT NULL, ZeirishiChokujyu int NULL,
  JimushoNameOutputKbn int NULL, ZeirishiNameOutputKbn int NULL, DssZeirishiNameOutputKbn int NULL,
  RowVersion rowversion, LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, NaibuID))
GO
CREATE TABLE M_CmmKomonsakiNozeishaKazoku (
  JimushoID varchar(10) NOT NULL, NaibuID int NOT NULL, KazokuID int NOT NULL,
  KazokuName nvarchar(100) NULL, Tsudukigara nvarchar(20) NULL, NumberID nvarchar(100) NULL,
  RowVersion rowversion, LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, NaibuID, KazokuID))
GO
CREATE TABLE M_CmmKomonsakiBumonInfo (
  JimushoID varchar(10) NOT NULL, NaibuID int NOT NULL, BumonCode varchar(20) NOT NULL,
  BumonName nvarchar(100) NULL, SortNumber int NULL, RowVersion rowversion,
  LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, NaibuID, BumonCode))
GO
-- Rollover moves the era/year pairs together: each *Era column must be followed by its year column
-- (the year columns' names are not in the first commit: *Year* is a guess).
CREATE TABLE M_CmmKomonsakiZeimuDairi (
  JimushoID varchar(10) NOT NULL, NaibuID int NOT NULL, TeishutsuKbn varchar(1) NULL,
  YoshikiKbn varchar(1) NULL, JigyoNendoEra1 int NULL, JigyoNendoYear1 int NULL,
  FromJigyoNendo1 datetime NULL, ToJigyoNendo1 datetime NULL, JigyoNendoEra2 int NULL,
  JigyoNendoYear2 int NULL, FromJigyoNendo2 datetime NULL, ToJigyoNendo2 datetime NULL,
  JigyoNendoEra3 int NULL, JigyoNendoYear3 int NULL, FromJigyoNendo3 datetime NULL,
  ToJigyoNendo3 datetime NULL, IninNend datetime NULL, NewZeimokuKbn1 bit NULL,
  NewJigyoNendoEra1 int NULL, NewJigyoNendoYear1 int NULL, NewFromJigyoNendo1 datetime NULL,
  NewToJigyoNendo1 datetime NULL, NewChuki1 nvarchar(200) NULL, NewZeimokuKbn2 bit NULL,
  NewJigyoNendoEra2 int NULL, NewJigyoNendoYear2 int NULL, NewFromJigyoNendo2 datetime NULL,
  NewToJigyoNendo2 datetime NULL, NewChuki2 nvarchar(200) NULL, NewZeimokuKbn3 bit NULL,
  NewJigyoNendoEra3 int NULL, NewJigyoNendoYear3 int NULL, NewFromJigyoNendo3 datetime NULL,
  NewToJigyoNendo3 datetime NULL, NewChuki3 nvarchar(200) NULL, NewZeimokuKbn4 bit NULL,
  NewJigyoNendoEra4 int NULL, NewJigyoNendoYear4 int NULL, NewFromJigyoNendo4 datetime NULL,
  NewToJigyoNendo4 datetime NULL, NewChuki4 nvarchar(200) NULL, NewZeimokuKbn5 bit NULL,
  NewJigyoNendoEra5 int NULL, NewJigyoNendoYear5 int NULL, NewFromJigyoNendo5 datetime NULL,
  NewToJigyoNendo5 datetime NULL, NewChuki5 nvarchar(200) NULL, NewZeimokuKbn6 bit NULL,
  NewJigyoNendoEra6 int NULL, NewJigyoNendoYear6 int NULL, NewFromJigyoNendo6 datetime NULL,
  NewToJigyoNendo6 datetime NULL, NewChuki6 nvarchar(200) NULL, NewZeimokuKbn7 bit NULL,
  NewJigyoNendoEra7 int NULL, NewJigyoNendoYear7 int NULL, NewFromJigyoNendo7 datetime NULL,
  NewToJigyoNendo7 datetime NULL, NewChuki7 nvarchar(200) NULL, NewZeimokuKbn8 bit NULL,
  NewJigyoNendoEra8 int NULL, NewJigyoNendoYear8 int NULL, NewFromJigyoNendo8 datetime NULL,
  NewToJigyoNendo8 datetime NULL, NewChuki8 nvarchar(200) NULL, ThirdSzkKaishiDate5 datetime NULL,
  ThirdNengetsubun5 datetime NULL, ThirdNenbunEra5 int NULL, ThirdNenbunYear5 int NULL,
  ThirdSzkKaishiDate6 datetime NULL, ThirdNengetsubun6 datetime NULL, ThirdNenbunEra6 int NULL,
  ThirdNenbunYear6 int NULL, ThirdSzkKaishiDate7 datetime NULL, ThirdNengetsubun7 datetime NULL,
  ThirdNenbunEra7 int NULL, ThirdNenbunYear7 int NULL, ThirdChuki8 nvarchar(200) NULL,
  RowVersion rowversion, LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, NaibuID))
GO
CREATE TABLE M_CmmZeirishiho3321 (
  JimushoID varchar(10) NOT NULL, NaibuID int NOT NULL, TeishutsuSaki nvarchar(100) NOT NULL,
  Zeimoku nvarchar(100) NOT NULL, Shinkokusho nvarchar(100) NOT NULL, JigyoNendoEra int NULL,
  JigyoNendo int NULL, FromJigyoNendo datetime NULL, ToJigyoNendo datetime NULL,
  KakawaruJigyoNendo nvarchar(100) NULL, DairiShoUmu nvarchar(100) NULL,
  DairiKengenShosho nvarchar(200) NULL, Sonota nvarchar(400) NULL, RowVersion rowversion,
  LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, NaibuID, TeishutsuSaki, Zeimoku, Shinkokusho))
GO
CREATE TABLE M_CmmZeirishiho3322 (
  JimushoID varchar(10) NOT NULL, NaibuID int NOT NULL, TeishutsuSaki nvarchar(100) NOT NULL,
  Zeimoku nvarchar(100) NOT NULL, Shinkokusho nvarchar(100) NOT NULL, JigyoNendoEra int NULL,
  JigyoNendo int NULL, FromJigyoNendo datetime NULL, ToJigyoNendo datetime NULL,
  KakawaruJigyoNendo nvarchar(100) NULL, DairiShoUmu nvarchar(100) NULL,
  DairiKengenShosho nvarchar(200) NULL, ShinsaKekka nvarchar(200) NULL, Sonota nvarchar(400) NULL,
  RowVersion rowversion, LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, NaibuID, TeishutsuSaki, Zeimoku, Shinkokusho))
GO
CREATE TABLE M_CmmZeirishiho3321Meisai (
  JimushoID varchar(10) NOT NULL, NaibuID int NOT NULL, TeishutsuSaki nvarchar(100) NOT NULL,
  Zeimoku nvarchar(100) NOT NULL, Shinkokusho nvarchar(100) NOT NULL,
  MeisaiShubetsu nvarchar(50) NOT NULL, RowNumber int NOT NULL, MeisaiInfo1 nvarchar(400) NULL,
  MeisaiInfo2 nvarchar(400) NULL, MeisaiInfo3 nvarchar(400) NULL, RowVersion rowversion,
  LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, NaibuID, TeishutsuSaki, Zeimoku, Shinkokusho, MeisaiShubetsu, RowNumber))
GO
CREATE TABLE M_CmmZeirishiho3322Meisai (
  JimushoID varchar(10) NOT NULL, NaibuID int NOT NULL, TeishutsuSaki nvarchar(100) NOT NULL,
  Zeimoku nvarchar(100) NOT NULL, Shinkokusho nvarchar(100) NOT NULL,
  MeisaiShubetsu nvarchar(50) NOT NULL, RowNumber int NOT NULL, MeisaiInfo1 nvarchar(400) NULL,
  MeisaiInfo2 nvarchar(400) NULL, MeisaiInfo3 nvarchar(400) NULL, RowVersion rowversion,
  LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, NaibuID, TeishutsuSaki, Zeimoku, Shinkokusho, MeisaiShubetsu, RowNumber))
GO
CREATE TABLE M_CmmZeirishiho3321H200901 (
  JimushoID varchar(10) NOT NULL, NaibuID int NOT NULL, DataKbn varchar(1) NOT NULL,
  DataNaibuID int NOT NULL, TeishutsuSaki nvarchar(100) NOT NULL, Zeimoku nvarchar(100) NOT NULL,
  Shinkokusho nvarchar(100) NOT NULL, JigyoNendoEra int NULL, JigyoNendo int NULL,
  FromJigyoNendo datetime NULL, ToJigyoNendo datetime NULL, KakawaruJigyoNendo nvarchar(100) NULL,
  DairiShoUmu nvarchar(100) NULL, DairiKengenShosho nvarchar(200) NULL, Sonota nvarchar(400) NULL,
  RowVersion rowversion, LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, NaibuID, TeishutsuSaki, Zeimoku, Shinkokusho, DataKbn, DataNaibuID))
GO
CREATE TABLE M_CmmZeirishiho3322H200901 (
  JimushoID varchar(10) NOT NULL, NaibuID int NOT NULL, DataKbn varchar(1) NOT NULL,
  DataNaibuID int NOT NULL, TeishutsuSaki nvarchar(100) NOT NULL, Zeimoku nvarchar(100) NOT NULL,
  Shinkokusho nvarchar(100) NOT NULL, JigyoNendoEra int NULL, JigyoNendo int NULL,
  FromJigyoNendo datetime NULL, ToJigyoNendo datetime NULL, KakawaruJigyoNendo nvarchar(100) NULL,
  DairiShoUmu nvarchar(100) NULL, DairiKengenShosho nvarchar(200) NULL,
  ShinsaKekka nvarchar(200) NULL, Sonota nvarchar(400) NULL, RowVersion rowversion,
  LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, NaibuID, TeishutsuSaki, Zeimoku, Shinkokusho, DataKbn, DataNaibuID))
GO
CREATE TABLE M_CmmZeirishiho3321MeisaiH200901 (
  JimushoID varchar(10) NOT NULL, NaibuID int NOT NULL, DataKbn varchar(1) NOT NULL,
  DataNaibuID int NOT NULL, TeishutsuSaki nvarchar(100) NOT NULL, Zeimoku nvarchar(100) NOT NULL,
  Shinkokusho nvarchar(100) NOT NULL, MeisaiShubetsu nvarchar(50) NOT NULL,
  MeisaiInfo1 nvarchar(400) NULL, MeisaiInfo2 nvarchar(400) NULL, MeisaiInfo3 nvarchar(400) NULL,
  RowVersion rowversion, LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, NaibuID, TeishutsuSaki, Zeimoku, Shinkokusho, MeisaiShubetsu, DataKbn, DataNaibuID))
GO
CREATE TABLE M_CmmZeirishiho3322MeisaiH200901 (
  JimushoID varchar(10) NOT NULL, NaibuID int NOT NULL, DataKbn varchar(1) NOT NULL,
  DataNaibuID int NOT NULL, TeishutsuSaki nvarchar(100) NOT NULL, Zeimoku nvarchar(100) NOT NULL,
  Shinkokusho nvarchar(100) NOT NULL, MeisaiShubetsu nvarchar(50) NOT NULL,
  MeisaiInfo1 nvarchar(400) NULL, MeisaiInfo2 nvarchar(400) NULL, MeisaiInfo3 nvarchar(400) NULL,
  RowVersion rowversion, LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, NaibuID, TeishutsuSaki, Zeimoku, Shinkokusho, MeisaiShubetsu, DataKbn, DataNaibuID))
GO
-- Column order and types as the typed DataSet CmmBackupInfoData (005) defines them; saved as DELETE+INSERT.
CREATE TABLE M_CmmBackupInfo (
  JimushoID varchar(10) NOT NULL, BackupSakiYuriChk bit NULL, BackupSakiDriveChk bit NULL,
  DiscernmentID nvarchar(50) NULL, EncryptionKey nvarchar(50) NULL, IDPasswordKbn nchar(1) NULL,
  FolderID nvarchar(100) NULL, Password nvarchar(100) NULL, BackupCapacityChk bit NULL,
  FileInfoChk bit NULL, YuiriURL nvarchar(200) NULL, YuiriUpdate datetime NULL,
  YurBackupCapacity decimal(18,2) NULL, BackupDrive nvarchar(200) NULL,
  AutomaticStartingChk bit NULL, SundayChk bit NULL, SundayTime datetime NULL,
  SundayBackupSakiKbn char(1) NULL, MondayChk bit NULL, MondayTime datetime NULL,
  MondayBackupSakiKbn char(1) NULL, TuesdayChk bit NULL, TuesdayTime datetime NULL,
  TuesdayBackupSakiKbn char(1) NULL, WednesdayChk bit NULL, WednesdayTime datetime NULL,
  WednesdayBackupSakiKbn char(1) NULL, ThursdayChk bit NULL, ThursdayTime datetime NULL,
  ThursdayBackupSakiKbn char(1) NULL, FridayChk bit NULL, FridayTime datetime NULL,
  FridayBackupSakiKbn char(1) NULL, SaturdayChk bit NULL, SaturdayTime datetime NULL,
  SaturdayBackupSakiKbn char(1) NULL, EverydayChk bit NULL, EverydayTime datetime NULL,
  EverydayBackupSakiKbn char(1) NULL, ShutdownChk bit NULL, CompulsionChk bit NULL,
  NendoKbn bit NULL, BackupSakiKbn char(1) NULL, ShoriKbn char(1) NULL, RestorationKbn bit NULL,
  DeleteKbn bit NULL, ExecutionChk bit NULL, BackupSakiHirobaChk bit NULL,
  HirobaEncryptionKey nvarchar(50) NULL, HirobaIDPasswordKbn nchar(1) NULL,
  HirobaUserID nvarchar(100) NULL, HirobaPassword nvarchar(100) NULL, KomonsakiLibChk bit NULL,
  JimushoFolderChk bit NULL, JimushoFolder nvarchar(200) NULL, AutoServiceChk bit NULL,
  AutomaticMyNumber bit NULL, RowVersion rowversion, LastUpdateUserID varchar(15) NULL,
  LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID))
GO
CREATE TABLE M_CmmDataCommunicationsInfo (
  JimushoID varchar(10) NOT NULL, CommonDataChk bit NULL, KomonsakiDataChk bit NULL, MstChk bit NULL,
  SwkChk bit NULL, ChkSubSystem varchar(100) NULL, KessanKbn bit NULL, ShoriKbnChk bit NULL,
  SwkStart datetime NULL, SwkStartKbn int NULL, SwkEnd datetime NULL, SwkEndKbn int NULL,
  RowVersion rowversion, LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID))
GO
CREATE TABLE M_CmmMyKomonsakiInfo (
  JimushoID varchar(10) NOT NULL, UserID varchar(15) NOT NULL, KomonsakiID varchar(5) NOT NULL,
  GroupID int NULL, SortNumber int NULL, LastUpdateUserID varchar(15) NULL,
  LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, UserID, KomonsakiID))
GO
CREATE TABLE M_CmmMylink (
  JimushoID varchar(10) NOT NULL, UserID varchar(15) NOT NULL, Renban int NOT NULL,
  MylinkTitle nvarchar(100) NULL, MylinkHomeAddress nvarchar(1000) NULL, RowVersion rowversion,
  LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, UserID, Renban))
GO
CREATE TABLE M_CmmSideMenuInfo (
  JimushoID varchar(10) NOT NULL, UserID varchar(15) NOT NULL, HomeViewKbn int NULL,
  HomeSizeWidth int NULL, HomeSizeHeight int NULL, IsBannerHide bit NULL,
  CategoryName nvarchar(100) NULL, ContentsName nvarchar(100) NULL,
  SubContentsName nvarchar(100) NULL, RowVersion rowversion, LastUpdateUserID varchar(15) NULL,
  LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, UserID))
GO
CREATE TABLE M_CmmZaimuInyoKomonsaki (
  JimushoID varchar(10) NOT NULL, NaibuID int NOT NULL, Renban int NOT NULL, PapwinID int NULL,
  PapwinUnit varchar(10) NULL, KomonsakiName nvarchar(30) NULL, RowVersion rowversion,
  LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, NaibuID, Renban))
GO
CREATE TABLE M_CmmZeirishiInfo (
  JimushoID varchar(10) NOT NULL, ZeirishiName nvarchar(100) NOT NULL, Furigana nvarchar(100) NULL,
  ZeirishiNumber varchar(20) NULL, ShozokuZeirishikai nvarchar(100) NULL, Shibu nvarchar(100) NULL,
  ShikibetsuNumber varchar(20) NULL, ZipCode varchar(20) NULL, Address1 nvarchar(100) NULL,
  Address2 nvarchar(100) NULL, Tel varchar(20) NULL, RowVersion rowversion,
  LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, ZeirishiName))
GO
-- Version information screen: assemblies to list; option columns refer to licences (none shipped).
CREATE TABLE M_CmmCommonVersionCheckList (
  JimushoID varchar(10) NOT NULL, SubSystemID varchar(3) NOT NULL,
  TargetAssemblyFileName varchar(200) NOT NULL, TargetAssemblyDisplayName nvarchar(100) NULL,
  SortNumber int NULL, OptionID varchar(20) NULL, OptionLicenceOuterDispKbn int NULL,
  OptionLicenceID varchar(20) NULL, OptionLicenceKigenDispKbn int NULL,
  OptionLisenceCheckKbn int NULL,
  PRIMARY KEY (JimushoID, SubSystemID, TargetAssemblyFileName))
GO
-- Licence table: ships empty.
CREATE TABLE M_CmmOptionLicenceInfo (
  JimushoID varchar(10) NOT NULL, SubSystemID varchar(3) NOT NULL,
  OptionLicenceID varchar(20) NOT NULL, OptionLicenceName nvarchar(100) NULL,
  SubSystemName nvarchar(100) NULL, SubSystemSortNumber int NULL, SortNumber int NULL,
  ToKigen datetime NULL, IsVersionInfoDisplay bit NULL, IsOptionLiscenceInfoDisplay bit NULL,
  LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, SubSystemID, OptionLicenceID))
GO
-- Electronic filing licences per package (PackageID 'Hojin', 'Zaimu', ...): ships empty.
CREATE TABLE M_DssLicenceInfo (
  JimushoID varchar(10) NOT NULL, PackageID varchar(20) NOT NULL, DataVersion int NOT NULL,
  PRIMARY KEY (JimushoID, PackageID, DataVersion))
GO
CREATE TABLE M_CmmTodokedeCategoryInfo (
  Category1 int NOT NULL, Category2 int NOT NULL, Category3 int NOT NULL,
  CategoryName nvarchar(100) NULL, SortNumber int NULL,
  PRIMARY KEY (Category1, Category2, Category3))
GO
CREATE TABLE M_CmmTodokedeFormInfo (
  Category1 int NOT NULL, Category2 int NOT NULL, Category3 int NOT NULL,
  TodokedeFormID varchar(20) NOT NULL, TodokedeFormName nvarchar(80) NULL,
  TodokedeXFTFileName varchar(100) NULL, TodokedePDFHelpName varchar(100) NULL,
  TodokedeKisaiYoryoName varchar(100) NULL, TodokedeReleaseDate varchar(20) NULL,
  TodokedeShikibetsuFlug varchar(10) NULL, TodokedeShinseiTaiouUmu varchar(10) NULL,
  PRIMARY KEY (TodokedeFormID))
GO
CREATE TABLE M_CmmTodokedeFormTaginfo (
  TodokedeFormID varchar(20) NOT NULL, TodokedeFormTagName nvarchar(100) NOT NULL,
  ePAPMasterName varchar(100) NULL, ePAPFieldName varchar(100) NULL, ePAPFieldAttribute int NULL,
  ePAPFieldAttribute2 varchar(100) NULL, TodokedeFormTagAddInfo nvarchar(400) NULL,
  PRIMARY KEY (TodokedeFormID, TodokedeFormTagName))
GO
CREATE TABLE M_CmmTodokedeFormUpdateinfo (TodokedeFormUpdate varchar(20) NULL)
GO
-- Copied per client at rollover (Zai only); columns besides JimushoID/NaibuID are not in the first commit.
CREATE TABLE M_CmmXBRLMapping (
  JimushoID varchar(10) NOT NULL, NaibuID int NOT NULL, MappingKey varchar(100) NOT NULL,
  MappingValue nvarchar(400) NULL, RowVersion rowversion, LastUpdateUserID varchar(15) NULL,
  LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, NaibuID, MappingKey))
GO
CREATE TABLE M_CmmXBRLKihonSettei (
  JimushoID varchar(10) NOT NULL, NaibuID int NOT NULL, SetteiKey varchar(100) NOT NULL,
  SetteiValue nvarchar(400) NULL, RowVersion rowversion, LastUpdateUserID varchar(15) NULL,
  LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, NaibuID, SetteiKey))
GO
------------------------------------------------------------------------------------------------
-- PC accounting import (Pckaikei). *Genpon = office templates; the same tables without Genpon
-- plus NaibuID are the per-client copies (INSERT ... SELECT from Genpon).
------------------------------------------------------------------------------------------------
CREATE TABLE M_CmmPckaikeiPackageDef (
  JimushoID varchar(10) NOT NULL, PackageID int NOT NULL, PackageName nvarchar(100) NULL,
  TorikomiFileColumnCount int NULL, TorikomiKaishiRowNumber int NULL,
  LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, PackageID))
GO
CREATE TABLE M_CmmPckaikeiPackageDefDtl (
  JimushoID varchar(10) NOT NULL, PackageID int NOT NULL, TorikomiFileColumnNumber int NOT NULL,
  TorikomiFileColumnName nvarchar(100) NULL, LastUpdateUserID varchar(15) NULL,
  LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, PackageID, TorikomiFileColumnNumber))
GO
CREATE TABLE M_CmmPckaikeiKomonsakiPackage (
  JimushoID varchar(10) NOT NULL, NaibuID int NOT NULL, PackageID int NOT NULL,
  RowVersion rowversion, LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, NaibuID))
GO
CREATE TABLE M_CmmPckaikeiShiwakeColGenpon (
  JimushoID varchar(10) NOT NULL, PackageID int NOT NULL, EPAPShiwakeColumnNumber int NOT NULL,
  TextColumnKetaShiteiFlg bit NULL, TextColumnKetaShiteiBegin int NULL,
  TextColumnKetaShiteiEnd int NULL, TextColumnHenkanFlg bit NULL, TextColumnHenkanCode int NULL,
  NumberColumnMarumeKbn int NULL, DateColumnInputFormat varchar(50) NULL,
  LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, PackageID, EPAPShiwakeColumnNumber))
GO
CREATE TABLE M_CmmPckaikeiShiwakeCol (
  JimushoID varchar(10) NOT NULL, NaibuID int NOT NULL, PackageID int NOT NULL,
  EPAPShiwakeColumnNumber int NOT NULL, TextColumnKetaShiteiFlg bit NULL,
  TextColumnKetaShiteiBegin int NULL, TextColumnKetaShiteiEnd int NULL, TextColumnHenkanFlg bit NULL,
  TextColumnHenkanCode int NULL, NumberColumnMarumeKbn int NULL,
  DateColumnInputFormat varchar(50) NULL, RowVersion rowversion, LastUpdateUserID varchar(15) NULL,
  LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, NaibuID, PackageID, EPAPShiwakeColumnNumber))
GO
CREATE TABLE M_CmmPckaikeiShiwakeColDtlGenpon (
  JimushoID varchar(10) NOT NULL, PackageID int NOT NULL, EPAPShiwakeColumnNumber int NOT NULL,
  KetugoJunjo int NOT NULL, KoteitiKbn int NULL, TorikomiFileColumnNumber int NULL,
  TextColumnKoteiti nvarchar(200) NULL, NumberColumnKoteiti decimal(18,0) NULL,
  DateColumnKoteiti varchar(50) NULL, NumberColumnFugouKbn int NULL,
  LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, PackageID, EPAPShiwakeColumnNumber, KetugoJunjo))
GO
CREATE TABLE M_CmmPckaikeiShiwakeColDtl (
  JimushoID varchar(10) NOT NULL, NaibuID int NOT NULL, PackageID int NOT NULL,
  EPAPShiwakeColumnNumber int NOT NULL, KetugoJunjo int NOT NULL, KoteitiKbn int NULL,
  TorikomiFileColumnNumber int NULL, TextColumnKoteiti nvarchar(200) NULL,
  NumberColumnKoteiti decimal(18,0) NULL, DateColumnKoteiti varchar(50) NULL,
  NumberColumnFugouKbn int NULL, RowVersion rowversion, LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, NaibuID, PackageID, EPAPShiwakeColumnNumber, KetugoJunjo))
GO
CREATE TABLE M_CmmPckaikeiCsvStructureGenpon (
  JimushoID varchar(10) NOT NULL, PackageID int NOT NULL, HenkanCode int NOT NULL,
  CodeColumnNumber int NULL, NameColumnNumber int NULL, BeginningLineNumber int NULL,
  ParentKamokuCodeColumnNumber int NULL, LastUpdateUserID varchar(15) NULL,
  LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, PackageID, HenkanCode))
GO
CREATE TABLE M_CmmPckaikeiCsvStructure (
  JimushoID varchar(10) NOT NULL, NaibuID int NOT NULL, PackageID int NOT NULL,
  HenkanCode int NOT NULL, CodeColumnNumber int NULL, NameColumnNumber int NULL,
  BeginningLineNumber int NULL, ParentKamokuCodeColumnNumber int NULL,
  RowVersion rowversion, LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, NaibuID, PackageID, HenkanCode))
GO
CREATE TABLE M_CmmPckaikeiHenkanGenpon (
  JimushoID varchar(10) NOT NULL, PackageID int NOT NULL, HenkanCode int NOT NULL,
  HenkanName nvarchar(50) NULL, InyoMasterKbn int NULL, LastUpdateUserID varchar(15) NULL,
  LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, PackageID, HenkanCode))
GO
CREATE TABLE M_CmmPckaikeiHenkan (
  JimushoID varchar(10) NOT NULL, NaibuID int NOT NULL, PackageID int NOT NULL,
  HenkanCode int NOT NULL, HenkanName nvarchar(50) NULL, InyoMasterKbn int NULL,
  RowVersion rowversion, LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, NaibuID, PackageID, HenkanCode))
GO
-- No key on the two conversion-detail tables: data of the older layout holds a source code twice, with
-- two YosoKbn, until the version-up conversion (PckaikeiConvertDac.ConvertTo001) keeps one.
CREATE TABLE M_CmmPckaikeiHenkanDtlGenpon (
  JimushoID varchar(10) NOT NULL, PackageID int NOT NULL, HenkanCode int NOT NULL,
  HenkanMotoCode nvarchar(50) NOT NULL, HenkanMotoName nvarchar(100) NULL, EPAPCode varchar(50) NULL,
  EPAPName nvarchar(100) NULL, YosoKbn varchar(20) NULL, LastUpdateUserID varchar(15) NULL,
  LastUpdateTime datetime NULL)
GO
CREATE TABLE M_CmmPckaikeiHenkanDtl (
  JimushoID varchar(10) NOT NULL, NaibuID int NOT NULL, PackageID int NOT NULL,
  HenkanCode int NOT NULL, HenkanMotoCode nvarchar(50) NOT NULL, HenkanMotoName nvarchar(100) NULL,
  EPAPCode varchar(50) NULL, EPAPName nvarchar(100) NULL, YosoKbn varchar(20) NULL,
  RowVersion rowversion, LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL)
GO
-- ePAP journal columns per ShiwakeKbn (0 first journal, 1 ePAP journal): InputType 1 required/2 optional/3 none, Type 1 text/2 number/3 date.
CREATE TABLE M_CmmPckaikeiEPAPShiwakeDataDef (
  JimushoID varchar(10) NOT NULL, ShiwakeKbn int NOT NULL, ColumnNumber int NOT NULL,
  ColumnName nvarchar(50) NULL, InputType int NULL, Type int NULL, LengthB float NULL,
  PRIMARY KEY (JimushoID, ShiwakeKbn, ColumnNumber))
GO
------------------------------------------------------------------------------------------------
-- Finance (Zai) tables that this code reads and writes (the finance program itself is not part of
-- this code). Columns: those the first commit's SQL and typed rows name.
------------------------------------------------------------------------------------------------
CREATE TABLE M_ZaiSystemInfo (
  JimushoID varchar(10) NOT NULL, ChohyoFontOriginalKbn int NULL,
  ShiwakeKingakuZeroInputKbn int NULL, ShiwakeKingakuMinusInputKbn int NULL, Option1 int NULL,
  Option2 int NULL, Option3 int NULL, Option4 int NULL, Option5 int NULL, RowVersion rowversion,
  LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID))
GO
CREATE TABLE M_ZaiBasicInfo (
  JimushoID varchar(10) NOT NULL, NaibuID int NOT NULL, KamokuTaikeiID int NULL,
  KamokuTaikeiSubID int NULL, ProjectKanriShiyoKbn int NULL, JikkouKbn int NULL,
  KeisanKikankbn int NULL, ProjectCalcKbn int NULL, ShiwakeInputKaishiTsuki int NULL,
  MenzeiShohizeiCalcKbn int NULL, ShiwakeKazeiCheckLevelKbn varchar(1) NULL, RowVersion rowversion,
  LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, NaibuID))
GO
CREATE TABLE M_ZaiKamokuTaikei (
  KamokuTaikeiNaibuID int NOT NULL, KamokuTaikeiName nvarchar(50) NULL,
  PRIMARY KEY (KamokuTaikeiNaibuID))
GO
CREATE TABLE M_ZaiKanjoKamokuGenpon (
  KamokuTaikeiNaibuID int NOT NULL, KamokuNaibuID int NOT NULL, KamokuCode int NULL,
  KamokuCodeChar varchar(10) NULL, KamokuName nvarchar(50) NULL, HyojiName nvarchar(50) NULL,
  YosoKbn int NULL, SortNumber int NULL,
  PRIMARY KEY (KamokuTaikeiNaibuID, KamokuNaibuID))
GO
CREATE TABLE M_ZaiKanjoKamoku (
  JimushoID varchar(10) NOT NULL, NaibuID int NOT NULL, KamokuNaibuID int NOT NULL,
  KamokuCode int NULL, KamokuCodeChar varchar(10) NULL, KamokuName nvarchar(50) NULL,
  HyojiName nvarchar(50) NULL, Furigana nvarchar(50) NULL, YosoKbn int NULL, ShiyoKbn int NULL,
  SpaceHojoShiyoKbn int NULL, HojoShiyoKbn int NULL, BumonShiyoKbn int NULL, KariKashiKbn int NULL,
  BSPLKbn int NULL, KazeiKbn int NULL, ZeirituKbn int NULL, ZeiritsuHenkoKbn int NULL,
  InputKbn int NULL, SeikyuKbn int NULL, ShukeisakiNaibuID int NULL, SortNumber int NULL,
  TotalGyoKbn int NULL, TotalHyoKbn int NULL, TotalLevelKbn int NULL, TotalSeifuKbn int NULL,
  GokeiTenkiKbn int NULL, GuideDispKbn int NULL, HojoNameTenkiKbn int NULL, KubunHenkoKbn int NULL,
  ShuyoChangeKbn int NULL, YosoShikibetsuID varchar(50) NULL, ProjectShiyoKbn int NULL,
  RowVersion rowversion, LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, NaibuID, KamokuNaibuID))
GO
CREATE TABLE M_ZaiHojoKamoku (
  JimushoID varchar(10) NOT NULL, NaibuID int NOT NULL, KamokuNaibuID int NOT NULL,
  HojoNaibuID int NOT NULL, HojoCode varchar(10) NULL, HojoName nvarchar(50) NULL,
  HyojiName nvarchar(50) NULL, Furigana nvarchar(50) NULL, KazeiKbn int NULL, ZeirituKbn int NULL,
  ZeiritsuHenkoKbn int NULL, InputKbn int NULL, SeikyuKbn int NULL, RowVersion rowversion,
  LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, NaibuID, KamokuNaibuID, HojoNaibuID))
GO
CREATE TABLE M_CmmZaiKomonsakiBumonInfo (
  JimushoID varchar(10) NOT NULL, NaibuID int NOT NULL, BumonNaibuID int NULL,
  BumonCode varchar(10) NOT NULL, BumonName nvarchar(50) NULL, KyotsuhiBumon int NULL,
  SortNumber int NULL, Furigana nvarchar(50) NULL, ParentBumonNaibuID int NULL, BumonLevel int NULL,
  HaifuGakuKbn int NULL, JigyoKbn int NULL, RowVersion rowversion, LastUpdateUserID varchar(15) NULL,
  LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, NaibuID, BumonCode))
GO
CREATE TABLE M_ZaiKazeiKbnGenpon (
  KazeiKbn int NOT NULL, ShiwakeKazeiName nvarchar(50) NULL,
  PRIMARY KEY (KazeiKbn))
GO
CREATE TABLE M_ZaiKazeiKbn (
  JimushoID varchar(10) NOT NULL, NaibuID int NOT NULL, KazeiKbn int NOT NULL,
  ShiwakeKazeiName nvarchar(50) NULL, RowVersion rowversion, LastUpdateUserID varchar(15) NULL,
  LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, NaibuID, KazeiKbn))
GO
-- Which tax classes the client uses in journals (ShiyoKbn 0: not used).
CREATE TABLE M_ZaiKazeiKbnSettei (
  JimushoID varchar(10) NOT NULL, NaibuID int NOT NULL, KazeiKbn int NOT NULL, ShiyoKbn int NULL,
  RowVersion rowversion, LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, NaibuID, KazeiKbn))
GO
CREATE TABLE M_ZaiZeiritsu (
  ZeiritsuKbn int NOT NULL, ZeiritsuName nvarchar(20) NULL,
  PRIMARY KEY (ZeiritsuKbn))
GO
CREATE TABLE M_ZaiKakuninMark (
  JimushoID varchar(10) NOT NULL, NaibuID int NOT NULL, KakuninMarkNaibuID int NOT NULL,
  KakuninMarkName nvarchar(20) NULL, RowVersion rowversion, LastUpdateUserID varchar(15) NULL,
  LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, NaibuID, KakuninMarkNaibuID))
GO
CREATE TABLE M_ZaiShiwakeDenpyo (
  JimushoID varchar(10) NOT NULL, NaibuID int NOT NULL, SerialNumber int NOT NULL,
  DeleteKbn int NULL, KessanKbn int NULL, NaibuTorihikiKbn int NULL, ModeKbn int NULL,
  DenpyoDate datetime NULL, DenpyoNumber int NULL, InputSortNumber int NULL, InputStyleKbn int NULL,
  KariKamokuNaibuID int NULL, KariHojoNaibuID int NULL, KariBumonNaibuID int NULL,
  KariInputKbn int NULL, KariKazeiKbn int NULL, KariZeiritsuKbn int NULL, KariSeikyuKbn int NULL,
  KariKingaku decimal(15,0) NULL, KashiKamokuNaibuID int NULL, KashiHojoNaibuID int NULL,
  KashiBumonNaibuID int NULL, KashiInputKbn int NULL, KashiKazeiKbn int NULL,
  KashiZeiritsuKbn int NULL, KashiSeikyuKbn int NULL, KashiKingaku decimal(15,0) NULL,
  Kingaku decimal(15,0) NULL, Tekiyo nvarchar(100) NULL, KakuninMarkNaibuID int NULL,
  RowVersion rowversion, LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, NaibuID, SerialNumber))
GO
CREATE VIEW V_ZaiShiwakeDenpyo AS SELECT JimushoID, NaibuID, SerialNumber, DeleteKbn, KessanKbn, NaibuTorihikiKbn, ModeKbn, DenpyoDate, DenpyoNumber, InputSortNumber, InputStyleKbn, KariKamokuNaibuID, KariHojoNaibuID, KariBumonNaibuID, KariInputKbn, KariKazeiKbn, KariZeiritsuKbn, KariSeikyuKbn, KariKingaku, KashiKamokuNaibuID, KashiHojoNaibuID, KashiBumonNaibuID, KashiInputKbn, KashiKazeiKbn, KashiZeiritsuKbn, KashiSeikyuKbn, KashiKingaku, Kingaku, Tekiyo, KakuninMarkNaibuID, RowVersion, LastUpdateUserID, LastUpdateTime FROM M_ZaiShiwakeDenpyo
GO
-- Monthly debit/credit totals per account and sub-account (ZaiFw2ZandakaCalcLogic): KiKbn 1 the
-- fiscal year, 0 the three months after it; Tsukisu the month's place in its period.
CREATE TABLE M_ZaiZandaka (
  JimushoID varchar(10) NOT NULL, NaibuID int NOT NULL, KiKbn int NOT NULL, Tsukisu int NOT NULL,
  KamokuNaibuID int NOT NULL, HojoNaibuID int NOT NULL, KariKingaku decimal(15,0) NULL,
  KashiKingaku decimal(15,0) NULL, RowVersion rowversion, LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, NaibuID, KiKbn, Tsukisu, KamokuNaibuID, HojoNaibuID))
GO
CREATE TABLE T_ZaiShiwakeDenpyoTemp (
  JimushoID varchar(10) NOT NULL, NaibuID int NOT NULL, DenpyoKanriNumber int NOT NULL,
  RowVersion rowversion, LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, NaibuID, DenpyoKanriNumber))
GO
CREATE TABLE M_ZaiHistory (
  JimushoID varchar(10) NOT NULL, NaibuID int NOT NULL, SerialNumber int NOT NULL,
  Renban int NOT NULL, ActionKbn varchar(2) NULL, UserID varchar(15) NULL,
  TimeStampDate datetime NULL, RowVersion rowversion, LastUpdateUserID varchar(15) NULL,
  LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, NaibuID, SerialNumber, Renban))
GO
-- PckaikeiShiwakeHenkanDac inserts without a column list: keep this column order.
CREATE TABLE M_ZaiHistoryMaster (
  JimushoID varchar(10) NOT NULL, NaibuID int NOT NULL, MasterKbn varchar(1) NULL,
  TimeStampDate datetime NULL, ActionKbn varchar(2) NULL, UserID varchar(15) NULL,
  KamokuNaibuID int NULL, HojoNaibuID int NULL, BumonNaibuID int NULL, Code varchar(20) NULL,
  Name nvarchar(50) NULL, RowVersion rowversion, LastUpdateUserID varchar(15) NULL,
  LastUpdateTime datetime NULL)
GO
CREATE TABLE M_ZaiShiwakeKakuteiTsuki (
  JimushoID varchar(10) NOT NULL, NaibuID int NOT NULL, KakuteiTsukiKbn1 int NULL,
  KakuteiTsukiKbn2 int NULL, KakuteiTsukiKbn3 int NULL, KakuteiTsukiKbn4 int NULL,
  KakuteiTsukiKbn5 int NULL, KakuteiTsukiKbn6 int NULL, KakuteiTsukiKbn7 int NULL,
  KakuteiTsukiKbn8 int NULL, KakuteiTsukiKbn9 int NULL, KakuteiTsukiKbn10 int NULL,
  KakuteiTsukiKbn11 int NULL, KakuteiTsukiKbn12 int NULL, KakuteiTsukiKbn13 int NULL,
  KakuteiTsukiKbnYoku1 int NULL, KakuteiTsukiKbnYoku2 int NULL, KakuteiTsukiKbnYoku3 int NULL,
  KomonsakiKakuteiTsukiKbn int NULL, KomonsakiKakuteiTsukiKbnYoku int NULL, RowVersion rowversion,
  LastUpdateUserID varchar(15) NULL, LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, NaibuID))
GO
CREATE TABLE M_ZaiFusen (
  JimushoID varchar(10) NOT NULL, NaibuID int NOT NULL, FusenNumber int NOT NULL,
  FusenText nvarchar(400) NULL, RowVersion rowversion, LastUpdateUserID varchar(15) NULL,
  LastUpdateTime datetime NULL,
  PRIMARY KEY (JimushoID, NaibuID, FusenNumber))
GO
------------------------------------------------------------------------------------------------
-- Table function: splits a comma-joined list (CmmKomonsakiPermissionDac:
-- INSERT INTO @TargetKomonsakiID SELECT * FROM UF_FwkSplitText(@KomonsakiIDs)).
-- NOTE for the server helper: if the stand-in's translator cannot take CREATE FUNCTION, skip
-- this batch and implement UF_FwkSplitText natively (one row per comma-separated item, trimmed,
-- empty items dropped, one column Item).
------------------------------------------------------------------------------------------------
CREATE FUNCTION UF_FwkSplitText (@Text nvarchar(4000))
RETURNS @Result TABLE (Item nvarchar(100))
AS
BEGIN
  DECLARE @Pos int
  SET @Text = @Text + N','
  SET @Pos = CHARINDEX(N',', @Text)
  WHILE @Pos > 0
  BEGIN
    IF LEN(LTRIM(RTRIM(LEFT(@Text, @Pos - 1)))) > 0
      INSERT INTO @Result (Item) VALUES (LTRIM(RTRIM(LEFT(@Text, @Pos - 1))))
    SET @Text = SUBSTRING(@Text, @Pos + 1, 4000)
    SET @Pos = CHARINDEX(N',', @Text)
  END
  RETURN
END
GO

------------------------------------------------------------------------------------------------
-- Rows a fresh install needs (office 'Jalnorex00'). No licence rows: M_FwkSystemControl has no
-- expiry date and no licence count, M_CmmOptionLicenceInfo stays empty.
------------------------------------------------------------------------------------------------
-- Subsystem list: only the common system is part of this code.
INSERT INTO M_FwkSystemControl (JimushoID, SubSystemID, SubSystemName, SortNumber, ToKigen, TrialFlg, LicenseCount) VALUES ('Jalnorex00', 'Cmm', N'共通', 1, NULL, 0, 0);
-- DataVersion is the year of a subsystem's yearly program, 0 for one that is not made per year (the screens
-- show it as a year or leave it blank for 0).
INSERT INTO T_FwkVersionControl (JimushoID, SubSystemID, DataVersion, Revision, DisplayVersion) VALUES ('Jalnorex00', 'Fwk', 0, '1.0.0', '1.0.0');
INSERT INTO T_FwkVersionControl (JimushoID, SubSystemID, DataVersion, Revision, DisplayVersion) VALUES ('Jalnorex00', 'Cmm', 0, '1.0.0', '1.0.0');
-- The version screen lists the framework's and the common system's assemblies (CmmSystemVersionInfoLogic).
INSERT INTO M_CmmCommonVersionCheckList (JimushoID, SubSystemID, TargetAssemblyFileName, TargetAssemblyDisplayName, SortNumber) VALUES ('Jalnorex00', 'Fwk', 'Framework.UI.dll', N'基本システム', 1);
INSERT INTO M_CmmCommonVersionCheckList (JimushoID, SubSystemID, TargetAssemblyFileName, TargetAssemblyDisplayName, SortNumber) VALUES ('Jalnorex00', 'Cmm', 'Common.UI.dll', N'共通システム', 2);
GO
-- ePAP journal layout (ShiwakeKbn 1) of the conversion: column types follow PckaikeiShiwakeDefBase.GetColumnType
-- (3 date; 5, 15, 20, 30, 35 number); InputType 1 marks the columns a journal row needs.
INSERT INTO M_CmmPckaikeiEPAPShiwakeDataDef (JimushoID, ShiwakeKbn, ColumnNumber, ColumnName, InputType, Type, LengthB) VALUES ('Jalnorex00', 1, 1, N'削除フラグ', 2, 1, 1);
INSERT INTO M_CmmPckaikeiEPAPShiwakeDataDef (JimushoID, ShiwakeKbn, ColumnNumber, ColumnName, InputType, Type, LengthB) VALUES ('Jalnorex00', 1, 2, N'顧問先番号', 2, 1, 10);
INSERT INTO M_CmmPckaikeiEPAPShiwakeDataDef (JimushoID, ShiwakeKbn, ColumnNumber, ColumnName, InputType, Type, LengthB) VALUES ('Jalnorex00', 1, 3, N'年月日', 1, 3, 10);
INSERT INTO M_CmmPckaikeiEPAPShiwakeDataDef (JimushoID, ShiwakeKbn, ColumnNumber, ColumnName, InputType, Type, LengthB) VALUES ('Jalnorex00', 1, 4, N'決算', 2, 1, 1);
INSERT INTO M_CmmPckaikeiEPAPShiwakeDataDef (JimushoID, ShiwakeKbn, ColumnNumber, ColumnName, InputType, Type, LengthB) VALUES ('Jalnorex00', 1, 5, N'伝票番号', 2, 2, 6);
INSERT INTO M_CmmPckaikeiEPAPShiwakeDataDef (JimushoID, ShiwakeKbn, ColumnNumber, ColumnName, InputType, Type, LengthB) VALUES ('Jalnorex00', 1, 6, N'借方勘定科目コード', 1, 1, 10);
INSERT INTO M_CmmPckaikeiEPAPShiwakeDataDef (JimushoID, ShiwakeKbn, ColumnNumber, ColumnName, InputType, Type, LengthB) VALUES ('Jalnorex00', 1, 7, N'借方勘定科目名称', 2, 1, 30);
INSERT INTO M_CmmPckaikeiEPAPShiwakeDataDef (JimushoID, ShiwakeKbn, ColumnNumber, ColumnName, InputType, Type, LengthB) VALUES ('Jalnorex00', 1, 8, N'借方補助コード', 2, 1, 10);
INSERT INTO M_CmmPckaikeiEPAPShiwakeDataDef (JimushoID, ShiwakeKbn, ColumnNumber, ColumnName, InputType, Type, LengthB) VALUES ('Jalnorex00', 1, 9, N'借方補助名称', 2, 1, 30);
INSERT INTO M_CmmPckaikeiEPAPShiwakeDataDef (JimushoID, ShiwakeKbn, ColumnNumber, ColumnName, InputType, Type, LengthB) VALUES ('Jalnorex00', 1, 10, N'借方部門コード', 2, 1, 10);
INSERT INTO M_CmmPckaikeiEPAPShiwakeDataDef (JimushoID, ShiwakeKbn, ColumnNumber, ColumnName, InputType, Type, LengthB) VALUES ('Jalnorex00', 1, 11, N'借方部門名称', 2, 1, 20);
INSERT INTO M_CmmPckaikeiEPAPShiwakeDataDef (JimushoID, ShiwakeKbn, ColumnNumber, ColumnName, InputType, Type, LengthB) VALUES ('Jalnorex00', 1, 12, N'借方入力区分', 2, 1, 1);
INSERT INTO M_CmmPckaikeiEPAPShiwakeDataDef (JimushoID, ShiwakeKbn, ColumnNumber, ColumnName, InputType, Type, LengthB) VALUES ('Jalnorex00', 1, 13, N'借方入力区分名称', 2, 1, 10);
INSERT INTO M_CmmPckaikeiEPAPShiwakeDataDef (JimushoID, ShiwakeKbn, ColumnNumber, ColumnName, InputType, Type, LengthB) VALUES ('Jalnorex00', 1, 14, N'借方税率区分', 2, 1, 2);
INSERT INTO M_CmmPckaikeiEPAPShiwakeDataDef (JimushoID, ShiwakeKbn, ColumnNumber, ColumnName, InputType, Type, LengthB) VALUES ('Jalnorex00', 1, 15, N'借方税率', 2, 2, 3);
INSERT INTO M_CmmPckaikeiEPAPShiwakeDataDef (JimushoID, ShiwakeKbn, ColumnNumber, ColumnName, InputType, Type, LengthB) VALUES ('Jalnorex00', 1, 16, N'借方課税区分', 2, 1, 4);
INSERT INTO M_CmmPckaikeiEPAPShiwakeDataDef (JimushoID, ShiwakeKbn, ColumnNumber, ColumnName, InputType, Type, LengthB) VALUES ('Jalnorex00', 1, 17, N'借方課税区分名称', 2, 1, 20);
INSERT INTO M_CmmPckaikeiEPAPShiwakeDataDef (JimushoID, ShiwakeKbn, ColumnNumber, ColumnName, InputType, Type, LengthB) VALUES ('Jalnorex00', 1, 18, N'借方請求区分', 2, 1, 1);
INSERT INTO M_CmmPckaikeiEPAPShiwakeDataDef (JimushoID, ShiwakeKbn, ColumnNumber, ColumnName, InputType, Type, LengthB) VALUES ('Jalnorex00', 1, 19, N'借方請求区分名称', 2, 1, 10);
INSERT INTO M_CmmPckaikeiEPAPShiwakeDataDef (JimushoID, ShiwakeKbn, ColumnNumber, ColumnName, InputType, Type, LengthB) VALUES ('Jalnorex00', 1, 20, N'借方金額', 1, 2, 15);
INSERT INTO M_CmmPckaikeiEPAPShiwakeDataDef (JimushoID, ShiwakeKbn, ColumnNumber, ColumnName, InputType, Type, LengthB) VALUES ('Jalnorex00', 1, 21, N'貸方勘定科目コード', 1, 1, 10);
INSERT INTO M_CmmPckaikeiEPAPShiwakeDataDef (JimushoID, ShiwakeKbn, ColumnNumber, ColumnName, InputType, Type, LengthB) VALUES ('Jalnorex00', 1, 22, N'貸方勘定科目名称', 2, 1, 30);
INSERT INTO M_CmmPckaikeiEPAPShiwakeDataDef (JimushoID, ShiwakeKbn, ColumnNumber, ColumnName, InputType, Type, LengthB) VALUES ('Jalnorex00', 1, 23, N'貸方補助コード', 2, 1, 10);
INSERT INTO M_CmmPckaikeiEPAPShiwakeDataDef (JimushoID, ShiwakeKbn, ColumnNumber, ColumnName, InputType, Type, LengthB) VALUES ('Jalnorex00', 1, 24, N'貸方補助名称', 2, 1, 30);
INSERT INTO M_CmmPckaikeiEPAPShiwakeDataDef (JimushoID, ShiwakeKbn, ColumnNumber, ColumnName, InputType, Type, LengthB) VALUES ('Jalnorex00', 1, 25, N'貸方部門コード', 2, 1, 10);
INSERT INTO M_CmmPckaikeiEPAPShiwakeDataDef (JimushoID, ShiwakeKbn, ColumnNumber, ColumnName, InputType, Type, LengthB) VALUES ('Jalnorex00', 1, 26, N'貸方部門名称', 2, 1, 20);
INSERT INTO M_CmmPckaikeiEPAPShiwakeDataDef (JimushoID, ShiwakeKbn, ColumnNumber, ColumnName, InputType, Type, LengthB) VALUES ('Jalnorex00', 1, 27, N'貸方入力区分', 2, 1, 1);
INSERT INTO M_CmmPckaikeiEPAPShiwakeDataDef (JimushoID, ShiwakeKbn, ColumnNumber, ColumnName, InputType, Type, LengthB) VALUES ('Jalnorex00', 1, 28, N'貸方入力区分名称', 2, 1, 10);
INSERT INTO M_CmmPckaikeiEPAPShiwakeDataDef (JimushoID, ShiwakeKbn, ColumnNumber, ColumnName, InputType, Type, LengthB) VALUES ('Jalnorex00', 1, 29, N'貸方税率区分', 2, 1, 2);
INSERT INTO M_CmmPckaikeiEPAPShiwakeDataDef (JimushoID, ShiwakeKbn, ColumnNumber, ColumnName, InputType, Type, LengthB) VALUES ('Jalnorex00', 1, 30, N'貸方税率', 2, 2, 3);
INSERT INTO M_CmmPckaikeiEPAPShiwakeDataDef (JimushoID, ShiwakeKbn, ColumnNumber, ColumnName, InputType, Type, LengthB) VALUES ('Jalnorex00', 1, 31, N'貸方課税区分', 2, 1, 4);
INSERT INTO M_CmmPckaikeiEPAPShiwakeDataDef (JimushoID, ShiwakeKbn, ColumnNumber, ColumnName, InputType, Type, LengthB) VALUES ('Jalnorex00', 1, 32, N'貸方課税区分名称', 2, 1, 20);
INSERT INTO M_CmmPckaikeiEPAPShiwakeDataDef (JimushoID, ShiwakeKbn, ColumnNumber, ColumnName, InputType, Type, LengthB) VALUES ('Jalnorex00', 1, 33, N'貸方請求区分', 2, 1, 1);
INSERT INTO M_CmmPckaikeiEPAPShiwakeDataDef (JimushoID, ShiwakeKbn, ColumnNumber, ColumnName, InputType, Type, LengthB) VALUES ('Jalnorex00', 1, 34, N'貸方請求区分名称', 2, 1, 10);
INSERT INTO M_CmmPckaikeiEPAPShiwakeDataDef (JimushoID, ShiwakeKbn, ColumnNumber, ColumnName, InputType, Type, LengthB) VALUES ('Jalnorex00', 1, 35, N'貸方金額', 1, 2, 15);
INSERT INTO M_CmmPckaikeiEPAPShiwakeDataDef (JimushoID, ShiwakeKbn, ColumnNumber, ColumnName, InputType, Type, LengthB) VALUES ('Jalnorex00', 1, 36, N'摘要', 2, 1, 100);
INSERT INTO M_CmmPckaikeiEPAPShiwakeDataDef (JimushoID, ShiwakeKbn, ColumnNumber, ColumnName, InputType, Type, LengthB) VALUES ('Jalnorex00', 1, 37, N'確認マーク', 2, 1, 20);
GO
-- One editable package (ID above 1000) so that the package editor opens on a fresh install: a plain
-- journal CSV layout with a header row.
INSERT INTO M_CmmPckaikeiPackageDef (JimushoID, PackageID, PackageName, TorikomiFileColumnCount, TorikomiKaishiRowNumber, LastUpdateUserID, LastUpdateTime) VALUES ('Jalnorex00', 1001, N'汎用仕訳CSV', 11, 2, 'admin', GETDATE());
INSERT INTO M_CmmPckaikeiPackageDefDtl (JimushoID, PackageID, TorikomiFileColumnNumber, TorikomiFileColumnName, LastUpdateUserID, LastUpdateTime) VALUES ('Jalnorex00', 1001, 1, N'日付', 'admin', GETDATE());
INSERT INTO M_CmmPckaikeiPackageDefDtl (JimushoID, PackageID, TorikomiFileColumnNumber, TorikomiFileColumnName, LastUpdateUserID, LastUpdateTime) VALUES ('Jalnorex00', 1001, 2, N'伝票番号', 'admin', GETDATE());
INSERT INTO M_CmmPckaikeiPackageDefDtl (JimushoID, PackageID, TorikomiFileColumnNumber, TorikomiFileColumnName, LastUpdateUserID, LastUpdateTime) VALUES ('Jalnorex00', 1001, 3, N'借方勘定科目', 'admin', GETDATE());
INSERT INTO M_CmmPckaikeiPackageDefDtl (JimushoID, PackageID, TorikomiFileColumnNumber, TorikomiFileColumnName, LastUpdateUserID, LastUpdateTime) VALUES ('Jalnorex00', 1001, 4, N'借方補助科目', 'admin', GETDATE());
INSERT INTO M_CmmPckaikeiPackageDefDtl (JimushoID, PackageID, TorikomiFileColumnNumber, TorikomiFileColumnName, LastUpdateUserID, LastUpdateTime) VALUES ('Jalnorex00', 1001, 5, N'借方部門', 'admin', GETDATE());
INSERT INTO M_CmmPckaikeiPackageDefDtl (JimushoID, PackageID, TorikomiFileColumnNumber, TorikomiFileColumnName, LastUpdateUserID, LastUpdateTime) VALUES ('Jalnorex00', 1001, 6, N'借方金額', 'admin', GETDATE());
INSERT INTO M_CmmPckaikeiPackageDefDtl (JimushoID, PackageID, TorikomiFileColumnNumber, TorikomiFileColumnName, LastUpdateUserID, LastUpdateTime) VALUES ('Jalnorex00', 1001, 7, N'貸方勘定科目', 'admin', GETDATE());
INSERT INTO M_CmmPckaikeiPackageDefDtl (JimushoID, PackageID, TorikomiFileColumnNumber, TorikomiFileColumnName, LastUpdateUserID, LastUpdateTime) VALUES ('Jalnorex00', 1001, 8, N'貸方補助科目', 'admin', GETDATE());
INSERT INTO M_CmmPckaikeiPackageDefDtl (JimushoID, PackageID, TorikomiFileColumnNumber, TorikomiFileColumnName, LastUpdateUserID, LastUpdateTime) VALUES ('Jalnorex00', 1001, 9, N'貸方部門', 'admin', GETDATE());
INSERT INTO M_CmmPckaikeiPackageDefDtl (JimushoID, PackageID, TorikomiFileColumnNumber, TorikomiFileColumnName, LastUpdateUserID, LastUpdateTime) VALUES ('Jalnorex00', 1001, 10, N'貸方金額', 'admin', GETDATE());
INSERT INTO M_CmmPckaikeiPackageDefDtl (JimushoID, PackageID, TorikomiFileColumnNumber, TorikomiFileColumnName, LastUpdateUserID, LastUpdateTime) VALUES ('Jalnorex00', 1001, 11, N'摘要', 'admin', GETDATE());
-- The freee package (ID 10, the only one the journal conversion offers the freee import for; its name as the
-- version-up conversion ConvertTo002 gives it): the columns of the journal file that the import downloads, after its header row.
INSERT INTO M_CmmPckaikeiPackageDef (JimushoID, PackageID, PackageName, TorikomiFileColumnCount, TorikomiKaishiRowNumber, LastUpdateUserID, LastUpdateTime) VALUES ('Jalnorex00', 10, N'クラウド会計ソフトfreee 消費税10％対応版', 6, 2, 'admin', GETDATE());
INSERT INTO M_CmmPckaikeiPackageDefDtl (JimushoID, PackageID, TorikomiFileColumnNumber, TorikomiFileColumnName, LastUpdateUserID, LastUpdateTime) VALUES ('Jalnorex00', 10, 1, N'取引日', 'admin', GETDATE());
INSERT INTO M_CmmPckaikeiPackageDefDtl (JimushoID, PackageID, TorikomiFileColumnNumber, TorikomiFileColumnName, LastUpdateUserID, LastUpdateTime) VALUES ('Jalnorex00', 10, 2, N'借方勘定科目', 'admin', GETDATE());
INSERT INTO M_CmmPckaikeiPackageDefDtl (JimushoID, PackageID, TorikomiFileColumnNumber, TorikomiFileColumnName, LastUpdateUserID, LastUpdateTime) VALUES ('Jalnorex00', 10, 3, N'借方金額', 'admin', GETDATE());
INSERT INTO M_CmmPckaikeiPackageDefDtl (JimushoID, PackageID, TorikomiFileColumnNumber, TorikomiFileColumnName, LastUpdateUserID, LastUpdateTime) VALUES ('Jalnorex00', 10, 4, N'貸方勘定科目', 'admin', GETDATE());
INSERT INTO M_CmmPckaikeiPackageDefDtl (JimushoID, PackageID, TorikomiFileColumnNumber, TorikomiFileColumnName, LastUpdateUserID, LastUpdateTime) VALUES ('Jalnorex00', 10, 5, N'貸方金額', 'admin', GETDATE());
INSERT INTO M_CmmPckaikeiPackageDefDtl (JimushoID, PackageID, TorikomiFileColumnNumber, TorikomiFileColumnName, LastUpdateUserID, LastUpdateTime) VALUES ('Jalnorex00', 10, 6, N'摘要', 'admin', GETDATE());
-- Its definitions of the tax-class (3) and tax-rate (6) rules that ConvertTo002 adds, named as the client's package
-- choice (frmPckaikeiSetting) names those masters: without them the choice gives the tax-class master code 6, the tax-rate rules.
INSERT INTO M_CmmPckaikeiHenkanGenpon (JimushoID, PackageID, HenkanCode, HenkanName, InyoMasterKbn, LastUpdateUserID, LastUpdateTime) VALUES ('Jalnorex00', 10, 3, N'課税区分マスタ', 2, 'admin', GETDATE());
INSERT INTO M_CmmPckaikeiHenkanGenpon (JimushoID, PackageID, HenkanCode, HenkanName, InyoMasterKbn, LastUpdateUserID, LastUpdateTime) VALUES ('Jalnorex00', 10, 6, N'税率マスタ', 9, 'admin', GETDATE());
GO
-- Numbering (FwkSaibanLogic.GetNumber); the log numbers live in PAP05LOGDB.M_FwkSaibanList.
INSERT INTO M_FwkSaibanList (JimushoID, NumberKey, CurrentNumber) VALUES ('Jalnorex00', 'NaibuID', 0);
GO
-- Conversion management: the office-wide flag row, and the version-up conversion of the PC accounting
-- tables, pending until the top menu's start-up conversion runs it (then ConvertFlg 1).
INSERT INTO M_FwkSystemInfo (JimushoID, ConvertFlg) VALUES ('Jalnorex00', 0);
INSERT INTO M_FwkConvertManagement (JimushoID, ConvertID, ConvertName, ConvertDllName, ConvertLogicClassName, ConvertMethodName, SubSystemID, SubSystemVersion, ConvertFlg, ConvertOrder) VALUES ('Jalnorex00', 1, N'PC会計データ取込', 'Pckaikei.BusinessLogic.dll', 'Jalnorex.Ixvorio.Pckaikei.BusinessLogic.PckaikeiConvertLogic', 'Convert', 'Cmm', 1, 0, 1);
GO
-- Function list: the detailed function IDs the code locks (T_FwkExclusion.DetailesFuncID) and
-- the function-permission rows (MyNumber, KmnF).
INSERT INTO M_FwkFuncList (FuncID, FuncName, SortNumber) VALUES ('KmnF', N'顧問先情報', 1);
INSERT INTO M_FwkFuncList (FuncID, FuncName, SortNumber) VALUES ('NewF', N'顧問先新規作成', 2);
INSERT INTO M_FwkFuncList (FuncID, FuncName, SortNumber) VALUES ('DelF', N'顧問先削除', 3);
INSERT INTO M_FwkFuncList (FuncID, FuncName, SortNumber) VALUES ('DioF', N'データ入出力', 4);
INSERT INTO M_FwkFuncList (FuncID, FuncName, SortNumber) VALUES ('SnkF', N'処理年度更新', 5);
INSERT INTO M_FwkFuncList (FuncID, FuncName, SortNumber) VALUES ('BakF', N'バックアップ', 6);
INSERT INTO M_FwkFuncList (FuncID, FuncName, SortNumber) VALUES ('MobF', N'モバイル', 7);
INSERT INTO M_FwkFuncList (FuncID, FuncName, SortNumber) VALUES ('DtsF', N'データ通信', 8);
INSERT INTO M_FwkFuncList (FuncID, FuncName, SortNumber) VALUES ('ZdkF', N'税理士法第33条の2', 9);
INSERT INTO M_FwkFuncList (FuncID, FuncName, SortNumber) VALUES ('UstF', N'ユーザー設定', 10);
INSERT INTO M_FwkFuncList (FuncID, FuncName, SortNumber) VALUES ('UstM', N'機能権限設定', 11);
INSERT INTO M_FwkFuncList (FuncID, FuncName, SortNumber) VALUES ('ZaiF', N'会計データ取込', 12);
INSERT INTO M_FwkFuncList (FuncID, FuncName, SortNumber) VALUES ('MyNumber', N'マイナンバー', 13);
GO
-- Data list: the per-client (TableAttribute 2) tables of the common system, read by backup,
-- restore, rollover (GetNaibuIDPKCheckDataList "Cmm") and conversion.
INSERT INTO M_FwkDataList (TableName, SubSystemID, TableAttribute, NendoKbn, Option3) VALUES ('M_CmmKomonsakiInfo', 'Cmm', 2, 0, '0');
INSERT INTO M_FwkDataList (TableName, SubSystemID, TableAttribute, NendoKbn, Option3) VALUES ('M_CmmKomonsakiShoriKbn', 'Cmm', 2, 0, '0');
INSERT INTO M_FwkDataList (TableName, SubSystemID, TableAttribute, NendoKbn, Option3) VALUES ('M_CmmKomonsakiEigyoSeiseki', 'Cmm', 2, 0, '0');
INSERT INTO M_FwkDataList (TableName, SubSystemID, TableAttribute, NendoKbn, Option3) VALUES ('M_CmmKomonsakiKanyoZeirishiInfo', 'Cmm', 2, 0, '0');
INSERT INTO M_FwkDataList (TableName, SubSystemID, TableAttribute, NendoKbn, Option3) VALUES ('M_CmmKomonsakiNozeishaKazoku', 'Cmm', 2, 0, '0');
INSERT INTO M_FwkDataList (TableName, SubSystemID, TableAttribute, NendoKbn, Option3) VALUES ('M_CmmKomonsakiBumonInfo', 'Cmm', 2, 0, '0');
INSERT INTO M_FwkDataList (TableName, SubSystemID, TableAttribute, NendoKbn, Option3) VALUES ('M_CmmKomonsakiZeimuDairi', 'Cmm', 2, 0, '0');
INSERT INTO M_FwkDataList (TableName, SubSystemID, TableAttribute, NendoKbn, Option3) VALUES ('M_CmmZeirishiho3321', 'Cmm', 2, 0, '0');
INSERT INTO M_FwkDataList (TableName, SubSystemID, TableAttribute, NendoKbn, Option3) VALUES ('M_CmmZeirishiho3322', 'Cmm', 2, 0, '0');
INSERT INTO M_FwkDataList (TableName, SubSystemID, TableAttribute, NendoKbn, Option3) VALUES ('M_CmmZeirishiho3321Meisai', 'Cmm', 2, 0, '0');
INSERT INTO M_FwkDataList (TableName, SubSystemID, TableAttribute, NendoKbn, Option3) VALUES ('M_CmmZeirishiho3322Meisai', 'Cmm', 2, 0, '0');
INSERT INTO M_FwkDataList (TableName, SubSystemID, TableAttribute, NendoKbn, Option3) VALUES ('M_CmmZeirishiho3321H200901', 'Cmm', 2, 0, '0');
INSERT INTO M_FwkDataList (TableName, SubSystemID, TableAttribute, NendoKbn, Option3) VALUES ('M_CmmZeirishiho3322H200901', 'Cmm', 2, 0, '0');
INSERT INTO M_FwkDataList (TableName, SubSystemID, TableAttribute, NendoKbn, Option3) VALUES ('M_CmmZeirishiho3321MeisaiH200901', 'Cmm', 2, 0, '0');
INSERT INTO M_FwkDataList (TableName, SubSystemID, TableAttribute, NendoKbn, Option3) VALUES ('M_CmmZeirishiho3322MeisaiH200901', 'Cmm', 2, 0, '0');
INSERT INTO M_FwkDataList (TableName, SubSystemID, TableAttribute, NendoKbn, Option3) VALUES ('M_CmmZaimuInyoKomonsaki', 'Cmm', 2, 0, '0');
-- Option5 1: with M_ZaiHojoKamoku the masters that the finance data exchange takes (COMZAIMT, frmCmmDataListProgress).
INSERT INTO M_FwkDataList (TableName, SubSystemID, TableAttribute, NendoKbn, Option3, Option5) VALUES ('M_CmmZaiKomonsakiBumonInfo', 'Cmm', 2, 0, '0', '1');
INSERT INTO M_FwkDataList (TableName, SubSystemID, TableAttribute, NendoKbn, Option3) VALUES ('M_CmmXBRLMapping', 'Cmm', 2, 0, '0');
INSERT INTO M_FwkDataList (TableName, SubSystemID, TableAttribute, NendoKbn, Option3) VALUES ('M_CmmXBRLKihonSettei', 'Cmm', 2, 0, '0');
INSERT INTO M_FwkDataList (TableName, SubSystemID, TableAttribute, NendoKbn, Option3) VALUES ('M_CmmPckaikeiKomonsakiPackage', 'Cmm', 2, 0, '0');
INSERT INTO M_FwkDataList (TableName, SubSystemID, TableAttribute, NendoKbn, Option3) VALUES ('M_CmmPckaikeiShiwakeCol', 'Cmm', 2, 0, '0');
INSERT INTO M_FwkDataList (TableName, SubSystemID, TableAttribute, NendoKbn, Option3) VALUES ('M_CmmPckaikeiShiwakeColDtl', 'Cmm', 2, 0, '0');
INSERT INTO M_FwkDataList (TableName, SubSystemID, TableAttribute, NendoKbn, Option3) VALUES ('M_CmmPckaikeiCsvStructure', 'Cmm', 2, 0, '0');
INSERT INTO M_FwkDataList (TableName, SubSystemID, TableAttribute, NendoKbn, Option3) VALUES ('M_CmmPckaikeiHenkan', 'Cmm', 2, 0, '0');
INSERT INTO M_FwkDataList (TableName, SubSystemID, TableAttribute, NendoKbn, Option3) VALUES ('M_CmmPckaikeiHenkanDtl', 'Cmm', 2, 0, '0');
-- The framework's per-client tables: deleted with a client (T_FwkExclusion is skipped there by name); the
-- rollover copies T_FwkTreeControl itself.
INSERT INTO M_FwkDataList (TableName, SubSystemID, TableAttribute, NendoKbn, Option3) VALUES ('T_FwkTreeControl', 'Fwk', 2, 0, '0');
INSERT INTO M_FwkDataList (TableName, SubSystemID, TableAttribute, NendoKbn, Option3) VALUES ('T_FwkExclusion', 'Fwk', 2, 0, '0');
-- and the per-client finance tables, which a client's backup takes when it uses the finance system (Zai).
INSERT INTO M_FwkDataList (TableName, SubSystemID, TableAttribute, NendoKbn, Option3) VALUES ('M_ZaiBasicInfo', 'Zai', 2, 0, '0');
INSERT INTO M_FwkDataList (TableName, SubSystemID, TableAttribute, NendoKbn, Option3) VALUES ('M_ZaiKanjoKamoku', 'Zai', 2, 0, '0');
INSERT INTO M_FwkDataList (TableName, SubSystemID, TableAttribute, NendoKbn, Option3, Option5) VALUES ('M_ZaiHojoKamoku', 'Zai', 2, 0, '0', '1');
INSERT INTO M_FwkDataList (TableName, SubSystemID, TableAttribute, NendoKbn, Option3) VALUES ('M_ZaiKazeiKbn', 'Zai', 2, 0, '0');
INSERT INTO M_FwkDataList (TableName, SubSystemID, TableAttribute, NendoKbn, Option3) VALUES ('M_ZaiKazeiKbnSettei', 'Zai', 2, 0, '0');
INSERT INTO M_FwkDataList (TableName, SubSystemID, TableAttribute, NendoKbn, Option3) VALUES ('M_ZaiKakuninMark', 'Zai', 2, 0, '0');
INSERT INTO M_FwkDataList (TableName, SubSystemID, TableAttribute, NendoKbn, Option3) VALUES ('M_ZaiShiwakeDenpyo', 'Zai', 2, 0, '0');
INSERT INTO M_FwkDataList (TableName, SubSystemID, TableAttribute, NendoKbn, Option3) VALUES ('M_ZaiZandaka', 'Zai', 2, 0, '0');
INSERT INTO M_FwkDataList (TableName, SubSystemID, TableAttribute, NendoKbn, Option3) VALUES ('M_ZaiHistory', 'Zai', 2, 0, '0');
INSERT INTO M_FwkDataList (TableName, SubSystemID, TableAttribute, NendoKbn, Option3) VALUES ('M_ZaiHistoryMaster', 'Zai', 2, 0, '0');
INSERT INTO M_FwkDataList (TableName, SubSystemID, TableAttribute, NendoKbn, Option3) VALUES ('M_ZaiShiwakeKakuteiTsuki', 'Zai', 2, 0, '0');
INSERT INTO M_FwkDataList (TableName, SubSystemID, TableAttribute, NendoKbn, Option3) VALUES ('M_ZaiFusen', 'Zai', 2, 0, '0');
-- Office tables (Option3 1) that a client backup takes along as the common data (BAKCMMDT).
INSERT INTO M_FwkDataList (TableName, SubSystemID, TableAttribute, NendoKbn, Option3) VALUES ('M_CmmJimushoInfo', 'Cmm', 1, 0, '1');
INSERT INTO M_FwkDataList (TableName, SubSystemID, TableAttribute, NendoKbn, Option3) VALUES ('M_CmmZeirishiInfo', 'Cmm', 1, 0, '1');
INSERT INTO M_FwkDataList (TableName, SubSystemID, TableAttribute, NendoKbn, Option3) VALUES ('M_ZaiSystemInfo', 'Zai', 1, 0, '1');
-- The special table (Option3 3) that a program backup takes per subsystem and data version (frmCmmProgramListProgress).
INSERT INTO M_FwkDataList (TableName, SubSystemID, TableAttribute, NendoKbn, Option3) VALUES ('T_FwkVersionControl', 'Fwk', 1, 0, '3');
GO
-- Message master rows: one per message ID the code shows.
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('ALL_CONFIRM_001', 2, N'確認', N'{SYORINAME}を一括で実行します。よろしいですか？');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('ALL_END_001', 1, N'情報', N'{SYORINAME}が終了しました。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('ALL_END_002', 1, N'情報', N'{SYORINAME}を中止しました。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('ALL_END_003', 4, N'エラー', N'処理中にエラーが発生しました。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('ALL_ERR_001', 4, N'エラー', N'選択したドライブにはプログラムのバックアップができません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('ALL_ERR_002', 4, N'エラー', N'削除する対象のデータがありません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('ALL_ERR_003', 4, N'エラー', N'対象のバックアップデータが存在しません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_ALL_CONFIRM_001', 2, N'確認', N'プログラムとデータを一括でバックアップします。よろしいですか？');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_ALL_CONFIRM_002', 2, N'確認', N'プログラムとデータを一括で復旧します。{vbCrLf}復旧すると現在のデータは上書きされます。よろしいですか？');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_ALL_CONFIRM_011', 2, N'確認', N'マイナンバーを含むデータを一括でバックアップします。よろしいですか？');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_ALL_ERR_004', 4, N'エラー', N'一括処理を実行できませんでした。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_ALL_ERR_005', 4, N'エラー', N'マイナンバー管理入力機能が使用できないため、一括処理は実行できません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_Confirm_AutoIDPwd', 6, N'確認', N'IDとパスワードを自動で入力します。よろしいですか？');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_Confirm_NetDrv', 6, N'確認', N'{1}がネットワークドライブにあります。自動バックアップでは処理できないことがあります。よろしいですか？');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_DBB_CONFIRM_001', 6, N'確認', N'ログイン中のユーザーがいます。処理を続けますか？{vbCrLf}');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_DLP_ERR_001', 4, N'エラー', N'この処理は実行できません。設定を確認してください。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_DSS_CONFIRM_004', 6, N'確認', N'データベースのバックアップデータを一括バックアップします。よろしいですか？{BACKUP_MYNUMBER_UMU}');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_DSS_CONFIRM_005', 6, N'確認', N'データベースのバックアップデータを一括復旧します。{vbCrLf}現在のデータは上書きされます。よろしいですか？');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_DSS_CONFIRM_006', 6, N'確認', N'データベースのバックアップデータを一括削除します。{vbCrLf}よろしいですか？');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_DSS_CONFIRM_007', 6, N'確認', N'選択した処理を実行します。よろしいですか？');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_DSS_ERR_005', 4, N'エラー', N'対象のバックアップデータがありません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_Del_Cancel', 1, N'情報', N'削除を中止しました。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_Del_END', 1, N'情報', N'削除が終了しました。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_Dl_Cancel', 1, N'情報', N'ダウンロードを中止しました。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_END', 1, N'情報', N'バックアップが終了しました。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_ERR_DelNoFile', 4, N'エラー', N'{ErrCode}削除するファイルがありません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_ERR_DelShori', 4, N'エラー', N'{ErrCode}削除中にエラーが発生しました。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_ERR_DlNoDisk', 4, N'エラー', N'{ErrCode}ディスクの空き容量が不足しているため、ダウンロードできません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_ERR_DlNoFile', 4, N'エラー', N'{ErrCode}ダウンロードするファイルがありません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_ERR_DlShori', 4, N'エラー', N'{ErrCode}ダウンロード中にエラーが発生しました。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_ERR_DlVirus', 4, N'エラー', N'{ErrCode}ダウンロードしたファイルからウイルスが検出されました。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_ERR_Dl_NoPath', 4, N'エラー', N'{ErrCode}ダウンロード先のフォルダが見つかりません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_ERR_Login', 4, N'エラー', N'{ErrCode}ログインに失敗しました。IDとパスワードを確認してください。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_ERR_MAINTENANCE', 4, N'エラー', N'{ErrCode}現在メンテナンス中です。しばらくしてから実行してください。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_ERR_MyNumber01', 4, N'エラー', N'マイナンバーの利用権限がないため、マイナンバーを含むデータはバックアップできません。「マイナンバーはバックアップ対象外とする」にチェックを付けてください。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_ERR_MyNumber02', 4, N'エラー', N'マイナンバーを含むデータは復旧できません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_ERR_MyNumber03', 4, N'エラー', N'マイナンバーを含むデータがあるため、処理できません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_ERR_MyNumber04', 2, N'確認', N'マイナンバーがロックされています。処理を続けますか？');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_ERR_MyNumber05', 2, N'確認', N'マイナンバーの退避データがあります。{1}を続けますか？');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_ERR_MyNumber06', 2, N'確認', N'マイナンバーを含めずにバックアップします。よろしいですか？');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_ERR_MyNumber07', 4, N'エラー', N'マイナンバーを含むデータは削除できません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_ERR_MyNumber08', 4, N'エラー', N'マイナンバーを含むデータがあるため、削除できません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_ERR_NoBackupFolder', 4, N'エラー', N'バックアップフォルダが見つかりません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_ERR_NoCapacity', 4, N'エラー', N'{ErrCode}お預かり所の容量が不足しています。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_ERR_NoFolder', 4, N'エラー', N'{ErrCode}フォルダが見つかりません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_ERR_NoInternet', 4, N'エラー', N'{ErrCode}インターネットに接続できません。接続を確認してください。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_ERR_NoKomonFolder', 4, N'エラー', N'顧問先ライブラリのフォルダが見つかりません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_ERR_NotFile', 4, N'エラー', N'{FileName}のファイルが見つかりません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_ERR_UpFile0Byte', 4, N'エラー', N'{ErrCode}アップロードするファイルのサイズが0バイトです。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_ERR_UpNoDisk', 4, N'エラー', N'{ErrCode}お預かり所の容量が不足しているため、アップロードできません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_ERR_UpNoFile', 4, N'エラー', N'{ErrCode}アップロードするファイルがありません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_ERR_UpShori', 4, N'エラー', N'{ErrCode}アップロード中にエラーが発生しました。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_ERR_UpVirus', 4, N'エラー', N'{ErrCode}アップロードするファイルからウイルスが検出されました。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_Err_AutoIDPwd', 4, N'エラー', N'自動バックアップでデータお預かり所を使用する場合は、IDとパスワードを事前に登録してください。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_Err_Internet', 4, N'エラー', N'インターネットの接続が確認できません。ネットワーク接続を確認してください。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_Err_NetDrv', 4, N'エラー', N'{1}がネットワークドライブにあるため、自動バックアップでデータお預かり所を使用できません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_Err_NetVersion', 4, N'エラー', N'この環境ではお預かり所を使用できません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_Err_NoIDNoPass', 4, N'エラー', N'IDとパスワードを入力してください。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_Err_NoJimuFolder', 4, N'エラー', N'事務所フォルダが見つかりません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_Err_OldEnvironmentDatabase', 4, N'エラー', N'旧環境のデータベースのため、処理できません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_Err_SyoriFolder', 4, N'エラー', N'{1}に{2}の処理用フォルダ（PAPBACK）が指定されています。別のフォルダを指定してください。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_KBH_CONFIRM_001', 6, N'確認', N'データベースをバックアップします。よろしいですか？{BACKUP_MYNUMBER_UMU_KBH}');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_KBH_CONFIRM_002', 6, N'確認', N'選択された顧問先のデータベースをバックアップします。よろしいですか？{BACKUP_MYNUMBER_UMU_KBH}');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_Tool_Jufuku', 4, N'エラー', N'{ErrCode}処理がすでに起動しています。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_Up_Cancel', 1, N'情報', N'アップロードを中止しました。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BAK_UseMyNumberHokanko', 1, N'情報', N'マイナンバー保管庫を使用してください。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BRM_ERR_001', 4, N'エラー', N'バックアップメニューを開けません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BRM_ERR_002', 4, N'エラー', N'バックアッププログラムが見つかりません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BRM_ERR_003', 4, N'エラー', N'バックアッププログラムはすでに起動しています。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BRM_ERR_004', 4, N'エラー', N'{1}は他の端末で使用中のため実行できません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BRM_ERR_005', 4, N'エラー', N'マイナンバー管理入力機能が使用できないため、実行できません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BS_CONFIRM_001', 1, N'情報', N'自動バックアップのバックアップ先を変更します。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BS_CONFIRM_002', 1, N'情報', N'バックアップ先が選択されていないため、自動バックアップの起動設定を解除します。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BS_ERR_001', 4, N'エラー', N'識別番号は半角英数字4桁で入力してください。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('BS_ERR_002', 4, N'エラー', N'暗号化キーは6文字以上16文字以内で入力してください。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Bak_Confirm_CmmDataRcp', 2, N'確認', N'次の共通データを取り込みます。よろしいですか？{vbCrLf}{1}');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Con_AllDefaultSize', 2, N'確認', N'すべての画面サイズを初期値に戻します。よろしいですか？');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Con_KillClient', 2, N'確認', N'接続を強制終了しますか？');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Con_KomonsakiRenkeiSettei_Closing', 2, N'確認', N'更新していない連携設定があります。画面に戻りますか？');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Con_MLS_ChangeLink', 2, N'確認', N'{1}と{2}の連携を変更します。よろしいですか？{3}');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Con_NoPermissionUser', 2, N'確認', N'次のユーザーには権限が設定されていません。続けますか？{ID_NAME}');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Con_PwdSet001', 2, N'確認', N'パスワードを設定します。よろしいですか？');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Con_PwdSet002', 2, N'確認', N'パスワードを変更します。よろしいですか？');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Con_ShowTsudoiUserSettei', 2, N'確認', N'ユーザー設定画面を開きます。よろしいですか？');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Con_TransferUpdateCheck1', 2, N'確認', N'処理年度更新を実行します。よろしいですか？{ID_NAME}');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Con_TransferUpdateCheck2', 2, N'確認', N'エラーのある顧問先があります。処理年度更新を続けますか？{ID_NAME}');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Err_AutoLoginSetting_DorveraIDInput', 4, N'エラー', N'IDを入力してください。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Err_AutoLoginSetting_DorveraPasswordInput', 4, N'エラー', N'パスワードを入力してください。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Err_AutoLoginSetting_DorveraServiceStartError', 4, N'エラー', N'サービスを開始できませんでした。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Err_AutoLoginSetting_DorveraUnlimitedError', 4, N'エラー', N'この契約では設定できません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Err_AutoLoginSetting_NotDorveraIDInput', 4, N'エラー', N'非会員の場合、IDは入力できません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Err_AutoLoginSetting_NotDorveraPassInput', 4, N'エラー', N'非会員の場合、パスワードは入力できません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Err_AutoLoginSetting_NotHirobaIDInput', 4, N'エラー', N'非会員の場合、IDは入力できません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Err_AutoLoginSetting_NotHirobaPassInput', 4, N'エラー', N'非会員の場合、パスワードは入力できません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Err_AutoLoginSetting_RenkeiIDInput', 4, N'エラー', N'連携IDを入力してください。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Err_AutoLoginSetting_RenkeiNoSetting', 4, N'エラー', N'連携する顧問先が設定されていません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Err_AutoLoginSetting_RenkeiPassInput', 4, N'エラー', N'連携パスワードを入力してください。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Err_FolderSet', 4, N'エラー', N'フォルダを設定できません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Err_HojinMenuUpdateCheck', 4, N'エラー', N'次のシステムを更新できません。{ID_NAME}');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Err_Internet', 4, N'エラー', N'インターネットに接続できません。接続を確認してください。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Err_KomonsakiRenkeiSettei_AsyncSucceed', 1, N'情報', N'顧問先連携が完了しました。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Err_KomonsakiRenkeiSettei_AsynchronousClient', 4, N'エラー', N'顧問先連携が非同期状態です。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Err_KomonsakiRenkeiSettei_DorveraClientDabri', 4, N'エラー', N'同じ連携先の顧問先が重複しています。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Err_KomonsakiRenkeiSettei_DorveraUpdateError', 4, N'エラー', N'連携情報を更新できませんでした。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Err_KomonsakiRenkeiSettei_NoClientID', 4, N'エラー', N'上書きする顧問先IDを入力してください。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Err_KomonsakiRenkeiSettei_NoDorveraClient', 4, N'エラー', N'入力値が連携先に存在しません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Err_KomonsakiRenkeiSettei_NoKomonsaki', 4, N'エラー', N'連携する顧問先が存在しません。処理を終了します。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Err_KomonsakiRenkeiSettei_NoMatchClient', 4, N'エラー', N'一致する連携先の顧問先情報がありません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Err_KomonsakiRenkeiSettei_SetUpdateKbn', 4, N'エラー', N'連携対象の顧問先が選択されていません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Err_Komonsaki_Alter_HojinKojinKbn', 4, N'エラー', N'顧問先の法人個人区分が変更されています。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Err_Komonsaki_Alter_KomonsakiID', 4, N'エラー', N'顧問先番号が変更されています。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Err_Komonsaki_Delete', 4, N'エラー', N'顧問先が削除されています。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Err_MLS_Company', 4, N'エラー', N'{1}でエラーが発生しました。{2}');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Err_MLS_CompanyLink', 4, N'エラー', N'{1}の連携でエラーが発生しました。{2}');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Err_MLS_NoKomonsaki', 4, N'エラー', N'連携する顧問先がありません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Err_Menu001', 4, N'エラー', N'過年度のため処理年度更新はできません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Err_Menu002', 4, N'エラー', N'子の顧問先では実行できません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Err_NoOutputMyNumberSzk', 4, N'エラー', N'マイナンバーを出力できません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Err_OldEnvironmentDll', 4, N'エラー', N'{SystemName}が旧環境のため起動できません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Err_Oyako_DeleteKomonsaki', 4, N'エラー', N'親の顧問先は子と一緒に削除できません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Err_SharedCheck', 1, N'情報', N'他のユーザーが使用中の顧問先があります。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Err_SupplyOrderRenkei_ClosingError', 4, N'エラー', N'設定を保存できませんでした。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Err_SupplyOrderRenkei_ID', 4, N'エラー', N'IDは6桁または8桁で入力してください。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Err_SupplyOrderRenkei_LoadError', 4, N'エラー', N'設定を読み込めませんでした。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Err_SupplyOrderRenkei_Password', 4, N'エラー', N'パスワードを入力してください。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Err_TransferUpdate', 4, N'エラー', N'{ID_NAME}の処理年度更新でエラーが発生しました。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Err_TransferUpdateCheck1', 4, N'エラー', N'処理年度更新できない顧問先があります。{ID_NAME}');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Err_TransferUpdateCheckHojin', 4, N'エラー', N'法人税の処理年度更新でエラーのある顧問先があります。{ID_NAME}');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Inf_AllDefaultSizeEnd', 1, N'情報', N'画面サイズを初期値に戻しました。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Inf_AutoLoginSetting_ConnectFailure', 4, N'エラー', N'接続に失敗しました。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Inf_AutoLoginSetting_ConnectSuccess', 1, N'情報', N'接続に成功しました。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Inf_AutoLoginSetting_RenkeiIDInput', 1, N'情報', N'連携IDを入力してください。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Inf_AutoLoginSetting_RenkeiPassInput', 1, N'情報', N'連携パスワードを入力してください。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Inf_KomonsakiRenkeiSettei_ConnectFailure', 4, N'エラー', N'連携中に通信エラーが発生しました。処理を終了します。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Inf_ServiceRenkeiIDChange', 1, N'情報', N'連携IDを変更しました。サイドメニューを開き直してください。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Inf_ServiceRenkeiIDChange2', 1, N'情報', N'連携IDを変更しました。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Inf_SideMenuHirobaShubetsuReload', 1, N'情報', N'{HirobaOrTsudoi}の利用者種別を読み込みます。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Inf_SideMenuHirobaShubetsuReloadComplete', 1, N'情報', N'{HirobaOrTsudoi}の利用者種別を読み込みました。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Inf_SzkJuzosha', 1, N'情報', N'{Message}');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Johmon_CannotVerify', 4, N'エラー', N'照合できませんでした。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Johmon_FailureInfo', 4, N'エラー', N'静脈の登録に失敗しました。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Johmon_FailureInfo2', 4, N'エラー', N'静脈の登録に失敗しました。もう一度登録してください。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Johmon_OverlapInfo', 4, N'エラー', N'すでに登録されている静脈です。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Johmon_QueryUnits', 4, N'エラー', N'認証装置を開けません。接続を確認してください。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Johmon_SuccessInfo', 1, N'情報', N'静脈を登録しました。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Johmon_UnitsNoConnect', 4, N'エラー', N'認証装置が接続されていません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Johmon_VerifyFileSignature', 4, N'エラー', N'認証ファイルの署名を確認できません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Johmon_VerifyResultNG', 4, N'エラー', N'照合に失敗しました。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Johmon_VerifyResultOK', 1, N'情報', N'照合に成功しました。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_KomonsakiUser_Unavailable', 1, N'情報', N'顧問先ユーザーには設定できない項目があります。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_MenuNmbSettingInfo01', 1, N'情報', N'次の番号IDを再設定しました。{1}');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_MenuNmbSettingInfo02', 4, N'エラー', N'他のユーザーがマイナンバーを使用中のため実行できません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_NmbExclusionCheckErr', 4, N'エラー', N'{1}を使用中のユーザーがいます。{2}');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Exclusion_Err_Jimusho', 3, N'警告', N'他のユーザーが事業所のデータを使用中のため、処理できません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Exclusion_Err_Komonsaki', 3, N'警告', N'他のユーザーが顧問先のデータを使用中のため、処理できません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Exclusion_Err_JimushoOrKomonsaki', 3, N'警告', N'他のユーザーが事業所または顧問先のデータを使用中のため、処理できません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Exclusion_Err_UserID', 3, N'警告', N'他の端末で同じユーザーが使用中のため、処理できません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_PermissionChangeCon', 1, N'情報', N'モバイルユーザーの権限を変更しました。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Todokede_AfterUpdate', 1, N'情報', N'届出フォーム情報は最新です。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Todokede_Invalid', 4, N'エラー', N'届出フォームのIDが正しくありません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Todokede_KeyWord', 4, N'エラー', N'キーワードを入力してください。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Todokede_KeyWordLess', 4, N'エラー', N'キーワードは3文字以上で入力してください。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Todokede_NoHelp', 4, N'エラー', N'この届出フォームにはヘルプがありません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Todokede_NoKisai', 4, N'エラー', N'この届出フォームには記載要領がありません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Todokede_Under11', 4, N'エラー', N'届出フォームの場所が正しくありません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Todokede_Update', 2, N'確認', N'新しい届出フォーム情報があります。更新しますか？');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Todokede_UpdateEnd', 1, N'情報', N'届出フォーム情報を更新しました。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_User_AtClose', 5, N'確認', N'入力内容を保存して閉じますか？');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_User_ChangeUserKind', 4, N'エラー', N'ユーザーの種類は変更できません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_User_CheckFunction', 2, N'確認', N'すべての機能を許可します。よろしいですか？');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_User_CheckKomonsaki', 2, N'確認', N'すべての顧問先を許可します。よろしいですか？');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_User_CheckSubSystem', 2, N'確認', N'すべてのシステムを許可します。よろしいですか？');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_User_ClearFunction', 2, N'確認', N'すべての機能の許可を解除します。よろしいですか？');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_User_ClearKomonsaki', 2, N'確認', N'すべての顧問先の許可を解除します。よろしいですか？');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_User_ClearSubSystem', 2, N'確認', N'すべてのシステムの許可を解除します。よろしいですか？');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_User_ClientNotAdd', 4, N'エラー', N'この端末ではユーザーを追加できません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_User_DeleteLoginUser', 4, N'エラー', N'ユーザーID「{UserID}」はログイン中のため削除できません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_User_InputPassword', 4, N'エラー', N'パスワードを入力してください。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_User_InputUserID', 4, N'エラー', N'ユーザーIDを入力してください。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_User_NotEisuuPassword', 4, N'エラー', N'パスワードは半角英数字で入力してください。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_User_NotInput', 4, N'エラー', N'未入力の項目があります。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_User_NotMultiSelect', 4, N'エラー', N'ユーザーを1件だけ選択してください。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_User_NotRegisteredUserID', 4, N'エラー', N'ユーザーID「{UserID}」は登録されていません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_User_NotWinAccount', 4, N'エラー', N'このWindowsユーザー名は使用できません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_User_RegisteredUserID', 4, N'エラー', N'ユーザーID「{UserID}」はすでに登録されています。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_User_RegisteredWinAccount', 2, N'確認', N'このWindowsユーザー名はすでに登録されています。続けますか？');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_User_ReserveWinAccount', 4, N'エラー', N'予約されている名前はWindowsユーザー名に使用できません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_User_StandardNotAdd', 4, N'エラー', N'事務所管理者以外はユーザーを追加できません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_User_SubSystemLicenseOver', 4, N'エラー', N'ライセンス数を超えるため許可できません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_User_ValidPassword', 4, N'エラー', N'パスワードが条件を満たしていません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_User_ValidWinAccount', 4, N'エラー', N'Windowsユーザー名に使用できない文字が含まれています。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Wrn_ChangeUserType', 2, N'確認', N'ユーザーの種類を変更します。よろしいですか？');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Wrn_KigyoMenu_EndCheck', 3, N'警告', N'企業メニューは終了できません。強制終了する場合は［強制終了］を押してください。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Wrn_OtherKomonsakiDataUsed', 2, N'確認', N'次の顧問先ユーザーには複数の顧問先が許可されています。{vbCrLf}{KomonsakiList}{vbCrLf}画面に戻りますか？');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Wrn_OtherKomonsakiUsed', 2, N'確認', N'次の顧問先は複数の顧問先ユーザーに許可されています。{vbCrLf}{KomonsakiList}{vbCrLf}画面に戻りますか？');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Cmm_Wrn_OtherUseKomonsaki', 3, N'警告', N'次の顧問先は他のユーザーにも許可されています。{KomonsakiList}');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('DABS_ERR_001', 4, N'エラー', N'自動バックアップの設定を読み込めません。画面を終了します。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('DABS_ERR_002', 4, N'エラー', N'バックアップする曜日を選択してください。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('DLH_CONFIRM_001', 6, N'確認', N'選択した履歴を削除します。よろしいですか？');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('DLH_ERR_001', 4, N'エラー', N'履歴が選択されていません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('DSS_CONFIRM_001', 6, N'確認', N'すべての年度の全顧問先の{SYORINAME}を実行します。よろしいですか？');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('DSS_CONFIRM_002', 6, N'確認', N'最新年度の全顧問先の{SYORINAME}を実行します。よろしいですか？');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('DSS_CONFIRM_003', 6, N'確認', N'選択された顧問先の{SYORINAME}を実行しますか？');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('DSS_END_001', 1, N'情報', N'{SYORINAME}が終了しました。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('DSS_END_002', 1, N'情報', N'{SYORINAME}を中止しました。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('DSS_END_003', 4, N'エラー', N'処理中にエラーが発生しました。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('DSS_ERR_001', 4, N'エラー', N'使用できるバックアップ先がありません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('DSS_ERR_002', 4, N'エラー', N'バックアップの設定がありません。先にバックアップ設定を行ってください。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('DSS_ERR_003', 4, N'エラー', N'{SYORINAME}する顧問先が選択されていません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('DSS_ERR_004', 4, N'エラー', N'対象のデータがありません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Dss_DBConvertCheck2_Err', 4, N'エラー', N'次のユーザーが使用中のため実行できません。{1}');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Dss_DBConvert_Inf', 1, N'情報', N'コンバートが終了しました。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Kkt_Con_NoOutputMyNumber', 2, N'確認', N'マイナンバーを出力しません。よろしいですか？');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Kkt_Err_NumberHenkoCheck', 4, N'エラー', N'マイナンバーの設定が変更されています。再計算してください。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Koj_Err_PAPWinInstall', 4, N'エラー', N'連携するソフトウェアのキーが作成されていません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('PLH_CONFIRM_001', 6, N'確認', N'選択した履歴を削除します。よろしいですか？');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('PLH_ERR_001', 4, N'エラー', N'履歴が選択されていません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('PLS_CONFIRM_001', 6, N'確認', N'プログラムの{SYORINAME}を実行します。よろしいですか？');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('PLS_END_001', 1, N'情報', N'プログラムの{SYORINAME}が終了しました。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('PLS_END_002', 1, N'情報', N'プログラムの{SYORINAME}を中止しました。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('PLS_END_003', 4, N'エラー', N'処理中にエラーが発生しました。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('PLS_ERR_001', 4, N'エラー', N'バックアップ先のドライブが設定されていません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('PLS_ERR_002', 4, N'エラー', N'バックアップするプログラムがありません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('PLS_ERR_003', 4, N'エラー', N'対象のバックアップファイルがありません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('PLS_ERR_004', 4, N'エラー', N'{SYORINAME}するプログラムを選択してください。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('YBFI_ERR_001', 4, N'エラー', N'文書名を入力してください。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('YIDPI_ERR_001', 4, N'エラー', N'フォルダIDを入力してください。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('YIDPI_ERR_002', 4, N'エラー', N'パスワードを入力してください。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('YIDPI_ERR_003', 4, N'エラー', N'ユーザーIDを入力してください。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Zai_Con_CfCheckChoseiGaku', 2, N'確認', N'調整額があります。処理年度更新を続けますか？');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Zai_Con_CfDifferenceBsGenkinYokin', 2, N'確認', N'貸借対照表の現金預金と差額があります。処理年度更新を続けますか？');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Zai_Con_CfNoMakeTsuuki', 2, N'確認', N'通期のデータが作成されていません。処理年度更新を続けますか？');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Zai_Con_JigyoNendoHenko', 2, N'確認', N'事業年度が変更されています。処理年度更新を続けますか？');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Zai_Con_ZeroYenDenpyoAri', 2, N'確認', N'金額が0円の仕訳があります。処理年度更新を続けますか？');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Zai_Err_BunsanDenpyoAri', 4, N'エラー', N'分散入力中のデータがあるため、処理年度更新できません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Zai_Err_ProjectCalc', 4, N'エラー', N'プロジェクトの計算が終わっていないため、処理年度更新できません。');
INSERT INTO M_FwkMessage (MessageID, MessageLevel, MessageTitle, MessageContents) VALUES ('Zai_Err_ProjectHaifuSagaku', 4, N'エラー', N'部門{BumonCode}の配賦額に差額があります（ほか{OtherCountChar}）。');
GO

using System;

namespace Jalnorex.Ixvorio.Pckaikei.Data{
    public class PckaikeiConst{
        /// <summary>入力の固定値区分　なし</summary>
        public const string KoteitiKbnNashi = "1";
        /// <summary>入力の固定値区分　あり</summary>
        public const string KoteitiKbnAri = "2";
        /// <summary>入力の固定値区分　システム日付</summary>
        public const string KoteitiKbnSystemDate = "3";
        /// <summary>符号区分　先頭行</summary>
        public const string FugouKbnFirstRow = "0";
        /// <summary>符号区分　足す</summary>
        public const string FugouKbnTasu = "1";
        /// <summary>符号区分　引く</summary>
        public const string FugouKbnHiku = "2";
        /// <summary>符号区分　かける</summary>
        public const string FugouKbnKakeru = "3";
        /// <summary>符号区分　割る</summary>
        public const string FugouKbnWaru = "4";
        /// <summary>符号区分　足す項目</summary>
        public const string FugouTasu = "+";
        /// <summary>符号区分　引く項目</summary>
        public const string FugouHiku = "-";
        /// <summary>符号区分　かける項目</summary>
        public const string FugouKakeru = "*";
        /// <summary>符号区分　割る項目</summary>
        public const string FugouWaru = "/";
        /// <summary>符号区分　左括弧項目</summary>
        public const string FugouLeft = "(";
        /// <summary>符号区分　右括弧項目</summary>
        public const string FugouRight = ")";
        /// <summary>丸目区分　切捨て</summary>
        public const string MarumeKbnKirisute = "1";
        /// <summary>丸目区分　切上げ</summary>
        public const string MarumeKbnKiriage = "2";
        /// <summary>丸目区分　資社グ入</summary>
        public const string MarumeKbnShisyagonyu = "3";

        //エクセル出力のデータタイプ列挙
        /// <summary>エクセル出力のデータタイプ列挙　文字列</summary>
        public const string ShiwakeDataColTypeText = "1";
        /// <summary>エクセル出力のデータタイプ列挙　数値</summary>
        public const string ShiwakeDataColTypeNumber = "2";
        /// <summary>エクセル出力のデータタイプ列挙　日付</summary>
        public const string ShiwakeDataColTypeDate = "3";

        //エクセル出力のデータ入力タイプ列挙
        /// <summary>エクセル出力のデータ入力タイプ列挙　必須入力</summary>
        public const string ShiwakeDataInputTypeRequired = "1";
        /// <summary>エクセル出力のデータ入力タイプ列挙　任意入力</summary>
        public const string ShiwakeDataInputTypeOptional = "2";
        /// <summary>エクセル出力のデータ入力タイプ列挙　入力なし</summary>
        public const string ShiwakeDataInputTypeNone = "3";

        //エクセル出力のテーブル名
        /// <summary>DataTableエクセル出力のテーブル名</summary>
        public const string DtEPAPShiwakeData = "EPAPShiwakeData";

        //仕訳CSVの列名
        /// <summary>仕訳CSVの列名　削除フラグ</summary>
        public const string ShiwakeCSVColName1 = "削除フラグ";
        /// <summary>仕訳CSVの列名　顧問先番号</summary>
        public const string ShiwakeCSVColName2 = "顧問先番号";
        /// <summary>仕訳CSVの列名　年月日</summary>
        public const string ShiwakeCSVColName3 = "年月日";
        /// <summary>仕訳CSVの列名　決算</summary>
        public const string ShiwakeCSVColName4 = "決算";
        /// <summary>仕訳CSVの列名　伝票番号</summary>
        public const string ShiwakeCSVColName5 = "伝票番号";
        /// <summary>仕訳CSVの列名　借方勘定科目コード</summary>
        public const string ShiwakeCSVColName6 = "借方勘定科目コード";
        /// <summary>仕訳CSVの列名　借方勘定科目名称</summary>
        public const string ShiwakeCSVColName7 = "借方勘定科目名称";
        /// <summary>仕訳CSVの列名　借方補助コード</summary>
        public const string ShiwakeCSVColName8 = "借方補助コード";
        /// <summary>仕訳CSVの列名　借方補助名称</summary>
        public const string ShiwakeCSVColName9 = "借方補助名称";
        /// <summary>仕訳CSVの列名　借方部門コード</summary>
        public const string ShiwakeCSVColName10 = "借方部門コード";
        /// <summary>仕訳CSVの列名　借方部門名称</summary>
        public const string ShiwakeCSVColName11 = "借方部門名称";
        /// <summary>仕訳CSVの列名　借方入力区分</summary>
        public const string ShiwakeCSVColName12 = "借方入力区分";
        /// <summary>仕訳CSVの列名　借方入力区分名称</summary>
        public const string ShiwakeCSVColName13 = "借方入力区分名称";
        /// <summary>仕訳CSVの列名　借方税率区分</summary>
        public const string ShiwakeCSVColName14 = "借方税率区分";
        /// <summary>仕訳CSVの列名　借方税率</summary>
        public const string ShiwakeCSVColName15 = "借方税率";
        /// <summary>仕訳CSVの列名　借方課税区分</summary>
        public const string ShiwakeCSVColName16 = "借方課税区分";
        /// <summary>仕訳CSVの列名　借方課税区分名称</summary>
        public const string ShiwakeCSVColName17 = "借方課税区分名称";
        /// <summary>仕訳CSVの列名　借方請求区分</summary>
        public const string ShiwakeCSVColName18 = "借方請求区分";
        /// <summary>仕訳CSVの列名　借方請求区分名称</summary>
        public const string ShiwakeCSVColName19 = "借方請求区分名称";
        /// <summary>仕訳CSVの列名　貸方勘定科目コード</summary>
        public const string ShiwakeCSVColName20 = "貸方勘定科目コード";
        /// <summary>仕訳CSVの列名　貸方勘定科目名称</summary>
        public const string ShiwakeCSVColName21 = "貸方勘定科目名称";
        /// <summary>仕訳CSVの列名　貸方補助コード</summary>
        public const string ShiwakeCSVColName22 = "貸方補助コード";
        /// <summary>仕訳CSVの列名　貸方補助名称</summary>
        public const string ShiwakeCSVColName23 = "貸方補助名称";
        /// <summary>仕訳CSVの列名　貸方部門コード</summary>
        public const string ShiwakeCSVColName24 = "貸方部門コード";
        /// <summary>仕訳CSVの列名　貸方部門名称</summary>
        public const string ShiwakeCSVColName25 = "貸方部門名称";
        /// <summary>仕訳CSVの列名　貸方入力区分</summary>
        public const string ShiwakeCSVColName26 = "貸方入力区分";
        /// <summary>仕訳CSVの列名　貸方入力区分名称</summary>
        public const string ShiwakeCSVColName27 = "貸方入力区分名称";
        /// <summary>仕訳CSVの列名　貸方税率区分</summary>
        public const string ShiwakeCSVColName28 = "貸方税率区分";
        /// <summary>仕訳CSVの列名　貸方税率</summary>
        public const string ShiwakeCSVColName29 = "貸方税率";
        /// <summary>仕訳CSVの列名　貸方課税区分</summary>
        public const string ShiwakeCSVColName30 = "貸方課税区分";
        /// <summary>仕訳CSVの列名　貸方課税区分名称</summary>
        public const string ShiwakeCSVColName31 = "貸方課税区分名称";
        /// <summary>仕訳CSVの列名　貸方請求区分</summary>
        public const string ShiwakeCSVColName32 = "貸方請求区分";
        /// <summary>仕訳CSVの列名　貸方請求区分名称</summary>
        public const string ShiwakeCSVColName33 = "貸方請求区分名称";
        /// <summary>仕訳CSVの列名　金額</summary>
        public const string ShiwakeCSVColName34 = "金額";
        /// <summary>仕訳CSVの列名　摘要</summary>
        public const string ShiwakeCSVColName35 = "摘要";
        /// <summary>仕訳CSVの列名　確認マーク</summary>
        public const string ShiwakeCSVColName36 = "確認マーク";
        /// <summary>仕訳CSVの列名　入力形式区分</summary>
        public const string ShiwakeCSVColName37 = "入力形式区分";

        //パッケージIDの採番の段階
        /// <summary>パッケージID　弥生９内部ID段階</summary>
        public const int PackageIDYayoi09 = 1;
        /// <summary>パッケージID　会計王１０pro内部ID段階</summary>
        public const int PackageIDKaikeiou10PRO = 2;
        /// <summary>パッケージID　会計王１０内部ID段階</summary>
        public const int PackageIDKaikeiou10 = 3;
        /// <summary>パッケージID　弥生１０内部ID段階</summary>
        public const int PackageIDYayoi10 = 4;
        /// <summary>パッケージID　会計王１１内部ID段階</summary>
        public const int PackageIDKaikeiou11 = 5;
        /// <summary>パッケージID　弥生１３内部ID段階</summary>
        public const int PackageIDYayoi13 = 6;
        /// <summary>パッケージID　会計王１４内部ID段階</summary>
        public const int PackageIDKaikeiou14 = 7;
        /// <summary>パッケージID　弥生１４内部ID段階</summary>
        public const int PackageIDYayoi14 = 8;
        /// <summary>パッケージID　会計王１５内部ID段階</summary>
        public const int PackageIDKaikeiou15 = 9;
        /// <summary>パッケージID　freee内部ID段階</summary>
        public const int PackageIDfreee = 10;
        /// <summary>パッケージID　弥生１５内部ID段階</summary>
        public const int PackageIDYayoi15 = 11;
        /// <summary>パッケージID　会計王１６内部ID段階</summary>
        public const int PackageIDKaikeiou16 = 12;
        /// <summary>パッケージID　弥生１６内部ID段階</summary>
        public const int PackageIDYayoi16 = 13;
        /// <summary>パッケージID　会計王１７内部ID段階</summary>
        public const int PackageIDKaikeiou17 = 14;
        /// <summary>パッケージID　弥生ストリーム内部ID段階</summary>
        public const int PackageIDStreamed = 15;
        /// <summary>パッケージID　弥生１７内部ID段階</summary>
        public const int PackageIDYayoi17 = 16;
        /// <summary>パッケージID　会計王１８内部ID段階</summary>
        public const int PackageIDKaikeiou18 = 17;
        /// <summary>パッケージID　弥生１８内部ID段階</summary>
        public const int PackageIDYayoi18 = 18;
        /// <summary>パッケージID　会計王１９内部ID段階</summary>
        public const int PackageIDKaikeiou19 = 19;
        /// <summary>パッケージID　弥生１９内部ID段階</summary>
        public const int PackageIDYayoi19 = 20;
        /// <summary>パッケージID　会計王２０内部ID段階</summary>
        public const int PackageIDKaikeiou20 = 21;
        /// <summary>パッケージID　弥生２０内部ID段階</summary>
        public const int PackageIDYayoi20 = 22;
        /// <summary>パッケージID　弥生２１内部ID段階</summary>
        public const int PackageIDYayoi21 = 23;
        /// <summary>パッケージID　会計王２１内部ID段階</summary>
        public const int PackageIDKaikeiou21 = 24;
        /// <summary>パッケージID　弥生２２内部ID段階</summary>
        public const int PackageIDYayoi22 = 25;
        /// <summary>
        /// Floor for user-created package IDs: GetNewPackageID returns the largest existing ID plus
        /// one, but never less than 1001, so new IDs stay clear of the built-in range from 1 to 25.
        /// </summary>
        public const int PackageIDDefaultMax = 1000;


        /// <summary>戻り値用Datatable.表名</summary>
        public const string DtReturnCode = "ReturnCode";
        /// <summary>戻り値用Datatable.列名 :戻り値</summary>
        public const string DtColReturnCode = "returnCode";
        /// <summary>戻り値用Datatable.表名 :戻り値</summary>
        public const string DtErrorList = "ErrorList";
        /// <summary>戻り値用Datatable.列名 :戻り値</summary>
        public const string DtColErrorMessage = "エラー内容";

        // Data_Column 列
        // 会計王の伝票種別の列
        /// <summary>その他情報</summary>
        public const string YayoiShikibetsuFlagOther = "2000";         // 2000:その他情報
        /// <summary>単独行</summary>
        public const string YayoiShikibetsuFlagSingleRow = "2111";     // 2111:単独行
        /// <summary>複合行(先頭行)</summary>
        public const string YayoiShikibetsuFlagFirstRow = "2110";      // 2110:複合行(先頭行)
        /// <summary>複合行(中間行)</summary>
        public const string YayoiShikibetsuFlagMidRow = "2100";        // 2100:複合行(中間行)
        /// <summary>複合行(終了行)</summary>
        public const string YayoiShikibetsuFlagLastRow = "2101";       // 2101:複合行(終了行)
        //会計王の伝票種類区分
        /// <summary>簡易振替伝票２系統</summary>
        public const string KaikeiouDenpyoShubetsuKaniFurikae = "0";
        /// <summary>振替伝票３系統</summary>
        public const string KaikeiouDenpyoShubetsuFurikae = "1";
        //会計王の伝票種類の列番号
        public const int KaikeiouDenpyoShubetsuColumnNumber = 4;

        //パッケージ定義
        //共通列
        /// <summary>共通列 事務所ID</summary>
        public const string ColJimushoID = "JimushoID";
        /// <summary>共通列 内部ID</summary>
        public const string ColNaibuID = "NaibuID";
        /// <summary>共通列 RowVersion</summary>
        public const string ColRowVersion = "RowVersion";
        /// <summary>共通列 最終更新ユーザID</summary>
        public const string ColLastUpdateUserID = "LastUpdateUserID";
        /// <summary>共通列 最終更新日</summary>
        public const string ColLastUpdateTime = "LastUpdateTime";

        //会計パッケージ定義
        /// <summary>会計パッケージ定義 会計パッケージID</summary>
        public const string ColPackageID = "PackageID";
        /// <summary>会計パッケージ定義 会計パッケージ名</summary>
        public const string ColPackageName = "PackageName";
        /// <summary>会計パッケージ定義 取込ファイル入力項目数</summary>
        public const string ColTorikomiFileColumnCount = "TorikomiFileColumnCount";

        //会計パッケージ定義明細
        /// <summary>会計パッケージ定義明細 取込ファイル入力項目番号</summary>
        public const string ColTorikomiFileColumnNumber = "TorikomiFileColumnNumber";
        /// <summary>会計パッケージ定義明細 取込ファイル入力項目名称</summary>
        public const string ColTorikomiFileColumnName = "TorikomiFileColumnName";
        /// <summary>
        /// Row at which reading of the import file begins; PckaikeiPackageDef defaults it to 1 when
        /// created new.
        /// </summary>
        public const string ColTorikomiKaishiRowNumber = "TorikomiKaishiRowNumber";

        //変換元現物定義
        /// <summary>変換元現物定義 変換コード</summary>
        public const string ColHenkanCode = "HenkanCode";
        /// <summary>変換元現物定義 科目変換現物名称</summary>
        public const string ColHenkanName = "HenkanName";
        /// <summary>変換元現物定義 共通マスタ区分</summary>
        public const string ColInyoMasterKbn = "InyoMasterKbn";

        //変換定義
        /// <summary>変換元現物定義 変換元コード</summary>
        public const string ColHenkanMotoCode = "HenkanMotoCode";
        /// <summary>変換元現物定義 変換元名称</summary>
        public const string ColHenkanMotoName = "HenkanMotoName";

        //変換定義明細
        /// <summary>変換定義明細 弥生コード</summary>
        public const string ColEPAPCode = "EPAPCode";
        /// <summary>変換定義明細 弥生名称</summary>
        public const string ColEPAPName = "EPAPName";
        /// <summary>変換定義明細 コード列番号</summary>
        public const string ColCodeColumnNumber = "CodeColumnNumber";
        /// <summary>変換定義明細 名称列番号</summary>
        public const string ColNameColumnNumber = "NameColumnNumber";
        /// <summary>変換定義明細 開始行番号</summary>
        public const string ColBeginningLineNumber = "BeginningLineNumber";
        /// <summary>変換定義明細 親科目コード列番号</summary>
        public const string ColParentKamokuCodeColumnNumber = "ParentKamokuCodeColumnNumber";

        //勘定科目マスタ
        /// <summary>勘定科目マスタ 科目コード</summary>
        public const string ColKamokuCode = "KamokuCode";
        /// <summary>勘定科目マスタ 科目コード文字</summary>
        public const string ColKamokuCodeChar = "KamokuCodeChar";
        /// <summary>勘定科目マスタ 科目名</summary>
        public const string ColKamokuName = "KamokuName";
        /// <summary>勘定科目マスタ 科目表示名</summary>
        public const string ColKamokuHyojiName = "HyojiName";
        /// <summary>勘定科目マスタ 科目内部ID</summary>
        public const string ColKamokuNaibuID = "KamokuNaibuID";

        //勘定科目マスタ現物
        /// <summary>勘定科目マスタ現物 用相区分</summary>
        public const string ColYosoKbn = "YosoKbn";
        /// <summary>勘定科目マスタ現物 使用区分</summary>
        public const string ColShiyoKbn = "ShiyoKbn";

        //補助科目マスタ
        /// <summary>補助科目マスタ 補助使用区分</summary>
        public const string ColHojoShiyoKbn = "HojoShiyoKbn";
        /// <summary>勘定科目マスタ科目スペース情報 補助使用区分</summary>
        public const string ColSpaceHojoShiyoKbn = "SpaceHojoShiyoKbn";
        /// <summary>補助科目マスタ 補助部門コード</summary>
        public const string ColHojoCode = "HojoCode";
        /// <summary>補助科目マスタ 補助部門名</summary>
        public const string ColHojoName = "HojoName";
        /// <summary>補助科目マスタ 補助科目内部ID</summary>
        public const string ColHojoNaibuID = "HojoNaibuID";

        //課税区分マスタ
        /// <summary>課税区分マスタ_課税区分</summary>
        public const string ColKazeiKbn = "KazeiKbn";
        /// <summary>課税区分マスタ_課税区分名</summary>
        public const string ColShiwakeKazeiName = "ShiwakeKazeiName";

        //部門情報
        /// <summary>部門情報 部門内部ID</summary>
        public const string ColBumonNaibuID = "BumonNaibuID";
        /// <summary>部門情報 部門コード</summary>
        public const string ColBumonCode = "BumonCode";
        /// <summary>部門情報 部門名</summary>
        public const string ColBumonName = "BumonName";
        /// <summary>部門情報 共通費部門</summary>
        public const string ColKyotsuhiBumon = "KyotsuhiBumon";

        //仕訳データ定義
        /// <summary>仕訳データ定義 順序</summary>
        public const string ColSortNumber = "SortNumber";
        /// <summary>仕訳データ定義 連動EPAP仕訳項目番号</summary>
        public const string ColEPAPShiwakeColumnNumber = "EPAPShiwakeColumnNumber";
        /// <summary>仕訳データ定義 文字列桁指定フラグ</summary>
        public const string ColTextColumnKetaShiteiFlg = "TextColumnKetaShiteiFlg";
        /// <summary>仕訳データ定義 文字列桁指定開始</summary>
        public const string ColTextColumnKetaShiteiBegin = "TextColumnKetaShiteiBegin";
        /// <summary>仕訳データ定義 文字列桁指定終了</summary>
        public const string ColTextColumnKetaShiteiEnd = "TextColumnKetaShiteiEnd";
        /// <summary>仕訳データ定義 文字列変換利用フラグ</summary>
        public const string ColTextColumnHenkanFlg = "TextColumnHenkanFlg";
        /// <summary>仕訳データ定義 文字列変換定義</summary>
        public const string ColTextColumnHenkanCode = "TextColumnHenkanCode";
        /// <summary>仕訳データ定義 数字丸目区分</summary>
        public const string ColNumberColumnMarumeKbn = "NumberColumnMarumeKbn";
        /// <summary>仕訳データ定義 日付入力形式</summary>
        public const string ColDateColumnInputFormat = "DateColumnInputFormat";
        /// <summary>仕訳データ定義 結合順序</summary>
        public const string ColKetugoJunjo = "KetugoJunjo";
        /// <summary>仕訳データ定義 固定値区分</summary>
        public const string ColKoteitiKbn = "KoteitiKbn";
        /// <summary>仕訳データ定義 文字列固定値</summary>
        public const string ColTextColumnKoteiti = "TextColumnKoteiti";
        /// <summary>仕訳データ定義 数字固定値</summary>
        public const string ColNumberColumnKoteiti = "NumberColumnKoteiti";
        /// <summary>仕訳データ定義 日付固定値</summary>
        public const string ColDateColumnKoteiti = "DateColumnKoteiti";
        /// <summary>仕訳データ定義 数字符号区分</summary>
        public const string ColNumberColumnFugouKbn = "NumberColumnFugouKbn";

        //会計EPAP仕訳データ定義
        /// <summary>会計EPAP_仕訳データ定義 連動EPAP仕訳項目番号</summary>
        public const string ColColumnNumber = "ColumnNumber";
        /// <summary>会計EPAP_仕訳データ定義 連動EPAP仕訳項目名</summary>
        public const string ColColumnName = "ColumnName";
        /// <summary>会計EPAP_仕訳データ定義 入力必須区分</summary>
        public const string ColInputType = "InputType";
        /// <summary>会計EPAP_仕訳データ定義 データ型</summary>
        public const string ColType = "Type";
        /// <summary>会計EPAP_仕訳データ定義 桁数</summary>
        public const string ColLengthB = "LengthB";

        //勘定科目体系マスタ
        /// <summary>勘定科目体系マスタ  勘定科目体系区分</summary>
        public const string ColKamokuTaikeiNaibuID = "KamokuTaikeiNaibuID";
        /// <summary>勘定科目体系マスタ  勘定科目体系名</summary>
        public const string ColKamokuTaikeiName = "KamokuTaikeiName";

        //確認マークマスタ
        /// <summary>確認マークマスタ  確認マーク区分</summary>
        public const string ColKakuninMarkNaibuID = "KakuninMarkNaibuID";
        /// <summary>確認マークマスタ  確認マーク名称</summary>
        public const string ColKakuninMarkName = "KakuninMarkName";

        //税率マスタ
        /// <summary>税率マスタ  税率区分</summary>
        public const string ColZeiritsuKbn = "ZeiritsuKbn";
        /// <summary>税率マスタ  税率名称</summary>
        public const string ColZeiritsuName = "ZeiritsuName";

        //顧問先パッケージ
        //顧問先パッケージマスタ
        /// <summary>顧問先パッケージマスタ  会計エクスポートパス</summary>
        public const string ColExportFolderPath = "ExportFolderPath";
        /// <summary>
        /// The constant name and the column text are in a different word order ("New" comes first
        /// in the text), so use the constant rather than composing the name.
        /// </summary>
        public const string ColTorikomiFileColumnNumberNew = "NewTorikomiFileColumnNumber";

        //Table
        //会計パッケージ定義
        /// <summary>M_CmmPckaikeiKomonsakiPackage　顧問先パッケージマスタ</summary>
        public const string TblKomonsakiPackage = "M_CmmPckaikeiKomonsakiPackage";
        /// <summary>M_CmmPckaikeiPackageDef　会計パッケージ定義</summary>
        public const string TblPackageDef = "M_CmmPckaikeiPackageDef";
        /// <summary>M_CmmPckaikeiPackageDefDtl　会計パッケージ定義明細</summary>
        public const string TblPackageDefDtl = "M_CmmPckaikeiPackageDefDtl";
        /// <summary>M_CmmPckaikeiHenkanGenpon　変換先現物定義</summary>
        public const string TblHenkanGenpon = "M_CmmPckaikeiHenkanGenpon";
        /// <summary>M_CmmPckaikeiHenkan　変換定義</summary>
        public const string TblHenkan = "M_CmmPckaikeiHenkan";
        /// <summary>M_CmmPckaikeiHenkanDtlGenpon 変換定義明細現物</summary>
        public const string TblHenkanDtlGenpon = "M_CmmPckaikeiHenkanDtlGenpon";
        /// <summary>M_CmmPckaikeiHenkanDtl 変換定義明細</summary>
        public const string TblHenkanDtl = "M_CmmPckaikeiHenkanDtl";
        /// <summary>M_ZaiKanjoKamoku　勘定科目マスタ</summary>
        public const string TblKanjoKamoku = "M_ZaiKanjoKamoku";
        /// <summary>M_ZaiKazeiKbn　課税区分マスタ</summary>
        public const string TblKazeiKbn = "M_ZaiKazeiKbn";
        /// <summary>M_ZaiHojoKamoku　補助科目マスタ</summary>
        public const string TblHojoKamoku = "M_ZaiHojoKamoku";
        /// <summary>M_CmmZaiKomonsakiBumonInfo　部門情報</summary>
        public const string TblBumonInfo = "M_CmmZaiKomonsakiBumonInfo";
        /// <summary>会計パッケージ定義仕訳データ項目現物</summary>
        public const string TblShiwakeColGenpon = "M_CmmPckaikeiShiwakeColGenpon";
        /// <summary>会計パッケージ定義仕訳データ項目</summary>
        public const string TblShiwakeCol = "M_CmmPckaikeiShiwakeCol";
        /// <summary>会計パッケージ定義仕訳データ項目明細</summary>
        public const string TblShiwakeColDtlGenpon = "M_CmmPckaikeiShiwakeColDtlGenpon";
        /// <summary>会計パッケージ定義仕訳データ項目明細</summary>
        public const string TblShiwakeColDtl = "M_CmmPckaikeiShiwakeColDtl";
        /// <summary>会計パッケージ定義弥生AP仕訳データ項目</summary>
        public const string TblEPAPShiwakeDataDef = "M_CmmPckaikeiEPAPShiwakeDataDef";
        /// <summary>M_ZaiKamokuTaikei　勘定科目体系マスタ</summary>
        public const string TblKamokuTaikei = "M_ZaiKamokuTaikei";
        /// <summary>M_ZaiKanjoKamokuGenpon　勘定科目マスタ現物</summary>
        public const string TblKanjoKamokuGenpon = "M_ZaiKanjoKamokuGenpon";
        /// <summary>M_ZaiKazeiKbnGenpon　課税区分マスタ現物</summary>
        public const string TblKazeiKbnGenpon = "M_ZaiKazeiKbnGenpon";
        /// <summary>M_ZaiKakuninMark 確認マークマスタ</summary>
        public const string TblKakuninMark = "M_ZaiKakuninMark";
        /// <summary>M_ZaiZeiritsu　税率マスタ</summary>
        public const string TblZeiritsu = "M_ZaiZeiritsu";
        /// <summary>M_CmmPckaikeiCsvStructureGenpon　仕訳データCSV項目定義現物</summary>
        public const string TblCsvStructureGenpon = "M_CmmPckaikeiCsvStructureGenpon";
        /// <summary>M_CmmPckaikeiCsvStructure　仕訳データCSV項目定義</summary>
        public const string TblCsvStructure = "M_CmmPckaikeiCsvStructure";
        /// <summary>共通のサブシステムキー</summary>
        public const string SubSystemID_Cmm = "Cmm";
        /// <summary>財務のサブシステムキー</summary>
        public const string SubSystemID_Zai = "Zai";
        /// <summary>日付フォマットの区切り文字</summary>
        public const char DateFormatSeparater = '#';
        /// <summary>部門マスタ 部門分割区分　入力月設定「部門マスタ」</summary>
        public const string BumonMaster = "部門マスタ";
        //入力形式
        /// <summary>入力形式区分 財務２</summary>
        public const int InputStyleKbn_Zaimu2 = 0;
        /// <summary>入力形式区分 出納帳</summary>
        public const int InputStyleKbn_Suitocho = 1;
        /// <summary>入力形式区分 振替伝票</summary>
        public const int InputStyleKbn_Furikaedenpyo = 2;

        //DB一覧
        public const string DBPap05DB = "Pap05DB";
        /// <summary>
        /// Connection keys for the main database and the log database; callers pass these names, so
        /// renaming them breaks the lookup.
        /// </summary>
        public const string DBPap05LogDB = "Pap05LogDB";
    }
}

' Holds every shared value the backup/restore and maintenance screens use: grid row heights,
' result and error codes, DataTable names, duplicate-entry messages, guide category numbers, CSV
' column indexes and processing-kind codes. Every member is a Public Const, so nothing is computed
' here and callers compare against or look up by these exact values. Because .NET inlines constant
' values into each referencing assembly, changing one requires rebuilding those callers as well.
Imports Jalnorex.Ixvorio.Framework.Library.Attribute

''' <summary>
''' 定数クラス
''' </summary>
<ClassVersion("1.0.0")> _
Public Class CmmConstDataUI

#Region "メンテナンス画面（バックアップ復旧）"

    ''' <summary>
    ''' グリッドの行高さ
    ''' </summary>
    Public Const RowHeight As Integer = 21

    ''' <summary>
    ''' 事務所情報用グリッドの行高さ
    ''' </summary>
    Public Const JimushoRowHeight As Integer = 22

    ''' <summary>
    ''' 行削除のメッセージ
    ''' </summary>
    Public Const MesRowDelete As String = "この行を削除します。よろしいですか？"

#End Region


    ''' <summary>
    ''' Zero means no error; the error codes that follow are the negative values -1 through -5, so
    ''' they never collide with it.
    ''' </summary>
    Public Const NoErr As Integer = 0

#Region "メンテナンス画面（共通項目）"

    ''' <summary>
    ''' Each error code matches by name a message further down, such as ErrShikibetsuNumberLength
    ''' with ErrMesShikibetsuNumberLength and ErrZipCodeIsNotExist with ErrMesZipCodeIsNotExist.
    ''' </summary>
    Public Const ErrTodofuken As Integer = -1
    Public Const ErrAlreadyExist As Integer = -2
    Public Const ErrShikibetsuNumberLength As Integer = -3
    Public Const ErrShikibetsuNumberIsNotDigit As Integer = -4
    Public Const ErrZipCodeIsNotExist As Integer = -5

    Public Const MessageTitle As String = "メッセージ"

    '税理士メンテ
    Public Const DTNameShikuchoson As String = "Shikuchoson"
    ''' <summary>
    ''' Each table name is paired with the "already registered" message for a duplicate entry in
    ''' that same table, so adding a table means adding both constants.
    ''' </summary>
    Public Const ErrMesShikuchoson As String = "入力された市区町村名は、すでに登録されています。"
    Public Const DTNameZeimusho As String = "Zeimusho"
    Public Const ErrMesZeimusho As String = "入力された税務署名は、すでに登録されています。"
    Public Const DTNameBank As String = "Bank"
    Public Const ErrMesBank As String = "入力された銀行名は、すでに登録されています。"
    Public Const DTNameTodofukenZeiJimusho As String = "TodofukenZeiJimusho"
    Public Const ErrMesTodofukenZeiJimusho As String = "入力された取扱支庁名は、すでに登録されています。"
    Public Const DTNameShikuchosonYakuba As String = "ShikuchosonYakuba"
    Public Const ErrMesShikuchosonYakuba As String = "入力された市区町村役場名は、すでに登録されています。"
    Public Const DTNameShakaihokenJimusho As String = "ShakaihokenJimusho"
    Public Const ErrMesShakaihokenJimusho As String = "入力された社会保険事務所名は、すでに登録されています。"
    Public Const DTNameHomukyoku As String = "Homukyoku"
    Public Const ErrMesHomukyoku As String = "入力された法務局名は、すでに登録されています。"
    Public Const DTNameKoshoninYakuba As String = "KoshoninYakuba"
    Public Const ErrMesKoshoninYakuba As String = "入力された公証人役場名は、すでに登録されています。"

    '共通
    Public Const DTNameZipCode As String = "ZipCode"
    Public Const ErrMesZipCode As String = "入力された郵便番号は、すでに登録されています。"

    ''' <summary>
    ''' Unlike the names above, this table name has no duplicate-entry message paired with it.
    ''' </summary>
    Public Const DTNameTodofukenCode As String = "TodofukenCode"

    Public Const DefaultTodofuken As String = "北海道"

#End Region

#Region "共通項目（項目ガイド）"

    ''' <summary>
    ''' Length limit of 256 for a guide item in the KomokuGuide table named below.
    ''' </summary>
    Public Const GuideItemLenth As Integer = 256

    Public Const DTnamekomoku As String = "KomokuGuide"

    ''' <summary>
    ''' Category numbers 0 to 8 select rows within KomokuGuide; they are grouped here by screen, not
    ''' by value (for example 8 precedes 7 and 2), and each has its own duplicate-entry message.
    ''' </summary>
    Public Const CmmKomokuGuideNumber As Integer = 0

    Public Const TsudukigaraNumber As Integer = 1

    Public Const ErrMesTsudukigara As String = "入力された続柄名は、すでに登録されています。"

    Public Const YakushokumeiNumber As Integer = 8

    Public Const ErrMesYakushokumei As String = "入力された役職名は、すでに登録されています。"


    '金融機関メンテ

    Public Const YochokinnoshuruiNumber As Integer = 7

    Public Const ErrMesYochokinnoshurui As String = "入力された預貯金等の種類は、すでに登録されています。"

    Public Const SeimeihokenkaishameiNumber As Integer = 2

    Public Const ErrMesSeimeihokenkaishamei As String = "入力された生命保険会社名は、すでに登録されています。"

    Public Const SeimeihokennoshuruiNumber As Integer = 3

    Public Const ErrMesSeimeihokennoshurui As String = "入力された生命保険の種類は、すでに登録されています。"

    Public Const SongaihokenkaishameiNumber As Integer = 4

    Public Const ErrMesSongaihokenkaishamei As String = "入力された損害保険会社名は、すでに登録されています。"

    Public Const SongaihokennoshuruiNumber As Integer = 5

    Public Const ErrMesSongaihokennoshurui As String = "入力された損害保険の種類は、すでに登録されています。"

    Public Const YubinkyokumeiNumber As Integer = 6

    Public Const ErrMesYubinkyokumei As String = "入力された郵便局名は、すでに登録されています。"

    ''' <summary>
    ''' The 16 here must agree with the "16桁" written into the message two lines below, so changing
    ''' the length means editing that text too.
    ''' </summary>
    Public Const ShikibetsuNumberLength As Integer = 16

    Public Const ErrMesShikibetsuNumberLength As String = "利用者識別番号は16桁入力してください。"
    Public Const ErrMesShikibetsuNumberIsNotDigit As String = "利用者識別番号に数字以外の文字が含まれています。"

    Public Const ErrMesZipCodeIsNotExist As String = "該当する郵便番号がありません。"

#End Region

#Region "事務所メンテナンス"

    Public Const DTNameJimushoInfo As String = "JimushoInfo"
    Public Const DTNameZeirishiInfo As String = "ZeirishiInfo"
    Public Const DTNameShokuinInfo As String = "ShokuinInfo"
    Public Const DTNameUserList As String = "UserList"

    ''' <summary>
    ''' Display strings used for the two gender values.
    ''' </summary>
    Public Const Seibetsu1 As String = "男"
    Public Const Seibetsu2 As String = "女"


#End Region


#Region "顧問先メンテナンス"
    ''' <summary>
    ''' The client-maintenance table names carry an M_ prefix, unlike the other table names in this
    ''' class.
    ''' </summary>
    Public Const DTNameKomonsakiInfo As String = "M_CmmKomonsakiInfo"
    Public Const DTNameKomonsakiShoriKbn As String = "M_CmmKomonsakiShoriKbn"

    ''' <summary>
    ''' data table row version
    ''' </summary>
    Public Const DTKomonsakiRowVersion As Integer = 108
    ''' <summary>
    ''' Row-version values kept separately for the client table and the subsystem table.
    ''' </summary>
    Public Const DTSubSystemRowVersion As Integer = 9
    ''' <summary>
    ''' csv data column index
    ''' </summary>
    Public Const CsvKomonsakiInfoJimushoID As Integer = 0
    Public Const CsvKomonsakiInfoNaibuID As Integer = 1
    Public Const CsvKomonsakiInfoKomonsakiID As Integer = 2
    Public Const CsvKomonsakiInfoKomonsakiName As Integer = 3
    Public Const CsvKomonsakiInfoHojinKojin As Integer = 4

    ''' <summary>
    ''' No constants exist for columns 5 to 14, so the fiscal-year range sits at columns 15 and 16,
    ''' and a row needs at least 17 fields for both to be read.
    ''' </summary>
    Public Const CsvKomonsakiInfoFromJigyoNendo As Integer = 15
    Public Const CsvKomonsakiInfoToJigyoNendo As Integer = 16


    Public Const MaxCsvData As Integer = 9

    ''' <summary>
    ''' Subsystem CSV rows use six columns, 0 to 5, in this order.
    ''' </summary>
    Public Const CsvSubSystemJimushoID As Integer = 0
    Public Const CsvSubSystemNaibuID As Integer = 1
    Public Const CsvSubSystemSubSystemID As Integer = 2
    Public Const CsvSubSystemSubSystemUseFlg As Integer = 3
    Public Const CsvSubSystemFromJigyoNendo As Integer = 4
    Public Const CsvSubSystemToJigyoNendo As Integer = 5
#End Region

#Region "バックアップ復旧画面"
    Public Const DTNameDataListHistory As String = "CmmDataListHistory"
    Public Const DTNameBackupDataHistory As String = "CmmBackupDataHistory"
    Public Const DTNameSystemControl As String = "FwkSystemControl"
    Public Const DTNameBackupInfo As String = "CmmBackupInfo"
    Public Const DTNameDorveraGuide As String = "CmmDorveraGuide"

    Public Const DTNameDataAutoBackupSettei As String = "CmmDataAutoBackupSettei"
    Public Const DTNameBackupRestoreMenu As String = "CmmBackupRestoreMenu"
    Public Const DTNameDataListSituation As String = "CmmDataListSituation"
    Public Const DTNameProgramListSituation As String = "CmmProgramListSituation"

    ''' <summary>
    ''' Internal codes and display names pair by position: BACKUP with バックアップ, RESTORE with 復旧 and
    ''' DELETE with 削除.
    ''' </summary>
    Public Const ShoriKbnDataBackup As String = "BACKUP"
    Public Const ShoriKbnDataRestore As String = "RESTORE"
    Public Const ShoriKbnDataDelete As String = "DELETE"
    Public Const ShoriNameDataBackup As String = "バックアップ"
    Public Const ShoriNameDataRestore As String = "復旧"
    Public Const ShoriNameDataDelete As String = "削除"

    ''' <summary>
    ''' The string codes "0", "1" and "2" follow the same backup, restore and delete order.
    ''' </summary>
    Public Const BRKbn_Backup As String = "0"
    Public Const BRKbn_Restore As String = "1"
    Public Const BRKbn_Delete As String = "2"

    ''' <summary>
    ''' In these result codes 0 means cancel, whereas NoErr also uses 0 to mean success, so a caller
    ''' must know which set it is comparing against.
    ''' </summary>
    Public Const DataCansel As Integer = 0
    Public Const DataErr As Integer = -1
    Public Const DataCorrect As Integer = 1

#End Region

End Class

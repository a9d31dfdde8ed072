#Region "Imports"

Imports System.Xml
Imports System.IO

Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Common.UI.ServiceGateway

#End Region

Partial Public Class frmCmmTodokedeRenkei
    Inherits FormBase

    ''' <summary>
    ''' 申請書
    ''' </summary>
    ''' <param name="Form_ID">申請書ID</param>
    ''' <remarks></remarks>
    Private Sub SendForm(ByVal Form_ID As String)
        ' Any exception in building or opening the form is written to the log at Fatal level and
        ' then swallowed. The caller gets no error and no viewer opens. A Create file left from an
        ' earlier call may still be on disk.
        Try
            '変数宣言
            Dim Komonsaki_Name As String
            ' Each of these locals holds one piece of the client, representative, office or agent
            ' data. Each is filled once from a DataSet row and later written, trimmed, into one
            ' fixed template element. A change to how a value is read must therefore be followed
            ' to the line where its element is written.
            Dim Komonsaki_Name_Furigana As String
            Dim Todokedesaki_Zip1 As String
            Dim Todokedesaki_Zip2 As String
            Dim Todokedesaki_Address1 As String
            Dim Todokedesaki_Address2 As String
            Dim Todokedesaki_Address_Furigana1 As String
            Dim Todokedesaki_Address_Furigana2 As String
            ' The representative's address parts feed two places. They always go to the DAIHYO_
            ' elements, and they also go to the OFFICE_ elements when the client's HojinKojinKbn
            ' flag reads True.
            Dim TodokedesakiDaihyoshaAddress1 As String
            Dim TodokedesakiDaihyoshaAddress2 As String
            Dim TodokedesakiDaihyoshaAddressFurigana1 As String
            Dim TodokedesakiDaihyoshaAddressFurigana2 As String
            Dim Daihyosha_Tel1 As String
            Dim Daihyosha_Tel2 As String
            Dim Daihyosha_Tel3 As String
            Dim Todokedesaki_Tel1 As String
            Dim Todokedesaki_Tel2 As String
            Dim Todokedesaki_Tel3 As String
            Dim Daihyosha_Name As String
            Dim Daihyosha_Name_Furigana As String
            Dim Jigyo_Shurui As String
            ' The four founding-date parts are set only when SetsuritsuDate has a value. Unlike
            ' the fiscal-year parts, they get no empty default first.
            Dim Setsuritsu_Gengou As String
            Dim Setsuritsu_Nennou As String
            Dim Setsuritsu_Gatsu As String
            Dim Setsuritsu_Nichi As String
            ' The fiscal-year start and end are each kept as era name, year, month and day. These
            ' match the four numbered JIGYO_NENDO_FROM and JIGYO_NENDO_TOP elements.
            Dim Jigyo_Nendo_From_Gengou As String
            Dim Jigyo_Nendo_From_Nen As String
            Dim Jigyo_Nendo_From_Gatsu As String
            Dim Jigyo_Nendo_From_Nichi As String
            Dim Jigyo_Nendo_Top_Gengou As String
            Dim Jigyo_Nendo_Top_Nen As String
            Dim Jigyo_Nendo_Top_Gatsu As String
            Dim Jigyo_Nendo_Top_Nichi As String
            Dim Shihonkin As String
            ' The agent's zip code and address come from the office row of the signed-in user. The
            ' agent's name and phone come from the client row.
            Dim Dairinin_Address_Zip1 As String
            Dim Dairinin_Address_Zip2 As String
            Dim Dairinin_Address As String
            Dim Dairinin_Address2 As String
            ' These seven values are filled only for forms whose ID ends in "p", and they are
            ' written only in that form type's branch further down.
            Dim Yago As String
            Dim Yago_Furigana As String
            Dim Nozeisha_ID As String
            Dim Dairinin_ID As String
            Dim Nouzei_Hbann As String
            Dim TeishutsusakiZeimushoCode As String
            Dim TeishutsusakiZeimushoName As String


            'KDL_COM05500 内部ID用変数
            Dim Komonsaki_ID As String          '顧問先ID
            ' Read from UserContext together with Komonsaki_ID, so the client row fetched below
            ' belongs to the client currently selected in the session.
            Dim NaibuID As Integer
            Dim rt_ds_Cmm_Todokede_KomonsakiInfo As DataSet 'INFOテーブル取得用データセット
            Dim KomonsakiLogic As CmmTodokedeLogicGW '窓口用GWを宣言

            Dim Daihyosha_Zip_Code1 As String
            Dim Daihyosha_Zip_Code2 As String

            ' Holds the agent lookup result. It is queried only for "p" forms. For other forms it
            ' stays the empty DataSet created further down and is never read.
            Dim ZeirishiInfo As DataSet

            Dim FolderPath As String

            ' TemplateFName is the read-only source template. Temp is the per-user output file,
            ' which is overwritten on every call and then handed to a viewer.
            Dim TemplateFName As String
            Dim Temp As String   'テンプレートファイル(フルパス)
            Dim XMLDoc As XmlDocument
            Dim EnableChangeToJpEra As Boolean
            Dim tmpFormVersion As Integer

            Dim rt_ds_Office_Info As DataSet
            Dim KomonsakiLogic_Office As CmmTodokedeLogicGW

            Dim Fwk_FolderSetting_GWLB As FwkFolderSettingLogicGW

            Dim Kanyo_Zeirishi_Tel1 As String
            Dim Kanyo_Zeirishi_Tel2 As String
            Dim Kanyo_Zeirishi_Tel3 As String

            ' Created only in cloud mode, where it turns the template path into a downloaded local
            ' copy.
            Dim logic As Jalnorex.Ixvorio.Framework.Library.CloudUtil

            Dim FilePath As String
            ' Built only for "x" forms. It holds the full query string that is handed to
            ' ShowFormRenkei.
            Dim Clng_Mokuteki_boshu_form1 As String

            'KDL_COM05500 内部ID
            Komonsaki_ID = UserContext.Komonsaki.KomonsakiID
            NaibuID = UserContext.Komonsaki.NaibuID

            '顧問先選択画面選択時の顧問先内部ID取得
            KomonsakiLogic = New CmmTodokedeLogicGW()
            ' The empty DataSet created here is replaced at once by the result of the call.
            rt_ds_Cmm_Todokede_KomonsakiInfo = New DataSet()
            ' Every read below uses Rows(0) of "KomonsakiInfo". An empty result throws on the
            ' first access and ends in the Catch, so nothing is shown to the user.
            rt_ds_Cmm_Todokede_KomonsakiInfo = KomonsakiLogic.GetTodokedeKomonsakiInfo(UserContext, Komonsaki_ID, NaibuID)

            ' MyjpEra does every Gregorian-to-era conversion in this method. The client dates, the
            ' office dates and the current date all pass through its ToJapaneseEra.
            Dim MyjpEra As New Jalnorex.Ixvorio.Framework.Library.DateUtil
            ' MyjpEra_ is reused for every conversion below. Each ToJapaneseEra call replaces it,
            ' so its fields are read right after the matching call.
            Dim MyjpEra_ As New Jalnorex.Ixvorio.Framework.Library.JapaneseEra

            ' Every client value is read from Rows(0) of the "KomonsakiInfo" table. If the result
            ' held several rows, only the first would count. Names pass through NullReplace.NStr
            ' here and are trimmed only when they are written to the XML.
            Komonsaki_Name = NullReplace.NStr(rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item("KomonsakiName"))
            Komonsaki_Name_Furigana = NullReplace.NStr(rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item("KomonsakiNameFurigana"))

            '事業年度開始

            Jigyo_Nendo_From_Gengou = ""
            ' These empty defaults are what the JIGYO_NENDO_FROM elements receive when the start
            ' date is null.
            Jigyo_Nendo_From_Nen = ""
            Jigyo_Nendo_From_Gatsu = ""
            Jigyo_Nendo_From_Nichi = ""

            ' A null date is skipped rather than converted, because assigning DBNull to a Date
            ' throws. The four parts then stay empty.
            If rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item("FromJigyoNendo") Is DBNull.Value = False Then

                ' The cell is converted to Date by late binding, so it must hold a date-compatible
                ' value. Anything else throws InvalidCastException, and the method ends in the
                ' Catch with no file opened.
                Dim FromJigyoNendo As Date = rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item("FromJigyoNendo")
                MyjpEra_ = MyjpEra.ToJapaneseEra(FromJigyoNendo)


                ' Era is copied as returned, while year, month and day go through
                ' NullReplace.NStr. No padding or formatting is applied to the three numbers here.
                Jigyo_Nendo_From_Gengou = (MyjpEra_.Era)
                Jigyo_Nendo_From_Nen = NullReplace.NStr(MyjpEra_.Year)
                Jigyo_Nendo_From_Gatsu = NullReplace.NStr(MyjpEra_.Month)
                Jigyo_Nendo_From_Nichi = NullReplace.NStr(MyjpEra_.Day)

            End If


            '事業年度終了

            Jigyo_Nendo_Top_Gengou = ""
            ' These are reset independently of the start-date parts, so a null end date leaves
            ' only the TOP elements empty.
            Jigyo_Nendo_Top_Nen = ""
            Jigyo_Nendo_Top_Gatsu = ""
            Jigyo_Nendo_Top_Nichi = ""

            If rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item("ToJigyoNendo") Is DBNull.Value = False Then

                ' The end date goes through the same conversion as the start date, using the
                ' ToJigyoNendo column.
                Dim ToJigyoNendo As Date = rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item("ToJigyoNendo")
                MyjpEra_ = MyjpEra.ToJapaneseEra(ToJigyoNendo)
                Jigyo_Nendo_Top_Gengou = (MyjpEra_.Era)
                Jigyo_Nendo_Top_Nen = NullReplace.NStr(MyjpEra_.Year)
                Jigyo_Nendo_Top_Gatsu = NullReplace.NStr(MyjpEra_.Month)
                Jigyo_Nendo_Top_Nichi = NullReplace.NStr(MyjpEra_.Day)

            End If

            '本社郵便番号
            Todokedesaki_Zip1 = ""
            ' These empty defaults are what OFFICE_YUUBIN and OTHER_YUUBIN receive when the
            ' head-office zip code fails the test below.
            Todokedesaki_Zip2 = ""

            ' The test `> "-"` keeps an empty value, or a value that is "-" alone, out of the
            ' split, so both parts stay empty. A value without a hyphen goes whole into the
            ' first part and the second stays empty. For example, "123-4567" gives "123" and "4567".
            If NullReplace.NStr(rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item("ZipCode")) > "-" Then

                ' The column is read a second time into a local. Each Split call below builds a
                ' fresh array from it.
                Dim Todokedesaki_Zip As String = (NullReplace.NStr(rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item("ZipCode")))

                Todokedesaki_Zip1 = Split(Todokedesaki_Zip, "-")(0)
                ' Without the Length check, a zip code with no hyphen would index past the
                ' one-element array and throw. For "1234567" the array is {"1234567"}, so Zip1
                ' becomes "1234567" and Zip2 becomes "".
                Todokedesaki_Zip2 = If(Split(Todokedesaki_Zip, "-").Length > 1, Split(Todokedesaki_Zip, "-")(1), "")

            End If

            '本社住所

            Todokedesaki_Address1 = (NullReplace.NStr(rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item("Address1")))
            ' The two address lines are kept apart here. Later they are each trimmed and joined
            ' with no separator. For example, "Tokyo " and " Chuo" become "TokyoChuo".
            Todokedesaki_Address2 = (NullReplace.NStr(rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item("Address2")))
            Todokedesaki_Address_Furigana1 = (NullReplace.NStr(rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item("AddressFurigana1")))
            Todokedesaki_Address_Furigana2 = (NullReplace.NStr(rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item("AddressFurigana2")))

            '本社電話番号

            Todokedesaki_Tel1 = ""
            ' These empty defaults remain when the head-office phone fails the test below. Both
            ' the OFFICE_TEL and OTHER_TEL elements then get empty text.
            Todokedesaki_Tel2 = ""
            Todokedesaki_Tel3 = ""

            ' Parts missing from the phone value stay empty. For example, "03-1234-5678" gives
            ' "03", "1234" and "5678". Any parts after the third are dropped.
            If NullReplace.NStr(rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item("Tel1")) > "-" Then

                Dim Tel As String = (NullReplace.NStr(rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item("Tel1")))

                ' With "0312345678" (no hyphen), Split yields one element. Tel1 gets all ten
                ' digits, and Tel2 and Tel3 keep their empty defaults.
                Todokedesaki_Tel1 = Split(Tel, "-")(0)
                Todokedesaki_Tel2 = If(Split(Tel, "-").Length > 1, Split(Tel, "-")(1), "")
                Todokedesaki_Tel3 = If(Split(Tel, "-").Length > 2, Split(Tel, "-")(2), "")

            End If

            ' The representative's name and reading go to DAIHYO_NM and DAIHYO_YOMI whatever the
            ' HojinKojinKbn flag says.
            Daihyosha_Name = (NullReplace.NStr(rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item("DaihyoshaName")))
            Daihyosha_Name_Furigana = (NullReplace.NStr(rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item("DaihyoshaNameFurigana")))

            '代表者郵便番号
            Daihyosha_Zip_Code1 = ""
            ' These empty defaults reach both DAIHYO_YUUBIN and, for clients flagged True,
            ' OFFICE_YUUBIN when the representative has no usable zip code.
            Daihyosha_Zip_Code2 = ""

            ' This zip code is split by the same rule as the head-office one. Its two parts are
            ' written to DAIHYO_YUUBIN1/2 and, when HojinKojinKbn reads True, also to
            ' OFFICE_YUUBIN1/2.
            If NullReplace.NStr(rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item("DaihyoshaZipCode")) > "-" Then

                Dim Dairi_Yubin As String = (NullReplace.NStr(rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item("DaihyoshaZipCode")))

                Daihyosha_Zip_Code1 = Split(Dairi_Yubin, "-")(0)
                Daihyosha_Zip_Code2 = If(Split(Dairi_Yubin, "-").Length > 1, Split(Dairi_Yubin, "-")(1), "")

            End If

            ' These representative address lines are joined later in the same way as the
            ' head-office lines. The result fills DAIHYO_ADDRESS and, for clients flagged True,
            ' OFFICE_ADDRESS.
            TodokedesakiDaihyoshaAddress1 = (NullReplace.NStr(rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item("DaihyoshaAddress1")))
            TodokedesakiDaihyoshaAddress2 = (NullReplace.NStr(rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item("DaihyoshaAddress2")))
            TodokedesakiDaihyoshaAddressFurigana1 = (NullReplace.NStr(rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item("DaihyoshaAddressFurigana1")))
            TodokedesakiDaihyoshaAddressFurigana2 = (NullReplace.NStr(rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item("DaihyoshaAddressFurigana2")))

            '代表者用
            Daihyosha_Tel1 = ""
            ' These empty defaults reach DAIHYO_TEL and, for clients flagged True, OFFICE_TEL when
            ' the representative phone fails the test below.
            Daihyosha_Tel2 = ""
            Daihyosha_Tel3 = ""


            If NullReplace.NStr(rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item("DaihyoshaTel")) > "-" Then

                Dim DaihyoshaTel As String = (NullReplace.NStr(rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item("DaihyoshaTel")))
                ' "03-1234-5678-9" splits into four parts, and only the first three are kept.
                ' "03-1234" leaves Daihyosha_Tel3 empty.
                Daihyosha_Tel1 = Split(DaihyoshaTel, "-")(0)
                Daihyosha_Tel2 = If(Split(DaihyoshaTel, "-").Length > 1, Split(DaihyoshaTel, "-")(1), "")
                Daihyosha_Tel3 = If(Split(DaihyoshaTel, "-").Length > 2, Split(DaihyoshaTel, "-")(2), "")

            End If

            ' The business type is written to JIGYO_SYURUI unchanged apart from trimming.
            Jigyo_Shurui = (NullReplace.NStr(rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item("JigyoShumoku")))

            ' The KanyoZeirishi name is used twice: as the agent name on the form and as the key
            ' for GetZeirishiInfo.
            Dim Nouzei_ippan_Keijou_Zeirishi As String

            Nouzei_ippan_Keijou_Zeirishi = (NullReplace.NStr(rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item("KanyoZeirishi")))

            '代理人電話
            Kanyo_Zeirishi_Tel1 = ""
            ' These empty defaults are written to DAIRININ_TEL1 to DAIRININ_TEL3 when the agent
            ' phone is missing.
            Kanyo_Zeirishi_Tel2 = ""
            Kanyo_Zeirishi_Tel3 = ""

            Dim Kanyo_Zeirishi_Tel_GET As String

            '関与税理士の電話番号を分割する
            If NullReplace.NStr(rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item("KanyoZeirishiTel")) > "-" Then
                ' The agent's phone is taken from the client row's KanyoZeirishiTel column. The
                ' office row, which supplies the agent's zip code and address, is not used for it.
                Kanyo_Zeirishi_Tel_GET = (NullReplace.NStr(rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item("KanyoZeirishiTel")))
                Kanyo_Zeirishi_Tel1 = Split(Kanyo_Zeirishi_Tel_GET, "-")(0)
                Kanyo_Zeirishi_Tel2 = If(Split(Kanyo_Zeirishi_Tel_GET, "-").Length > 1, Split(Kanyo_Zeirishi_Tel_GET, "-")(1), "")
                Kanyo_Zeirishi_Tel3 = If(Split(Kanyo_Zeirishi_Tel_GET, "-").Length > 2, Split(Kanyo_Zeirishi_Tel_GET, "-")(2), "")

            End If

            '設立日
            If rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item("SetsuritsuDate") Is DBNull.Value = False Then

                ' When SetsuritsuDate is null these four stay Nothing. VB's Trim turns Nothing
                ' into an empty string, so the SETURITU_ elements end up empty, as the other date
                ' fields do.
                Dim Setsuritsu_Date1 As Date = rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item("SetsuritsuDate")

                ' MyjpEra_ is overwritten here, so the fiscal-year values read earlier must
                ' already be copied out, which they are.
                MyjpEra_ = MyjpEra.ToJapaneseEra(Setsuritsu_Date1)
                Setsuritsu_Gengou = (MyjpEra_.Era)
                ' CStr writes the numbers without leading zeros, so month 4 becomes "4", not "04".
                Setsuritsu_Nennou = CStr(MyjpEra_.Year)
                Setsuritsu_Gatsu = CStr(MyjpEra_.Month)
                Setsuritsu_Nichi = CStr(MyjpEra_.Day)
            End If

            ' No number formatting is applied. SHIHON_KIN receives the column text as NStr returns
            ' it, trimmed.
            Shihonkin = (NullReplace.NStr(rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item("Shihonkin")))

            '事務所情報取得
            KomonsakiLogic_Office = New CmmTodokedeLogicGW

            ' Both DataSets are placeholders. rt_ds_Office_Info is replaced a few lines below, and
            ' ZeirishiInfo is replaced only for "p" forms.
            rt_ds_Office_Info = New DataSet
            ZeirishiInfo = New DataSet

            ' Office data is keyed by the signed-in user's JimushoID, not by the client. Rows(0)
            ' must exist here as well.
            rt_ds_Office_Info = KomonsakiLogic_Office.GetTodokedeOfficeInfo(UserContext, UserContext.JimushoID)

            Dairinin_Address_Zip1 = ""
            ' These empty defaults are written to DAIRININ_YUUBIN1/2 when the office has no usable
            ' zip code.
            Dairinin_Address_Zip2 = ""

            'ハイフンでデータを分割
            If NullReplace.NStr(rt_ds_Office_Info.Tables("OfficeInfo").Rows(0).Item("ZipCode")) > "-" Then

                ' The office zip code is split like the client's. "123-4567" gives "123" and
                ' "4567".
                Dim Dairinin_Zip As String = (NullReplace.NStr(rt_ds_Office_Info.Tables("OfficeInfo").Rows(0).Item("ZipCode")))

                Dairinin_Address_Zip1 = Split(Dairinin_Zip, "-")(0)
                Dairinin_Address_Zip2 = If(Split(Dairinin_Zip, "-").Length > 1, Split(Dairinin_Zip, "-")(1), "")

            End If

            ' Both lines come from the office row's Address1 and Address2 columns, not from the
            ' client row.
            Dairinin_Address = (NullReplace.NStr(rt_ds_Office_Info.Tables("OfficeInfo").Rows(0).Item("Address1")))
            Dairinin_Address2 = (NullReplace.NStr(rt_ds_Office_Info.Tables("OfficeInfo").Rows(0).Item("Address2")))

            ' These start empty so that the later "p"-only writes have a defined value even when a
            ' column is missing from the lookups.
            Yago = ""
            Yago_Furigana = ""
            Nozeisha_ID = ""
            ' The tax office code and name keep these empty values for forms not ending in "p".
            ' Those forms never write the TAX_OFFICE elements.
            TeishutsusakiZeimushoCode = ""
            TeishutsusakiZeimushoName = ""
            Dairinin_ID = ""
            Nouzei_Hbann = ""

            '新帳票の場合税理士データの取得
            If Microsoft.VisualBasic.Right(Form_ID, 1).ToLower() = "p" Then

                '屋号 ===========================================================================================================
                Yago = (NullReplace.NStr(rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item("Yago")))
                ' The suffix test above compares only the last character of Form_ID, ignoring
                ' case, so IDs ending in "P" or "p" both take this branch. An empty Form_ID gives
                ' an empty suffix and skips it.
                Yago_Furigana = (NullReplace.NStr(rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item("YagoFurigana")))
                '納税者ID ========================================================================================================
                Nozeisha_ID = (NullReplace.NStr(rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item("ShikibetsuNumber")))
                ' The tax office code and name come from the client row and fill TAX_OFFICE_ID and
                ' TAX_OFFICE_NAME.
                TeishutsusakiZeimushoCode = (NullReplace.NStr(rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item("TeishutsusakiZeimushoCode")))
                TeishutsusakiZeimushoName = (NullReplace.NStr(rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item("TeishutsusakiZeimushoName")))

                ' Read into Nouzei_Hbann and written to NOUZEISHA_HBAN, only for "p" forms.
                Nouzei_Hbann = (NullReplace.NStr(rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item("HojinNumber")))

                '税理士識別番号===================================================================================================
                ZeirishiInfo = KomonsakiLogic_Office.GetZeirishiInfo(UserContext, Nouzei_ippan_Keijou_Zeirishi)
                '税理士識別を取得
                If ZeirishiInfo.Tables("OfficeInfo").Rows.Count > 0 Then
                    ' When the lookup finds several rows, only the first one's ShikibetsuNumber is
                    ' used. When it finds none, Dairinin_ID keeps its empty default and
                    ' DAIRININ_ID is written empty. If the returned DataSet has no "OfficeInfo"
                    ' table, Tables returns Nothing and Rows throws, ending in the Catch.
                    Dairinin_ID = NullReplace.NStr(ZeirishiInfo.Tables("OfficeInfo").Rows(0).Item("ShikibetsuNumber"))
                End If

            End If


            'XMLファイル作成=========================================================================================
            '新帳票用テンプレートを読み込む
            XMLDoc = New XmlDocument
            ' With no resolver, Load does not fetch external DTDs or entities referenced by the
            ' template.
            XMLDoc.XmlResolver = Nothing
            ' Passed to GetCrfFilePath together with the fixed form ID "Cmm". The template folder
            ' therefore depends only on the suffix test, never on the rest of Form_ID.
            EnableChangeToJpEra = False
            Dim tmpFormId As String = "Cmm"
            Dim flgIdo As Boolean = True

            'NewStageFormatに対応するためにTemplate.xfd or Template.xmlを選択できるようにする
            Fwk_FolderSetting_GWLB = New FwkFolderSettingLogicGW

            FolderPath = Fwk_FolderSetting_GWLB.GetFolderPath(UserContext, ColumnExportFolderPath)


            ' Holds the URL-encoded Form_ID for the FORM_ID parameter of the "x" query string.
            Dim Clng_Mokuteki_boshu_form2 As String

            ' Form_ID is URL-encoded because it goes into the query string for "x" forms; for
            ' example, a space becomes "+". The FORM_ID element in the XML gets the raw value
            ' instead.
            Clng_Mokuteki_boshu_form2 = System.Web.HttpUtility.UrlEncode(Form_ID)


            '20160125 Add Start 40-305
            If Microsoft.VisualBasic.Right(Form_ID, 1).ToLower() = "p" Then
                ' The file name is appended with no separator, so GetCrfFilePath must return a
                ' path ending in a separator. tmpFormVersion is never assigned and is passed as 0.
                TemplateFName = PathInfo.GetCrfFilePath(EnableChangeToJpEra, tmpFormId, tmpFormVersion, True) + "Template.xml"
                'テンプレート読込
                Temp = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\JalnorexSoftware\ePAP\Temp\Create.xml"
            Else
                ' Every suffix other than "p", not only "x", takes this branch and gets the .xfd
                ' template and Create.xfd. At the end only "p" and "x" open a viewer. A form with
                ' any other suffix is written to disk and nothing more happens.
                TemplateFName = PathInfo.GetCrfFilePath(EnableChangeToJpEra, tmpFormId, tmpFormVersion, True) + "Template.xfd"
                'テンプレート読込
                Temp = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\JalnorexSoftware\ePAP\Temp\Create.xfd"

            End If

            ' In the cloud mode the template is first downloaded, and the returned local path
            ' replaces TemplateFName for the Load below.
            If Jalnorex.Ixvorio.Framework.UI.AccessController.Instance.isCloud Then
                ' Outside cloud mode, TemplateFName stays the path built from GetCrfFilePath and
                ' is loaded directly.
                logic = New CloudUtil
                TemplateFName = logic.FileDownload(TemplateFName)
            End If

            ' A missing or malformed template makes Load throw. The Catch logs it, and no viewer
            ' opens.
            XMLDoc.Load(TemplateFName)

            '20160125 Add End Start 40-305

            '顧問先名
            XMLDoc.DocumentElement.GetElementsByTagName("OFFICE_NM").Item(0).InnerText = Trim(Komonsaki_Name)
            '顧問先名（フリガナ）
            XMLDoc.DocumentElement.GetElementsByTagName("OFFICE_YOMI").Item(0).InnerText = Trim(Komonsaki_Name_Furigana)

            'Add Start 40-305

            If NullReplace.NBool(rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item("HojinKojinKbn")) = False Then

                '所在地（郵便番号）
                XMLDoc.DocumentElement.GetElementsByTagName("OFFICE_YUUBIN1").Item(0).InnerText = Trim(Todokedesaki_Zip1)
                ' Each write uses Item(0), the first element of that name anywhere in the
                ' document. If the template lacks the tag, Item(0) is Nothing and setting
                ' InnerText throws NullReferenceException. Every tag written outside the "p" block
                ' must therefore exist in both templates. This branch runs when HojinKojinKbn
                ' reads False and uses the head-office zip code, address and phone.
                XMLDoc.DocumentElement.GetElementsByTagName("OFFICE_YUUBIN2").Item(0).InnerText = Trim(Todokedesaki_Zip2)
                ' Each part is trimmed and the parts are joined with nothing between them. The
                ' reading (furigana) fields are built the same way.
                XMLDoc.DocumentElement.GetElementsByTagName("OFFICE_ADDRESS").Item(0).InnerText = Trim(Todokedesaki_Address1) + Trim(Todokedesaki_Address2)
                XMLDoc.DocumentElement.GetElementsByTagName("OFFICE_ADDRESSYOMI").Item(0).InnerText = Trim(Todokedesaki_Address_Furigana1) + Trim(Todokedesaki_Address_Furigana2)

                '納税地連絡先（１）
                XMLDoc.DocumentElement.GetElementsByTagName("OFFICE_TEL1").Item(0).InnerText = Trim(Todokedesaki_Tel1)
                ' Each phone part gets its own element. A part missing from the split writes empty
                ' text rather than leaving the template's default.
                XMLDoc.DocumentElement.GetElementsByTagName("OFFICE_TEL2").Item(0).InnerText = Trim(Todokedesaki_Tel2)
                XMLDoc.DocumentElement.GetElementsByTagName("OFFICE_TEL3").Item(0).InnerText = Trim(Todokedesaki_Tel3)

            Else
                '代表者住所を郵便番号欄へ
                XMLDoc.DocumentElement.GetElementsByTagName("OFFICE_YUUBIN1").Item(0).InnerText = Trim(Daihyosha_Zip_Code1)
                ' This branch runs when HojinKojinKbn reads True. The representative's zip code,
                ' address and phone fill the OFFICE_ elements, so these match the DAIHYO_ elements
                ' written next. On "p" forms the head-office data goes to the OTHER_ elements
                ' instead.
                XMLDoc.DocumentElement.GetElementsByTagName("OFFICE_YUUBIN2").Item(0).InnerText = Trim(Daihyosha_Zip_Code2)
                XMLDoc.DocumentElement.GetElementsByTagName("OFFICE_ADDRESS").Item(0).InnerText = Trim(TodokedesakiDaihyoshaAddress1) + Trim(TodokedesakiDaihyoshaAddress2)
                XMLDoc.DocumentElement.GetElementsByTagName("OFFICE_ADDRESSYOMI").Item(0).InnerText = Trim(TodokedesakiDaihyoshaAddressFurigana1) + Trim(TodokedesakiDaihyoshaAddressFurigana2)
                '納税地連絡先（１）
                XMLDoc.DocumentElement.GetElementsByTagName("OFFICE_TEL1").Item(0).InnerText = Trim(Daihyosha_Tel1)
                XMLDoc.DocumentElement.GetElementsByTagName("OFFICE_TEL2").Item(0).InnerText = Trim(Daihyosha_Tel2)
                XMLDoc.DocumentElement.GetElementsByTagName("OFFICE_TEL3").Item(0).InnerText = Trim(Daihyosha_Tel3)

            End If

            '代表者住所を代表者住所欄へ
            XMLDoc.DocumentElement.GetElementsByTagName("DAIHYO_YUUBIN1").Item(0).InnerText = Trim(Daihyosha_Zip_Code1)
            ' The DAIHYO_ elements are filled from the representative data for every client,
            ' whichever branch ran above.
            XMLDoc.DocumentElement.GetElementsByTagName("DAIHYO_YUUBIN2").Item(0).InnerText = Trim(Daihyosha_Zip_Code2)
            XMLDoc.DocumentElement.GetElementsByTagName("DAIHYO_ADDRESS").Item(0).InnerText = Trim(TodokedesakiDaihyoshaAddress1) + Trim(TodokedesakiDaihyoshaAddress2)
            XMLDoc.DocumentElement.GetElementsByTagName("DAIHYO_ADDRESSYOMI").Item(0).InnerText = Trim(TodokedesakiDaihyoshaAddressFurigana1) + Trim(TodokedesakiDaihyoshaAddressFurigana2)

            '代表者連絡先（１）
            XMLDoc.DocumentElement.GetElementsByTagName("DAIHYO_TEL1").Item(0).InnerText = Trim(Daihyosha_Tel1)
            XMLDoc.DocumentElement.GetElementsByTagName("DAIHYO_TEL2").Item(0).InnerText = Trim(Daihyosha_Tel2)
            XMLDoc.DocumentElement.GetElementsByTagName("DAIHYO_TEL3").Item(0).InnerText = Trim(Daihyosha_Tel3)


            'Add End  40-305
            '事業種類
            XMLDoc.DocumentElement.GetElementsByTagName("JIGYO_SYURUI").Item(0).InnerText = Trim(Jigyo_Shurui)

            '設立年月日
            XMLDoc.DocumentElement.GetElementsByTagName("SETURITU_GENGO").Item(0).InnerText = Trim(Setsuritsu_Gengou)
            ' For a null founding date these four elements get empty text through Trim, as noted
            ' where the date is read.
            XMLDoc.DocumentElement.GetElementsByTagName("SETURITU_NEN").Item(0).InnerText = Trim(Setsuritsu_Nennou)
            XMLDoc.DocumentElement.GetElementsByTagName("SETURITU_TUKI").Item(0).InnerText = Trim(Setsuritsu_Gatsu)
            XMLDoc.DocumentElement.GetElementsByTagName("SETURITU_HI").Item(0).InnerText = Trim(Setsuritsu_Nichi)

            '事業年度(自)
            XMLDoc.DocumentElement.GetElementsByTagName("JIGYO_NENDO_FROM1").Item(0).InnerText = Trim(Jigyo_Nendo_From_Gengou)
            ' Each element takes one part of the converted start date. For a null start date all
            ' four are empty.
            XMLDoc.DocumentElement.GetElementsByTagName("JIGYO_NENDO_FROM2").Item(0).InnerText = Trim(Jigyo_Nendo_From_Nen)
            XMLDoc.DocumentElement.GetElementsByTagName("JIGYO_NENDO_FROM3").Item(0).InnerText = Trim(Jigyo_Nendo_From_Gatsu)
            XMLDoc.DocumentElement.GetElementsByTagName("JIGYO_NENDO_FROM4").Item(0).InnerText = Trim(Jigyo_Nendo_From_Nichi)

            '事業年度(至)
            XMLDoc.DocumentElement.GetElementsByTagName("JIGYO_NENDO_TOP1").Item(0).InnerText = Trim(Jigyo_Nendo_Top_Gengou)
            ' The end date is written the same way. It is independent of the start date, so one
            ' can be filled while the other is empty.
            XMLDoc.DocumentElement.GetElementsByTagName("JIGYO_NENDO_TOP2").Item(0).InnerText = Trim(Jigyo_Nendo_Top_Nen)
            XMLDoc.DocumentElement.GetElementsByTagName("JIGYO_NENDO_TOP3").Item(0).InnerText = Trim(Jigyo_Nendo_Top_Gatsu)
            XMLDoc.DocumentElement.GetElementsByTagName("JIGYO_NENDO_TOP4").Item(0).InnerText = Trim(Jigyo_Nendo_Top_Nichi)

            '資本等の金額
            XMLDoc.DocumentElement.GetElementsByTagName("SHIHON_KIN").Item(0).InnerText = Trim(Shihonkin)

            '代表者名
            XMLDoc.DocumentElement.GetElementsByTagName("DAIHYO_NM").Item(0).InnerText = Trim(Daihyosha_Name)
            '代表者名（フリガナ）
            XMLDoc.DocumentElement.GetElementsByTagName("DAIHYO_YOMI").Item(0).InnerText = Trim(Daihyosha_Name_Furigana)
            '代理人氏名
            XMLDoc.DocumentElement.GetElementsByTagName("DAIRININ_NM").Item(0).InnerText = Trim(Nouzei_ippan_Keijou_Zeirishi)

            '代理人郵便番号上段
            XMLDoc.DocumentElement.GetElementsByTagName("DAIRININ_YUUBIN1").Item(0).InnerText = Trim(Dairinin_Address_Zip1)
            '代理人郵便番号下段
            XMLDoc.DocumentElement.GetElementsByTagName("DAIRININ_YUUBIN2").Item(0).InnerText = Trim(Dairinin_Address_Zip2)
            '代理人住所
            XMLDoc.DocumentElement.GetElementsByTagName("DAIRININ_ADDRESS").Item(0).InnerText = Trim(Dairinin_Address)
            '代理人電話1
            XMLDoc.DocumentElement.GetElementsByTagName("DAIRININ_TEL1").Item(0).InnerText = Trim(Kanyo_Zeirishi_Tel1)
            '代理人電話2
            XMLDoc.DocumentElement.GetElementsByTagName("DAIRININ_TEL2").Item(0).InnerText = Trim(Kanyo_Zeirishi_Tel2)
            '代理人電話3
            XMLDoc.DocumentElement.GetElementsByTagName("DAIRININ_TEL3").Item(0).InnerText = Trim(Kanyo_Zeirishi_Tel3)

            ' These fields are written only for "p" forms, so the XML template must contain every
            ' tag named here. The .xfd template never sees them.
            If Microsoft.VisualBasic.Right(Form_ID, 1).ToLower() = "p" Then
                '屋号
                XMLDoc.DocumentElement.GetElementsByTagName("YAGO").Item(0).InnerText = Trim(Yago)
                '屋号
                XMLDoc.DocumentElement.GetElementsByTagName("YAGO_YOMI").Item(0).InnerText = Trim(Yago_Furigana)
                '納税者ID
                XMLDoc.DocumentElement.GetElementsByTagName("NOZEISYA_ID").Item(0).InnerText = Trim(Nozeisha_ID)
                '提出先税務署コード
                XMLDoc.DocumentElement.GetElementsByTagName("TAX_OFFICE_ID").Item(0).InnerText = Trim(TeishutsusakiZeimushoCode)
                '提出先税務署
                XMLDoc.DocumentElement.GetElementsByTagName("TAX_OFFICE_NAME").Item(0).InnerText = Trim(TeishutsusakiZeimushoName)

                '代理人ID
                XMLDoc.DocumentElement.GetElementsByTagName("DAIRININ_ID").Item(0).InnerText = Trim(Dairinin_ID)
                'Add Start 40-305
                XMLDoc.DocumentElement.GetElementsByTagName("FORM_ID").Item(0).InnerText = Trim(Form_ID)

                '法人番号
                XMLDoc.DocumentElement.GetElementsByTagName("NOUZEISHA_HBAN").Item(0).InnerText = Trim(Nouzei_Hbann)
                'Add End 40-305

                '納税者個人の場合の処理
                If NullReplace.NBool(rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item("HojinKojinKbn")) = True Then
                    '本社住所はその他に入る
                    XMLDoc.DocumentElement.GetElementsByTagName("OTHER_YUUBIN1").Item(0).InnerText = Trim(Todokedesaki_Zip1)
                    ' This runs only for "p" forms of clients flagged True in HojinKojinKbn.
                    ' Because the OFFICE_ elements already carry the representative address, the
                    ' head-office zip code, address and phone are placed in the OTHER_ elements
                    ' here.
                    XMLDoc.DocumentElement.GetElementsByTagName("OTHER_YUUBIN2").Item(0).InnerText = Trim(Todokedesaki_Zip2)

                    ' The address lines are joined as for OFFICE_ADDRESS: each is trimmed, with no
                    ' separator between them.
                    XMLDoc.DocumentElement.GetElementsByTagName("OTHER_ADDRESS").Item(0).InnerText = Trim(Todokedesaki_Address1) + Trim(Todokedesaki_Address2)

                    XMLDoc.DocumentElement.GetElementsByTagName("OTHER_TEL1").Item(0).InnerText = Trim(Todokedesaki_Tel1)
                    XMLDoc.DocumentElement.GetElementsByTagName("OTHER_TEL2").Item(0).InnerText = Trim(Todokedesaki_Tel2)
                    XMLDoc.DocumentElement.GetElementsByTagName("OTHER_TEL3").Item(0).InnerText = Trim(Todokedesaki_Tel3)

                    ' The reading is built from the two head-office furigana lines, trimmed and
                    ' joined with nothing between them.
                    XMLDoc.DocumentElement.GetElementsByTagName("OTHER_ADDRESSYOMI").Item(0).InnerText = Trim(Todokedesaki_Address_Furigana1) + Trim(Todokedesaki_Address_Furigana2)
                    '納税者個人の場合の処理 end
                End If


            End If


            '-----------------------------------------------------------------------------
            'ここから任意の項目
            '"kyotutag"でタグ名を取得
            Dim nodeAddKyotu As System.Xml.XmlNode = XMLDoc.DocumentElement.GetElementsByTagName("kyotutag").Item(0)

            ' The tag lookup is keyed by the raw Form_ID, not the URL-encoded one. Each returned
            ' row describes one extra element to add under kyotutag.
            Dim rt_ds_Cmm_Todokede_TodokedeTag As DataSet 'INFOテーブル取得用データセット
            Dim CmmTodokedeTagLogic As CmmTodokedeLogicGW '窓口用GWを宣言

            CmmTodokedeTagLogic = New CmmTodokedeLogicGW()
            rt_ds_Cmm_Todokede_TodokedeTag = New DataSet()
            rt_ds_Cmm_Todokede_TodokedeTag = CmmTodokedeTagLogic.GetTodokedeTagInfo(UserContext, Form_ID)

            ' nodeAddKyotu is the first kyotutag element in the template. If there is none, it is
            ' Nothing and the first AppendChild throws. With zero rows the loop does nothing, and
            ' the template is saved as filled so far.
            For Each dr As DataRow In rt_ds_Cmm_Todokede_TodokedeTag.Tables("TodokedeTag").Rows

                ' The tag name is trimmed first, so surrounding spaces stored in the table do not
                ' reach CreateElement.
                Dim cmmTodokedeTagName As String = Microsoft.VisualBasic.Trim(NullReplace.NStr(dr.Item("TodokedeFormTagName")))

                ' The element name comes straight from the tag table. It must be a valid XML name:
                ' an empty or invalid name makes CreateElement throw, and no file is produced for
                ' any tag.
                Dim kyotuTag As XmlElement = XMLDoc.CreateElement(cmmTodokedeTagName)

                ' The field-name value names the column to read. The master-name value chooses the
                ' table. The add-info value supplies fixed text that is put before or after the
                ' column value, or used alone when no table is chosen.
                Dim kyotuTagValue As String = Microsoft.VisualBasic.Trim(NullReplace.NStr(dr.Item("ePAPFieldName")))
                Dim kyotuMasterName As String = Microsoft.VisualBasic.Trim(NullReplace.NStr(dr.Item("ePAPMasterName")))
                Dim todokedeFormTagAddInfo As String = Microsoft.VisualBasic.Trim(NullReplace.NStr(dr.Item("TodokedeFormTagAddInfo")))

                ' ePAPMasterName picks the source row: the client row, the office row, or neither
                ' (constant text or the current date). For the two table cases, ePAPFieldName must
                ' be a column of that table, or Item throws and the form is abandoned.
                Select Case kyotuMasterName

                    Case "M_CmmKomonsakiInfo"

                        ' ePAPFieldAttribute selects how the value is formatted. A type not listed
                        ' here, or an ePAPFieldAttribute2 code that matches no branch, leaves the
                        ' element empty. The element is still appended below.
                        Select Case NullReplace.NInt(dr.Item("ePAPFieldAttribute"))
                            ' The second attribute decides where the add-info text goes. "AFTER"
                            ' is compared after trimming, but "BEFOR" is compared as stored, so a
                            ' stored " BEFOR" takes the plain branch. For example, column value
                            ' "Sample" with add-info "Co" gives "SampleCo" for AFTER and
                            ' "CoSample" for BEFOR.
                            Case Jalnorex.Ixvorio.Framework.ValueObject.ColumnTypes.String

                                '場所の指定
                                If Microsoft.VisualBasic.Trim(NullReplace.NStr(dr.Item("ePAPFieldAttribute2"))) = "AFTER" Then
                                    '後ろに付加情報を追加
                                    kyotuTag.InnerText = Microsoft.VisualBasic.Trim(NullReplace.NStr(rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item(kyotuTagValue))) + Microsoft.VisualBasic.Trim(todokedeFormTagAddInfo)

                                ElseIf NullReplace.NStr(dr.Item("ePAPFieldAttribute2")) = "BEFOR" Then
                                    '先頭に付加情報を追加
                                    kyotuTag.InnerText = Microsoft.VisualBasic.Trim(todokedeFormTagAddInfo) + Microsoft.VisualBasic.Trim(NullReplace.NStr(rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item(kyotuTagValue)))
                                Else
                                    ' Any other second attribute, including an empty one, writes
                                    ' the trimmed column value alone and ignores the add-info
                                    ' text.
                                    kyotuTag.InnerText = Microsoft.VisualBasic.Trim(NullReplace.NStr(rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item(kyotuTagValue)))
                                End If

                            ' The date codes are G (era name), GN (era number), YY, MM and DD
                            ' (era-based parts) and YYYY (Gregorian year). A null date leaves the
                            ' element empty, and so does the initial 1 given to DateYmdGN, because
                            ' it is only written after a conversion.
                            Case Jalnorex.Ixvorio.Framework.ValueObject.ColumnTypes.DateYmd

                                ' The six date codes are tested in separate If blocks, not ElseIf.
                                ' Since a code equals at most one of them, at most one block
                                ' writes the text.
                                If Microsoft.VisualBasic.Trim(NullReplace.NStr(dr.Item("ePAPFieldAttribute2"))) = "G" Then

                                    Dim DateYmdG As String = ""

                                    ' The DBNull check must come before the Date assignment,
                                    ' because assigning DBNull to a Date throws.
                                    If rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item(kyotuTagValue) Is DBNull.Value = False Then

                                        Dim DateYmd As Date = rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item(kyotuTagValue)
                                        MyjpEra_ = MyjpEra.ToJapaneseEra(DateYmd)

                                        DateYmdG = MyjpEra_.Era

                                        kyotuTag.InnerText = NullReplace.NStr(DateYmdG)

                                    End If

                                End If

                                ' GN writes the era's number through NStr, whereas G writes the
                                ' era name.
                                If Microsoft.VisualBasic.Trim(NullReplace.NStr(dr.Item("ePAPFieldAttribute2"))) = "GN" Then

                                    Dim DateYmdGN As Integer = 1

                                    If rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item(kyotuTagValue) Is DBNull.Value = False Then

                                        Dim DateYmd As Date = rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item(kyotuTagValue)
                                        MyjpEra_ = MyjpEra.ToJapaneseEra(DateYmd)

                                        DateYmdGN = MyjpEra_.EraNumber
                                        kyotuTag.InnerText = NullReplace.NStr(DateYmdGN)

                                    End If

                                End If

                                ' YY writes the year counted within the era, not the Gregorian
                                ' year. The Gregorian year is the YYYY code.
                                If Microsoft.VisualBasic.Trim(NullReplace.NStr(dr.Item("ePAPFieldAttribute2"))) = "YY" Then

                                    Dim DateYmdYY As String = ""

                                    If rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item(kyotuTagValue) Is DBNull.Value = False Then

                                        Dim DateYmd As Date = rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item(kyotuTagValue)
                                        MyjpEra_ = MyjpEra.ToJapaneseEra(DateYmd)

                                        DateYmdYY = NullReplace.NStr(MyjpEra_.Year)

                                        kyotuTag.InnerText = NullReplace.NStr(DateYmdYY)

                                    End If

                                End If

                                If Microsoft.VisualBasic.Trim(NullReplace.NStr(dr.Item("ePAPFieldAttribute2"))) = "MM" Then

                                    Dim DateYmdMM As String = ""

                                    If rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item(kyotuTagValue) Is DBNull.Value = False Then

                                        Dim DateYmd As Date = rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item(kyotuTagValue)
                                        MyjpEra_ = MyjpEra.ToJapaneseEra(DateYmd)

                                        DateYmdMM = NullReplace.NStr(MyjpEra_.Month)

                                        kyotuTag.InnerText = NullReplace.NStr(DateYmdMM)

                                    End If
                                End If

                                If Microsoft.VisualBasic.Trim(NullReplace.NStr(dr.Item("ePAPFieldAttribute2"))) = "DD" Then

                                    Dim DateYmdDD As String = ""

                                    If rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item(kyotuTagValue) Is DBNull.Value = False Then

                                        Dim DateYmd As Date = rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item(kyotuTagValue)
                                        MyjpEra_ = MyjpEra.ToJapaneseEra(DateYmd)

                                        DateYmdDD = NullReplace.NStr(MyjpEra_.Day)

                                        kyotuTag.InnerText = NullReplace.NStr(DateYmdDD)

                                    End If
                                End If

                                If Microsoft.VisualBasic.Trim(NullReplace.NStr(dr.Item("ePAPFieldAttribute2"))) = "YYYY" Then

                                    Dim DateYmdYYYY As String = ""

                                    If rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item(kyotuTagValue) Is DBNull.Value = False Then

                                        Dim DateYmd As Date = rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item(kyotuTagValue)
                                        MyjpEra_ = MyjpEra.ToJapaneseEra(DateYmd)

                                        ' YYYY takes the year from the Date itself, not from the
                                        ' era conversion. For example, a date in 2019 gives "2019"
                                        ' whatever the era year is.
                                        DateYmdYYYY = NullReplace.NStr(DateYmd.Year)

                                        kyotuTag.InnerText = NullReplace.NStr(DateYmdYYYY)

                                    End If

                                End If
                            ' Numeric Y1/Y2 split on the first hyphen. "123-4567" gives Y1 "123"
                            ' and Y2 "4567". Without a hyphen, Y2 stays empty.
                            Case Jalnorex.Ixvorio.Framework.ValueObject.ColumnTypes.Numeric
                                ' Y1 takes the part before the first hyphen. A value with no
                                ' hyphen goes in whole, so "1234567" writes "1234567".
                                If Microsoft.VisualBasic.Trim(NullReplace.NStr(dr.Item("ePAPFieldAttribute2"))) = "Y1" Then


                                    Dim TelY1 As String = ""

                                    If NullReplace.NStr(rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item(kyotuTagValue)) > "-" Then

                                        Dim Tel1 As String = NullReplace.NStr(rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item(kyotuTagValue))

                                        TelY1 = Split(Tel1, "-")(0)
                                        kyotuTag.InnerText = NullReplace.NStr(TelY1)

                                    End If

                                End If

                                ' Y2 takes the part after the first hyphen. A value with no
                                ' hyphen, such as "1234567", writes empty text.
                                If Microsoft.VisualBasic.Trim(NullReplace.NStr(dr.Item("ePAPFieldAttribute2"))) = "Y2" Then

                                    Dim TelY2 As String = ""


                                    If NullReplace.NStr(rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item(kyotuTagValue)) > "-" Then

                                        Dim Tel2 As String = NullReplace.NStr(rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item(kyotuTagValue))

                                        TelY2 = If(Split(Tel2, "-").Length > 1, Split(Tel2, "-")(1), "")

                                        kyotuTag.InnerText = NullReplace.NStr(TelY2)

                                    End If

                                End If
                            ' Tel T1/T2/T3 take the first, second and third hyphen-separated
                            ' parts. "03-1234-5678" gives "03", "1234" and "5678". A part missing
                            ' from the value stays empty.
                            Case Jalnorex.Ixvorio.Framework.ValueObject.ColumnTypes.Tel

                                ' T1 takes the first hyphen-separated part. A value with no
                                ' hyphen, such as "0312345678", is written whole.
                                If Microsoft.VisualBasic.Trim(NullReplace.NStr(dr.Item("ePAPFieldAttribute2"))) = "T1" Then

                                    Dim TelT1 As String = ""

                                    If NullReplace.NStr(rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item(kyotuTagValue)) > "-" Then

                                        Dim Tel As String = NullReplace.NStr(rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item(kyotuTagValue))

                                        TelT1 = Split(Tel, "-")(0)

                                        kyotuTag.InnerText = NullReplace.NStr(TelT1)

                                    End If

                                End If

                                ' T2 writes empty text when the value has fewer than two parts.
                                If Microsoft.VisualBasic.Trim(NullReplace.NStr(dr.Item("ePAPFieldAttribute2"))) = "T2" Then

                                    Dim TelT2 As String = ""

                                    If NullReplace.NStr(rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item(kyotuTagValue)) > "-" Then

                                        Dim Tel As String = NullReplace.NStr(rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item(kyotuTagValue))

                                        TelT2 = If(Split(Tel, "-").Length > 1, Split(Tel, "-")(1), "")

                                        kyotuTag.InnerText = NullReplace.NStr(TelT2)

                                    End If

                                End If

                                ' T3 writes empty text for a value with only two parts, such as
                                ' "03-1234".
                                If Microsoft.VisualBasic.Trim(NullReplace.NStr(dr.Item("ePAPFieldAttribute2"))) = "T3" Then

                                    Dim TelT3 As String = ""

                                    If NullReplace.NStr(rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item(kyotuTagValue)) > "-" Then

                                        Dim Tel As String = NullReplace.NStr(rt_ds_Cmm_Todokede_KomonsakiInfo.Tables("KomonsakiInfo").Rows(0).Item(kyotuTagValue))

                                        TelT3 = If(Split(Tel, "-").Length > 2, Split(Tel, "-")(2), "")

                                        kyotuTag.InnerText = NullReplace.NStr(TelT3)

                                    End If

                                End If
                        End Select

                        ' The element is appended even when no branch set its text. This keeps one
                        ' element per tag row under kyotutag, in the order the rows come back.
                        ' Duplicate tag names produce repeated elements.
                        nodeAddKyotu.AppendChild(kyotuTag)

                    ' The office case repeats the client case code for code, but it reads
                    ' rt_ds_Office_Info, the office row of the signed-in user. The field name must
                    ' be a column of that table.
                    Case "M_CmmJimushoInfo"

                        ' As in the client case, an unlisted type leaves the element empty, but it
                        ' is still appended at the end of this case.
                        Select Case NullReplace.NInt(dr.Item("ePAPFieldAttribute"))
                            Case Jalnorex.Ixvorio.Framework.ValueObject.ColumnTypes.String

                                '場所の指定
                                If Microsoft.VisualBasic.Trim(NullReplace.NStr(dr.Item("ePAPFieldAttribute2"))) = "AFTER" Then
                                    '後ろに付加情報を追加
                                    kyotuTag.InnerText = Microsoft.VisualBasic.Trim(NullReplace.NStr(rt_ds_Office_Info.Tables("OfficeInfo").Rows(0).Item(kyotuTagValue))) + Microsoft.VisualBasic.Trim(todokedeFormTagAddInfo)
                                ElseIf NullReplace.NStr(dr.Item("ePAPFieldAttribute2")) = "BEFOR" Then
                                    '先頭に付加情報を追加
                                    kyotuTag.InnerText = Microsoft.VisualBasic.Trim(todokedeFormTagAddInfo) + Microsoft.VisualBasic.Trim(NullReplace.NStr(rt_ds_Office_Info.Tables("OfficeInfo").Rows(0).Item(kyotuTagValue)))
                                Else
                                    ' Any second attribute other than AFTER or BEFOR writes the
                                    ' trimmed office value alone.
                                    kyotuTag.InnerText = Microsoft.VisualBasic.Trim(NullReplace.NStr(rt_ds_Office_Info.Tables("OfficeInfo").Rows(0).Item(kyotuTagValue)))
                                End If

                            ' The date codes G, GN, YY, MM, DD and YYYY behave as for the client
                            ' row, and a null office date leaves the element empty.
                            Case Jalnorex.Ixvorio.Framework.ValueObject.ColumnTypes.DateYmd

                                If Microsoft.VisualBasic.Trim(NullReplace.NStr(dr.Item("ePAPFieldAttribute2"))) = "G" Then

                                    Dim DateYmdG As String = ""
                                    If rt_ds_Office_Info.Tables("OfficeInfo").Rows(0).Item(kyotuTagValue) Is DBNull.Value = False Then

                                        Dim DateYmd As Date = rt_ds_Office_Info.Tables("OfficeInfo").Rows(0).Item(kyotuTagValue)
                                        MyjpEra_ = MyjpEra.ToJapaneseEra(DateYmd)

                                        DateYmdG = MyjpEra_.Era
                                        kyotuTag.InnerText = NullReplace.NStr(DateYmdG)

                                    End If

                                End If

                                If Microsoft.VisualBasic.Trim(NullReplace.NStr(dr.Item("ePAPFieldAttribute2"))) = "GN" Then

                                    Dim DateYmdGN As Integer = 1
                                    If rt_ds_Office_Info.Tables("OfficeInfo").Rows(0).Item(kyotuTagValue) Is DBNull.Value = False Then

                                        Dim DateYmd As Date = rt_ds_Office_Info.Tables("OfficeInfo").Rows(0).Item(kyotuTagValue)
                                        MyjpEra_ = MyjpEra.ToJapaneseEra(DateYmd)

                                        DateYmdGN = MyjpEra_.EraNumber
                                        kyotuTag.InnerText = NullReplace.NStr(DateYmdGN)

                                    End If

                                End If

                                If Microsoft.VisualBasic.Trim(NullReplace.NStr(dr.Item("ePAPFieldAttribute2"))) = "YY" Then

                                    Dim DateYmdYY As String = ""

                                    If rt_ds_Office_Info.Tables("OfficeInfo").Rows(0).Item(kyotuTagValue) Is DBNull.Value = False Then

                                        Dim DateYmd As Date = rt_ds_Office_Info.Tables("OfficeInfo").Rows(0).Item(kyotuTagValue)
                                        MyjpEra_ = MyjpEra.ToJapaneseEra(DateYmd)

                                        DateYmdYY = NullReplace.NStr(MyjpEra_.Year)

                                        kyotuTag.InnerText = NullReplace.NStr(DateYmdYY)

                                    End If

                                End If

                                If Microsoft.VisualBasic.Trim(NullReplace.NStr(dr.Item("ePAPFieldAttribute2"))) = "MM" Then

                                    Dim DateYmdMM As String = ""

                                    If rt_ds_Office_Info.Tables("OfficeInfo").Rows(0).Item(kyotuTagValue) Is DBNull.Value = False Then

                                        Dim DateYmd As Date = rt_ds_Office_Info.Tables("OfficeInfo").Rows(0).Item(kyotuTagValue)
                                        MyjpEra_ = MyjpEra.ToJapaneseEra(DateYmd)

                                        DateYmdMM = NullReplace.NStr(MyjpEra_.Month)

                                        kyotuTag.InnerText = NullReplace.NStr(DateYmdMM)

                                    End If
                                End If

                                If Microsoft.VisualBasic.Trim(NullReplace.NStr(dr.Item("ePAPFieldAttribute2"))) = "DD" Then

                                    Dim DateYmdDD As String = ""
                                    If rt_ds_Office_Info.Tables("OfficeInfo").Rows(0).Item(kyotuTagValue) Is DBNull.Value = False Then

                                        Dim DateYmd As Date = rt_ds_Office_Info.Tables("OfficeInfo").Rows(0).Item(kyotuTagValue)
                                        MyjpEra_ = MyjpEra.ToJapaneseEra(DateYmd)

                                        DateYmdDD = NullReplace.NStr(MyjpEra_.Day)

                                        kyotuTag.InnerText = NullReplace.NStr(DateYmdDD)

                                    End If
                                End If

                                If Microsoft.VisualBasic.Trim(NullReplace.NStr(dr.Item("ePAPFieldAttribute2"))) = "YYYY" Then

                                    Dim DateYmdYYYY As String = ""

                                    If rt_ds_Office_Info.Tables("OfficeInfo").Rows(0).Item(kyotuTagValue) Is DBNull.Value = False Then

                                        Dim DateYmd As Date = rt_ds_Office_Info.Tables("OfficeInfo").Rows(0).Item(kyotuTagValue)
                                        MyjpEra_ = MyjpEra.ToJapaneseEra(DateYmd)

                                        ' As for the client row, YYYY writes the Gregorian year of
                                        ' the office date, not the era year.
                                        DateYmdYYYY = NullReplace.NStr(DateYmd.Year)

                                        kyotuTag.InnerText = NullReplace.NStr(DateYmdYYYY)

                                    End If

                                End If
                            ' The Y1 and Y2 split rules are the same as for the client row.
                            Case Jalnorex.Ixvorio.Framework.ValueObject.ColumnTypes.Numeric
                                If Microsoft.VisualBasic.Trim(NullReplace.NStr(dr.Item("ePAPFieldAttribute2"))) = "Y1" Then

                                    Dim TelY1 As String = ""

                                    If NullReplace.NStr(rt_ds_Office_Info.Tables("OfficeInfo").Rows(0).Item(kyotuTagValue)) > "-" Then

                                        Dim Tel1 As String = NullReplace.NStr(rt_ds_Office_Info.Tables("OfficeInfo").Rows(0).Item(kyotuTagValue))

                                        TelY1 = Split(Tel1, "-")(0)

                                        kyotuTag.InnerText = NullReplace.NStr(TelY1)

                                    End If

                                End If

                                If Microsoft.VisualBasic.Trim(NullReplace.NStr(dr.Item("ePAPFieldAttribute2"))) = "Y2" Then

                                    Dim TelY2 As String = ""

                                    If NullReplace.NStr(rt_ds_Office_Info.Tables("OfficeInfo").Rows(0).Item(kyotuTagValue)) > "-" Then

                                        Dim Tel2 As String = NullReplace.NStr(rt_ds_Office_Info.Tables("OfficeInfo").Rows(0).Item(kyotuTagValue))

                                        TelY2 = If(Split(Tel2, "-").Length > 1, Split(Tel2, "-")(1), "")

                                        kyotuTag.InnerText = NullReplace.NStr(TelY2)

                                    End If

                                End If
                            ' The T1, T2 and T3 split rules are the same as for the client row.
                            Case Jalnorex.Ixvorio.Framework.ValueObject.ColumnTypes.Tel

                                If Microsoft.VisualBasic.Trim(NullReplace.NStr(dr.Item("ePAPFieldAttribute2"))) = "T1" Then

                                    Dim TelT1 As String = ""


                                    If NullReplace.NStr(rt_ds_Office_Info.Tables("OfficeInfo").Rows(0).Item(kyotuTagValue)) > "-" Then

                                        Dim Tel As String = NullReplace.NStr(rt_ds_Office_Info.Tables("OfficeInfo").Rows(0).Item(kyotuTagValue))

                                        TelT1 = Split(Tel, "-")(0)

                                        kyotuTag.InnerText = NullReplace.NStr(TelT1)

                                    End If

                                End If

                                If Microsoft.VisualBasic.Trim(NullReplace.NStr(dr.Item("ePAPFieldAttribute2"))) = "T2" Then

                                    Dim TelT2 As String = ""

                                    If NullReplace.NStr(rt_ds_Office_Info.Tables("OfficeInfo").Rows(0).Item(kyotuTagValue)) > "-" Then

                                        Dim Tel As String = NullReplace.NStr(rt_ds_Office_Info.Tables("OfficeInfo").Rows(0).Item(kyotuTagValue))

                                        TelT2 = If(Split(Tel, "-").Length > 1, Split(Tel, "-")(1), "")

                                        kyotuTag.InnerText = NullReplace.NStr(TelT2)

                                    End If

                                End If

                                If Microsoft.VisualBasic.Trim(NullReplace.NStr(dr.Item("ePAPFieldAttribute2"))) = "T3" Then

                                    Dim TelT3 As String = ""

                                    If NullReplace.NStr(rt_ds_Office_Info.Tables("OfficeInfo").Rows(0).Item(kyotuTagValue)) > "-" Then

                                        Dim Tel As String = NullReplace.NStr(rt_ds_Office_Info.Tables("OfficeInfo").Rows(0).Item(kyotuTagValue))

                                        TelT3 = If(Split(Tel, "-").Length > 2, Split(Tel, "-")(2), "")

                                        kyotuTag.InnerText = NullReplace.NStr(TelT3)

                                    End If

                                End If
                        End Select
                        ' As in the client case, the element is appended whether or not any text
                        ' was set.
                        nodeAddKyotu.AppendChild(kyotuTag)

                    ' Any other master name, including an empty one, reads no table. The element
                    ' gets either the add-info text or a part of the current date, and is then
                    ' appended.
                    Case Else
                        'テンプレートに宣言されている項目を初期化
                        If NullReplace.NInt(dr.Item("ePAPFieldAttribute")) = Jalnorex.Ixvorio.Framework.ValueObject.ColumnTypes.String Then
                            ' For the String type, the add-info text is the whole value, so a tag
                            ' row can place constant text on the form.
                            kyotuTag.InnerText = Microsoft.VisualBasic.Trim(todokedeFormTagAddInfo)
                        End If

                        'システム日付
                        If (NullReplace.NInt(dr.Item("ePAPFieldAttribute")) = Jalnorex.Ixvorio.Framework.ValueObject.ColumnTypes.SystemDefaultTime) Then

                            ' SystemDefaultTime uses Now, the local clock of the machine. The
                            ' codes mirror those used for table dates, and each branch reads Now
                            ' again for itself.
                            If Microsoft.VisualBasic.Trim(NullReplace.NStr(dr.Item("ePAPFieldAttribute2"))) = "G" Then

                                Dim DateYmdG As String = ""

                                Dim NowDate As DateTime = Now
                                MyjpEra_ = MyjpEra.ToJapaneseEra(NowDate)

                                DateYmdG = MyjpEra_.Era
                                kyotuTag.InnerText = NullReplace.NStr(DateYmdG)

                            End If

                            If Microsoft.VisualBasic.Trim(NullReplace.NStr(dr.Item("ePAPFieldAttribute2"))) = "GN" Then

                                ' GN writes the era number of today's date, converted through the
                                ' same MyjpEra instance.
                                Dim DateYmdGN As Integer = 1
                                Dim NowDate As DateTime = Now
                                MyjpEra_ = MyjpEra.ToJapaneseEra(NowDate)

                                DateYmdGN = (MyjpEra_.EraNumber)
                                kyotuTag.InnerText = NullReplace.NStr(DateYmdGN)

                            End If

                            If Microsoft.VisualBasic.Trim(NullReplace.NStr(dr.Item("ePAPFieldAttribute2"))) = "YY" Then

                                Dim DateYmdYY As String = ""

                                Dim NowDate As DateTime = Now
                                MyjpEra_ = MyjpEra.ToJapaneseEra(NowDate)

                                DateYmdYY = NullReplace.NStr(MyjpEra_.Year)

                                kyotuTag.InnerText = NullReplace.NStr(DateYmdYY)

                            End If

                            If Microsoft.VisualBasic.Trim(NullReplace.NStr(dr.Item("ePAPFieldAttribute2"))) = "MM" Then

                                Dim DateYmdMM As String = ""

                                Dim NowDate As DateTime = Now
                                MyjpEra_ = MyjpEra.ToJapaneseEra(NowDate)

                                DateYmdMM = NullReplace.NStr(MyjpEra_.Month)

                                kyotuTag.InnerText = NullReplace.NStr(DateYmdMM)

                            End If

                            If Microsoft.VisualBasic.Trim(NullReplace.NStr(dr.Item("ePAPFieldAttribute2"))) = "DD" Then

                                Dim DateYmdDD As String = ""

                                Dim NowDate As DateTime = Now
                                MyjpEra_ = MyjpEra.ToJapaneseEra(NowDate)

                                DateYmdDD = NullReplace.NStr(MyjpEra_.Day)

                                kyotuTag.InnerText = NullReplace.NStr(DateYmdDD)

                            End If

                            If Microsoft.VisualBasic.Trim(NullReplace.NStr(dr.Item("ePAPFieldAttribute2"))) = "YYYY" Then

                                Dim DateYmdYYYY As String = ""

                                Dim NowDate As DateTime = Now
                                MyjpEra_ = MyjpEra.ToJapaneseEra(NowDate)

                                ' YYYY writes the Gregorian year of Now. The era conversion just
                                ' above is not used for this code.
                                DateYmdYYYY = NullReplace.NStr(NowDate.Year)

                                kyotuTag.InnerText = NullReplace.NStr(DateYmdYYYY)

                            End If

                        End If

                        '項目を追加
                        nodeAddKyotu.AppendChild(kyotuTag)
                        '項目の追加はここまで

                End Select
            Next

            '-----------------------------------------------------------------------------

            XMLDoc.PreserveWhitespace = True
            ' The file is written to Temp, then rewritten below before either viewer reads it.
            XMLDoc.Save(Temp)
            ' Dropping the document here leaves the saved file as the only copy. Everything after
            ' this point works on disk.
            XMLDoc = Nothing

            ' This round trip reads the saved file as UTF-8 and writes it back through a
            ' StreamWriter opened on the path alone, which uses UTF-8 without a byte order mark.
            ' The net result is the same text with no BOM. It assumes Save produced UTF-8; a
            ' template declaring another encoding would be decoded wrongly here.
            Dim sr As New StreamReader(Temp, System.Text.Encoding.GetEncoding("UTF-8"))   'UTF-8でOPEN
            Dim XMLStr As String             'XML文字列格納用変数
            ' The whole saved file is read into memory as one string before the file is rewritten.
            XMLStr = sr.ReadToEnd()          'すべて読み込む
            ' The reader must be closed before the writer below opens the same path to overwrite
            ' it.
            sr.Close()                       'ストリームを閉じる

            Dim content() As Byte
            content = System.Text.Encoding.UTF8.GetBytes(XMLStr)           '文字列をbyte[]に変換

            ' A StreamWriter opened on a path alone truncates the existing file rather than
            ' appending to it.
            Dim sw As New StreamWriter(Temp)  'OPEN
            sw.Write(XMLStr)                  '文字列を書き込む
            ' Close flushes the buffered text, so the file is complete before either viewer is
            ' called.
            sw.Close()                      'ストリームを閉じる

            ' Temp is passed as a plain path to the PDF viewer. For "x" it is encoded into a query
            ' string first.
            Select Case Microsoft.VisualBasic.Right(Form_ID, 1).ToLower()

                ' The suffix is lower-cased, so an ID ending in "P" also opens the PDF viewer.
                Case "p"
                    ' The PDF viewer receives the unencoded local path of Create.xml.
                    ShowPdfRenkei(Temp)

                Case "x"
                    ' The whole path is percent-encoded before it goes into the query string,
                    ' including spaces, "&" and non-ASCII letters. For example, "C:\Users"
                    ' becomes "C%3A%5CUsers".
                    Temp = Uri.EscapeDataString(Temp)
                    ' For Form_ID "AB01x" and a Temp path starting "C:\Users", the query becomes
                    ' "?REGIST_MODE=REG_ADDNEW&FORM_ID=AB01x&LOCAL_FILE=C%3A%5CUsers" followed by
                    ' the rest of the escaped path. Because "x" is not "p", the file it points to
                    ' is Create.xfd.
                    FilePath = Temp
                    'ACE呼出
                    Clng_Mokuteki_boshu_form1 = "?REGIST_MODE=REG_ADDNEW&FORM_ID=" + Clng_Mokuteki_boshu_form2 + "&LOCAL_FILE=" + FilePath
                    'Form呼出
                    ShowFormRenkei(Clng_Mokuteki_boshu_form1)

            End Select
        Catch ex As Exception
            'ログファイル書き込み
            Logger.Instance.WriteTrace(LogLevel.Fatal, ex.ToString())
        End Try
    End Sub

End Class

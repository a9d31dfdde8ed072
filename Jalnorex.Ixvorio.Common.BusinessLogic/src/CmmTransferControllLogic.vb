' Performs the year-transfer for one client across eighteen subsystem slots inside a single SQL
' transaction, and offers checks a caller can run before it. ExecTransfer walks four index-aligned
' arrays (subsystem ID, assembly, class, method). For each slot flagged "1" in TransferSubSystem
' it resolves source and target NaibuIDs, numbers and copies Cmm tables when the target year has
' no data, updates the Cmm transfer record once per subsystem ID, moves print items, and invokes
' the subsystem's logic by reflection on the shared connection and transaction. A non-zero result
' code or an exception inside the transaction rolls all of it back. The check methods build a Zai
' context through GetZaiUserContext and share the cached ZaiBasicInfoDS field, so on one instance
' their results depend on call order.
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.BusinessLogic
Imports Jalnorex.Ixvorio.Common.DataAccess
Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports System.Reflection

''' <summary>
''' 処理年度更新処理用ロジック
''' </summary>
''' <remarks></remarks>
<ClassVersion("11.0.0")>
Public Class CmmTransferControllLogic
    Inherits Framework.BusinessLogic.BusinessLogicBase

#Region "定数"

    ''' <summary>
    ''' サブシステムID
    ''' </summary>
    ''' <remarks></remarks>
    Private Const ZaiSubSystemID As String = "Zai"

#End Region

#Region "メンバー"

    ''' <summary>
    ''' 年度更新処理を行うサブシステムBusinessLogicのアセンブリ名の配列
    ''' </summary>
    ''' <remarks></remarks>
    Private AllBusinessLogicAssemblyName As String() = {"Zai.Fw2.BusinessLogic9999.dll", "Hts.BusinessLogic9999.dll", "Kus.BusinessLogic9999.dll", _
                                                        "Jgs.BusinessLogic9999.dll", "Gsk.BusinessLogic9999.dll", "Shz.BusinessLogic9999.dll", _
                                                        "Htt.BusinessLogic9999.dll", "Zai.Fw2.BusinessLogic9999.dll", "Kkt.BusinessLogic9999.dll", _
                                                        "Koj.BusinessLogic9999.dll", "Gsk.BusinessLogic9999.dll", "Shz.BusinessLogic9999.dll", _
                                                        "Szk.BusinessLogic9999.dll", "Nen.BusinessLogic9999.dll", "Hcs.BusinessLogic9999.dll", _
                                                        "Nky.BusinessLogic9999.dll", "Nen.BusinessLogic9999.dll", "Szk.BusinessLogic9999.dll"}
    ''' <summary>
    ''' 年度更新処理を行うサブシステムBusinessLogicのクラス名の配列
    ''' </summary>
    ''' <remarks></remarks>
    Private AllBusinessLogicClassName As String() = {"ZaiTransferLogic", "HtsTransferHojinLogic", "KusTransferHojinLogic", _
                                                     "JgsTransferHojinLogic", "GskTransferHojinLogic", "ShzTransferHojinLogic", _
                                                     "HttTransferHojinLogic", "ZaiTransferLogic", "KktTransferKojinLogic", _
                                                     "KojTransferKojinLogic", "GskTransferHojinLogic", "ShzTransferKojinLogic", _
                                                     "SzkTransferLogic", "NenTransferNenchoLogic", "HcsTransferNenchoLogic", _
                                                     "NkyTransferKyuyoLogic", "NenTransferNenchoLogic", "SzkTransferLogic"}
    ''' <summary>
    ''' 年度更新処理を行うサブシステムBusinessLogicのメソッド名の配列
    ''' </summary>
    ''' <remarks></remarks>
    Private AllBusinessLogicMethodName As String() = {"ExecTransfer", "ExecTransfer", "ExecTransfer", "ExecTransfer", _
                                                      "ExecTransfer", "ExecTransfer", "ExecTransfer", "ExecTransfer", _
                                                      "ExecTransfer", "ExecTransfer", "ExecTransfer", "ExecTransfer", _
                                                      "ExecTransfer", "ExecTransfer", "ExecTransfer", "ExecTransfer", _
                                                      "ExecTransfer", "ExecTransfer"}
    ''' <summary>
    ''' 処理年度更新対象サブシステムID
    ''' </summary>
    ''' <remarks></remarks>
    Private SubSystemID As String() = {"Zai", "Hts", "Kus", "Jgs", _
                                        "Gsk", "Shz", "Htt", "Zai", _
                                        "Kkt", "Koj", "Gsk", "Shz", _
                                        "Szk", "Nen", "Hcs", "Nky", _
                                        "Nen", "Szk"}

    ''' <summary>
    ''' Zai basic-info DataSet. ZaiCFCheck loads it whenever it reaches that point, while
    ''' TsuukiCheck and CheckZaiProject load it only if it is still Nothing. Once set, later calls
    ''' on the same instance reuse it without reloading, even for a different NaibuID.
    ''' </summary>
    Private ZaiBasicInfoDS As DataSet = Nothing


#End Region

#Region "処理年度更新処理"

    ''' <summary>
    ''' 処理年度更新処理
    ''' </summary>
    ''' <param name="user">ユーザコンテクスト</param>
    ''' <param name="Data">処理年度更新対象データ</param>
    ''' <returns>TransferResultData クラス</returns>
    ''' <remarks></remarks>
    Public Function ExecTransfer(ByVal user As UserContextData, ByVal Data As TransferData) As TransferResultData

        ' resData stays Nothing unless at least one selected subsystem's logic is invoked, and the
        ' normalization after the Try relies on that.
        Dim fwKomonsakiUtilLogic As New FwkKomonsakiUtilLogic
        Dim updateDac As TransferUpdateDac
        Dim resData As TransferResultData = Nothing
        Dim resDataTmp As TransferResultData
        Dim i As Integer
        Dim kmnInfDac As KomonsakiUtilDac
        Dim subSystemDataVersion As Integer
        Dim printItemTransfer As CmmPrintItemTransfer
        Dim nenDo As Integer
        Dim assemblyName As String
        Dim seiriSelectData As KomonsakiSelectData
        Dim newTransferData As TransferData

#Region "ロジックインスタンス生成"
        'フレームワークの処理年度更新ロジッククラスのインスタンス生成
        Jalnorex.Ixvorio.Framework.Library.Logger.Instance.WriteTrace(LogLevel.Trace, "enter")
#End Region

#Region "データベース処理"
        Dim con As SqlClient.SqlConnection = Nothing
        Try
            ' Every read and write below, including the reflectively invoked subsystem logic,
            ' shares this connection and the transaction opened next. A failure in any subsystem
            ' therefore undoes the work of every earlier one.
            con = Connection.Create("Pap05DB")
            con.Open()

            Dim trans As SqlClient.SqlTransaction
            trans = con.BeginTransaction()

            ' newTransferData carries only the client's NaibuID and GroupNumber. Its NaibuID is
            ' overwritten for each slot with the target NaibuID before it is passed to
            ' UpdateSystemNendo.
            updateDac = New TransferUpdateDac
            printItemTransfer = New CmmPrintItemTransfer
            seiriSelectData = New KomonsakiSelectData
            newTransferData = New TransferData
            newTransferData.TransferKomonsaki = New KomonsakiSelectData
            newTransferData.TransferKomonsaki.NaibuID = Data.TransferKomonsaki.NaibuID
            newTransferData.TransferKomonsaki.GroupNumber = Data.TransferKomonsaki.GroupNumber

            ' seiriSelectData starts with the caller's NaibuID and group. For each selected slot
            ' it is refilled from the lookup on the current NaibuID, then handed to the subsystem
            ' logic.
            seiriSelectData.NaibuID = Data.TransferKomonsaki.NaibuID
            seiriSelectData.GroupNumber = Data.TransferKomonsaki.GroupNumber

            Try
                ' syoriNendo holds a NaibuID, not a year. It seeds both context lookups for every
                ' slot and moves forward to any new NaibuID returned by UpdateSystemNendo.
                ' transferKikankbn lets the previous-year operating-record block run at most once
                ' per call.
                Dim syoriNendo As Integer = seiriSelectData.NaibuID
                Dim transferKikankbn As Boolean = True
                ' The loop bound comes from the assembly-name array, and SubSystemID,
                ' AllBusinessLogicClassName and AllBusinessLogicMethodName are read with the same
                ' index, so all four arrays must keep the same length and order. Some IDs appear
                ' twice, such as Zai at indexes 0 and 7, and also Gsk, Shz, Nen and Szk.
                For i = 0 To AllBusinessLogicAssemblyName.Length - 1
                    ' Character i+1 of TransferSubSystem is the selection flag for slot i. Mid
                    ' returns an empty string past the end, so a shorter flag string leaves the
                    ' trailing slots unselected. Example: flags 10000001 select Zai at index 0 and
                    ' Zai again at index 7.
                    If Mid(Data.TransferSubSystem, i + 1, 1) = "1" Then

                        Dim user2 As New UserContextData
                        Dim targetInfoDs2 As New SubSystemKomonSearchData
                        Dim user3 As New UserContextData
                        Dim targetInfoDs3 As New SubSystemKomonSearchData

                        ' user2 is a copy of the caller's context, aimed at the current NaibuID
                        ' and this subsystem, with its version taken from the shori-kbn list. The
                        ' lookup below replaces its NaibuID and its period and closing fields with
                        ' the values valid for this subsystem.
                        user2 = fwKomonsakiUtilLogic.Copy2NewUserContext(user)
                        user2.Komonsaki.NaibuID = syoriNendo
                        user2.SubSystemID = SubSystemID(i)
                        user2.SubSystemVersion = Data.TransferKomonsakiShoriKbnList.GetShoriKbnData(SubSystemID(i)).DataVersion


                        targetInfoDs2 = fwKomonsakiUtilLogic.GetSubSystemKomonDataInfoUsingTransferWithGetValid(user2, con, trans)

                        user2.Komonsaki.NaibuID = targetInfoDs2.NaibuID
                        user2.Komonsaki.FromBasicJigyoNendo = targetInfoDs2.FromBasicJigyoNendo
                        user2.Komonsaki.ToBasicJigyoNendo = targetInfoDs2.ToBasicJigyoNendo
                        user2.Komonsaki.FromJigyoNendo = targetInfoDs2.FromJigyoNendo
                        user2.Komonsaki.ToJigyoNendo = targetInfoDs2.ToJigyoNendo
                        user2.Komonsaki.ShimebiMonth = targetInfoDs2.ShimebiMonth
                        user2.Komonsaki.ShimebiDay = targetInfoDs2.ShimebiDay

                        ' The resolved NaibuID serves as the source year. It is passed to
                        ' GetSubSystemInfo, to the previous-year operating-record lookup and to
                        ' the XBRL copies for Zai.
                        Dim zennenNaibuID As Integer = user2.Komonsaki.NaibuID

                        ' user3 is built exactly like user2 but kept separate. Its lookup fills
                        ' seiriSelectData, and user3 itself goes to HasKomonsakiDataUsingTransfer,
                        ' so later changes to user2 such as its version do not reach them.
                        user3 = fwKomonsakiUtilLogic.Copy2NewUserContext(user)
                        user3.Komonsaki.NaibuID = syoriNendo
                        user3.SubSystemID = SubSystemID(i)
                        user3.SubSystemVersion = Data.TransferKomonsakiShoriKbnList.GetShoriKbnData(SubSystemID(i)).DataVersion


                        targetInfoDs3 = fwKomonsakiUtilLogic.GetSubSystemKomonDataInfoUsingTransferWithGetValid(user3, con, trans)

                        seiriSelectData.NaibuID = targetInfoDs3.NaibuID
                        seiriSelectData.FromBasicJigyoNendo = targetInfoDs3.FromBasicJigyoNendo
                        seiriSelectData.ToBasicJigyoNendo = targetInfoDs3.ToBasicJigyoNendo
                        seiriSelectData.FromJigyoNendo = targetInfoDs3.FromJigyoNendo
                        seiriSelectData.ToJigyoNendo = targetInfoDs3.ToJigyoNendo
                        seiriSelectData.ShimebiMonth = targetInfoDs3.ShimebiMonth
                        seiriSelectData.ShimebiDay = targetInfoDs3.ShimebiDay

                        ' Identity fields come from the caller's data. The error log and the
                        ' subsystem logic therefore see the client's code, name and kind, while
                        ' NaibuID and periods are subsystem-specific.
                        seiriSelectData.KomonsakiID = Data.TransferKomonsaki.KomonsakiID
                        seiriSelectData.Name = Data.TransferKomonsaki.Name
                        seiriSelectData.Kubun = Data.TransferKomonsaki.Kubun

                        user2.Komonsaki.NaibuID = zennenNaibuID

                        ' The slot does any work only when a subsystem row exists for the resolved
                        ' NaibuID and its SubSystemUseFlg is true. Otherwise the slot is skipped
                        ' entirely, including the Cmm transfer update and the subsystem call.
                        Dim targetInfoDsTemp As DataSet = updateDac.GetSubSystemInfo(con, trans, user2.JimushoID, user2.Komonsaki.NaibuID, SubSystemID(i))

                        Dim transferYear As Integer
                        If targetInfoDsTemp.Tables(0).Rows.Count > 0 AndAlso _
                          NullReplace.NBool(targetInfoDsTemp.Tables(0).Rows(0).Item("SubSystemUseFlg")) Then
                            ' The target is computed from the caller's NaibuID, which an earlier
                            ' slot's UpdateSystemNendo result may already have replaced.
                            ' transferYear starts as this NaibuID and may be replaced below by a
                            ' freshly numbered one.
                            newTransferData.TransferKomonsaki.NaibuID = fwKomonsakiUtilLogic.GetTransferTargetNaibuID2(user, Data.TransferKomonsaki.NaibuID, SubSystemID(i), con, trans)
                            transferYear = newTransferData.TransferKomonsaki.NaibuID

                            'HasKomonsakiDataUsingTransferは年度更新対象年度N（N = 初年度を除く）の、前年度年度N-1でチェックし、
                            'True：当年度データ存在ありの場合は処理続行、False：なしの場合は処理終了
                            Dim hasKomonsakiDataUsingTransfer As Boolean = fwKomonsakiUtilLogic.HasKomonsakiDataUsingTransfer(con, trans, user3, Data.TransferKomonsaki.NaibuID, SubSystemID(i))
                            ' When the target year has no data, a new NaibuID is numbered. Each
                            ' table named by GetNaibuIDPKCheckDataList for Cmm, plus
                            ' T_FwkTreeControl, that passes the exclusion filter is copied from
                            ' the caller's NaibuID to it, and the operating-record row is carried
                            ' over. This block is not gated by transferKikankbn, so it runs for
                            ' every slot that reaches it without target data.
                            If hasKomonsakiDataUsingTransfer = False Then
                                Dim saibanTableList() As String
                                Dim fwkSaiban As New Framework.BusinessLogic.FwkSaibanLogic
                                transferYear = fwkSaiban.GetNumber(user, "NaibuID")

                                'DateTime採番テーブルに「T_FwkTreeControl」を追加
                                Dim logic2 As Framework.BusinessLogic.DataListLogic
                                logic2 = New Framework.BusinessLogic.DataListLogic
                                ' ReDim Preserve extends the list by one slot so that
                                ' T_FwkTreeControl is copied along with the returned Cmm tables;
                                ' for example, three returned names become four.
                                saibanTableList = logic2.GetNaibuIDPKCheckDataList(user, "Cmm", 0, "2", "0")
                                Dim Count As Integer = saibanTableList.Length
                                ReDim Preserve saibanTableList(Count)
                                saibanTableList(Count) = "T_FwkTreeControl"

                                Dim dammyTran As Integer = Data.TransferKomonsaki.NaibuID

                                'CmmSaiban（ジャンプするNaibuID）
                                If 0 < saibanTableList.Length Then
                                    For index As Integer = 0 To saibanTableList.Length - 1
                                        'すでにCMMNaibuID採番済みのNaibuIDを除いて採番
                                        If exclusionTableList.Contains(saibanTableList(index)) = False AndAlso exclusionTableListStartWith.FindAll(Function(n As String) saibanTableList(index).StartsWith(n)).Count <= 0 AndAlso exclusionTableListMultiCondition.FindAll(Function(n As List(Of String)) n.TrueForAll(Function(o As String) saibanTableList(index).Contains(o))).Count <= 0 Then '_V200～の仕様で分岐
                                            updateDac.TransferCmmTable(con, trans, saibanTableList(index), user, Data.TransferKomonsaki.NaibuID, transferYear)
                                        End If
                                    Next
                                End If

                                Dim komonsakiInfoDac As New CmmKomonsakiInfoDac
                                Dim kinfos As New KomonsakiSelectResultData

                                ' Client info is read for the caller's NaibuID. Its Kisu and
                                ' period dates decide the operating-record row written under the
                                ' new transferYear.
                                kinfos.KomonData = komonsakiInfoDac.GetKomonsakiInfo(user.JimushoID, Data.TransferKomonsaki.NaibuID, con, trans)

                                If kinfos.KomonData.Tables(0).Rows.Count > 0 Then
                                    'CmmKomonsakiEigyoSeisekiテーブルの処理を追加
                                    Dim message As String = NullReplace.NStr(kinfos.KomonData.Tables(0).Rows(0)("Kisu"))
                                    Dim new_fJigyoNendo As Date = kinfos.KomonData.Tables(0).Rows(0)("FromJigyoNendo")
                                    Dim new_tJigyoNendo As Date = kinfos.KomonData.Tables(0).Rows(0)("ToJigyoNendo")
                                    ' A blank or "0" Kisu means there is no period number, so no
                                    ' operating-record row is touched. Existence is checked under
                                    ' the caller's NaibuID. If a row is found, the period of the
                                    ' transferYear row is updated; otherwise a new row is inserted
                                    ' for transferYear.
                                    If message <> "" And message <> "0" Then
                                        Dim dac As New CmmKomonsakiEigyoSeisekiDac

                                        If dac.HasKisu(con, trans, user.JimushoID, Data.TransferKomonsaki.NaibuID, message) Then
                                            dac.UpdateKisuJigyoNendo(con, trans, user.JimushoID, transferYear, message, new_fJigyoNendo, new_tJigyoNendo)
                                        Else
                                            dac.InsertEigyoSeiseki(con, trans, user.JimushoID, transferYear, message, new_fJigyoNendo, new_tJigyoNendo)
                                        End If
                                    End If
                                End If

                                ' Clearing the flag here also keeps the previous-year block below
                                ' from running in this slot or any later one.
                                transferKikankbn = False

                            End If

                            '初年度を除く（初年度はCmmTransfer作成で対応）
                            If transferKikankbn Then

                                Dim komonsakiInfoDac As New CmmKomonsakiInfoDac
                                Dim kinfos As New KomonsakiSelectResultData

                                ' Reads client info for user2's resolved source NaibuID rather
                                ' than the caller's NaibuID. A write happens only when no
                                ' operating-record row matches transferYear, the Kisu and both
                                ' period dates.
                                kinfos.KomonData = komonsakiInfoDac.GetKomonsakiInfo(user.JimushoID, user2.Komonsaki.NaibuID, con, trans)

                                If kinfos.KomonData.Tables(0).Rows.Count > 0 Then
                                    'CmmKomonsakiEigyoSeisekiテーブルの処理を追加
                                    Dim message As String = NullReplace.NStr(kinfos.KomonData.Tables(0).Rows(0)("Kisu"))
                                    Dim new_fJigyoNendo As Date = kinfos.KomonData.Tables(0).Rows(0)("FromJigyoNendo")
                                    Dim new_tJigyoNendo As Date = kinfos.KomonData.Tables(0).Rows(0)("ToJigyoNendo")
                                    If message <> "" And message <> "0" Then
                                        Dim dac As New CmmKomonsakiEigyoSeisekiDac

                                        Dim ds As DataSet = dac.GetEigyoSeisekiInfo(con, trans, user.JimushoID, transferYear, message, new_fJigyoNendo, new_tJigyoNendo)
                                        If ds.Tables(0).Rows.Count = 0 Then
                                            ' When the Kisu already exists under transferYear its
                                            ' period is updated; otherwise a row is inserted.
                                            If dac.HasKisu(con, trans, user.JimushoID, transferYear, message) Then
                                                dac.UpdateKisuJigyoNendo(con, trans, user.JimushoID, transferYear, message, new_fJigyoNendo, new_tJigyoNendo)
                                            Else
                                                dac.InsertEigyoSeiseki(con, trans, user.JimushoID, transferYear, message, new_fJigyoNendo, new_tJigyoNendo)
                                            End If
                                        End If
                                    End If
                                End If

                                transferKikankbn = False

                            End If

                            'CmmTransferテーブルに更新
                            If IsSyorizumiSubSys(SubSystemID, Data.TransferSubSystem, i) = True Then

                                ' A non-zero Code rolls back every slot done so far and returns
                                ' that result directly, skipping the commit and the final
                                ' normalization.
                                resDataTmp = updateDac.UpdateSystemNendo(con, trans, user, newTransferData.TransferKomonsaki, SubSystemID(i), transferYear, hasKomonsakiDataUsingTransfer, seiriSelectData.NaibuID, syoriNendo)

                                If resDataTmp.Code <> 0 Then
                                    trans.Rollback()
                                    Return resDataTmp
                                End If

                                ' An Integer compared with Nothing is compared with 0, so a zero
                                ' NewNaibuID is ignored. A non-zero value replaces both the
                                ' caller's NaibuID and syoriNendo, so every later slot resolves
                                ' its contexts and target from the new NaibuID.
                                If resDataTmp.NewNaibuID <> Nothing Then
                                    Data.TransferKomonsaki.NaibuID = resDataTmp.NewNaibuID
                                    '「次年度があったとき」処理分岐用変数にも格納
                                    syoriNendo = resDataTmp.NewNaibuID
                                End If

                            End If

                            kmnInfDac = New KomonsakiUtilDac
                            ' The data version is read for the resolved NaibuID in
                            ' seiriSelectData. A version of 0 skips the print-item transfer and
                            ' makes GetAssemblyName drop the version suffix. nenDo is the calendar
                            ' year of the subsystem's start date.
                            subSystemDataVersion = kmnInfDac.GetSubSystemDataVersion(user.JimushoID, seiriSelectData.NaibuID, SubSystemID(i), con, trans)
                            nenDo = seiriSelectData.FromJigyoNendo.Year

                            '印刷項目を移送する
                            If subSystemDataVersion <> 0 Then
                                printItemTransfer.Transfer(user2, con, trans, SubSystemID(i), subSystemDataVersion, nenDo)
                            End If

                            '法人係合
                            If SubSystemID(i) = "Hcs" Then

                                Dim checkLogic As New Framework.BusinessLogic.DataListLogic
                                Dim list() As String = checkLogic.GetDataListUsingTransfer(con, trans, user2, SubSystemID(i), subSystemDataVersion, "2")
                                list = DeleteNotUseTable(con, trans, list)
                                updateDac.DeleteKomonsakiData(con, trans, user2.JimushoID, transferYear, list)

                            End If

                            ' Example: Hts with version 3 loads Hts.BusinessLogic3.dll, and with
                            ' version 0 loads Hts.BusinessLogic.dll.
                            assemblyName = GetAssemblyName(AllBusinessLogicAssemblyName(i), subSystemDataVersion, SubSystemID(i))
                            Try
                                ' For Zai only, the two XBRL tables left out of the bulk copy are
                                ' copied here, from the resolved source NaibuID to transferYear,
                                ' before the Zai logic is invoked in the same transaction.
                                If SubSystemID(i) = "Zai" Then
                                    updateDac.TransferCmmTable(con, trans, "M_CmmXBRLMapping", user, user2.Komonsaki.NaibuID, transferYear)
                                    updateDac.TransferCmmTable(con, trans, "M_CmmXBRLKihonSettei", user, user2.Komonsaki.NaibuID, transferYear)
                                End If
                                ' The subsystem logic gets the resolved version, followed by
                                ' user2, the shared connection and transaction, seiriSelectData,
                                ' transferYear and the settings DataSet. These are passed
                                ' positionally, so the target method's signature must match that
                                ' order.
                                user2.SubSystemVersion = subSystemDataVersion
                                resData = CallBusinessLogic(assemblyName, AllBusinessLogicClassName(i), AllBusinessLogicMethodName(i), user2, con, trans, seiriSelectData, transferYear, Data.TransferSettingDataSet)
                                ' For Jgs, the closing date for transferYear is updated right
                                ' after the call, before the result code is checked. A non-zero
                                ' code still rolls that update back.
                                Select Case SubSystemID(i)
                                    Case "Jgs"
                                        updateDac.UpdateShimebi(con, trans, user2.JimushoID, transferYear, SubSystemID(i))
                                End Select
                                If resData.Code <> 0 Then
                                    trans.Rollback()
                                    Return resData
                                End If
                            Catch ex As Exception
                                Dim msgTmp As String() = {"エラー情報：顧問先=", seiriSelectData.KomonsakiID, "(", seiriSelectData.NaibuID.ToString(), ") ", seiriSelectData.Name, "　サブシステムID=", SubSystemID(i)}
                                Logger.Instance.WriteTrace(LogLevel.Error, String.Concat(msgTmp))
                                msgTmp = {"メソッド呼び出しでエラーが発生しました。([", AllBusinessLogicAssemblyName(i), "] ", AllBusinessLogicClassName(i), ".", AllBusinessLogicMethodName(i), ")"}
                                Throw New Pap05InvalidOperationException(String.Concat(msgTmp), ex)
                            End Try
                        End If
                    End If
                Next

                ' The commit happens only after every selected slot has finished with no non-zero
                ' code and no exception.
                trans.Commit()

            Catch ex As Exception
                Jalnorex.Ixvorio.Framework.Library.Logger.Instance.WriteLine(LogLevel.Error, ex.ToString)
                trans.Rollback()
                Throw New Pap05InvalidOperationException("処理年度更新処理でエラーが発生しました。", ex)
            End Try

        Catch ex As Exception
            Jalnorex.Ixvorio.Framework.Library.Logger.Instance.WriteLine(LogLevel.Error, ex.ToString)
            Throw
        Finally
            ' The connection is disposed on every path, including the early Returns after a
            ' rollback.
            If con IsNot Nothing Then
                con.Dispose()
            End If
        End Try
#End Region

        ' On success the last subsystem result is returned with Code forced to 0 and Message
        ' cleared, and its other fields kept. If no slot was invoked, a new empty result is
        ' returned instead.
        If resData Is Nothing Then
            resData = New TransferResultData
        End If
        resData.Code = 0
        resData.Message = ""

        Jalnorex.Ixvorio.Framework.Library.Logger.Instance.WriteTrace(LogLevel.Trace, "leave")

        Return resData

    End Function

#End Region

#Region "ExecTransferから呼ばれる関数"

    ''' <summary>
    ''' アセンブリ名より振り分け先メソッドを呼び出す
    ''' </summary>
    ''' <param name="assemblyName">サブシステムBusinessLogicのアセンブリ名</param>
    ''' <param name="className">対象クラス名</param>
    ''' <param name="methodName">対象メソッド名</param>
    ''' <param name="params">引数</param>
    ''' <remarks></remarks>
    Private Function CallBusinessLogic(ByVal assemblyName As String, ByVal className As String, ByVal methodName As String, ByVal ParamArray params() As Object) As TransferResultData
        ' Loads the class from the bin-base path, looks up a public method by name and invokes it
        ' on the new instance, with params as the positional arguments. Each failure ends in the
        ' same wrapped exception carrying the assembly, class and method names: a missing class or
        ' method, an overloaded name that GetMethod cannot resolve, an exception thrown by the
        ' method, or a return value that cannot be cast to TransferResultData.
        Try
            Dim obj As Object = InstanceUtil.CreateInstance2(assemblyName, className, InstanceUtil.PathType.BinBase, False, False)
            If obj Is Nothing Then
                Throw New Pap05InvalidOperationException("クラス名 : " & className & " が見つかりませんでした。")
            End If

            Dim mi As MethodInfo = obj.GetType.GetMethod(methodName)
            If mi Is Nothing Then
                Throw New Pap05InvalidOperationException("メソッド名 : " & methodName & " が見つかりませんでした。")
            End If

            Return CType(mi.Invoke(obj, params), TransferResultData)
        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            Throw New Pap05InvalidOperationException("メソッド呼び出しでエラーが発生しました。([" & assemblyName & "] " & className & "." & methodName & ")", ex)
        End Try
    End Function

    ''' <summary>
    ''' 既に処理されたサブシステムかを判断するBOOL処理
    ''' </summary>
    ''' <param name="SubSystemIDAll">サブシステムID</param>
    ''' <param name="Flags">フラグ</param>
    ''' <param name="index">添え字</param>
    ''' <returns>結果</returns>
    ''' <remarks></remarks>
    Private Function IsSyorizumiSubSys(ByVal SubSystemIDAll() As String, ByVal Flags As String, ByVal index As Integer) As Boolean

        ' Slot 0 has no predecessor, so it always counts as first. Otherwise lower slots are
        ' scanned downward, and False is returned at the first one with the same ID whose flag is
        ' "1"; unselected duplicates do not count. Example: Zai at index 7 returns True when the
        ' first flag character is not 1.
        If index = 0 Then
            Return True
        End If

        For i As Integer = index - 1 To 0 Step -1
            If SubSystemIDAll(i) = SubSystemIDAll(index) And Mid(Flags, i + 1, 1) = "1" Then
                Return False
            End If
        Next

        Return True

    End Function

    ''' <summary>
    ''' ベースとするDLL名に更新先年度を付加する
    ''' </summary>
    ''' <param name="BLBasicAssemblyName">サブシステムBusinessLogicのアセンブリ名</param>
    ''' <param name="motoDataVersion">移送元年度のデータバージョン</param>
    ''' <param name="SubSystemID">サブシステムID</param>
    ''' <returns>DLL名(String)</returns>
    ''' <remarks></remarks>
    Private Function GetAssemblyName(ByVal BLBasicAssemblyName As String, ByVal motoDataVersion As Integer, ByVal SubSystemID As String) As String

        '処理年度更新元のバージョンを元に、年度更新したいサブシステムのバージョンを調べる。
        Dim subSystemDataVersion As Integer = motoDataVersion

        ' Every occurrence of 9999 in the base name is replaced by the version number, or removed
        ' when the version is 0. Example: Kkt.BusinessLogic9999.dll with version 12 becomes
        ' Kkt.BusinessLogic12.dll.
        If subSystemDataVersion <> 0 Then
            Return BLBasicAssemblyName.Replace("9999", CStr(subSystemDataVersion))
        End If

        Return BLBasicAssemblyName.Replace("9999", "")

    End Function

    ''' <summary>
    ''' 処理年度更新済みの顧問先であればTrue、未更新であればFalse
    ''' </summary>
    ''' <param name="userContext">処理対象の顧問先情報のユーザコンテキスト</param>
    ''' <param name="targetKomon">処理年度更新対象顧問先の配列</param>
    ''' <param name="subSystemID">サブシステムID</param>
    ''' <returns>該当顧問先の存在するユーザコンテキスト/未更新ならばNothing</returns>
    ''' <remarks></remarks>
    Public Function HasSubSystemDataUsed(ByVal userContext As UserContextData, ByVal targetKomon() As ShoriKbnCollection, ByVal subSystemID As String) As UserContextData
        ' For each client whose current NaibuID has data for the subsystem, walks back through
        ' previous-year contexts until GetZennenUserContext returns Nothing. It returns the first
        ' earlier year in which the subsystem is in use but has no data. Clients without current
        ' data are skipped, and Nothing means no such gap was found.
        Dim fwKomonsakiUtilLogic As New FwkKomonsakiUtilLogic
        For i As Integer = 0 To targetKomon.Length - 1
            If fwKomonsakiUtilLogic.HasKomonsakiData(userContext, targetKomon(i).GetShoriKbnData(subSystemID).NaibuID, subSystemID) Then
                Dim zennenUser As UserContextData = fwKomonsakiUtilLogic.GetZennenUserContext(userContext, targetKomon(i).GetShoriKbnData(subSystemID).NaibuID, subSystemID)
                Do While Not zennenUser Is Nothing
                    If fwKomonsakiUtilLogic.ShoriKbnInfo(zennenUser).GetShoriKbnData(subSystemID).SubSystemUseFlg AndAlso _
                           fwKomonsakiUtilLogic.HasKomonsakiData(zennenUser, zennenUser.Komonsaki.NaibuID, subSystemID) = False Then
                        Return zennenUser
                    End If
                    zennenUser = fwKomonsakiUtilLogic.GetZennenUserContext(userContext, zennenUser.Komonsaki.NaibuID, subSystemID)
                Loop
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' 顧問先基本情報を取得する
    ''' </summary>
    ''' <param name="user">ユーザー情報</param>
    ''' <param name="jimushoID">事務所ID</param>
    ''' <param name="naibuID">内部ID</param>
    ''' <returns>顧問先基本情報の格納された処理DataSet</returns>
    ''' <remarks></remarks>
    Public Function GetKomonsakiInfo(ByVal user As UserContextData, ByVal jimushoID As String, ByVal naibuID As Integer) As DataSet
        ' Queries with Nothing for both connection and transaction, so the lookup runs outside any
        ' transfer transaction; the two lookups below do the same.
        Dim dac As New TransferUpdateDac
        Return dac.GetKomonsakiInfo(jimushoID, naibuID, Nothing, Nothing)
    End Function

    ''' <summary>
    ''' 顧問先基本情報を取得する
    ''' </summary>
    ''' <param name="user">ユーザー情報</param>
    ''' <param name="jimushoID">事務所ID</param>
    ''' <param name="komonsakiID">顧問先コード</param>
    ''' <returns>顧問先基本情報の格納された処理DataSet</returns>
    ''' <remarks></remarks>
    Public Function GetKomonsakiInfoByKomonsakiID(ByVal user As UserContextData, ByVal jimushoID As String, ByVal komonsakiID As String) As DataSet
        Dim dac As New TransferUpdateDac
        Return dac.GetKomonsakiInfoByKomonsakiID(jimushoID, komonsakiID, Nothing, Nothing)
    End Function

    ''' <summary>
    ''' 顧問先基本情報を取得する
    ''' </summary>
    ''' <param name="user">ユーザー情報</param>
    ''' <param name="jimushoID">事務所ID</param>
    ''' <param name="parentNaibuID">旧顧問先所内ID</param>
    ''' <returns>顧問先基本情報の格納された処理DataSet</returns>
    ''' <remarks></remarks>
    Public Function GetKomonsakiInfoByParentNaibuID(ByVal user As UserContextData, ByVal jimushoID As String, ByVal parentNaibuID As Integer) As DataSet
        Dim dac As New TransferUpdateDac
        Return dac.GetKomonsakiInfoByParentNaibuID(jimushoID, parentNaibuID, Nothing, Nothing)
    End Function

    Private Function DeleteNotUseTable(ByVal con As SqlClient.SqlConnection, ByVal trans As SqlClient.SqlTransaction, ByVal list() As String) As String()
        Dim itemCount As Integer = 0
        Dim dac As New TransferUpdateDac

        ' A Nothing or empty list is returned unchanged.
        If list Is Nothing OrElse list.Length < 1 Then
            Return list
        End If

        ' result grows by one slot with ReDim Preserve for each table that exists, keeping the
        ' input order. If no table exists, it stays Nothing rather than becoming an empty array.
        Dim result() As String = Nothing
        For i As Integer = 0 To list.Length - 1
            If dac.ExistsTable(list(i), con, trans) Then
                ReDim Preserve result(itemCount)
                result(itemCount) = list(i)
                itemCount += 1
            End If
        Next
        Return result
    End Function

#End Region

#Region "移送済み顧問先エラーチェック"

    ''' <summary>
    ''' 各種マスタデータチェック
    ''' </summary>
    ''' <userContext>user</userContext>
    ''' <returns>0:エラーなし、1:仕訳伝票エラー、2:事業年度エラー、3～5:財務ＣＦエラー</returns>
    ''' <remarks></remarks>
    Public Function TransferErrorChek(ByVal user As UserContextData, ByVal TransferData As TransferData) As Integer

        ' Only the Zai slot is checked: flag position 1 for kind H and position 8 for kind K,
        ' matching Zai at indexes 0 and 7 of SubSystemID. Checks stop at the first failure,
        ' returning 1 for journal vouchers, then 2 for the fiscal period, and otherwise the CF
        ' code 0, 3, 4 or 5.
        If user.Komonsaki.BusinessKbn = "H" Then
            If Left(TransferData.TransferSubSystem, 1) = "1" Then
                If ShiwakeDenpyoErrorChek(user, TransferData) = False Then
                    Return 1
                End If
                If JigyoNendoErrorChek(user, TransferData) = False Then
                    Return 2
                End If
                Return ZaiCFCheck(user, TransferData)
            End If
        ElseIf user.Komonsaki.BusinessKbn = "K" Then
            If Left(Mid(TransferData.TransferSubSystem, 8), 1) = "1" Then
                If ShiwakeDenpyoErrorChek(user, TransferData) = False Then
                    Return 1
                End If
                If JigyoNendoErrorChek(user, TransferData) = False Then
                    Return 2
                End If
                Return ZaiCFCheck(user, TransferData)
            End If
        ElseIf user.Komonsaki.BusinessKbn = "N" Then
        ElseIf user.Komonsaki.BusinessKbn = "S" Then
        End If
        ' Kinds N and S, any other kind, and an unselected Zai flag all reach here, and False
        ' converts to 0, meaning no error.
        Return False
    End Function


    ''' <summary>
    ''' 財務日付範囲（仕訳伝票）チェック
    ''' </summary>
    ''' <userContext>user</userContext>
    ''' <returns> [TRUE]エラーなし、[FALSE]エラー</returns>
    ''' <remarks></remarks> 
    Private Function ShiwakeDenpyoErrorChek(ByVal user As UserContextData, ByVal TransferData As TransferData) As Boolean
        Try
            Dim zaiShiwakeDenpyoTempDac As New CmmZaiShiwakeDenpyoTempDac
            '新規通期内部ID採番
            Dim ncmn As Integer
            Dim fwKomonsakiUtilLogic As New FwkKomonsakiUtilLogic
            ' The transfer NaibuID is mapped to the one valid for Zai, using a context that holds
            ' the user's current NaibuID. Any existing voucher that exceeds the range under it
            ' fails the check.
            ncmn = TransferData.TransferKomonsaki.NaibuID

            Dim userTmp As UserContextData = New UserContextData
            userTmp.JimushoID = user.JimushoID
            userTmp.SubSystemID = ZaiSubSystemID
            userTmp.Komonsaki.NaibuID = user.Komonsaki.NaibuID

            ncmn = fwKomonsakiUtilLogic.GetValidNaibuID(userTmp, ncmn)

            '超過した財務仕訳伝票があるかを検出
            If zaiShiwakeDenpyoTempDac.CheckExistData(user, ncmn) Then
                Return False
            End If

        Catch ex As Exception
            Throw ex
        End Try
        Return True
    End Function

    ''' <summary>
    ''' 財務会計年度参照年月チェック
    ''' </summary>
    ''' <userContext>user</userContext>
    ''' <returns> [TRUE]エラーなし、[FALSE]エラー</returns>
    ''' <remarks></remarks> 
    Private Function JigyoNendoErrorChek(ByVal user As UserContextData, ByVal TransferData As TransferData) As Boolean
        Try

            Dim KmnDacT As New KomonsakiUtilDac
            Dim subSystemInfo As SubSystemKomonSearchData = Nothing
            '新規通期内部ID採番
            '顧問先情報を参照し、通期である場合のみ処理する
            Dim ncmn As Integer
            Dim fwKomonsakiUtilLogic As New FwkKomonsakiUtilLogic

            ' Unlike ShiwakeDenpyoErrorChek, the temporary context holds the transfer NaibuID, and
            ' the transfer-aware resolver runs without a connection.
            ncmn = TransferData.TransferKomonsaki.NaibuID

            Dim userTmp As UserContextData = New UserContextData
            userTmp.JimushoID = user.JimushoID
            userTmp.SubSystemID = ZaiSubSystemID
            userTmp.Komonsaki.NaibuID = TransferData.TransferKomonsaki.NaibuID

            Dim fwLogic As New FwkKomonsakiUtilLogic

            ncmn = fwKomonsakiUtilLogic.GetValidNaibuIDUsingTransfer2(userTmp, ncmn, Nothing, Nothing)

            'サブシステム使用顧問判定
            If fwLogic.ShoriKbnInfo(userTmp).GetShoriKbnData(ZaiSubSystemID).SubSystemUseFlg = False Then
                Return True
            End If

            subSystemInfo = KmnDacT.GetSubSystemKomonData(user.JimushoID, ncmn, ZaiSubSystemID, KmnDacT.GetSubSystemDataVersion(user.JimushoID, ncmn, ZaiSubSystemID, Nothing, Nothing), Nothing, Nothing)
            ' GetShimebi returns the month at index 0 and the day at index 1. If either is 0, the
            ' check is skipped and passes.
            Dim Shimebi_month As Integer = KmnDacT.GetShimebi(user.JimushoID, ncmn, Nothing, Nothing, 0)(0)
            Dim Shimebi_day As Integer = KmnDacT.GetShimebi(user.JimushoID, ncmn, Nothing, Nothing, 0)(1)
            If NullReplace.NInt(Shimebi_month) = 0 OrElse NullReplace.NInt(Shimebi_day) = 0 Then
                Return True
            End If
            ' Fails only when the Zai period is under 12 months by TsukisuCalcDown and its end
            ' does not fall on the closing month and day. Example: a 9-month period ending in
            ' month 12 with closing month 3 fails. The same period ending on the closing month and
            ' day passes, as does any period of 12 months or more.
            If TsukisuUtil.TsukisuCalcDown(subSystemInfo.FromJigyoNendo, subSystemInfo.ToJigyoNendo) < 12 AndAlso (subSystemInfo.ToJigyoNendo.Month <> Shimebi_month OrElse subSystemInfo.ToJigyoNendo.Day <> Shimebi_day) Then
                Return False
            End If

        Catch ex As Exception
            Throw ex
        End Try
        Return True
    End Function

    ''' <summary>
    ''' 財務ＣＦチェック
    ''' </summary>
    ''' <userContext>user</userContext>
    ''' <returns> 0:エラーなし、3:調整額エラー、4:期末手許現預金残高エラー、5:通期期間エラー</returns>
    ''' <remarks></remarks> 
    Private Function ZaiCFCheck(ByVal user As UserContextData, ByVal TransferData As TransferData) As Integer
        Try
            Dim zaiShiwakeDenpyoTempDac As New CmmZaiShiwakeDenpyoTempDac
            '新規通期内部ID採番
            '顧問先情報を参照し、通期である場合のみ処理する
            Dim userContext As UserContextData = GetZaiUserContext(user, TransferData.TransferKomonsaki.NaibuID)

            ZaiBasicInfoDS = zaiShiwakeDenpyoTempDac.GetZaiBasicInfo(user, userContext.Komonsaki.NaibuID)
            If ZaiBasicInfoDS Is Nothing Then
                Throw New Pap05Exception("財務基本情報データが取得できませんでした。")
            End If
            '④実行区分　を見て、実行が１であれば以下チェックを行う
            If ZaiBasicInfoDS.Tables(0).Rows.Count > 0 AndAlso NullReplace.NInt(ZaiBasicInfoDS.Tables(0).Rows(0).Item("JikkouKbn")) = 1 Then
                '③調整額チェック
                If ChoseigakuCheck(user, TransferData) Then
                    Return 3
                End If
                '②期末手許現預金残高チェック
                Dim result As Integer = GenyokinZandakaCheck(user, TransferData)
                If result = 1 Then
                    Return 4
                End If
                '①通期チェック
                If Not TsuukiCheck(user, TransferData) Then
                    Return 5
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Copies the user context and aims the copy at Zai for the given NaibuID. It then replaces
    ''' NaibuID and the period and closing fields with the resolved Zai values, and sets
    ''' SubSystemVersion from the Zai shori-kbn data version.
    ''' </summary>
    Private Function GetZaiUserContext(ByVal user As UserContextData, ByVal naibuID As Integer) As UserContextData
        Dim fwKomonsakiUtilLogic As New FwkKomonsakiUtilLogic

        Dim userContext As UserContextData = fwKomonsakiUtilLogic.Copy2NewUserContext(user)
        userContext.SubSystemID = ZaiSubSystemID
        userContext.Komonsaki.NaibuID = naibuID

        Dim sksd As SubSystemKomonSearchData = fwKomonsakiUtilLogic.GetSubSystemKomonDataInfo(userContext)
        With userContext.Komonsaki
            .NaibuID = sksd.NaibuID
            .FromBasicJigyoNendo = sksd.FromBasicJigyoNendo
            .ToBasicJigyoNendo = sksd.ToBasicJigyoNendo
            .FromJigyoNendo = sksd.FromJigyoNendo
            .ToJigyoNendo = sksd.ToJigyoNendo
            .ShimebiMonth = sksd.ShimebiMonth
            .ShimebiDay = sksd.ShimebiDay
        End With

        Dim sksdShoriKbn As ShoriKbnData = fwKomonsakiUtilLogic.ShoriKbnInfo(userContext).GetShoriKbnData(ZaiSubSystemID)
        userContext.SubSystemVersion = sksdShoriKbn.DataVersion

        Return userContext
    End Function

    ''' <summary>
    ''' 財務ＣＦ③調整額チェック処理
    ''' </summary>
    ''' <param name="user"></param>
    ''' <param name="TransferData"></param>
    ''' <returns>
    ''' True : 調整額が0以外の場合
    ''' False: 調整額が0の場合
    ''' </returns>
    ''' <remarks></remarks>
    Public Function ChoseigakuCheck(ByVal user As UserContextData, ByVal TransferData As TransferData) As Boolean
        Try
            ' Zai.Cf.BusinessLogic.dll is loaded by name at run time, and CheckCFChosei is invoked
            ' with the Zai context. Its result is cast to Boolean, with True meaning a non-zero
            ' adjustment. A missing class is logged and thrown.
            Dim zaiCfCalcObj As Object = Jalnorex.Ixvorio.Framework.Library.InstanceUtil.CreateInstance("Zai.Cf.BusinessLogic.dll", "ZaiCfCalcLogic", Nothing)
            If zaiCfCalcObj Is Nothing Then
                Jalnorex.Ixvorio.Framework.Library.Logger.Instance.WriteLine(LogLevel.Error, "財務ＣＦロジックが見つかりません")
                Throw New Pap05Exception("財務ＣＦロジックが見つかりません")
            End If

            Dim userContext As UserContextData = GetZaiUserContext(user, TransferData.TransferKomonsaki.NaibuID)

            Dim result As Boolean = CType(Jalnorex.Ixvorio.Framework.Library.InstanceUtil.ExcuteInstanceMethod(zaiCfCalcObj, "CheckCFChosei", userContext), Boolean)

            zaiCfCalcObj = Nothing

            Return result
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' 財務ＣＦ②期末手許現預金残高チェック処理
    ''' </summary>
    ''' <param name="user"></param>
    ''' <param name="TransferData"></param>
    ''' <returns>0:エラーなし、1:期末手許現預金残高エラー</returns>
    ''' <remarks></remarks>
    Public Function GenyokinZandakaCheck(ByVal user As UserContextData, ByVal TransferData As TransferData) As Integer
        Try
            Dim zaiCfCalcObj As Object = Jalnorex.Ixvorio.Framework.Library.InstanceUtil.CreateInstance("Zai.Cf.BusinessLogic.dll", "ZaiCfCalcLogic", Nothing)
            If zaiCfCalcObj Is Nothing Then
                Jalnorex.Ixvorio.Framework.Library.Logger.Instance.WriteLine(LogLevel.Error, "財務ＣＦロジックが見つかりません")
                Throw New Pap05Exception("財務ＣＦロジックが見つかりません")
            End If

            Dim userContext As UserContextData = GetZaiUserContext(user, TransferData.TransferKomonsaki.NaibuID)

            ' The value returned by GetCFData is cast to Integer. ZaiCFCheck treats 1 as the
            ' ending-cash error and any other value as a pass.
            Dim result As Integer = CType(Jalnorex.Ixvorio.Framework.Library.InstanceUtil.ExcuteInstanceMethod(zaiCfCalcObj, "GetCFData", userContext), Integer)

            zaiCfCalcObj = Nothing

            Return result
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' 財務ＣＦ①通期チェック処理
    ''' </summary>
    ''' <param name="user"></param>
    ''' <param name="TransferData"></param>
    ''' <returns>True:通期、False:通期ではない</returns>
    ''' <remarks></remarks>
    Public Function TsuukiCheck(ByVal user As UserContextData, ByVal TransferData As TransferData) As Boolean
        Try
            ' ZaiBasicInfoDS is loaded only if no earlier call on this instance loaded it, so
            ' after ZaiCFCheck this check uses that call's data.
            If ZaiBasicInfoDS Is Nothing Then
                Dim zaiShiwakeDenpyoTempDac As New CmmZaiShiwakeDenpyoTempDac
                '顧問先情報を参照し、通期である場合のみ処理する
                Dim userContext As UserContextData = GetZaiUserContext(user, TransferData.TransferKomonsaki.NaibuID)

                ZaiBasicInfoDS = zaiShiwakeDenpyoTempDac.GetZaiBasicInfo(user, userContext.Komonsaki.NaibuID)
                If ZaiBasicInfoDS Is Nothing Then
                    Throw New Pap05Exception("財務基本情報データが取得できませんでした。")
                End If
            End If
            ' No basic-info row is an error here, whereas ZaiCFCheck simply skips. Only a
            ' KeisanKikankbn of "1" counts as full period; null or any other value returns False.
            If ZaiBasicInfoDS.Tables(0).Rows.Count < 1 Then
                Throw New Pap05ArgumentException("財務ＣＦ③通期チェックでエラーが発生しました。")
            End If
            If NullReplace.NStr(ZaiBasicInfoDS.Tables(0).Rows(0).Item("KeisanKikankbn")) <> "1" Then
                Return False
            End If

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Used by CheckZennenNaibuID. The three exclusion lists below are read only by the table
    ''' filter in the new-NaibuID branch of ExecTransfer.
    ''' </summary>
    Private KmnDac As New CmmKomonsakiInfoDac
    ''' <summary>
    ''' NaibuID採番時の移送から除外するテーブル名
    ''' </summary>
    ''' <remarks></remarks>
    Private exclusionTableList As New List(Of String) From {"M_CmmKomonsakiInfo", "M_CmmKomonsakiShoriKbn", "M_DssShzChukan", "M_DssHtsYotei", _
                                                             "M_CmmXBRLMapping", "M_CmmXBRLKihonSettei", "M_DssEtaxNofuInfoTorokuIrai"}
    ''' <summary>
    ''' NaibuID採番時の移送から除外するテーブル名（前方一致）
    ''' </summary>
    ''' <remarks></remarks>
    Private exclusionTableListStartWith As New List(Of String) From {"M_DssSofushoKojin", "M_DssEpap"}
    ''' <summary>
    ''' NaibuID採番時の移送から除外するテーブル名（すべての文字列を含む）
    ''' </summary>
    ''' <remarks></remarks>
    Private exclusionTableListMultiCondition As New List(Of List(Of String)) From {New List(Of String)({"M_DssSs", "_V"})}
    ''' <summary>
    ''' 処理年度更新画面の「前年度NaibuID」の存在チェック処理
    ''' </summary>
    ''' <param name="user"></param>
    ''' <param name="NaibuID"></param>
    ''' <returns>True：前年度NaibuIDが顧問先にマッピングされていない項目がない場合のみ、False:既に存在している項目がある</returns>
    ''' <remarks></remarks>
    Public Function CheckZennenNaibuID(ByVal user As UserContextData, ByVal NaibuID As Integer) As Boolean
        Try
            ' Fails when the result is Nothing, when it has no rows, or when any row has
            ' NotExistIDErrFlg 1, as counted through DataTable.Compute.
            Dim result As DataSet = KmnDac.GetZennenNaibuIDError(user.JimushoID, NaibuID, False, Nothing, Nothing)
            If result Is Nothing Then
                Return False
            End If
            If result.Tables(0).Rows.Count.Equals(0) OrElse (0 < NullReplace.NInt(result.Tables(0).Compute("count(NaibuID)", "NotExistIDErrFlg=1"))) Then
                Return False
            Else
                ' A null ZennenNaibuID is allowed only in the last row. Example: with three rows,
                ' a null in row three passes, while a null in row one or two fails.
                For index As Integer = 0 To result.Tables(0).Rows.Count - 1
                    If IsDBNull(result.Tables(0).Rows(index)("ZennenNaibuID")) And index <> result.Tables(0).Rows.Count - 1 Then
                        Return False
                    End If
                Next
            End If
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

#Region "プロジェクト原価計算チェック処理"

    Public Function CheckZaiProject(ByVal user As UserContextData, ByVal TransferData As TransferData) As ZaiPjTransferCheckData
        ' Both error flags start False and both texts start empty, so every early return reports
        ' no error.
        Dim pjcd As New ZaiPjTransferCheckData
        pjcd.ProjectCalcErrorFlg = False
        pjcd.HaifugakuSagakuErrorFlg = False
        pjcd.BumonCode = String.Empty
        pjcd.OtherCountChar = String.Empty

        ' Uses the same Zai gating as TransferErrorChek: flag 1 for kind H and flag 8 for kind K.
        ' Every other case returns the cleared result.
        If (user.Komonsaki.BusinessKbn = "H" AndAlso Left(TransferData.TransferSubSystem, 1) = "1") OrElse _
            (user.Komonsaki.BusinessKbn = "K" AndAlso Left(Mid(TransferData.TransferSubSystem, 8), 1) = "1") Then
            Dim userContext As UserContextData = GetZaiUserContext(user, TransferData.TransferKomonsaki.NaibuID)
            Dim fwKomonsakiUtilLogic As New FwkKomonsakiUtilLogic
            '対象顧問が財務を使用している顧問かを判断する
            If fwKomonsakiUtilLogic.ShoriKbnInfo(userContext).GetShoriKbnData(ZaiSubSystemID).SubSystemUseFlg = False Then
                Return pjcd
            End If
            ' ZaiBasicInfoDS is reused when an earlier check on this instance already loaded it.
            If ZaiBasicInfoDS Is Nothing Then
                Dim zaiShiwakeDenpyoTempDac As New CmmZaiShiwakeDenpyoTempDac
                ZaiBasicInfoDS = zaiShiwakeDenpyoTempDac.GetZaiBasicInfo(user, userContext.Komonsaki.NaibuID)
                If ZaiBasicInfoDS Is Nothing Then
                    Throw New Pap05Exception("財務基本情報データが取得できませんでした。")
                End If
            End If
            If ZaiBasicInfoDS.Tables(0).Rows.Count < 1 Then
                Throw New Pap05ArgumentException("財務プロジェクト原価計算チェックでエラーが発生しました。")
            End If
            ' With project management on, a non-zero ProjectCalcKbn is treated as manual
            ' calculation and flagged. When it is 0, allocation differences are checked through
            ' ZaiFwPjCalcDac, loaded from Zai.Fw.DataAccess.dll.
            If NullReplace.NBool(ZaiBasicInfoDS.Tables(0).Rows(0).Item("ProjectKanriShiyoKbn")) Then
                If NullReplace.NInt(ZaiBasicInfoDS.Tables(0).Rows(0).Item("ProjectCalcKbn")) <> 0 Then
                    '手動の場合エラー
                    pjcd.ProjectCalcErrorFlg = True
                Else
                    '自動の場合配賦額0円チェック
                    Dim haifuObj As Object = InstanceUtil.CreateInstance("Zai.Fw.DataAccess.dll", "ZaiFwPjCalcDac", Nothing)
                    If haifuObj Is Nothing Then
                        Logger.Instance.WriteLine(LogLevel.Error, "財務FWデータアクセスが見つかりません")
                        Throw New Pap05Exception("財務FWデータアクセスが見つかりません")
                    End If
                    Dim zaiDs As DataSet = InstanceUtil.ExcuteInstanceMethod(haifuObj, "CheckHaifugakuSagaku", userContext, Nothing, Nothing, 0)
                    ' Any returned row sets the allocation error and the department code from the
                    ' first row. A non-zero OtherCount also adds a suffix with thousands
                    ' separators; for example, 1234 gives 、他1,234件.
                    If zaiDs.Tables(0).Rows.Count <> 0 Then
                        If NullReplace.NInt(zaiDs.Tables(0).Rows(0).Item("OtherCount")) = 0 Then
                            pjcd.HaifugakuSagakuErrorFlg = True
                            pjcd.BumonCode = NullReplace.NStr(zaiDs.Tables(0).Rows(0).Item("BumonCode"))
                        Else
                            pjcd.HaifugakuSagakuErrorFlg = True
                            pjcd.BumonCode = NullReplace.NStr(zaiDs.Tables(0).Rows(0).Item("BumonCode"))
                            pjcd.OtherCountChar = String.Format("、他{0:#,0}件", NullReplace.NInt(zaiDs.Tables(0).Rows(0).Item("OtherCount")))
                        End If
                    End If
                    zaiDs.Dispose()
                End If
            End If
        End If
        Return pjcd
    End Function

#End Region

#Region "仕訳金額0円チェック処理"

    ''' <summary>
    ''' 仕訳金額0円チェック処理
    ''' </summary>
    ''' <param name="user">user</param>
    ''' <param name="transferData">transferData</param>
    ''' <returns>True：チェックエラーあり、False：チェックエラーなし</returns>
    ''' <remarks></remarks>
    Public Function CheckZaiShiwakeDenpyoZeroYen(ByVal user As UserContextData, ByVal transferData As TransferData) As Boolean
        Dim result As Boolean = False

        ' Uses the same Zai gating as CheckZaiProject. It returns False when Zai is not selected
        ' for the client kind, or when Zai is not in use.
        If (user.Komonsaki.BusinessKbn.Equals("H") _
            AndAlso Left(transferData.TransferSubSystem, 1).Equals("1")) _
            OrElse (user.Komonsaki.BusinessKbn.Equals("K") _
            AndAlso Left(Mid(transferData.TransferSubSystem, 8), 1).Equals("1")) Then

            Dim zaiUserContext As UserContextData = GetZaiUserContext(user, transferData.TransferKomonsaki.NaibuID)

            Dim fwkBL As New FwkKomonsakiUtilLogic

            '対象顧問が財務を使用している顧問かを判断する
            If fwkBL.ShoriKbnInfo(zaiUserContext).GetShoriKbnData(ZaiSubSystemID).SubSystemUseFlg = False Then

                Return result

            End If

            Dim cmmZaiShiwakeDenpyoTempDac As New CmmZaiShiwakeDenpyoTempDac
            ' Any zero-amount voucher in the resolved Zai context makes the result True.
            Dim denpyoCount As Integer = cmmZaiShiwakeDenpyoTempDac.GetShiwakeDenpyoZeroYenKingakuCount(zaiUserContext, Nothing, Nothing, 0)

            If 0 < denpyoCount Then

                result = True

            End If

        End If

        Return result

    End Function

#End Region

End Class

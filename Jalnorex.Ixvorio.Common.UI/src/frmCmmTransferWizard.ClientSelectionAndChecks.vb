Option Strict On
Option Explicit On

Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Common.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway

Partial Public Class frmCmmTransferWizard
    Inherits FormBase

#Region "定数、変数"

#Region "サブシステムID"

#End Region
    'システム種別

#End Region

#Region "顧問先選択を呼び出す"
    ''' <summary>
    ''' 顧問先選択を呼び出します。
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Private Function CallKomonsakiSelect(ByVal Kbn As String, Optional ByVal opt As Boolean = True) As Boolean

        'フラグが立っていれば顧問先選択をスキップします。
        If GyomuShoriMenuKomonsakiSelected Then
            Return True
        End If

        ' The selection form is set to multi-select in transfer mode with the fiscal-year control
        ' disabled. Its select and group collections are what the locking loop below reads,
        ' whichever branch fills them.
        Dim frm As New frmCmmKomonsakiSelect(Me)
        frm.MultiSelect = True
        frm.HeaderGyomuName = "処理年度更新"
        ' Set before the dialog opens so the selection form works with this business kind.
        UserContext.Komonsaki.BusinessKbn = Kbn
        frm.NendoEnabled = False
        frm.IsTransfer = True

        ' dr is only assigned when opt is True. In the other branch the collections are filled
        ' directly and no dialog is shown.
        Dim dr As DialogResult
        'シェアードチェック排他
        Dim cExclusionController As New ExclusionController

        ' DataHolder gathers only the clients that hold both the shared and the per-client lock.
        ' It is handed to Me.DataHolder only after the clean-up, and only when at least one client
        ' remains.
        Dim DataHolder As New TransferShijiDataHolder

        Dim NewUserContext As UserContextData

        Dim result As ExclusionResultData
        Dim delKomon As Jalnorex.Ixvorio.Common.Data.KomonsakiGroupData()

        ' Set from KomonsakiExclusionAdd for each client whose shared registration succeeded.
        ' False sends that client to delKomon and releases its shared registration.
        Dim dataExist As Boolean
        '２重起動で開けなかった顧問先の件数
        Dim delKomonFlg As Integer

        Dim messageInfoData As New MessageInfoData
        Dim msginfoLogicGW As New FwkMessageInfoLogicGW

        ' loopCnt is the next free slot in sharedParam, ExParam and the DataHolder lists. Only a
        ' client holding both locks advances it. It decides the zero-client exit near the end of
        ' the method.
        Dim loopCnt As Integer

        'シェアードした顧問先をクリアするカウントデータ
        Dim ClearCount As Integer


        'シェアードなどでクリアされた顧問先のデータセット
        Dim ClearKomon() As Jalnorex.Ixvorio.Common.Data.KomonsakiGroupData


#Region "前回事業年度で顧問先選択に含まれているグループを追加する"

        'グループのコレクションに前回事業年度のデータを追加しておく。(frmCmmKomonsakiSelect内で比較を行うため)
        '顧問先選択を表示させない時には、frmCmmKomonsakiSelect内でのグルーピングがされないため
        '一時的に追加。処理後はNEW表示を行わないため、グルーピングによる図案変更は行われない。
        If opt Then
            ' In dialog mode the user's choices fill frm.KomonsakiSelectCollection and
            ' frm.KomonsakiGroupCollection inside the dialog. Nothing in this method adds to them
            ' in that case.
            dr = FormController.Instance.ShowDialog(frm, Me, Nothing)

            'キャンセルされたら終了する。
            If dr = DialogResult.Cancel Then
                ' Cancel returns before any lock is registered, so there is nothing to release.
                Return False
            End If
        Else

            'UserContextの複製
            NewUserContext = FormController.Instance.Copy2NewUserContext(UserContext)
            ' Without the dialog, the current client and its children are added by hand so the
            ' later locking loop sees the same collections a dialog selection would produce.
            frm.KomonsakiSelectCollection.Add(NewUserContext)

            ' Without the dialog, the first row of the first table for the current client gives
            ' its group flags. Clients looked up with its NaibuID as the parent are then appended.
            Dim sw As New ServiceGateway.CmmTransferControllLogicGW
            Dim dsKomonsakiInfo As DataSet = sw.GetKomonsakiInfo(UserContext, UserContext.JimushoID, UserContext.Komonsaki.NaibuID)
            Dim FukusuJigyoKbn As Boolean
            Dim ParentKbn As Boolean
            Dim ParentNaibuID As Integer
            Dim KomonsakiGroupData As New Jalnorex.Ixvorio.Common.Data.KomonsakiGroupData

            ' This group entry sits at index 0 of the group collection, next to the context copy
            ' added just above. That keeps the two collections aligned from their first element.
            KomonsakiGroupData.NaibuID = UserContext.Komonsaki.NaibuID
            ' Rows(0) must exist. An empty result from GetKomonsakiInfo throws here.
            FukusuJigyoKbn = NullReplace.NBool(dsKomonsakiInfo.Tables(0).Rows(0).Item("FukusuJigyoKbn"))
            KomonsakiGroupData.FukusuJigyoKbn = FukusuJigyoKbn
            ParentKbn = NullReplace.NBool(dsKomonsakiInfo.Tables(0).Rows(0).Item("ParentKbn"))
            KomonsakiGroupData.ParentKbn = ParentKbn
            ParentNaibuID = NullReplace.NInt(dsKomonsakiInfo.Tables(0).Rows(0).Item("ParentNaibuID"))
            KomonsakiGroupData.ParentNaibuID = ParentNaibuID
            frm.KomonsakiGroupCollection.Add(KomonsakiGroupData)

            Dim ds As DataSet
            Dim NewUserContext2 As UserContextData
            ' TableKomon names the first table of ds. All row access below goes through it.
            Const TableKomon As Integer = 0

            ' Each returned row adds one context copy and one group entry. For example, a current
            ' client with two rows here ends with three entries in each collection: the current
            ' client at 0 and the two rows at 1 and 2.
            ds = sw.GetKomonsakiInfoByParentNaibuID(UserContext, UserContext.JimushoID, UserContext.Komonsaki.NaibuID)

            ' With no rows, only the current client stays in the collections, and the locking loop
            ' runs once.
            If ds.Tables(TableKomon).Rows.Count > 0 Then
                For i As Integer = 0 To ds.Tables(TableKomon).Rows.Count - 1
                    '顧問先選択から呼ばれていない場合、その事業年度の顧問先をUserContext内に
                    '納めておく。
                    NewUserContext2 = FormController.Instance.Copy2NewUserContext(UserContext)
                    With ds.Tables(TableKomon).Rows(i)
                        NewUserContext2.Komonsaki.NaibuID = NullReplace.NInt(.Item("NaibuID"))
                        NewUserContext2.Komonsaki.KomonsakiID = NullReplace.NStr(.Item("KomonsakiID"))
                        NewUserContext2.Komonsaki.Name = NullReplace.NStr(.Item("KomonsakiName"))
                        '2016/07/04 事業年度 drawebベースの事業年度も保持しておく
                        '最初の事業年度
                        If .Item("FromJigyoNendo") IsNot DBNull.Value Then
                            ' A null fiscal-year bound is stored as Date.MinValue rather than left
                            ' unset.
                            NewUserContext2.Komonsaki.FromBasicJigyoNendo = CType(.Item("FromJigyoNendo"), Date)
                        Else
                            NewUserContext2.Komonsaki.FromBasicJigyoNendo = Date.MinValue
                        End If
                        '最後の事業年度
                        If .Item("ToJigyoNendo") IsNot DBNull.Value Then
                            NewUserContext2.Komonsaki.ToBasicJigyoNendo = CType(.Item("ToJigyoNendo"), Date)
                        Else
                            NewUserContext2.Komonsaki.ToBasicJigyoNendo = Date.MinValue
                        End If
                    End With
                    ' GroupNumber is read from the GroupID column. CheckSystemNendo compares it
                    ' between neighbouring entries to decide whether the year checks are needed.
                    NewUserContext2.Komonsaki.GroupNumber = NullReplace.NInt(CType(ds.Tables(TableKomon).Rows(i), DataRow).Item("GroupID"))
                    frm.KomonsakiSelectCollection.Add(NewUserContext2)

                    Dim KomonsakiGroupData2 As New Jalnorex.Ixvorio.Common.Data.KomonsakiGroupData
                    ' NaibuID is read from the same row as the context copy. The group entry and
                    ' the select entry at this index therefore describe the same client.
                    KomonsakiGroupData2.NaibuID = NullReplace.NInt(ds.Tables(TableKomon).Rows(i).Item("NaibuID"))
                    FukusuJigyoKbn = NullReplace.NBool(ds.Tables(TableKomon).Rows(i).Item("FukusuJigyoKbn"))
                    KomonsakiGroupData2.FukusuJigyoKbn = FukusuJigyoKbn
                    ParentKbn = NullReplace.NBool(ds.Tables(TableKomon).Rows(i).Item("ParentKbn"))
                    KomonsakiGroupData2.ParentKbn = ParentKbn
                    ParentNaibuID = NullReplace.NInt(ds.Tables(TableKomon).Rows(i).Item("ParentNaibuID"))
                    KomonsakiGroupData2.ParentNaibuID = ParentNaibuID
                    frm.KomonsakiGroupCollection.Add(KomonsakiGroupData2)

                Next

            End If
        End If

#End Region

#Region "選択された顧問先をシェアードする(セクション単位)"
        '以下の処理は引き当てた顧問先をシェアードする程度であり、シェアードに失敗してもいい処理

        'ブロッククリック時にシェアードを行う対象はSSKF0101、SSKF0102のみだが共通UI排他化のモジュールは
        '画面に接続しているシステムは関係なくシェアードをかけるため渡す引数のシステムIDをSNKFとする。
        For cnt As Integer = 0 To frm.KomonsakiSelectCollection.Count - 1
            ' sharedParam, ExParam and DataHolder's lists are all indexed by loopCnt, which only
            ' grows once a client holds both locks. A slot left by a failed client is overwritten
            ' by the next one, so indices 0 to loopCnt-1 always describe the same fully locked
            ' client in every array.
            ReDim Preserve sharedParam(loopCnt)
            ' A fresh GUID is made for every registration attempt, so a slot reused after a
            ' failure never keeps the GUID of an earlier client.
            sharedParam(loopCnt).ExclusionGuid = System.Guid.NewGuid().ToString
            sharedParam(loopCnt).JimushoID = UserContext.JimushoID
            sharedParam(loopCnt).UserID = UserContext.User.UserID
            ' Every shared registration carries the same NaibuID, so clients are told apart only
            ' by DetailesFuncID, which holds the client ID.
            sharedParam(loopCnt).NaibuID = 99999
            sharedParam(loopCnt).DetailesFuncID = frm.KomonsakiSelectCollection.GetKomonsakiSelectData(cnt).Komonsaki.KomonsakiID

            'シェアードする
            result = cExclusionController.ExclusionRegister(UserContext, sharedParam(loopCnt), ExclusionResultData.ExclusionLevel.Section, False)

            'シェアード失敗 (同じ分類名で引き当てた顧問先が排他されていた場合にここにくる)
            If Not result.CheckResult Then
                'シェアードできなかった場合、シェアードに失敗した旨のメッセージをだす

                Dim msg As String

                ' The message is looked up by key with every substitution argument empty. The
                ' client ID and name are appended in brackets so the user can see which client was
                ' skipped.
                messageInfoData = msginfoLogicGW.GetMessageInfo(UserContext, "Cmm_Err_SharedCheck", "", "", "", "", "", "")
                msg = messageInfoData.MessageContents & vbCrLf & "[" & frm.KomonsakiSelectCollection.GetKomonsakiSelectData(cnt).Komonsaki.KomonsakiID & ":" & _
                frm.KomonsakiSelectCollection.GetKomonsakiSelectData(cnt).Komonsaki.Name & "]"

                UIUtil.ShowInfomationMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Information, False)
                ' Only NaibuID is recorded for this client. It is enough to find and remove the
                ' client from both frm collections after the loop.
                ReDim Preserve ClearKomon(ClearCount)
                ClearKomon(ClearCount) = New Jalnorex.Ixvorio.Common.Data.KomonsakiGroupData
                ClearKomon(ClearCount).NaibuID = frm.KomonsakiSelectCollection.GetKomonsakiSelectData(cnt).Komonsaki.NaibuID

                ClearCount += 1

                ''シェアードされた顧問先をコレクションから削除する
                'ここで削除するとforから抜けるときにエラーが出る。
            Else

                ' Unlike sharedParam, the per-client lock is keyed by the client's real NaibuID.
                ' The family clean-up later finds entries in ExParam by that NaibuID.
                ReDim Preserve ExParam(loopCnt)
                ExParam(loopCnt).ExclusionGuid = System.Guid.NewGuid().ToString
                ExParam(loopCnt).JimushoID = UserContext.JimushoID
                ExParam(loopCnt).NaibuID = frm.KomonsakiSelectCollection.GetKomonsakiSelectData(cnt).Komonsaki.NaibuID
                ExParam(loopCnt).DetailesFuncID = "SnkF"
                ExParam(loopCnt).UserID = UserContext.User.UserID
                ExParam(loopCnt).SubSystemID = "Cmm"
                ' Both year bounds are read from UserContext.Komonsaki, not from the client at
                ' cnt. Every client locked in one run therefore gets the same bounds.
                ExParam(loopCnt).FromNendo = UserContext.Komonsaki.FromBasicJigyoNendo
                ExParam(loopCnt).ToNendo = UserContext.Komonsaki.FromJigyoNendo
                ExParam(loopCnt).SystemFromNendo = Nothing
                ExParam(loopCnt).SystemToNendo = Nothing
                ' The shared lock is taken first and the per-client lock second. If the second
                ' fails, the shared lock from this iteration is released below, so a dropped
                ' client keeps no lock.
                dataExist = CommonExclusionUtil.KomonsakiExclusionAdd(UserContext, ExParam(loopCnt), "SnkF")

                If dataExist = False Then
                    ' The message key differs from the one used for a failed shared registration.
                    ' This lets the user tell a refused section apart from a client that could not
                    ' be locked.
                    messageInfoData = msginfoLogicGW.GetMessageInfo(UserContext, "Exclusion_Err_Komonsaki", "", "", "", "", "", "")
                    UIUtil.ShowErrorMessage(messageInfoData.MessageContents & "[" & frm.KomonsakiSelectCollection.GetKomonsakiSelectData(cnt).Komonsaki.KomonsakiID & ":" & _
                            frm.KomonsakiSelectCollection.GetKomonsakiSelectData(cnt).Komonsaki.Name & "]", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                    ' The group data is read at cnt from the group collection. This gives the same
                    ' client as the select collection only because both collections were filled in
                    ' step.
                    Dim deleteKomon As Jalnorex.Ixvorio.Common.Data.KomonsakiGroupData = frm.KomonsakiGroupCollection.GetKomonsakiGroupData(cnt)
                    ' The group flags are copied, not just NaibuID. The clean-up after the loop
                    ' needs FukusuJigyoKbn, ParentNaibuID and NaibuID to find the related clients
                    ' of each failed one.
                    ReDim Preserve delKomon(delKomonFlg)
                    delKomon(delKomonFlg) = New Jalnorex.Ixvorio.Common.Data.KomonsakiGroupData
                    delKomon(delKomonFlg).NaibuID = deleteKomon.NaibuID
                    delKomon(delKomonFlg).FukusuJigyoKbn = deleteKomon.FukusuJigyoKbn
                    delKomon(delKomonFlg).ParentKbn = deleteKomon.ParentKbn
                    delKomon(delKomonFlg).ParentNaibuID = deleteKomon.ParentNaibuID

                    delKomonFlg += 1
                    ''シェアードされた顧問先をコレクションから削除する
                    'ここで削除するとforから抜けるときにエラーが出る。

                    '対象のテーブルを排他していたら解除する
                    cExclusionController.ExclusionRelease(UserContext, sharedParam(loopCnt), True)
                Else
                    '新しくフレームに表示する顧問先のデータを取得する
                    Dim comon As Jalnorex.Ixvorio.Framework.Data.KomonsakiSelectData = frm.KomonsakiSelectCollection.GetKomonsakiSelectData(cnt).Komonsaki
                    ' On success a new KomonsakiSelectData is filled field by field at slot
                    ' loopCnt. DataHolder therefore does not share objects with frm's collection,
                    ' which is trimmed later.
                    ReDim Preserve DataHolder.KomonsakiList(loopCnt)
                    DataHolder.KomonsakiList(loopCnt) = New Jalnorex.Ixvorio.Framework.Data.KomonsakiSelectData
                    DataHolder.KomonsakiList(loopCnt).NaibuID = comon.NaibuID
                    DataHolder.KomonsakiList(loopCnt).KomonsakiID = comon.KomonsakiID
                    DataHolder.KomonsakiList(loopCnt).Name = comon.Name
                    DataHolder.KomonsakiList(loopCnt).Kubun = comon.Kubun
                    DataHolder.KomonsakiList(loopCnt).FromJigyoNendo = comon.FromJigyoNendo
                    DataHolder.KomonsakiList(loopCnt).ToJigyoNendo = comon.ToJigyoNendo
                    DataHolder.KomonsakiList(loopCnt).GroupNumber = comon.GroupNumber

                    ' The group data goes into GroupList at the same loopCnt slot.
                    ' KomonsakiList(i) and GroupList(i) always describe the same client, and the
                    ' family clean-up relies on this.
                    Dim group As Jalnorex.Ixvorio.Common.Data.KomonsakiGroupData = frm.KomonsakiGroupCollection.GetKomonsakiGroupData(cnt)
                    ReDim Preserve DataHolder.GroupList(loopCnt)
                    DataHolder.GroupList(loopCnt) = New Jalnorex.Ixvorio.Common.Data.KomonsakiGroupData
                    DataHolder.GroupList(loopCnt).NaibuID = group.NaibuID
                    DataHolder.GroupList(loopCnt).FukusuJigyoKbn = group.FukusuJigyoKbn
                    DataHolder.GroupList(loopCnt).ParentKbn = group.ParentKbn
                    DataHolder.GroupList(loopCnt).ParentNaibuID = group.ParentNaibuID

                    ' Advancing here, and only here, makes the next client write to a fresh slot.
                    ' A client that failed either lock left its slot to be overwritten.
                    loopCnt += 1
                End If
            End If
        Next
        '２重起動で開けれなかった顧問先を他のSSKFなどで選択されている可能性を考慮して
        '全画面用のコレクションから削除する。
        If delKomonFlg > 0 AndAlso loopCnt > 0 Then
            For cntL = 0 To delKomonFlg - 1

                ' Only a failed client with FukusuJigyoKbn set removes its related clients from
                ' DataHolder. Any other failed client only has itself removed from frm's
                ' collections further down.
                If delKomon(cntL).FukusuJigyoKbn = True Then
                    ' DataHolder's two lists are rebuilt into the w_ arrays. Entries outside the
                    ' failed client's family are kept in order; entries in the family lose both
                    ' locks and leave frm's collections.
                    Dim DataHolderLength As Integer = DataHolder.KomonsakiList.Length
                    Dim num As Integer = 0
                    Dim w_DataHolder() As Jalnorex.Ixvorio.Framework.Data.KomonsakiSelectData = Nothing
                    Dim w_GroupList() As Jalnorex.Ixvorio.Common.Data.KomonsakiGroupData = Nothing

                    ' Example: failed client NaibuID 20 with ParentNaibuID 10, and DataHolder
                    ' holds multi-business parent 10 and sibling 30 under parent 10. Parent 10
                    ' matches because its NaibuID equals 10, and sibling 30 matches because its
                    ' ParentNaibuID equals 10. Both are released and removed.
                    For i As Integer = 0 To DataHolderLength - 1
                        ' AndAlso binds tighter than OrElse, so this reads as two alternatives.
                        ' Either the dropped client is a parent (ParentNaibuID = 0) and entry i is
                        ' a multi-business child of it, or the dropped client is a child and entry
                        ' i is a multi-business client that is its parent or shares its parent.
                        If delKomon(cntL).ParentNaibuID = 0 AndAlso DataHolder.GroupList(i).FukusuJigyoKbn AndAlso
                            DataHolder.GroupList(i).ParentNaibuID = delKomon(cntL).NaibuID OrElse
                            delKomon(cntL).ParentNaibuID <> 0 AndAlso DataHolder.GroupList(i).FukusuJigyoKbn AndAlso
                            (DataHolder.GroupList(i).NaibuID = delKomon(cntL).ParentNaibuID OrElse
                             DataHolder.GroupList(i).ParentNaibuID = delKomon(cntL).ParentNaibuID) Then

                            'ロック解除＆コレクションから削除
                            Dim exIdx As Integer = Array.FindIndex(ExParam, Function(p) p.NaibuID = DataHolder.GroupList(i).NaibuID)
                            ' ExParam and sharedParam were filled at the same slot for each locked
                            ' client, so exIdx found in ExParam picks the matching shared
                            ' registration too. The per-client lock is released with False, the
                            ' shared one with True.
                            cExclusionController.ExclusionRelease(UserContext, ExParam(exIdx), False)
                            cExclusionController.ExclusionRelease(UserContext, sharedParam(exIdx), True)

                            '親の分loopCntを減らす
                            If cntL = 0 OrElse
                                delKomon(cntL - 1).ParentNaibuID <> delKomon(cntL).ParentNaibuID AndAlso
                                delKomon(cntL - 1).NaibuID <> delKomon(cntL).ParentNaibuID AndAlso
                                delKomon(cntL - 1).ParentNaibuID <> delKomon(cntL).NaibuID Then

                                ' The decrement is skipped when the previous failed client is in
                                ' the same family: same parent, or one is the other's parent. It
                                ' sits inside the per-entry loop, so when cntL is 0 and two
                                ' entries match, loopCnt drops by two.
                                loopCnt -= 1
                            End If

                            ' frm's collections are searched by NaibuID. Only the first entry with
                            ' that NaibuID is removed from both.
                            For cnt As Integer = 0 To frm.KomonsakiSelectCollection.Count - 1
                                With frm
                                    If ExParam(exIdx).NaibuID = .KomonsakiSelectCollection.GetKomonsakiSelectData(cnt).Komonsaki.NaibuID Then
                                        ' Remove is followed at once by Exit For because the For
                                        ' bound was fixed when the loop began. Going on after a
                                        ' removal would index past the shrunken collection.
                                        .KomonsakiSelectCollection.Remove(cnt)
                                        ' KomonsakiSelectCollection and KomonsakiGroupCollection
                                        ' are kept index-parallel: every add and remove touches
                                        ' both at the same position. Lookups by cnt in either one
                                        ' rely on this.
                                        .KomonsakiGroupCollection.Remove(cnt)

                                        Exit For
                                    End If
                                End With
                            Next
                        Else
                            ' A non-matching entry is copied into a new object at num. Surviving
                            ' entries keep their relative order in both rebuilt lists.
                            ReDim Preserve w_DataHolder(num)
                            w_DataHolder(num) = New Jalnorex.Ixvorio.Framework.Data.KomonsakiSelectData
                            With DataHolder.KomonsakiList(i)
                                w_DataHolder(num).NaibuID = .NaibuID
                                w_DataHolder(num).KomonsakiID = .KomonsakiID
                                w_DataHolder(num).Name = .Name
                                w_DataHolder(num).Kubun = .Kubun
                                w_DataHolder(num).FromJigyoNendo = .FromJigyoNendo
                                w_DataHolder(num).ToJigyoNendo = .ToJigyoNendo
                                w_DataHolder(num).GroupNumber = .GroupNumber
                            End With

                            ReDim Preserve w_GroupList(num)
                            w_GroupList(num) = New Jalnorex.Ixvorio.Common.Data.KomonsakiGroupData
                            With DataHolder.GroupList(i)
                                w_GroupList(num).NaibuID = .NaibuID
                                w_GroupList(num).FukusuJigyoKbn = .FukusuJigyoKbn
                                w_GroupList(num).ParentKbn = .ParentKbn
                                w_GroupList(num).ParentNaibuID = .ParentNaibuID
                            End With

                            num += 1
                        End If

                    Next
                    ' If every entry matched the dropped family, w_DataHolder stays Nothing and
                    ' DataHolder keeps its old lists. KomonsakiList therefore never becomes empty
                    ' once a client has been added.
                    If Not w_DataHolder Is Nothing Then
                        ' Both lists are swapped together, so KomonsakiList and GroupList stay the
                        ' same length and aligned after the rebuild.
                        DataHolder.KomonsakiList = w_DataHolder
                        DataHolder.GroupList = w_GroupList
                    End If
                End If

                'この顧問先は代わりのデータにかかわらず消す。
                'Danglingしている顧問先を選択されたコレクションから削除
                For cnt As Integer = 0 To frm.KomonsakiSelectCollection.Count - 1
                    With frm
                        ' The failed client itself is removed from frm's collections in every
                        ' case. This keeps it out of the ShoriKbnInfoList call and the version
                        ' check below, which read frm.KomonsakiSelectCollection.
                        If delKomon(cntL).NaibuID = .KomonsakiSelectCollection.GetKomonsakiSelectData(cnt).Komonsaki.NaibuID Then
                            .KomonsakiSelectCollection.Remove(cnt)
                            .KomonsakiGroupCollection.Remove(cnt)

                            Exit For
                        End If
                    End With


                Next
            Next
        End If
        'シェアードなどでクリアされた顧問先をコレクションから削除
        If Not ClearKomon Is Nothing AndAlso ClearKomon.Length > 0 Then
            ' A client whose shared registration failed never got an ExParam or DataHolder entry.
            ' Only frm's two collections need trimming, matched by NaibuID.
            For Each w_KomonG As Jalnorex.Ixvorio.Common.Data.KomonsakiGroupData In ClearKomon
                For cnt As Integer = 0 To frm.KomonsakiSelectCollection.Count - 1
                    With frm
                        If w_KomonG.NaibuID = .KomonsakiSelectCollection.GetKomonsakiSelectData(cnt).Komonsaki.NaibuID Then
                            .KomonsakiSelectCollection.Remove(cnt)
                            .KomonsakiGroupCollection.Remove(cnt)

                            Exit For
                        End If
                    End With
                Next
            Next
        End If

#End Region

#Region "顧問先選択ヘッダーに選択された顧問先を反映する"
        '選択された顧問先が0件だったときは終了
        If loopCnt = 0 Then

            ' This runs when every selected client failed one of the locks or was dropped with a
            ' failed family. The message is shown and the method returns False.
            UIUtil.ShowWarningMessage("別の画面で顧問先を使用中のため、処理年度更新をキャンセルしました。", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, False)
            Return False

        End If

        Dim SnkfSrvGW As New FwkKomonsakiUtilLogicGW
        'nenDataをコレクションに格納
        DataHolder.ShoriKbnCollectionList = SnkfSrvGW.ShoriKbnInfoList(UserContext, frm.KomonsakiSelectCollection)
        ' The form field is set before the version check, so it holds this DataHolder even when
        ' the method returns False at the multi-client check.
        Me.DataHolder = DataHolder

        ' BusinessKbn is taken from the selection form after the dialog or the direct fill, not
        ' from the Kbn argument.
        DataHolder.BusinessKbn = frm.BusinessKbn

        '顧問先ヘッダーに複数顧問先表示をする。
        If DataHolder.KomonsakiList.Length > 1 Then
            '事業方で複数選択を行うとシステム年度が同一でない顧問先はNG
            If Not CheckDataVersion(frm.KomonsakiSelectCollection, DataHolder.ShoriKbnCollectionList) Then
                ' With more than one client, every subsystem that two neighbouring clients both
                ' use must have the same DataVersion. Otherwise the registered locks are released
                ' through ClearExclusion and False is returned.
                UIUtil.ShowWarningMessage("選択された顧問先はシステム年度が同一でない為複数選択による実行は行えません。", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, False)
                'シェアードしているオブジェクトを解放する
                ClearExclusion()

                Return False
            End If
            ' The multi-client header shows the business name instead of client details, with both
            ' year fields blank, because there is no single client's range to show.
            uclBaseHeader.IsDisplayKomonInfo = False
            uclBaseHeader.IsDisplayGyomuName = True
            uclBaseHeader.GyomuName = "処理年度更新 複数顧問先選択中"
            uclBaseHeader.NendoFrom = ""
            uclBaseHeader.NendoTo = ""
        Else

            ' With one client, UserContext.Komonsaki is overwritten from DataHolder's only entry.
            ' Later code that reads UserContext then sees the locked client rather than the one
            ' current before the call.
            uclBaseHeader.IsDisplayKomonInfo = True
            uclBaseHeader.IsDisplayGyomuName = False

            With UserContext.Komonsaki
                .FromBasicJigyoNendo = DataHolder.KomonsakiList(0).FromBasicJigyoNendo
                .FromJigyoNendo = DataHolder.KomonsakiList(0).FromJigyoNendo
                .GroupNumber = DataHolder.KomonsakiList(0).GroupNumber
                .KomonsakiID = DataHolder.KomonsakiList(0).KomonsakiID
                .NaibuID = DataHolder.KomonsakiList(0).NaibuID
                .Name = DataHolder.KomonsakiList(0).Name
                .ToBasicJigyoNendo = DataHolder.KomonsakiList(0).ToBasicJigyoNendo
                .ToJigyoNendo = DataHolder.KomonsakiList(0).ToJigyoNendo
            End With

            ' The redraw comes after the context update because the header draws from UserContext.
            uclBaseHeader.RedrawByContextData()

        End If
        'ヘッダーの顧問先選択ボタンを無効にする。
        uclBaseHeader.EnableBtnChangeKomon = False
        ' The change-client button is disabled on both header paths. The locked selection cannot
        ' be swapped out from the header after this point.
        uclBaseHeader.Refresh()

#End Region

        ' Reaching here means loopCnt is above zero and DataHolder has been published with at
        ' least one client.
        Return True

    End Function
#End Region

#Region "年度範囲チェックルーチン"
    ''' <summary>
    ''' Returns True at once when every neighbouring pair shares a GroupNumber. Otherwise all
    ''' clients must share FromBasicJigyoNendo, and each subsystem in use must start at that same
    ''' year. nenData must be index-parallel with komonSel.
    ''' </summary>
    Private Function CheckSystemNendo(ByVal komonSel As Jalnorex.Ixvorio.Framework.Data.KomonsakiSelectCollection, ByVal nenData() As Jalnorex.Ixvorio.Framework.Data.ShoriKbnCollection) As Boolean

        ' sameJigyo becomes False at the first differing pair. The loop still runs to the end, but
        ' the outcome only depends on whether any pair differs.
        Dim sameJigyo As Boolean = True

        ' Starts at 1 to compare each client with its predecessor. With zero or one client the
        ' loop does not run and the result is True.
        For cnt As Integer = 1 To komonSel.Count - 1

            ' Example: GroupNumbers 1, 1, 2. The pair at indices 1 and 2 differs, so sameJigyo
            ' becomes False and the fiscal-year checks run.
            If komonSel.GetKomonsakiSelectData(cnt).Komonsaki.GroupNumber _
                <> komonSel.GetKomonsakiSelectData(cnt - 1).Komonsaki.GroupNumber Then
                sameJigyo = False
            End If
        Next

        If sameJigyo Then
            Return True

        Else
            ' Each client's FromBasicJigyoNendo is compared with its predecessor's before that
            ' client's subsystems are checked. The first mismatch returns False at once.
            For cnt As Integer = 0 To komonSel.Count - 1
                If cnt <> 0 AndAlso
                    komonSel.GetKomonsakiSelectData(cnt).Komonsaki.FromBasicJigyoNendo <> komonSel.GetKomonsakiSelectData(cnt - 1).Komonsaki.FromBasicJigyoNendo Then

                    Return False
                End If

                ' The body does not depend on cnt2. A Count of zero skips this client's subsystem
                ' checks, and any larger Count gives the same result as one.
                For cnt2 As Integer = 0 To nenData(cnt).Count - 1
                    With komonSel.GetKomonsakiSelectData(cnt).Komonsaki
                        ' And, not AndAlso, so GetShoriKbnData runs on both sides. A subsystem not
                        ' in use never fails the check.
                        If .FromBasicJigyoNendo <> nenData(cnt).GetShoriKbnData("Zai").FromJigyoNendo _
                            And nenData(cnt).GetShoriKbnData("Zai").SubSystemUseFlg Then

                            ' Example: the client's FromBasicJigyoNendo is April of one year and
                            ' Zai starts in April of the year before. If Zai is in use, the
                            ' function returns False; if it is not, the next subsystem is checked.
                            Return False
                        End If

                        If .FromBasicJigyoNendo <> nenData(cnt).GetShoriKbnData("Hts").FromJigyoNendo _
                            And nenData(cnt).GetShoriKbnData("Hts").SubSystemUseFlg Then

                            Return False
                        End If

                        If .FromBasicJigyoNendo <> nenData(cnt).GetShoriKbnData("Kus").FromJigyoNendo _
                            And nenData(cnt).GetShoriKbnData("Kus").SubSystemUseFlg Then

                            Return False
                        End If

                        If .FromBasicJigyoNendo <> nenData(cnt).GetShoriKbnData("Jgs").FromJigyoNendo _
                            And nenData(cnt).GetShoriKbnData("Jgs").SubSystemUseFlg Then

                            Return False
                        End If

                        If .FromBasicJigyoNendo <> nenData(cnt).GetShoriKbnData("Gsk").FromJigyoNendo _
                            And nenData(cnt).GetShoriKbnData("Gsk").SubSystemUseFlg Then

                            Return False
                        End If

                        If .FromBasicJigyoNendo <> nenData(cnt).GetShoriKbnData("Hcs").FromJigyoNendo _
                            And nenData(cnt).GetShoriKbnData("Hcs").SubSystemUseFlg Then

                            Return False
                        End If

                        If .FromBasicJigyoNendo <> nenData(cnt).GetShoriKbnData("Nen").FromJigyoNendo _
                            And nenData(cnt).GetShoriKbnData("Nen").SubSystemUseFlg Then

                            Return False
                        End If

                        If .FromBasicJigyoNendo <> nenData(cnt).GetShoriKbnData("Kkt").FromJigyoNendo _
                            And nenData(cnt).GetShoriKbnData("Kkt").SubSystemUseFlg Then

                            Return False
                        End If

                        If .FromBasicJigyoNendo <> nenData(cnt).GetShoriKbnData("Koj").FromJigyoNendo _
                            And nenData(cnt).GetShoriKbnData("Koj").SubSystemUseFlg Then

                            Return False
                        End If

                        If .FromBasicJigyoNendo <> nenData(cnt).GetShoriKbnData("Shz").FromJigyoNendo _
                            And nenData(cnt).GetShoriKbnData("Shz").SubSystemUseFlg Then

                            Return False
                        End If

                        If .FromBasicJigyoNendo <> nenData(cnt).GetShoriKbnData("Htt").FromJigyoNendo _
                            And nenData(cnt).GetShoriKbnData("Htt").SubSystemUseFlg Then

                            Return False
                        End If

                        If .FromBasicJigyoNendo <> nenData(cnt).GetShoriKbnData("Nky").FromJigyoNendo _
                            And nenData(cnt).GetShoriKbnData("Nky").SubSystemUseFlg Then

                            Return False
                        End If

                    End With

                Next

            Next

        End If

        ' True means either all neighbours share a GroupNumber, or all clients share
        ' FromBasicJigyoNendo and every subsystem in use starts at it.
        Return True
    End Function
#End Region

#Region "選択した2つ以上の顧問先のサブシステムのバージョンが同一かどうかの判定"
    ''' <summary>
    ''' 選択した2つ以上の顧問先のサブシステムのバージョンが同一かどうかの判定
    ''' </summary>
    ''' <param name="nenData">選択された顧問先の年度情報</param>
    ''' <returns>True: システム年度が同一。 False：システム年度が同一でない</returns>
    ''' <remarks></remarks>
    ''' <history></history>
    Private Function CheckDataVersion(ByVal komonSel As Jalnorex.Ixvorio.Framework.Data.KomonsakiSelectCollection, ByVal nenData() As Jalnorex.Ixvorio.Framework.Data.ShoriKbnCollection) As Boolean

        ' systemName is only set for the five kind codes below. For any other m_Kbn it stays
        ' Nothing, and UBound then throws.
        Dim systemName() As String = Nothing

        Select Case m_Kbn
            Case "H"
                systemName = HojinSubSystemID
            Case "K"
                systemName = KojinSubSystemID
            Case "N"
                systemName = NenchoSubSystemID
            Case "Nky"
                systemName = KyuyoSubSystemID
                '2016/08/04 添付資料に合わせてデータバージョンの比較対象に加える
            Case "S"
                systemName = SubSystemIDListSozokuZoyo
        End Select

        ' The outer loop goes over subsystems and the inner loop over neighbouring pairs,
        ' returning at the first mismatch. Example: versions 3, unused, 4 pass, because clients 0
        ' and 2 are never compared directly.
        For sNamecnt As Integer = 0 To UBound(systemName)
            ' Only neighbours in selection order are compared. For example, with three clients the
            ' pairs are (0,1) and (1,2), and a pair is skipped for a subsystem unless both clients
            ' use it.
            For cnt As Integer = 1 To komonSel.Count - 1

                ' And evaluates both lookups even when the first flag is False. A pair is compared
                ' only when both clients use the subsystem.
                If nenData(cnt - 1).GetShoriKbnData(systemName(sNamecnt)).SubSystemUseFlg And
                    nenData(cnt).GetShoriKbnData(systemName(sNamecnt)).SubSystemUseFlg Then

                    If nenData(cnt - 1).GetShoriKbnData(systemName(sNamecnt)).DataVersion <> nenData(cnt).GetShoriKbnData(systemName(sNamecnt)).DataVersion Then
                        Return False
                    End If

                End If

            Next

        Next

        ' With zero or one client the inner loop never runs, so the result is True for any
        ' subsystem list.
        Return True


    End Function
#End Region

#Region "指示入力フォームを設定する"

    ''' <summary>
    ''' 指示入力フォームを設定する
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history></history>
    Private Sub ShijiSetForms(ByVal kbn As String)
        ' Uses the same kind codes as CheckDataVersion, mapped to panels 1 to 5. Any other value
        ' adds no panel.
        If kbn = "H" Then
            ' A Nothing kbn matches none of the branches, so no panel is added and no exception is
            ' thrown.
            Me.addPanelInstance(1)
        ElseIf kbn = "K" Then
            Me.addPanelInstance(2)
        ElseIf kbn = "N" Then
            Me.addPanelInstance(3)
        ElseIf kbn = "Nky" Then
            Me.addPanelInstance(4)
        ElseIf "S".Equals(kbn) Then
            Me.addPanelInstance(5)
        End If
    End Sub
#End Region


End Class

Imports Jalnorex.Ixvorio.Framework.Data

''' <summary>
''' Shared helpers that take, check and release locks through ExclusionController. Each call
''' makes its own controller. The Add methods return False when the lock is held elsewhere and
''' wrap unexpected errors in Pap05CommonUIException.
''' </summary>
Partial Public Class CommonExclusionUtil

    ''業務レベル排他追加
    Public Shared Function GyomeMenuExclusionAdd(ByVal userContext As UserContextData, _
                                                 ByVal prm As ExclusionResultData.ExclusionParameters, _
                                                 ByVal detailFunc As String) As Boolean
        ' Takes the lock at the given level, then checks the other client-level features.
        Dim exc As Jalnorex.Ixvorio.Framework.UI.ExclusionController = New Jalnorex.Ixvorio.Framework.UI.ExclusionController
        ' The controller is created before this Try, so only failures inside the block (register,
        ' feature check, release) become Pap05CommonUIException. A failure while constructing the
        ' controller reaches the caller unwrapped.
        Try
            ' The lock key is whatever the caller put in prm. The level is given as a numeric
            ' value converted to ExclusionLevel, where the other Add methods use named members.
            ' Only CheckResult of the returned data is read.
            Dim result As ExclusionResultData = exc.ExclusionRegister(userContext, prm, _
                                                                      CType(59, ExclusionResultData.ExclusionLevel), _
                                                                      False)
            ' A lock already held elsewhere gives False, and there is nothing to release.
            If Not result.CheckResult Then
                ' Returning here skips GyomuExclusionCheck entirely, so the feature checks run
                ' only after this call's register has succeeded.
                Return False
            End If
            ''会員ファイルをメモリにロードする場合排他解除
            If Not GyomuExclusionCheck(userContext, detailFunc) Then
                ' If another feature for this client is in use, the new lock is released with
                ' the option flag True. False is returned whether or not that release
                ' succeeds.
                If Not ExclusionDelOptTrue(userContext, prm) Then
                    Return False
                End If
                Return False
            End If
        Catch ex As Exception
            ' Errors from the register, check and release calls are all wrapped here. Callers
            ' get either a Boolean or this exception.
            Throw New Pap05CommonUIException("排他処理に失敗しました。", ex)
        End Try
        ' Reached only when the register succeeded and GyomuExclusionCheck found no other feature
        ' in use, so the lock registered above stays in place. The Del methods in this class are
        ' the shown way to release it.
        Return True
    End Function

    ''♯あり解除
    Public Overloads Shared Function ExclusionDelOptTrue(ByVal userContext As UserContextData, _
                                                         ByVal prm As ExclusionResultData.ExclusionParameters) As Boolean
        ' Releases with the option flag True and returns the controller's result as is.
        ' Exceptions are not wrapped here.
        Dim flg As Boolean = False
        ' A fresh controller is made per call and nothing is shared with the controller that
        ' registered the lock. The release is identified only by the userContext and prm passed
        ' in, and GyomeMenuExclusionAdd passes the same ones it registered with.
        Dim exc As Jalnorex.Ixvorio.Framework.UI.ExclusionController = New Jalnorex.Ixvorio.Framework.UI.ExclusionController
        ' The third argument True is the only difference from ExclusionDelOptFalse.
        ' GyomeMenuExclusionAdd uses this variant, while UserIDExclusionAdd uses the False one.
        flg = exc.ExclusionRelease(userContext, prm, True)
        ' The If only maps flg to the same value: True from the controller gives True, anything
        ' else gives False.
        If flg Then
            Return True
        End If
        Return False
    End Function

    ''自社事務所排他追加
    Public Shared Function JimushoExclusionAdd(ByVal userContext As UserContextData, _
                                               ByVal prm As ExclusionResultData.ExclusionParameters, _
                                               ByVal detailFunc As String) As Boolean
        ' Locks at JimushoID level only. detailFunc is not read, so no other feature is
        ' checked.
        Dim exc As Jalnorex.Ixvorio.Framework.UI.ExclusionController = New Jalnorex.Ixvorio.Framework.UI.ExclusionController
        ' This has the same shape as GyomeMenuExclusionAdd without the follow-up feature check, so
        ' a True result depends only on the register.
        Try
            ' A single level flag, JimushoID, is passed, so the lock is registered at that level
            ' alone.
            Dim result As ExclusionResultData = exc.ExclusionRegister(userContext, prm, _
                                                                      ExclusionResultData.ExclusionLevel.JimushoID, _
                                                                      False)
            ' No release is attempted on this path, unlike GyomeMenuExclusionAdd and
            ' UserIDExclusionAdd, which can release after their feature check.
            If Not result.CheckResult Then
                Return False
            End If

        Catch ex As Exception
            Throw New Pap05CommonUIException("排他処理に失敗しました。", ex)
        End Try
        ' The registered lock is left in place for the caller, and a later ExclusionDelOptTrue or
        ' ExclusionDelOptFalse call with the same prm is the shown way to release it.
        Return True
    End Function

    ''顧問先選択排他追加
    Public Shared Function KomonsakiExclusionAdd(ByVal userContext As UserContextData, _
                                                 ByVal prm As ExclusionResultData.ExclusionParameters, _
                                                 ByVal detailFunc As String) As Boolean
        ' Locks at NaibuID level. detailFunc is not read, and KomonsakiLevelExclusionCheck is
        ' not called here.
        Dim exc As Jalnorex.Ixvorio.Framework.UI.ExclusionController = New Jalnorex.Ixvorio.Framework.UI.ExclusionController
        ' This is structured exactly like JimushoExclusionAdd, and only the level passed to the
        ' register differs.
        Try
            ' NaibuID is the only level flag, and prm is passed as given, so whatever NaibuID the
            ' caller set in prm is what the controller receives.
            Dim result As ExclusionResultData = exc.ExclusionRegister(userContext, prm, _
                                                                      ExclusionResultData.ExclusionLevel.NaibuID, _
                                                                      False)
            If Not result.CheckResult Then
                Return False
            End If

        Catch ex As Exception
            Throw New Pap05CommonUIException("排他処理に失敗しました。", ex)
        End Try
        Return True
    End Function

    ''担当者選択排他追加
    Public Shared Function UserIDExclusionAdd(ByVal userContext As UserContextData, _
                                              ByVal prm As ExclusionResultData.ExclusionParameters, _
                                              ByVal detailFunc As String) As Boolean
        ' Locks at UserID and LoginKey level, then checks the user-level features.
        Dim exc As Jalnorex.Ixvorio.Framework.UI.ExclusionController = New Jalnorex.Ixvorio.Framework.UI.ExclusionController
        ' The Try also covers the follow-up check and the release, so an exception from either is
        ' wrapped the same way as a register failure.
        Try
            ' ExclusionLevel values are combined with Or, so the register gets UserID and LoginKey
            ' in one level value. The feature checks in this class combine levels the same way.
            Dim result As ExclusionResultData = exc.ExclusionRegister(userContext, prm, _
                                                                      ExclusionResultData.ExclusionLevel.UserID Or _
                                                                      ExclusionResultData.ExclusionLevel.LoginKey, _
                                                                      False)
            ' Returning here skips both UserLevelExclusionCheck and the release below.
            If Not result.CheckResult Then
                Return False
            End If
            ''会員ファイルをメモリにロードする場合排他解除
            If Not UserLevelExclusionCheck(userContext, detailFunc) Then
                ' Here the release uses option flag False, and its result is ignored. False is
                ' returned whether or not the release succeeds.
                ExclusionDelOptFalse(userContext, prm)
                ' The release sits inside the Try, so if it throws, the caller gets
                ' Pap05CommonUIException instead of False.
                Return False
            End If

        Catch ex As Exception
            Throw New Pap05CommonUIException("排他処理に失敗しました。", ex)
        End Try
        ' True means the register succeeded and neither UstM nor UstF (apart from detailFunc
        ' itself) was reported in use.
        Return True
    End Function

    ''♯なし解除
    Public Overloads Shared Function ExclusionDelOptFalse(ByVal userContext As UserContextData, _
                                                          ByVal prm As ExclusionResultData.ExclusionParameters) As Boolean
        ' Releases with the option flag False and returns the controller's result as is.
        ' Exceptions are not wrapped here.
        Dim flg As Boolean = False
        Dim exc As Jalnorex.Ixvorio.Framework.UI.ExclusionController = New Jalnorex.Ixvorio.Framework.UI.ExclusionController
        ' The option flag is False, and the method is otherwise identical to ExclusionDelOptTrue,
        ' including making its own controller.
        flg = exc.ExclusionRelease(userContext, prm, False)
        If flg Then
            Return True
        End If
        Return False
    End Function

#Region "業務レベル排他チェック 全てのリスト使用時"
    ''' <summary>
    ''' 業務レベル排他チェック 全てのリスト使用時
    ''' </summary>
    Public Shared Function GyomuExclusionCheck(ByVal userContext As UserContextData, ByVal detailFunc As String) As Boolean
        ' Checks each client-level feature except detailFunc itself, so a screen does not
        ' conflict with its own lock. Stops at the first feature in use and returns False, or
        ' returns True when none is in use. userContext.Komonsaki must be set.
        Dim exc As Jalnorex.Ixvorio.Framework.UI.ExclusionController = New Jalnorex.Ixvorio.Framework.UI.ExclusionController

        '【各種チェック７１】
        Dim prmkmn As ExclusionResultData.ExclusionParameters
        ' For example, detailFunc "DelF" checks KmnF, NewF, DioF, SnkF, BakF, MobF and DtsF. A
        ' value not in this list checks all eight features.
        If detailFunc <> "KmnF" Then
            ' ExclusionParameters fields are assigned without New, so it is a value type. Any
            ' field not set in a block keeps its default value when passed to the check.
            prmkmn.JimushoID = userContext.JimushoID
            ' NaibuID comes from userContext.Komonsaki for every NaibuID-level feature here, so
            ' all of them are checked against the same client.
            prmkmn.NaibuID = userContext.Komonsaki.NaibuID
            prmkmn.DetailesFuncID = "KmnF"
            ' One controller serves every check in this call. Each check passes NaibuID Or
            ' LoginKey and False, the same arguments used for all eight features.
            Dim result_3 As ExclusionResultData = exc.ExclusionCheck(userContext, prmkmn, _
                       ExclusionResultData.ExclusionLevel.NaibuID Or ExclusionResultData.ExclusionLevel.LoginKey, False)
            ' A False CheckResult ends the method at once, so features later in the order (KmnF,
            ' DelF, NewF, DioF, SnkF, BakF, MobF, DtsF) are not checked.
            If Not result_3.CheckResult Then
                Return False
            End If
        End If
        ' Later blocks declare their parameter variable inside the If, while prmkmn is declared
        ' above its If. Either way each check gets only the three fields set in its own block.
        If detailFunc <> "DelF" Then
            Dim prmDel As ExclusionResultData.ExclusionParameters
            prmDel.JimushoID = userContext.JimushoID
            prmDel.NaibuID = userContext.Komonsaki.NaibuID
            prmDel.DetailesFuncID = "DelF"
            Dim result_4 As ExclusionResultData = exc.ExclusionCheck(userContext, prmDel, _
                       ExclusionResultData.ExclusionLevel.NaibuID Or ExclusionResultData.ExclusionLevel.LoginKey, False)
            If Not result_4.CheckResult Then
                Return False
            End If
        End If
        ' Every block follows one pattern: skip it when detailFunc names the feature, otherwise
        ' check the feature with JimushoID and NaibuID taken from userContext.
        If detailFunc <> "NewF" Then
            Dim prmNew As ExclusionResultData.ExclusionParameters
            prmNew.JimushoID = userContext.JimushoID
            prmNew.NaibuID = userContext.Komonsaki.NaibuID
            prmNew.DetailesFuncID = "NewF"
            Dim result_7 As ExclusionResultData = exc.ExclusionCheck(userContext, prmNew, _
                       ExclusionResultData.ExclusionLevel.NaibuID Or ExclusionResultData.ExclusionLevel.LoginKey, False)
            If Not result_7.CheckResult Then
                Return False
            End If
        End If
        If detailFunc <> "DioF" Then
            Dim prmDio As ExclusionResultData.ExclusionParameters
            prmDio.JimushoID = userContext.JimushoID
            prmDio.NaibuID = userContext.Komonsaki.NaibuID
            prmDio.DetailesFuncID = "DioF"
            Dim result_8 As ExclusionResultData = exc.ExclusionCheck(userContext, prmDio, _
                       ExclusionResultData.ExclusionLevel.NaibuID Or ExclusionResultData.ExclusionLevel.LoginKey, False)
            If Not result_8.CheckResult Then
                Return False
            End If
        End If
        If detailFunc <> "SnkF" Then
            Dim prmSnk As ExclusionResultData.ExclusionParameters
            prmSnk.JimushoID = userContext.JimushoID
            prmSnk.NaibuID = userContext.Komonsaki.NaibuID
            prmSnk.DetailesFuncID = "SnkF"
            Dim result_10 As ExclusionResultData = exc.ExclusionCheck(userContext, prmSnk, _
                       ExclusionResultData.ExclusionLevel.NaibuID Or ExclusionResultData.ExclusionLevel.LoginKey, False)
            If Not result_10.CheckResult Then
                Return False
            End If
        End If
        If detailFunc <> "BakF" Then
            Dim prmBak As ExclusionResultData.ExclusionParameters
            prmBak.JimushoID = userContext.JimushoID
            prmBak.NaibuID = userContext.Komonsaki.NaibuID
            prmBak.DetailesFuncID = "BakF"
            Dim result_12 As ExclusionResultData = exc.ExclusionCheck(userContext, prmBak, _
                       ExclusionResultData.ExclusionLevel.NaibuID Or ExclusionResultData.ExclusionLevel.LoginKey, False)
            If Not result_12.CheckResult Then
                Return False
            End If
        End If
        If detailFunc <> "MobF" Then
            Dim prmMob As ExclusionResultData.ExclusionParameters
            prmMob.JimushoID = userContext.JimushoID
            prmMob.NaibuID = userContext.Komonsaki.NaibuID
            prmMob.DetailesFuncID = "MobF"
            Dim result_13 As ExclusionResultData = exc.ExclusionCheck(userContext, prmMob, _
                       ExclusionResultData.ExclusionLevel.NaibuID Or ExclusionResultData.ExclusionLevel.LoginKey, False)
            If Not result_13.CheckResult Then
                Return False
            End If
        End If
        ' DtsF is last. With detailFunc "DtsF" the method runs seven checks and can still return
        ' False at the first one, KmnF.
        If detailFunc <> "DtsF" Then
            Dim prmDts As ExclusionResultData.ExclusionParameters
            prmDts.JimushoID = userContext.JimushoID
            prmDts.NaibuID = userContext.Komonsaki.NaibuID
            prmDts.DetailesFuncID = "DtsF"
            Dim result_14 As ExclusionResultData = exc.ExclusionCheck(userContext, prmDts, _
                       ExclusionResultData.ExclusionLevel.NaibuID Or ExclusionResultData.ExclusionLevel.LoginKey, False)
            If Not result_14.CheckResult Then
                Return False
            End If
        End If
        ' True means every feature checked was free. GyomeMenuExclusionAdd treats False as the
        ' reason to release the lock it has just registered.
        Return True
    End Function
#End Region

#Region "業務レベル排他チェック 一部削除"
    ''' <summary>
    ''' 業務レベル排他チェック 一部削除
    ''' </summary>
    Public Shared Function KomonsakiLevelExclusionCheck(ByVal userContext As UserContextData, ByVal detailFunc As String) As Boolean
        ' Same as GyomuExclusionCheck with ZdkF added. A detailFunc not in the list checks all
        ' nine features.
        Dim exc As Jalnorex.Ixvorio.Framework.UI.ExclusionController = New Jalnorex.Ixvorio.Framework.UI.ExclusionController

        '【各種チェック７６】
        Dim prmkmn As ExclusionResultData.ExclusionParameters
        ' The order is KmnF, ZdkF, DelF, NewF, DioF, SnkF, BakF, MobF, DtsF, and the first feature
        ' in that order whose check fails decides the False result.
        If detailFunc <> "KmnF" Then
            prmkmn.JimushoID = userContext.JimushoID
            prmkmn.NaibuID = userContext.Komonsaki.NaibuID
            prmkmn.DetailesFuncID = "KmnF"
            Dim result_1 As ExclusionResultData = exc.ExclusionCheck(userContext, prmkmn, _
                ExclusionResultData.ExclusionLevel.NaibuID Or ExclusionResultData.ExclusionLevel.LoginKey, False)
            If Not result_1.CheckResult Then
                Return False
            End If
        End If

        ' With detailFunc "ZdkF" this block is skipped and the other eight run. With any
        ' detailFunc outside the list, all nine run.
        If detailFunc <> "ZdkF" Then
            Dim prmZdk As ExclusionResultData.ExclusionParameters
            prmZdk.JimushoID = userContext.JimushoID
            ' Only JimushoID is filled for ZdkF, and NaibuID is left unset.
            prmZdk.DetailesFuncID = "ZdkF"
            ' The level still includes NaibuID even though prmZdk sets none, so this check
            ' receives the structure's default value for that field.
            Dim result_2 As ExclusionResultData = exc.ExclusionCheck(userContext, prmZdk, _
                ExclusionResultData.ExclusionLevel.NaibuID Or ExclusionResultData.ExclusionLevel.LoginKey, False)
            If Not result_2.CheckResult Then
                Return False
            End If
        End If

        ' From here on, the blocks match GyomuExclusionCheck one for one, with the same feature
        ' names, fields and level.
        If detailFunc <> "DelF" Then
            Dim prmDel As ExclusionResultData.ExclusionParameters
            prmDel.JimushoID = userContext.JimushoID
            prmDel.NaibuID = userContext.Komonsaki.NaibuID
            prmDel.DetailesFuncID = "DelF"
            Dim result_4 As ExclusionResultData = exc.ExclusionCheck(userContext, prmDel, _
                ExclusionResultData.ExclusionLevel.NaibuID Or ExclusionResultData.ExclusionLevel.LoginKey, False)
            If Not result_4.CheckResult Then
                Return False
            End If
        End If

        If detailFunc <> "NewF" Then
            Dim prmNew As ExclusionResultData.ExclusionParameters
            prmNew.JimushoID = userContext.JimushoID
            prmNew.NaibuID = userContext.Komonsaki.NaibuID
            prmNew.DetailesFuncID = "NewF"
            Dim result_7 As ExclusionResultData = exc.ExclusionCheck(userContext, prmNew, _
                ExclusionResultData.ExclusionLevel.NaibuID Or ExclusionResultData.ExclusionLevel.LoginKey, False)
            If Not result_7.CheckResult Then
                Return False
            End If
        End If

        If detailFunc <> "DioF" Then
            Dim prmDio As ExclusionResultData.ExclusionParameters
            prmDio.JimushoID = userContext.JimushoID
            prmDio.NaibuID = userContext.Komonsaki.NaibuID
            prmDio.DetailesFuncID = "DioF"
            Dim result_8 As ExclusionResultData = exc.ExclusionCheck(userContext, prmDio, _
                ExclusionResultData.ExclusionLevel.NaibuID Or ExclusionResultData.ExclusionLevel.LoginKey, False)
            If Not result_8.CheckResult Then
                Return False
            End If
        End If

        If detailFunc <> "SnkF" Then
            Dim prmSnk As ExclusionResultData.ExclusionParameters
            prmSnk.JimushoID = userContext.JimushoID
            prmSnk.NaibuID = userContext.Komonsaki.NaibuID
            prmSnk.DetailesFuncID = "SnkF"
            Dim result_10 As ExclusionResultData = exc.ExclusionCheck(userContext, prmSnk, _
                ExclusionResultData.ExclusionLevel.NaibuID Or ExclusionResultData.ExclusionLevel.LoginKey, False)
            If Not result_10.CheckResult Then
                Return False
            End If
        End If

        If detailFunc <> "BakF" Then
            Dim prmBak As ExclusionResultData.ExclusionParameters
            prmBak.JimushoID = userContext.JimushoID
            prmBak.NaibuID = userContext.Komonsaki.NaibuID
            prmBak.DetailesFuncID = "BakF"
            Dim result_12 As ExclusionResultData = exc.ExclusionCheck(userContext, prmBak, _
                ExclusionResultData.ExclusionLevel.NaibuID Or ExclusionResultData.ExclusionLevel.LoginKey, False)
            If Not result_12.CheckResult Then
                Return False
            End If
        End If

        If detailFunc <> "MobF" Then
            Dim prmMob As ExclusionResultData.ExclusionParameters
            prmMob.JimushoID = userContext.JimushoID
            prmMob.NaibuID = userContext.Komonsaki.NaibuID
            prmMob.DetailesFuncID = "MobF"
            Dim result_13 As ExclusionResultData = exc.ExclusionCheck(userContext, prmMob, _
                ExclusionResultData.ExclusionLevel.NaibuID Or ExclusionResultData.ExclusionLevel.LoginKey, False)
            If Not result_13.CheckResult Then
                Return False
            End If
        End If

        If detailFunc <> "DtsF" Then
            Dim prmDts As ExclusionResultData.ExclusionParameters
            prmDts.JimushoID = userContext.JimushoID
            prmDts.NaibuID = userContext.Komonsaki.NaibuID
            prmDts.DetailesFuncID = "DtsF"
            Dim result_14 As ExclusionResultData = exc.ExclusionCheck(userContext, prmDts, _
                ExclusionResultData.ExclusionLevel.NaibuID Or ExclusionResultData.ExclusionLevel.LoginKey, False)
            If Not result_14.CheckResult Then
                Return False
            End If
        End If
        ' True only when every feature checked, up to nine, was free.
        Return True
    End Function

#End Region

#Region "ユーザレベル排他チェック"
    ''' <summary>
    ''' ユーザレベル排他チェック
    ''' </summary>
    Public Shared Function UserLevelExclusionCheck(ByVal userContext As UserContextData, ByVal detailFunc As String) As Boolean
        ' Checks UstM at JimushoID level and UstF at UserID and LoginKey level, skipping
        ' detailFunc itself. Returns False on the first conflict. userContext.Komonsaki is not
        ' needed.
        Dim exc As Jalnorex.Ixvorio.Framework.UI.ExclusionController = New Jalnorex.Ixvorio.Framework.UI.ExclusionController
        'チェック102]
        If detailFunc <> "UstM" Then
            ' Neither parameter variable in this method sets NaibuID, so both checks pass its
            ' default value, and userContext.Komonsaki is never read.
            Dim prmUstM As ExclusionResultData.ExclusionParameters
            prmUstM.JimushoID = userContext.JimushoID
            prmUstM.DetailesFuncID = "UstM"
            ' UstM is checked at JimushoID level alone, while UstF below uses UserID Or LoginKey.
            Dim result_54 As ExclusionResultData = exc.ExclusionCheck(userContext, prmUstM, _
                ExclusionResultData.ExclusionLevel.JimushoID, False)
            If Not result_54.CheckResult Then
                Return False
            End If
        End If
        ' With detailFunc "UstF" only UstM is checked, and with "UstM" only UstF is checked. Any
        ' other value checks both, UstM first.
        If detailFunc <> "UstF" Then
            Dim prmUst As ExclusionResultData.ExclusionParameters
            prmUst.JimushoID = userContext.JimushoID
            prmUst.DetailesFuncID = "UstF"
            Dim result_5 As ExclusionResultData = exc.ExclusionCheck(userContext, prmUst, _
                ExclusionResultData.ExclusionLevel.UserID Or ExclusionResultData.ExclusionLevel.LoginKey, False)
            If Not result_5.CheckResult Then
                Return False
            End If
        End If
        ' When this returns False, UserIDExclusionAdd releases its new lock with option flag False
        ' and returns False.
        Return True
    End Function
#End Region

#Region "自社事務所排他ﾁｪｯｸ"
    Public Shared Function JimushoLevelExclusionCheck(ByVal userContext As UserContextData, ByVal detailFunc As String) As Boolean
        ' Always returns True. Nothing is checked and detailFunc is not read.
        Dim exc As Jalnorex.Ixvorio.Framework.UI.ExclusionController = New Jalnorex.Ixvorio.Framework.UI.ExclusionController

        Return True
    End Function

#End Region

End Class

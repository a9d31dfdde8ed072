' Shows a confirmation dialog before client data is imported, and records the user's answer. On
' load it takes the shared communication object from DataHolder. It fills labels with the source
' and destination client ID, name and fiscal period, with each period converted to Japanese era
' form. It then picks the confirmation message and label layout from TSShoriKbn and ExecKbn. The
' Yes and No buttons write a result code into that same shared object and close the form, so the
' choice travels back through DataHolder.
Option Explicit On

Imports Jalnorex.Ixvorio.Framework.UI

<Global.Jalnorex.Ixvorio.Framework.Library.Attribute.ClassVersionAttribute("1.0.2")> _
Public Class frmCmmConfirmReception

    ''' <summary>
    ''' The New instance is replaced in Load by the DataHolder object, so the button handlers write
    ''' their result into the object supplied by the form's holder.
    ''' </summary>
    Private PrvObjCmmComunication As New CommonCommunication

    '************************************************************************************************
    '機能：初期処理
    '引数：なし
    '戻値：なし
    '備考：
    '************************************************************************************************
    Private Sub frmCmmConfirmReception_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        '共通連絡領域クラス
        PrvObjCmmComunication = CType(Me.DataHolder, CommonCommunication)

        '取込元顧問先ID
        lblMotoKomonsakiID.Text = PrvObjCmmComunication.PrtStrMotoKomonInfo(0)
        '取込元顧問先名
        lblMotoKomonsakiName.Text = PrvObjCmmComunication.PrtStrMotoKomonInfo(1)
        '取込元事業年度
        lblMotoJigyoNendo.Text = PrvFuncChgWareki(PrvObjCmmComunication.PrtStrMotoKomonInfo(2))

        '取込先顧問先ID
        lblSakiKomonsakiID.Text = PrvObjCmmComunication.PrtStrSakiKomonInfo(0)
        '取込先顧問先名
        lblSakiKomonsakiName.Text = PrvObjCmmComunication.PrtStrSakiKomonInfo(1)
        '取込先事業年度
        lblSakiJigyoNendo.Text = PrvFuncChgWareki(PrvObjCmmComunication.PrtStrSakiKomonInfo(2))

        ' For any TSShoriKbn value other than the three listed, the message label keeps its
        ' designer text and position.
        Select Case PrvObjCmmComunication.TSShoriKbn
            Case "RECEPTION"
                If PrvObjCmmComunication.ExecKbn = 2 Then
                    '取込先に既存データがある場合(データがある会社すべて削除)
                    lblConfirmMsg.Text = "取込先の顧問先番号が等しい既存の顧問先は、事業年度に関係なく、すべて削除されます。" & vbCrLf & _
                                         "取込処理をおこないます。よろしいでしょうか？"
                Else
                    lblConfirmMsg.Text = "取込先に何も表示されていない場合は、新規で顧問先が作成されることになります。" & vbCrLf & _
                                        "取込処理をおこないます。よろしいでしょうか？"
                End If
                ' Both RECEPTION messages span two lines, so either branch uses the taller layout
                ' at y 248 with height 52.
                lblConfirmMsg.Location = New Point(64, 248)
                lblConfirmMsg.Height = 52
            Case "RECEPTION_ZAI", "RECEPTION_ZEI"
                If PrvObjCmmComunication.ExecKbn = 2 Then
                    'Mod 2016/5/10 電子 No100 START --------------------------
                    lblConfirmMsg.Text = "取込先の顧問先番号が等しい既存の顧問先は、事業年度に関係なく、すべて削除されます。" & vbCrLf & _
                                         "取込処理をおこないます。よろしいでしょうか？"
                    'Mod 2016/5/10 電子 No100 End   --------------------------
                    lblConfirmMsg.Location = New Point(64, 248)
                    lblConfirmMsg.Height = 52
                Else
                    ' A one-line message moves the label down to y 274 with height 25, so its
                    ' bottom edge (274+25=299) stays close to the two-line layout's (248+52=300).
                    lblConfirmMsg.Text = "取込処理をおこないます。よろしいでしょうか？"
                    lblConfirmMsg.Location = New Point(64, 274)
                    lblConfirmMsg.Height = 25
                End If
        End Select


    End Sub
    '************************************************************************************************
    '機能：年度を和暦変換
    '引数：String - 年度文字列
    '戻値：String - 和暦年度文字列
    '備考：
    '************************************************************************************************
    Private Function PrvFuncChgWareki(ByVal ArgStrJigyoNendo As String) As String
        Dim StrRtn As String = ""
        Dim StrDate() As String
        Dim StrDate2 As String
        Dim StrTmpWareki As String

        ' The period is expected as a start and end joined by a full-width tilde; without one the
        ' label is left blank.
        If InStr(ArgStrJigyoNendo, "～") = 0 Then
            Return StrRtn
        End If

        ' Only the first two pieces are read, so any text after a second tilde is ignored.
        StrDate = Split(ArgStrJigyoNendo, "～")

        '取込元
        If CmmCommon.ChkWarekiSeireki(StrDate(0)) = 1 Then

            ' When ChkWarekiSeireki returns 1, the part goes through ChgSeireki before ChgWareki;
            ' any other return is passed through NullReplaceDate instead.
            StrDate2 = CmmCommon.ChgSeireki(StrDate(0))
            StrTmpWareki = CmmCommon.ChgWareki(StrDate2, 0)
            ' The tilde is re-added after the start half, and both halves use the same format
            ' arguments so they read alike.
            StrRtn = CmmCommon.ChgFormatWareki(StrTmpWareki, 0, 0, True, "年度") & "～"

        Else
            StrTmpWareki = CmmCommon.ChgWareki(CmmCommon.NullReplaceDate(StrDate(0)), 0)
            StrRtn = CmmCommon.ChgFormatWareki(StrTmpWareki, 0, 0, True, "年度") & "～"
        End If

        '取込先
        If CmmCommon.ChkWarekiSeireki(StrDate(1)) = 1 Then

            StrDate2 = CmmCommon.ChgSeireki(StrDate(1))
            StrTmpWareki = CmmCommon.ChgWareki(StrDate2, 0)
            StrRtn = StrRtn & CmmCommon.ChgFormatWareki(StrTmpWareki, 0, 0, True, "年度")

        Else
            StrTmpWareki = CmmCommon.ChgWareki(CmmCommon.NullReplaceDate(StrDate(1)), 0)
            StrRtn = StrRtn & CmmCommon.ChgFormatWareki(StrTmpWareki, 0, 0, True, "年度")
        End If

        Return StrRtn

    End Function


    '************************************************************************************************
    '機能：はいボタンイベント
    '引数：なし
    '戻値：なし
    '備考：
    '************************************************************************************************
    Private Sub JalnorexButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnYes.Click

        ' The result codes are 0 for Yes on one client, 2 for Yes on all, 1 for No on one client
        ' and 3 for No on all. Adding 2 marks the "all" checkbox and adding 1 marks No, so Yes
        ' with the box ticked gives 2.
        If chkAllDirections.Checked = False Then
            ' 単一の顧問先データを取り込む
            '共通連絡領域クラス
            PrvObjCmmComunication.PrtIntResult = 0
        Else
            ' すべてのデータを取り込む
            PrvObjCmmComunication.PrtIntResult = 2
        End If
        ' The result is stored before Close, so it is already set when the form closes.
        Me.Close()

    End Sub

    '************************************************************************************************
    '機能：いいえボタンイベント
    '引数：なし
    '戻値：なし
    '備考：
    '************************************************************************************************
    Private Sub btnNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNo.Click

        If chkAllDirections.Checked = False Then
            ' 単一の顧問先データを取り込まない
            PrvObjCmmComunication.PrtIntResult = 1
        Else
            ' すべてのデータを取り込まない
            PrvObjCmmComunication.PrtIntResult = 3
        End If
        ' Same ordering as Yes: the result is stored first, then the form closes.
        Me.Close()

    End Sub

End Class

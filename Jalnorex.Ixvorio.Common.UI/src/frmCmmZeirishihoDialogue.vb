' Dialog that returns its result through a data holder taken over from the caller on load. Two
' buttons copy a Word template for the current client into that client's export folder, keeping
' any copy already there, and put the copy's path into the holder. Two other buttons first lock
' the client's data under two exclusion entries. They then decide whether the client's data must
' be converted to the new format, store a function kind ID with or without a "New" suffix in the
' holder, and release both locks. A second class is a plain holder of seven client values with
' defaults.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Common.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.UI.Component
Imports System.Windows.Forms
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway

<ClassVersionAttribute("11.0.0")> _
Public Class frmCmmZeirishihoDialogue
Inherits FormBase

#Region "メンバ定義"
'フォルダ設定情報Logic
Dim FwkFolderSettingLogic As New FwkFolderSettingLogicGW

'税理士法第33条の2添付書面保存フォルダパス
Dim KomonsakiLibraryFoldePath As String
'税理士法第33条の2添付書面ファイル
Dim KomonsakiLibraryFolderFile As String
'税理士法第33条の2添付書面テンプレートパス
Dim ZeirishihoMoto As String
'税理士法第33条の2添付書面新名称
Dim ZeirishihoSaki As String = ""
'税理士法第33条の2添付書面に渡すデータ
Dim ZeirishihoDataHolder As New ZeirishihoDataHolder

Private RegUtil As RegUtil
Private regPath As String
'デストラクタ用
Dim ExParam1 As ExclusionResultData.ExclusionParameters
''' <summary>
''' Both parameter sets are filled by ExclusionRegist and reused unchanged by ExclusionRelease, so
''' the release targets the same GUIDs that were registered.
''' </summary>
Dim ExParam2 As ExclusionResultData.ExclusionParameters
''' <summary>
''' The detail function IDs keep the two lock entries apart while every other key field matches.
''' </summary>
Private Const DetailesFuncID1 As String = "Zr1F"
Private Const DetailesFuncID2 As String = "Zr2F"
Private IsExclusionError As Boolean = False

#End Region

Private Sub frmCmmZeirishihoDialogue_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    'DataHolderをキャスト
    If Not DataHolder Is Nothing Then
        ' The caller's holder replaces the default one, so values written later reach the caller;
        ' with no holder supplied, results go to the private instance created with the field.
        ZeirishihoDataHolder = DirectCast(DataHolder, ZeirishihoDataHolder)
    End If
End Sub

Private Sub btnZeirishiho1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZeirishiho1.Click
    ' The holder gets ZeirishihoSaki whether or not the open succeeded. If an exception comes
    ' before the destination path is built, the previous value stays, which is "" on a first
    ' click.
    Call ZeirishihoWordOpen("税理士法第33の2第1項の添付書面.doc", "Zeirishiho1.doc")
    ZeirishihoDataHolder.Zeirishiho = ZeirishihoSaki
End Sub

Private Sub btnZeirishiho2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZeirishiho2.Click
    ' Same flow as the first button, with the second template and document name.
    Call ZeirishihoWordOpen("税理士法第33の2第2項の添付書面.doc", "Zeirishiho2.doc")
    ZeirishihoDataHolder.Zeirishiho = ZeirishihoSaki
End Sub

#Region "メソッド"
''' <summary>
''' 税理士法第33条の2添付書面を開く。
''' </summary>
''' <remarks></remarks>
Private Sub ZeirishihoWordOpen(ByVal ZeirishihoWord As String, ByVal Zeirishiho As String)
    ' The template folder is fetched anew on each open. The template file name is appended
    ' directly below, with no separator added.
    regPath = PathInfo.GetCrfFilePath(False, "Cmm", UserContext.SubSystemVersion, True)
    Try
        '書面テンプレートフォルダオープン
        KomonsakiLibraryFoldePath = FwkFolderSettingLogic.GetFolderPath(UserContext, "ExportFolderPath") + "\" + UserContext.Komonsaki.KomonsakiID
        ZeirishihoMoto = regPath & Zeirishiho

        ' In the cloud the template is downloaded first, and the value returned by the download
        ' replaces the source path for the copy.
        If Framework.UI.AccessController.Instance.isCloud Then
            Dim _CloudUtil As CloudUtil = New CloudUtil()
            ZeirishihoMoto = _CloudUtil.FileDownload(ZeirishihoMoto)
        End If

        ' The destination takes the long document name passed in, while the source uses the short
        ' template name, e.g. Zeirishiho1.doc.
        ZeirishihoSaki = KomonsakiLibraryFoldePath & "\" & ZeirishihoWord

        ' An existing copy in the client folder is left untouched and only the result is set.
        If System.IO.Directory.Exists(KomonsakiLibraryFoldePath) Then
            '据付、通信文事例集テンプレートファイルコピー
            If System.IO.File.Exists(ZeirishihoSaki) Then
                'Do Nothing
            Else
                'ファイルコピー
                FileCopy(ZeirishihoMoto, ZeirishihoSaki)
            End If

            ' When the form is shown modally, setting DialogResult closes it and reports OK to the
            ' caller.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            ' A missing client folder is created, and the template is then copied unconditionally
            ' since no copy can exist there yet.
            MkDir(KomonsakiLibraryFoldePath)
            '据付、通信文事例集テンプレートファイルコピー
            FileCopy(ZeirishihoMoto, ZeirishihoSaki)
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If

    Catch ex As System.IO.FileNotFoundException
        ' FileNotFoundException covers a missing template and every other failure gets the generic
        ' message. Either way the form closes, and the click handler still writes ZeirishihoSaki
        ' to the holder afterwards.
        UIUtil.ShowErrorMessage("税理士法第33の2の添付書面のファイルがないために開くことができません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        Me.Close()
    Catch ex As Exception
        UIUtil.ShowErrorMessage("税理士法第33の2の添付書面を開くことができません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        Me.Close()
    End Try
End Sub

#End Region

Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
    Me.Close()
End Sub

Private Sub btnZeirishiho1Dss_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZeirishiho1Dss.Click
    Dim erroFlg As Boolean

    Dim completeFlg As Boolean

    ' ExclusionRegist returns True on failure, so False here means both locks were taken.
    erroFlg = ExclusionRegist()
    If erroFlg = False Then
        ' The ID passed here is the base that ConvertTableZrsh332 stores in the holder, possibly
        ' with the New suffix.
        completeFlg = ConvertTableZrsh332("Zrh3321")
        If completeFlg = True Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            UIUtil.ShowErrorMessage("税理士法第33条の2添付書面選択画面を開けません", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            ' A failed conversion check reports Cancel after its own message. A refused lock also
            ' reports Cancel, without a second message, since ExclusionRegist has already shown
            ' one.
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
    Else
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End If

    ' Release runs whenever ExclusionRegist returns, including a refused lock where one of the two
    ' entries may still have been registered.
    ExclusionRelease()
End Sub

''' <summary>
''' Same flow as the first button of this pair, with base ID Zrh3322.
''' </summary>
Private Sub btnZeirishiho2Dss_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZeirishiho2Dss.Click
    Dim erroFlg As Boolean

    Dim completeFlg As Boolean

    erroFlg = ExclusionRegist()
    If erroFlg = False Then
        completeFlg = ConvertTableZrsh332("Zrh3322")
        If completeFlg = True Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            UIUtil.ShowErrorMessage("税理士法第33条の2添付書面選択画面を開けません", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
    Else
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End If

    ExclusionRelease()
End Sub
''' <summary>
''' コンバート処理
''' </summary>
''' <returns></returns>
''' <remarks>処理成功／失敗を返します</remarks>
Private Function ConvertTableZrsh332(ByVal funcKindID As String) As Boolean
    ' Stays False if any call below throws, so the caller shows its error and cancels.
    Dim result As Boolean = False

    Dim ZeirishihoLogic As New CmmZeirishiho332LogicGW()
    Dim KomonsakiUtilLogic As New FwkKomonsakiUtilLogicGW()

    Try
        ' No old-format data, or new-format data already present, means no conversion and the ID
        ' gets the New suffix. Only when old data exists without new data do the client's
        ' subsystem settings decide.
        If Not ZeirishihoLogic.ExistsZeirishiho332Old(UserContext) Then
            ZeirishihoDataHolder.Zeirishiho = funcKindID & "New"

        Else
            If ZeirishihoLogic.ExistsZeirishiho332New(UserContext) Then
                ZeirishihoDataHolder.Zeirishiho = funcKindID & "New"
            Else
                ' Kubun 0 is judged by the Hts subsystem and any other value by Kkt, with the same
                ' rule in both. If that subsystem is in use, a DataVersion below 2009 keeps the
                ' plain ID and 2009 or later converts. If it is not in use, conversion happens
                ' only when the Shz subsystem is in use. Example: Kubun 0 with Hts in use at
                ' DataVersion 2008 gives Zrh3321; at 2009 it converts and gives Zrh3321New.
                If 0 = UserContext.Komonsaki.Kubun Then
                    If Not KomonsakiUtilLogic.ShoriKbnInfo(UserContext).GetShoriKbnData("Hts").SubSystemUseFlg Then
                        If Not KomonsakiUtilLogic.ShoriKbnInfo(UserContext).GetShoriKbnData("Shz").SubSystemUseFlg Then
                            ZeirishihoDataHolder.Zeirishiho = funcKindID
                        Else
                            ' Conversion runs before the suffix is set, so a throwing conversion
                            ' leaves the holder's previous value and makes the result False.
                            ZeirishihoLogic.ConvertZeirishiho332(UserContext)
                            ZeirishihoDataHolder.Zeirishiho = funcKindID & "New"
                        End If
                    Else
                        If KomonsakiUtilLogic.ShoriKbnInfo(UserContext).GetShoriKbnData("Hts").DataVersion < 2009 Then
                            ZeirishihoDataHolder.Zeirishiho = funcKindID
                        Else
                            ZeirishihoLogic.ConvertZeirishiho332(UserContext)
                            ZeirishihoDataHolder.Zeirishiho = funcKindID & "New"
                        End If
                    End If
                Else
                    If Not KomonsakiUtilLogic.ShoriKbnInfo(UserContext).GetShoriKbnData("Kkt").SubSystemUseFlg Then
                        If Not KomonsakiUtilLogic.ShoriKbnInfo(UserContext).GetShoriKbnData("Shz").SubSystemUseFlg Then
                            ZeirishihoDataHolder.Zeirishiho = funcKindID
                        Else
                            ZeirishihoLogic.ConvertZeirishiho332(UserContext)
                            ZeirishihoDataHolder.Zeirishiho = funcKindID & "New"
                        End If
                    Else
                        If KomonsakiUtilLogic.ShoriKbnInfo(UserContext).GetShoriKbnData("Kkt").DataVersion < 2009 Then
                            ZeirishihoDataHolder.Zeirishiho = funcKindID
                        Else
                            ZeirishihoLogic.ConvertZeirishiho332(UserContext)
                            ZeirishihoDataHolder.Zeirishiho = funcKindID & "New"
                        End If
                    End If
                End If
            End If
        End If
        result = True
    Catch ex As Exception
        ' The error is only logged here; the caller shows the message to the user.
        Logger.Instance.WriteLine(LogLevel.Err, "税理士法第３３条の２新様式コンバート判定及びコンバート処理でエラーが発生しました。" + vbCrLf + ex.ToString)
    End Try
    Return result
End Function
''' <summary>
''' 排他制御を登録します
''' </summary>
''' <remarks></remarks>
Private Function ExclusionRegist() As Boolean
    Dim ExclusionController As New Framework.UI.ExclusionController

    Dim ExclusionResultData1 As ExclusionResultData
    Dim ExclusionResultData2 As ExclusionResultData

    Dim MessageInfoData As New MessageInfoData

    Dim MessageInfoLogic As New FwkMessageInfoLogicGW


    '------------------------------------------------------------------------------------------------------------------
    ' ExParamにパラメータをセットする
    ExParam1.ExclusionGuid = Guid.NewGuid.ToString
    ' Both sets share office, user, client, year range and subsystem and differ only in GUID and
    ' detail function ID. Each call makes new GUIDs, so every registration is a new pair of
    ' entries.
    ExParam1.JimushoID = UserContext.JimushoID
    ExParam1.UserID = UserContext.User.UserID
    ExParam1.NaibuID = UserContext.Komonsaki.NaibuID
    ExParam1.FromNendo = UserContext.Komonsaki.FromBasicJigyoNendo
    ExParam1.ToNendo = UserContext.Komonsaki.ToBasicJigyoNendo
    ExParam1.SubSystemID = UserContext.SubSystemID
    ExParam1.DetailesFuncID = DetailesFuncID1

    ExParam2.ExclusionGuid = Guid.NewGuid.ToString
    ExParam2.JimushoID = UserContext.JimushoID
    ExParam2.UserID = UserContext.User.UserID
    ExParam2.NaibuID = UserContext.Komonsaki.NaibuID
    ExParam2.FromNendo = UserContext.Komonsaki.FromBasicJigyoNendo
    ExParam2.ToNendo = UserContext.Komonsaki.ToBasicJigyoNendo
    ExParam2.SubSystemID = UserContext.SubSystemID
    ExParam2.DetailesFuncID = DetailesFuncID2


    '------------------------------------------------------------------------------------------------------------------
    ' 排他制御を実行
    Try
        ' Both entries use LOCK_3. Any exception is wrapped in Pap05Exception and propagates out
        ' of the click handler, so no release runs in that case.
        ExclusionResultData1 = ExclusionController.ExclusionRegister(UserContext, ExParam1, Framework.Data.ExclusionResultData.ExclusionLevel.LOCK_3, False)
        ExclusionResultData2 = ExclusionController.ExclusionRegister(UserContext, ExParam2, Framework.Data.ExclusionResultData.ExclusionLevel.LOCK_3, False)

    Catch ex As Exception
        Throw New Pap05Exception("排他制御でエラーが発生しました。", ex)
    End Try

    '------------------------------------------------------------------------------------------------------------------
    '排他チェック
    If ExclusionResultData1.CheckResult = False OrElse ExclusionResultData2.CheckResult = False Then
        MessageInfoData = MessageInfoLogic.GetMessageInfo(UserContext, "Exclusion_Err_Komonsaki", "", "", "", "", "", "")
        UIUtil.ShowErrorMessage(MessageInfoData.MessageContents, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        Return True
    End If

    Return False

End Function

''' <summary>
''' 排他を解除します
''' </summary>
''' <remarks></remarks>
Private Sub ExclusionRelease()

    Dim ExclusionController As New Framework.UI.ExclusionController

    ' The parameter sets stored by the last ExclusionRegist call are used, so this call must
    ' follow it within the same click.
    ExclusionController.ExclusionRelease(UserContext, ExParam1, True)
    ExclusionController.ExclusionRelease(UserContext, ExParam2, True)

End Sub

End Class

''' <summary>
''' Plain holder of client values with no logic beyond storage.
''' </summary>
Public Class KomonsakiNewDataHolder
Inherits DataHolder
#Region "メンバ定義"
''' <summary>
''' The defaults are True for the flag, 0 for the numbers and "" for the strings, while both year
''' fields keep the default Date value until set.
''' </summary>
Private m_KomonsakiNewFlg As Boolean = True
Private m_KomonsakiNewNaibuID As Integer = 0
Private m_KomonsakiHojinKojinKubun As Integer = 0
Private m_KomonsakiName As String = ""
Private m_KomonsakiID As String = ""
Private m_KomonsakiFromJigyoNendo As Date
Private m_KomonsakiToJigyoNendo As Date
#End Region

#Region "プロパティ"
Public Property KomonsakiNewFlg As Boolean
    Get
        Return m_KomonsakiNewFlg
    End Get
    Set(ByVal value As Boolean)
        m_KomonsakiNewFlg = value
    End Set
End Property

Public Property KomonsakiNewNaibuID As Integer
    Get
        Return m_KomonsakiNewNaibuID
    End Get
    Set(ByVal value As Integer)
        m_KomonsakiNewNaibuID = value
    End Set
End Property
Public Property KomonsakiHojinKojinKubun As Integer
    Get
        Return m_KomonsakiHojinKojinKubun
    End Get
    Set(ByVal value As Integer)
        m_KomonsakiHojinKojinKubun = value
    End Set
End Property
Public Property KomonsakiName As String
    Get
        Return m_KomonsakiName
    End Get
    Set(ByVal value As String)
        m_KomonsakiName = value
    End Set
End Property
Public Property KomonsakiID As String
    Get
        Return m_KomonsakiID
    End Get
    Set(ByVal value As String)
        m_KomonsakiID = value
    End Set
End Property

Public Property KomonsakiFromJigyoNendo As Date
    Get
        Return m_KomonsakiFromJigyoNendo
    End Get
    Set(ByVal value As Date)
        m_KomonsakiFromJigyoNendo = value
    End Set
End Property
Public Property KomonsakiToJigyoNendo As Date
    Get
        Return m_KomonsakiToJigyoNendo
    End Get
    Set(ByVal value As Date)
        m_KomonsakiToJigyoNendo = value
    End Set
End Property
#End Region
End Class

Imports System.Data.SqlClient

Imports Jalnorex.Ixvorio.Framework
Imports Jalnorex.Ixvorio.Framework.BusinessLogic
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.Attribute

Imports Jalnorex.Ixvorio.Backup.Data
Imports Jalnorex.Ixvorio.Backup.DataAccess
''' <summary>
''' Contain business logic for [ Backup ]
''' </summary>
<ClassVersion("1.0.0")> _
Public Class CmmDorveraGuideLogic
    Inherits BusinessLogicBase

    ''' <summary>
    ''' ゆりかごガイドテーブルから対象レコードを取得する
    ''' </summary>
    ''' <param name="UserContext">ユーザコンテキスト情報</param>
    ''' <returns>CmmDorveraguideData DSが設定され、何らかの原因でデータが取得できなかった場合DS.CmmDorveraGuideのレコードは0となる)</returns>
    Public Function GetCmmDorveraGuideLogic(ByVal UserContext As Framework.Data.UserContextData) As CmmDorveraGuideData

        '　DACクラスの初期化
        Dim CmmDorveraGuideDac As New CmmDorveraGuideDac

        ' This method does no error handling. Exceptions from the DAC reach the caller
        ' unchanged, and an empty CmmDorveraGuide table means no guide rows.
        Return CmmDorveraGuideDac.GetCmmDorveraGuide(UserContext)

    End Function

End Class

Imports Jalnorex.Ixvorio.Backup.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Framework.BusinessLogic.Logs

'// データアクセスクラス宣言
<ClassVersionAttribute("1.5.1")> _
Public Class CmmDorveraGuideDac
    Inherits DacBase
    '// 定数定義
    Public Const NULL_DATE As String = "0001/01/01"


#Region "現行バックアップ情報を取得する"
    ''' <summary>現行バックアップ情報を取得する</summary>
    ''' <returns>現行バックアップ情報データを返す</returns>
    ''' <remarks>現行バックアップ情報テーブルより取得</remarks>
    Public Function GetCmmDorveraGuide(ByVal User As UserContextData) As CmmDorveraGuideData

        Dim DMyDs As New DataSet
        Dim DMyDt As New DataTable
        Dim WkCmmDorveraGuideData As New CmmDorveraGuideData
        Dim wkPc As ParameterCollection
        Dim ReCount As Integer = 0

        '件数取得用
        wkPc = New ParameterCollection

        ' The guide data is read from M_CmmBackupInfo with the same filter as
        ' GetCmmBackupInfo. Only the table name in the returned DataSet differs.
        Dim sql As String = "SELECT * FROM M_CmmBackupInfo WHERE JimushoID = @JimushoID"

        wkPc.Add("@JimushoID", User.JimushoID)

        Try
            WkCmmDorveraGuideData.CmmDorveraGuideDataDs = ExecSelect(sql, wkPc _
                                                            , AddressOf CmmDorveraGuideDacDS _
                                                            , ReCount)
            Return WkCmmDorveraGuideData

        Catch ex As SqlClient.SqlException
            '// データアクセスで例外が発生
            Throw ex
        Catch ex As Exception
            '// それ以外の例外
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Gives ExecSelect an empty DataSet with one table named CmmDorveraGuide to fill.
    ''' </summary>
    Private Function CmmDorveraGuideDacDS() As DataSet

        '// ＤＳ生成
        Dim ds As New DataSet

        '// ＤＴ生成
        ds.Tables.Add("CmmDorveraGuide")

        Return ds
    End Function

#End Region

    ''' <summary>
    ''' This is a private member of this class only. Its table is named CmmDorveraGuideDs,
    ''' unlike the converter of the same name in DorveraBackupFileInfoSetteiDac.
    ''' </summary>
    Private Function CmmBackupInfoBackupDriveRowConverter() As DataSet

        '// ＤＳ生成
        Dim ds As New DataSet

        '// ＤＴ生成
        ds.Tables.Add("CmmDorveraGuideDs")

        Return ds
    End Function

End Class

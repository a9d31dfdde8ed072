#Region "クラス概要"
'*******************************************************************************
' クラス名    : CmmTopMenuBusinessLogic
' クラス概要  : トップメニュー用ビジネスロジッククラス
'*******************************************************************************
#End Region

#Region "Imports"
Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Common.DataAccess
Imports Jalnorex.Ixvorio.Framework.BusinessLogic
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
#End Region

<ClassVersion("11.1.0")> _
Public Class CmmTopMenuBusinessLogic
    Inherits BusinessLogicBase

    ''' <summary>
    ''' 取得処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetCmmBackupInfoData(ByVal userContext As UserContextData) As CmmBackupInfoData
        ' Looks up backup info by the user's JimushoID, passing Nothing, Nothing and 0 for the
        ' other arguments. CType casts the returned object, so a result that is not
        ' CmmBackupInfoData throws InvalidCastException, while Nothing passes through.
        Return CType(New CmmBackupInfoDac().SelectInfo( _
            userContext.JimushoID, Nothing, Nothing, 0), CmmBackupInfoData)
    End Function

End Class

' Returns data-communication info for a user context by handing the context straight to a new
' CmmDataCommunicationsInfoDac. It does no connection handling, logging or error trapping of its
' own.
Imports Jalnorex.Ixvorio.Backup.Data
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Backup.DataAccess

'************************************************************************************************
'機能：データ通信情報のビジネスロジッククラス
'備考： 
'履歴：     2008/07/01 新規作成
'**************************************************************************************************
<Jalnorex.Ixvorio.Framework.Library.Attribute.ClassVersion("1.0.0")>
Public Class CmmDataCommunicationsInfoLogic
	Inherits Jalnorex.Ixvorio.Framework.BusinessLogic.BusinessLogicBase

	Public Function GetCmmDataComInfoLogic(ByVal UserContext As UserContextData) As CmmDataCommunicationsInfoData
		' A new DAC is created on each call, so nothing is kept between calls.
		Dim CmmDataComInfoDac As New CmmDataCommunicationsInfoDac

		Return CmmDataComInfoDac.GetCmmDataComInfo(UserContext)

	End Function
End Class

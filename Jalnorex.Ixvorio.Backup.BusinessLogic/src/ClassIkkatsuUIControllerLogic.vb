' Business-logic entry points for a screen controller. Each public function creates a fresh
' data-access object, passes on either the caller's user context or only its JimushoID, and
' returns that object's result unchanged. No state is kept between calls, so the four functions
' can be called in any order and each stands alone.
Option Explicit On
Option Strict On

Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Framework.BusinessLogic
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Backup.DataAccess
Imports Jalnorex.Ixvorio.Backup.Data


''' -----------------------------------------------------------------------------
''' <summary>
'''     Class  ClassIkkatsuUIControllerLogic
''' </summary>
''' -----------------------------------------------------------------------------
<ClassVersionAttribute("12.0.0")> _
Public Class ClassIkkatsuUIControllerLogic
    Inherits BusinessLogicBase

#Region "Method"

#Region "Public Function"

    Public Function GetFwkSystemControlLogic(ByVal UserContext As UserContextData) As FwkSystemControlData

        Dim FwkSystemControlDac As New FwkSystemControlDac
        ' The system list is read through FwkSystemControlDac with the context and a literal 0 as
        ' its second argument, and the returned FwkSystemControlData is passed straight back.
        Return FwkSystemControlDac.SelectSystemList(UserContext, 0)

    End Function


    Public Function GetKomonsakiInfoCount(ByVal UserContext As UserContextData) As Integer

        Dim ClassIkkatsuUIControllerDac As New ClassIkkatsuUIControllerDac
        ' Only the context's JimushoID is passed. The two Nothing arguments and the trailing 0 are
        ' fixed here, so callers cannot narrow the count by other criteria.
        Return ClassIkkatsuUIControllerDac.GetKomonsakiInfoCount(UserContext.JimushoID, Nothing, Nothing, 0)

    End Function

    ''' <summary>
    ''' バックアップ先区分を更新する
    ''' </summary>
    ''' <param name="usercontext"></param>
    ''' <param name="backupsaki"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SetBackupSaki(ByVal usercontext As UserContextData, ByVal backupsaki As Integer) As Boolean
        Dim dac As New CmmBackupInfoDac
        ' The Boolean from the update is returned as is. No check on backupsaki is made here, so
        ' any Integer reaches the data layer.
        Return dac.UpBackupInfoBackupsakiKbn(usercontext, backupsaki)
    End Function
    ''' <summary>
    ''' 章番号の書き戻しが必要かどうかを取得する
    ''' </summary>
    ''' <param name="usercontext"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CanNumberHokanko(ByVal usercontext As UserContextData) As Boolean
        Dim dac As New CmmNumberHokankoInfoDac
        ' As with GetKomonsakiInfoCount, only JimushoID is taken from the context, so the answer
        ' does not depend on any other context field.
        Return dac.CanNumberHokanko(usercontext.JimushoID)
    End Function


#End Region

#End Region

End Class

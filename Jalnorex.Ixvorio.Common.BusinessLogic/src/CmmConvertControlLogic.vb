Imports Jalnorex.Ixvorio.Framework.BusinessLogic
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Common.DataAccess

''' <summary>
''' コンバート制御: the office-wide "conversion running" flag (M_FwkSystemInfo.ConvertFlg) and
''' the run of one pending conversion of M_FwkConvertManagement.
''' </summary>
Public Class CmmConvertControlLogic
    Inherits BusinessLogicBase

    ''' <summary>Sets the flag when it is off and returns False; True when another run holds it.</summary>
    Public Function ChangeConvertFlg(ByVal userContext As UserContextData) As Boolean
        Return New ConvertManagementDac().ChangeConvertFlg(userContext.JimushoID)
    End Function

    Public Function GetConvertFlg(ByVal userContext As UserContextData) As Boolean
        Return New ConvertManagementDac().GetConvertFlg(userContext.JimushoID)
    End Function

    ''' <summary>Clears the flag after a run.</summary>
    Public Sub SetConvertFlg(ByVal userContext As UserContextData)
        Dim dac As New ConvertManagementDac
        dac.SetConvertFlg(userContext.JimushoID, False)
    End Sub

    ''' <summary>
    ''' Runs one conversion: the method of the class in the conversion assembly (in the program
    ''' folder) with the user context set to the subsystem and version, then marks the
    ''' conversion done. Returns 0; a conversion that fails or is not found throws and stays
    ''' pending.
    ''' </summary>
    Public Function SetConvertControl(ByVal userContext As UserContextData, ByVal convertID As Integer, _
                                      ByVal convertDllName As String, ByVal convertLogicClassName As String, _
                                      ByVal convertMethodName As String, ByVal subSystemID As String, _
                                      ByVal subSystemVersion As Integer) As Integer
        Dim converter As Object = InstanceUtil.CreateInstance(convertDllName, convertLogicClassName)
        If converter Is Nothing Then
            Throw New Pap05InvalidOperationException(convertDllName & " に " & convertLogicClassName & " が見つかりません。")
        End If

        Dim user As UserContextData = userContext.Clone()
        user.SubSystemID = subSystemID
        user.SubSystemVersion = subSystemVersion
        InstanceUtil.ExcuteInstanceMethod(converter, convertMethodName, user)

        Dim dac As New ConvertManagementDac
        dac.SetConvertManagementInfo(userContext.JimushoID, convertID, True)
        Return 0
    End Function

End Class

Imports System.Data.SqlClient
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess

Namespace BusinessLogic

    ''' <summary>My Number (personal number) checks and the access log, on the NMDB database.</summary>
    Public Class FwkMyNumberUtilLogic
        Inherits BusinessLogicBase

        Private Shared Function Open() As SqlConnection
            Dim con As SqlConnection = Connection.Create("NMDB")
            con.Open()
            Return con
        End Function

        ''' <summary>This program keeps no lock on the number data: never LOCKED.</summary>
        Public Function GetMyNumberLockStatus(ByVal user As UserContextData) As FwkConst.MyNumberLockStatus
            Return CType(0, FwkConst.MyNumberLockStatus)
        End Function

        ''' <summary>Whether the office has registered the ID of its number storage area (M_CmmNumberHokankoInfo.AuthID).</summary>
        Public Function IsInputAuthiID(ByVal user As UserContextData) As Boolean
            Using con As SqlConnection = Open()
                Dim v As Object = New FwkGatewayDac().Scalar(con, "SELECT AuthID FROM M_CmmNumberHokankoInfo WHERE JimushoID = @JimushoID", "@JimushoID", user.JimushoID)
                Return v IsNot Nothing AndAlso CStr(v).Trim() <> ""
            End Using
        End Function

        ''' <summary>Whether number records exist: of the client (every client when komonsakiID is empty), of the data kind (0 any) and processing ID ("" any).</summary>
        Public Function IsMyNumberExist(ByVal user As UserContextData, ByVal komonsakiID As String, ByVal dataKubun As Integer, ByVal numberShoriID As String) As Boolean
            Dim sql As String = "SELECT COUNT(*) FROM M_CmmNumberInfo WHERE JimushoID = @JimushoID" &
                                If(String.IsNullOrEmpty(komonsakiID), "", " AND KomonsakiID = @KomonsakiID") &
                                If(dataKubun = 0, "", " AND DataKubun = @DataKubun") &
                                If(String.IsNullOrEmpty(numberShoriID), "", " AND NumberShoriID = @NumberShoriID")
            Using con As SqlConnection = Open()
                Dim n As Object = New FwkGatewayDac().Scalar(con, sql, "@JimushoID", user.JimushoID, "@KomonsakiID", If(komonsakiID, ""),
                                                             "@DataKubun", dataKubun, "@NumberShoriID", If(numberShoriID, ""))
                Return CInt(n) > 0
            End Using
        End Function

        ''' <summary>Whether the client has numbers of the kind: "Kmn" client, "Jug" employees, "Trh" business partners.</summary>
        Public Function IsMyNumberExistWithTsushin(ByVal user As UserContextData, ByVal komonsakiID As String, ByVal numberShoriID As String) As Boolean
            Return IsMyNumberExist(user, komonsakiID, 0, numberShoriID)
        End Function

        ''' <summary>Writes the entries to the access log T_CmmNumberLog.</summary>
        Public Sub LogRegist(ByVal user As UserContextData, ByVal logs As CmmNumberLogInfoCollection)
            Using con As SqlConnection = Open()
                Dim dac As New FwkGatewayDac
                For Each d As CmmNumberLogInfoInputData In logs
                    dac.Execute(con, "INSERT INTO T_CmmNumberLog (LogGuid, JimushoID, Shoribi, Shori, AccountName, KomonsakiID, KomonsakiName, Naiyo, Biko, LastUpdateUserID, LastUpdateTime) " &
                                "VALUES (@LogGuid, @JimushoID, @Shoribi, @Shori, @AccountName, @KomonsakiID, @KomonsakiName, @Naiyo, @Biko, @UserID, GETDATE())",
                                "@LogGuid", Guid.NewGuid().ToString(), "@JimushoID", user.JimushoID, "@Shoribi", d.Shoribi, "@Shori", d.Shori,
                                "@AccountName", d.AccountName, "@KomonsakiID", d.KomonsakiID, "@KomonsakiName", d.KomonsakiName, "@Naiyo", d.Naiyo,
                                "@Biko", If(d.Biko Is Nothing, Nothing, String.Join(vbCrLf, d.Biko)), "@UserID", user.User.UserID)
                Next
            End Using
        End Sub

        ''' <summary>
        ''' Re-links the number IDs held in the listed subsystems' data after a restore. The tables
        ''' that hold them belong to subsystems that are not part of this program, so there is
        ''' nothing to re-link here.
        ''' </summary>
        Public Sub ResetMyNumberID(ByVal user As UserContextData, ByVal subSystemIDList As ArrayList, ByVal updSubSystemIDList As ArrayList, ByVal naibuIDList As ArrayList)
        End Sub

        ''' <summary>ResetMyNumberID followed by the subsystems' recalculation (likewise nothing here).</summary>
        Public Sub ResetMyNumberIDWithRecalc(ByVal user As UserContextData, ByVal subSystemIDList As ArrayList, ByVal updSubSystemIDList As ArrayList, ByVal naibuIDList As ArrayList)
        End Sub

    End Class

End Namespace

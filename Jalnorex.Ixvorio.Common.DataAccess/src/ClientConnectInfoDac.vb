' Builds a per-office list of client connections by merging exclusion rows from T_FwkExclusion
' with login rows from T_FwkLoginUser into one table. It then fills in display names through
' per-row lookups against the user, client, subsystem and function masters. GetClientConnectInfo
' tags each source with a myOrder value, sorts the merged rows and copies them into an empty clone
' in that order, so the result is grouped by user with the login row first. The two private
' factories give ExecSelect DataSets whose table names, ClientConnectInfo and PartInfo, are the
' names the code reads results back from. DeleteClientConnectInfo removes one exclusion row by its
' GUID.
Imports Jalnorex.Ixvorio
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.Attribute

<ClassVersion("2.75.0")> _
Public Class ClientConnectInfoDac

    Inherits Framework.DataAccess.DacBase

    Public Sub New()
    End Sub

    ''' <summary>
    ''' クライアント接続情報を取得します。
    ''' </summary>
    ''' <param name="JimushoID">事務所ID</param>
    ''' <returns>データセット</returns>
    ''' <remarks></remarks>
    Public Function GetClientConnectInfo(ByVal JimushoID As String) As DataSet

        Dim ret As DataSet
        Dim prmc As Framework.DataAccess.DacBase.ParameterCollection
        Dim partDs As DataSet
        Dim retDs As DataSet

        Try
            'exclusionテーブルから情報を取得する。

            Dim selectExclusion As String = _
                "SELECT ExclusionGuid, UserID, NaibuID, FromNendo, ToNendo, SystemFromNendo, SystemToNendo, SubSystemID, DetailesFuncID, LastUpdateTime, '2' as myOrder FROM T_FwkExclusion WHERE JimushoID = @JimushoID"

            prmc = New Framework.DataAccess.DacBase.ParameterCollection
            prmc.Add("@JimushoID", JimushoID)

            ' Every exclusion row carries the constant myOrder '2', and the login rows read below
            ' carry '1'; the later sort key relies on that difference.
            retDs = ExecSelect(selectExclusion, prmc, AddressOf GetRetDataSet, 0)

            ' The exclusion query returns no name, login-account or terminal columns, so they are
            ' added here before the login rows are merged in, because the rows built below assign
            ' to them by name.
            retDs.Tables("ClientConnectInfo").Columns.Add(New DataColumn("UserName"))
            retDs.Tables("ClientConnectInfo").Columns.Add(New DataColumn("KomonsakiID"))
            retDs.Tables("ClientConnectInfo").Columns.Add(New DataColumn("KomonsakiName"))
            retDs.Tables("ClientConnectInfo").Columns.Add(New DataColumn("SubSystemName"))
            retDs.Tables("ClientConnectInfo").Columns.Add(New DataColumn("FuncName"))
            retDs.Tables("ClientConnectInfo").Columns.Add(New DataColumn("LoginAccount"))
            retDs.Tables("ClientConnectInfo").Columns.Add(New DataColumn("TerminalGuid"))

            'loginuserテーブルから情報を取得する
            Dim selectLoginUser As String = _
                "SELECT UserID,LastUpdateTime, '1' as myOrder,LoginAccount,TerminalGuid FROM T_FwkLoginUser WHERE JimushoID = @JimushoID"

            prmc = New Framework.DataAccess.DacBase.ParameterCollection
            prmc.Add("@JimushoID", JimushoID)

            ' Login rows are read into their own DataSet because their column set differs. Each is
            ' then copied into the exclusion table as a new row, leaving ExclusionGuid, NaibuID,
            ' SubSystemID and DetailesFuncID unset.
            Dim retDsLoginUser As DataSet = ExecSelect(selectLoginUser, prmc, AddressOf GetRetDataSet, 0)


            Dim dr As DataRow
            For Each dr In retDsLoginUser.Tables("ClientConnectInfo").Rows
                Dim nr As DataRow
                nr = retDs.Tables("ClientConnectInfo").NewRow()

                nr("UserID") = dr("UserID")
                ' The FuncName branch near the end of the loop checks for this exact text to keep
                ' a login row's label, so both literals must change together.
                nr("FuncName") = "e-PAPログイン中"
                nr("LastUpdateTime") = dr("LastUpdateTime")
                nr("myOrder") = dr("myOrder")
                'login account
                nr("LoginAccount") = dr("LoginAccount")
                nr("TerminalGuid") = dr("TerminalGuid")

                retDs.Tables("ClientConnectInfo").Rows.Add(nr)
            Next

            'userテーブルから名前を取得する
            Dim selectPartInfoUserName As String = _
                "SELECT UserName FROM M_FwkUser WHERE JimushoID = @JimushoID AND UserID = @UserID"

            'komonsakiテーブルから情報を取得する
            Dim selectKomonsaki As String = _
                "SELECT KomonsakiID, KomonsakiName FROM M_CmmKomonsakiInfo WHERE JimushoID = @JimushoID AND NaibuID = @NaibuID"

            'subsystemテーブルから情報を取得する
            Dim selectSubsystem As String = _
                "SELECT SubSystemName FROM M_FwkSystemControl WHERE JimushoID = @JimushoID AND SubSystemID = @SubSystemID"

            'detailesテーブルから情報を取得する
            Dim selectDetailes As String = _
                "SELECT FuncName FROM M_FwkFuncList WHERE FuncID = @FuncID"

            'ユーザーIDから名前を取得する
            prmc.Clear()
            ' Each lookup adds its own parameters and then replaces the collection, so a query
            ' never receives names left over from the previous lookup.
            prmc = New Framework.DataAccess.DacBase.ParameterCollection
            Dim retDs2 As New DataSet

            ' Clone copies only the schema, including the added columns, so retDs2 starts empty
            ' and gets rows only through ImportRow, in sorted order.
            retDs2 = retDs.Clone()

            Dim drs As DataRow()
            ' Sorting by UserID then myOrder puts each user's login row ('1') ahead of their
            ' exclusion rows ('2'), which are then ordered by LastUpdateTime; a user with one
            ' login and exclusions updated at 10:05 and 09:30 yields login, 09:30, 10:05.
            drs = retDs.Tables("ClientConnectInfo").Select("", "UserID,myOrder,LastUpdateTime")

            Dim id As String
            For Each dr In drs
                '名前の検索
                id = NStr(dr("UserID"))
                ' An empty ID skips the query and leaves a blank name; otherwise the first result
                ' row is used, and a missing master row also gives a blank, a pattern the next
                ' three lookups repeat.
                If (id <> "") Then
                    prmc.Add("@JimushoID", JimushoID)
                    prmc.Add("@UserID", id)
                    partDs = ExecSelect(selectPartInfoUserName, prmc, AddressOf GetPartDataSet, 0)
                    If (partDs.Tables("PartInfo").Rows.Count = 0) Then
                        dr("UserName") = ""
                    Else
                        dr("UserName") = NStr(partDs.Tables("PartInfo").Rows(0)(0))
                    End If
                    prmc.Clear()
                    prmc = New Framework.DataAccess.DacBase.ParameterCollection
                Else
                    dr("UserName") = ""
                End If

                ''内部IDから顧問先IDと顧問先名を取得するSQL文
                id = NStr(dr("NaibuID"))
                If (id <> "") Then
                    prmc.Add("@JimushoID", JimushoID)
                    prmc.Add("@NaibuID", id)
                    partDs = ExecSelect(selectKomonsaki, prmc, AddressOf GetPartDataSet, 0)
                    If (partDs.Tables("PartInfo").Rows.Count = 0) Then
                        dr("KomonsakiID") = ""
                        dr("KomonsakiName") = ""
                    Else
                        ' The client lookup is read by position: index 0 is KomonsakiID and index
                        ' 1 is KomonsakiName, matching the SELECT column order.
                        dr("KomonsakiID") = NStr(partDs.Tables("PartInfo").Rows(0)(0))
                        dr("KomonsakiName") = NStr(partDs.Tables("PartInfo").Rows(0)(1))
                    End If
                    prmc.Clear()
                    prmc = New Framework.DataAccess.DacBase.ParameterCollection
                Else
                    dr("KomonsakiID") = ""
                    dr("KomonsakiName") = ""
                End If

                ''SubSystemIDからサブシステム名を取得するSQL文
                id = NStr(dr("SubSystemID"))
                If (id <> "") Then
                    prmc.Add("@JimushoID", JimushoID)
                    prmc.Add("@SubSystemID", id)
                    partDs = ExecSelect(selectSubsystem, prmc, AddressOf GetPartDataSet, 0)
                    If (partDs.Tables("PartInfo").Rows.Count = 0) Then
                        dr("SubSystemName") = ""
                    Else
                        dr("SubSystemName") = NStr(partDs.Tables("PartInfo").Rows(0)(0))
                    End If
                    prmc.Clear()
                    prmc = New Framework.DataAccess.DacBase.ParameterCollection
                Else
                    dr("SubSystemName") = ""
                End If

                ''FuncIDから機能名を取得するSQL文
                id = NStr(dr("DetailesFuncID"))
                If (id <> "") Then
                    ' Function names are looked up by FuncID alone, so no @JimushoID is added for
                    ' this query.
                    prmc.Add("@FuncID", id)
                    partDs = ExecSelect(selectDetailes, prmc, AddressOf GetPartDataSet, 0)
                    If (partDs.Tables("PartInfo").Rows.Count = 0) Then
                        dr("FuncName") = ""
                    Else
                        dr("FuncName") = NStr(partDs.Tables("PartInfo").Rows(0)(0))
                    End If
                    prmc.Clear()
                    prmc = New Framework.DataAccess.DacBase.ParameterCollection
                ElseIf (NStr(dr("FuncName")) = "e-PAPログイン中") Then
                    dr("FuncName") = "e-PAPログイン中"
                Else
                    dr("FuncName") = ""
                End If

                retDs2.Tables("ClientConnectInfo").ImportRow(dr)
            Next

            ' Marks every imported row as unchanged, so the caller receives a DataSet with no
            ' pending edits.
            retDs2.AcceptChanges()


            ret = retDs2

        Catch ex As Exception
            Throw ex
        End Try

        Return ret

    End Function

    ''' <summary>
    ''' Only T_FwkExclusion is touched, so a login entry listed by GetClientConnectInfo is not
    ''' removed by this call.
    ''' </summary>
    Public Sub DeleteClientConnectInfo(ByVal ExclusionGUID As String)

        Dim prmc As Framework.DataAccess.DacBase.ParameterCollection
        prmc = New Framework.DataAccess.DacBase.ParameterCollection

        Dim strSql As String
        strSql = "DELETE FROM T_FwkExclusion WHERE ExclusionGuid = @ExclusionGuid"

        prmc.Add("@ExclusionGuid", ExclusionGUID)

        ExecDelete(strSql, prmc, 0)

    End Sub

    ''' <summary>
    ''' DataSetを取得する(Exclusion用)
    ''' </summary>
    ''' <remarks></remarks>
    Private Function GetRetDataSet() As DataSet

        Dim retDs As New DataSet
        retDs.Tables.Add("ClientConnectInfo")
        Return retDs

    End Function

    Private Function GetPartDataSet() As DataSet

        Dim retDs As New DataSet
        retDs.Tables.Add("PartInfo")
        Return retDs

    End Function

End Class

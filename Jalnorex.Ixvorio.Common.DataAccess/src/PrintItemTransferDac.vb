' Carries print item settings forward to the next business year for reports that have item
' settings, using a connection and transaction owned by the caller, who commits or rolls back.
' Transfer copies office-wide rows of M_FwkPrintItemSetting: it buffers the source year's rows,
' then inserts each with JigyoNendo plus one and ignores rows that already exist. TransferUser
' does the same for M_FwkPrintItemSettingUser, but first loads the office's existing rows into a
' typed DataSet and checks each candidate against it, so only missing rows reach the base class
' ExecInsert. Both copy only class names listed in M_FwkReportList for the given subsystem ID and
' version.
Imports System.Data.SqlClient
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.Attribute

''' <summary>
''' 帳票印字項目設定引継クラス
''' </summary>
''' <remarks></remarks>
<ClassVersionAttribute("11.0.0")> _
Public Class PrintItemTransferDac
    Inherits DacBase

#Region "印字項目の設定を引き継ぐ"
    ''' <summary>
    ''' 印字項目の設定を引き継ぐ。
    ''' </summary>
    ''' <param name="userContext">ユーザコンテキスト</param>
    ''' <param name="con">コネクション</param>
    ''' <param name="trans">トランザクション</param>
    ''' <param name="subSystemID">サブシステムID</param>
    ''' <param name="subSystemVersion">サブシステムSP適用版</param>
    ''' <param name="jigyoNendo">事業年度</param>
    ''' <remarks></remarks>
    Public Sub Transfer(ByVal userContext As UserContextData, ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal subSystemID As String, ByVal subSystemVersion As Integer, ByVal jigyoNendo As Integer)

        Try

            ' The command is created on the caller's connection and must be given the caller's
            ' transaction, because SqlClient rejects commands run on a connection with a pending
            ' transaction unless they are enlisted in it.
            Using cmd As SqlCommand = con.CreateCommand()
                'CommandTypeの設定
                cmd.CommandType = CommandType.Text
                'タイムアウト
                cmd.CommandTimeout = ServerConfiguration.Instance.CommandTimeout("Pap05DB")

                'トランザクションに登録
                cmd.Transaction = trans

                ' Declared before the inner Try so the Finally block can still close a reader left
                ' open by an exception during reading.
                Dim reader As SqlDataReader = Nothing

                Try
                    ' Selects the source year's rows for this office, limited to report classes
                    ' that M_FwkReportList marks as having item settings for this subsystem ID and
                    ' version; other reports are never copied.
                    cmd.CommandText = "select ClassName, JigyoNendo, ItemID, TeishutsuPrintUmu, " _
                        & "HikaePrintUmu from M_FwkPrintItemSetting " _
                        & "where (JigyoNendo = @JigyoNendo) " _
                        & "and (JimushoID = @JimushoID) " _
                        & "and ClassName in " _
                        & "(select ClassName from M_FwkReportList " _
                        & "where (SubSystemVersion = @SubSystemVersion) " _
                        & "and (ItemSettingUmu = @ItemSettingUmu) " _
                        & "and (SubSystemID = @SubSystemID))"

                    'パラメータを設定する
                    Dim parameterJimushoID As SqlParameter = cmd.Parameters.Add("@JimushoID", SqlDbType.VarChar)
                    parameterJimushoID.Value = userContext.JimushoID

                    Dim parameterJigyoNendo As SqlParameter = cmd.Parameters.Add("@JigyoNendo", SqlDbType.Int)
                    parameterJigyoNendo.Value = jigyoNendo

                    Dim parameterSubSystemVersion As SqlParameter = cmd.Parameters.Add("@SubSystemVersion", SqlDbType.Int)
                    parameterSubSystemVersion.Value = subSystemVersion

                    Dim parameterItemSettingUmu As SqlParameter = cmd.Parameters.Add("@ItemSettingUmu", SqlDbType.Bit)
                    parameterItemSettingUmu.Value = True

                    Dim parameterSubSystemID As SqlParameter = cmd.Parameters.Add("@SubSystemID", SqlDbType.VarChar)
                    parameterSubSystemID.Value = subSystemID

                    reader = cmd.ExecuteReader()

                    ' All rows are buffered before any insert because, without multiple active
                    ' result sets, a connection cannot run another command while a reader is open
                    ' on it.
                    Dim recordsM_FwkPrintItemSetting As New ArrayList
                    While reader.Read()
                        Dim record As New SettingRecord
                        record.ClassName = Convert.ToString(reader.Item("ClassName"))
                        record.JigyoNendo = Convert.ToInt32(reader.Item("JigyoNendo"))
                        record.ItemID = Convert.ToString(reader.Item("ItemID"))
                        ' Convert.ToInt32 and Convert.ToBoolean throw InvalidCastException on a
                        ' DBNull column, whereas Convert.ToString turns DBNull into an empty
                        ' string.
                        record.TeishutsuPrintUmu = Convert.ToBoolean(reader.Item("TeishutsuPrintUmu"))
                        record.HikaePrintUmu = Convert.ToBoolean(reader.Item("HikaePrintUmu"))
                        recordsM_FwkPrintItemSetting.Add(record)

                    End While

                    reader.Close()
                    ' The reader must be closed before the connection can run the inserts, and the
                    ' select's parameters are cleared so the insert starts from its own set.
                    cmd.Parameters.Clear()

                    'パラメータを設定する
                    cmd.Parameters.Add("@JimushoID", SqlDbType.VarChar)
                    cmd.Parameters.Add("@ClassName", SqlDbType.VarChar)
                    cmd.Parameters.Add("@JigyoNendo", SqlDbType.Int)
                    cmd.Parameters.Add("@ItemID", SqlDbType.VarChar)
                    cmd.Parameters.Add("@TeishutsuPrintUmu", SqlDbType.Bit)
                    cmd.Parameters.Add("@HikaePrintUmu", SqlDbType.Bit)
                    cmd.Parameters.Add("@LastUpdateUserID", SqlDbType.VarChar)

                    cmd.CommandText = "insert into M_FwkPrintItemSetting " _
                        & "(JimushoID, ClassName, JigyoNendo, ItemID, " _
                        & "TeishutsuPrintUmu, HikaePrintUmu, LastUpdateUserID, LastUpdateTime)" _
                        & "values (@JimushoID, @ClassName, @JigyoNendo, @ItemID, " _
                        & "@TeishutsuPrintUmu, @HikaePrintUmu, @LastUpdateUserID, getdate())"
                    For Each objRecord As Object In recordsM_FwkPrintItemSetting
                        Dim record As SettingRecord = DirectCast(objRecord, SettingRecord)

                        cmd.Parameters("@JimushoID").Value = userContext.JimushoID
                        cmd.Parameters("@ClassName").Value = record.ClassName
                        ' The copy targets the following year: a record read for year 10 is
                        ' written as year 11, which is why the source query filters on jigyoNendo.
                        cmd.Parameters("@JigyoNendo").Value = record.JigyoNendo + 1
                        cmd.Parameters("@ItemID").Value = record.ItemID
                        cmd.Parameters("@TeishutsuPrintUmu").Value = record.TeishutsuPrintUmu
                        cmd.Parameters("@HikaePrintUmu").Value = record.HikaePrintUmu
                        cmd.Parameters("@LastUpdateUserID").Value = userContext.User.UserID

                        Try
                            ' SQL実行
                            cmd.ExecuteNonQuery()
                        Catch e As SqlException

                            ' SQL Server error 2627 is a primary key or unique constraint
                            ' violation, so a setting that already exists in the target year is
                            ' skipped and the loop continues; any other error stops the copy.
                            If (e.Number <> 2627) Then
                                Throw New Pap05DBException("データベースアクセス時にエラーが発生しました。", e)
                            End If

                        End Try
                    Next

                Catch ex As SqlException
                    Throw New Pap05DBException("データベースアクセス時にエラーが発生しました。", ex)
                Finally
                    'データリーダーをクローズする
                    If (reader IsNot Nothing) Then
                        reader.Close()
                    End If
                End Try
            End Using
        Catch ex As SqlException
            ' Catches any SqlException that escapes the inner handlers and wraps it the same way.
            Throw New Pap05DBException("データベースアクセス時にエラーが発生しました。", ex)
        End Try
    End Sub
#End Region


#Region "印字項目の設定を引き継ぐ"
    ''' <summary>
    ''' 印字項目の設定を引き継ぐ。
    ''' </summary>
    ''' <param name="userContext">ユーザコンテキスト</param>
    ''' <param name="con">コネクション</param>
    ''' <param name="trans">トランザクション</param>
    ''' <param name="subSystemID">サブシステムID</param>
    ''' <param name="subSystemVersion">サブシステムSP適用版</param>
    ''' <param name="jigyoNendo">事業年度</param>
    ''' <remarks></remarks>
    Public Sub TransferUser(ByVal userContext As UserContextData, ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal subSystemID As String, ByVal subSystemVersion As Integer, ByVal jigyoNendo As Integer)

        ' Unlike Transfer, duplicates are detected in memory before inserting instead of by
        ' catching key errors, so an existing target row never costs a failed statement.
        Try

            Using cmd As SqlCommand = con.CreateCommand()
                'CommandTypeの設定
                cmd.CommandType = CommandType.Text
                'タイムアウト
                cmd.CommandTimeout = ServerConfiguration.Instance.CommandTimeout("Pap05DB")

                'トランザクションに登録
                cmd.Transaction = trans

                Dim reader As SqlDataReader = Nothing

                Try

                    ' This typed DataSet serves only as a lookup of rows that already exist for
                    ' the office, across all users and years.
                    Dim DSM_FwkPrintItemSettingUser As New FwkPrintItemSettingUserData

                    ' Reads the current office's rows, and each row is stamped with the current
                    ' office's JimushoID below.
                    cmd.CommandText = "select UserID, ClassName, JigyoNendo, ItemID, " _
                        & "TeishutsuPrintUmu, HikaePrintUmu from M_FwkPrintItemSettingUser " _
                        & "where (JimushoID = @JimushoID)"
                    ' No year or report filter is applied, so rows of every year are loaded; the
                    ' target-year rows among them are what the later lookup finds.
                    cmd.Parameters.Add("@JimushoID", SqlDbType.VarChar).Value = userContext.JimushoID

                    reader = cmd.ExecuteReader()

                    Dim DRM_FwkPrintItemSettingUser As FwkPrintItemSettingUserData.M_FwkPrintItemSettingUserRow

                    While reader.Read()
                        ' JimushoID is filled from the context even though the query already
                        ' filtered on it; the lookup below searches by this value, so both must
                        ' agree.
                        DRM_FwkPrintItemSettingUser = DSM_FwkPrintItemSettingUser.M_FwkPrintItemSettingUser.NewM_FwkPrintItemSettingUserRow()
                        DRM_FwkPrintItemSettingUser.JimushoID = userContext.JimushoID
                        DRM_FwkPrintItemSettingUser.UserID = NullReplace.NStr(reader.Item("UserID"))
                        DRM_FwkPrintItemSettingUser.ClassName = NullReplace.NStr(reader.Item("ClassName"))
                        DRM_FwkPrintItemSettingUser.JigyoNendo = NullReplace.NInt(reader.Item("JigyoNendo"))
                        DRM_FwkPrintItemSettingUser.ItemID = NullReplace.NStr(reader.Item("ItemID"))
                        DRM_FwkPrintItemSettingUser.TeishutsuPrintUmu = NullReplace.NBool(reader.Item("TeishutsuPrintUmu"))
                        DRM_FwkPrintItemSettingUser.HikaePrintUmu = NullReplace.NBool(reader.Item("HikaePrintUmu"))
                        DSM_FwkPrintItemSettingUser.M_FwkPrintItemSettingUser.AddM_FwkPrintItemSettingUserRow(DRM_FwkPrintItemSettingUser)

                    End While

                    reader.Close()
                    cmd.Parameters.Clear()

                    ' The second query picks the source year's rows for the report classes with
                    ' item settings; it has no user condition, so settings of every user in the
                    ' office are copied.
                    cmd.CommandText = "select UserID, ClassName, JigyoNendo, ItemID, " _
                        & "TeishutsuPrintUmu, HikaePrintUmu from M_FwkPrintItemSettingUser " _
                        & "where (JigyoNendo = @JigyoNendo) " _
                        & "and (JimushoID = @JimushoID) " _
                        & "and ClassName in " _
                        & "(select ClassName from M_FwkReportList " _
                        & "where (SubSystemVersion = @SubSystemVersion) " _
                        & "and (ItemSettingUmu = @ItemSettingUmu) " _
                        & "and (SubSystemID = @SubSystemID))"

                    'パラメータを設定する
                    Dim parameterJimushoID As SqlParameter = cmd.Parameters.Add("@JimushoID", SqlDbType.VarChar)
                    parameterJimushoID.Value = userContext.JimushoID

                    Dim parameterUserID As SqlParameter = cmd.Parameters.Add("@UserID", SqlDbType.VarChar)
                    parameterUserID.Value = userContext.User.UserID

                    Dim parameterJigyoNendo As SqlParameter = cmd.Parameters.Add("@JigyoNendo", SqlDbType.Int)
                    parameterJigyoNendo.Value = jigyoNendo

                    Dim parameterSubSystemVersion As SqlParameter = cmd.Parameters.Add("@SubSystemVersion", SqlDbType.Int)
                    parameterSubSystemVersion.Value = subSystemVersion

                    Dim parameterItemSettingUmu As SqlParameter = cmd.Parameters.Add("@ItemSettingUmu", SqlDbType.Bit)
                    parameterItemSettingUmu.Value = True

                    Dim parameterSubSystemID As SqlParameter = cmd.Parameters.Add("@SubSystemID", SqlDbType.VarChar)
                    parameterSubSystemID.Value = subSystemID

                    reader = cmd.ExecuteReader()

                    ' DS collects only the new rows, kept apart from the lookup DataSet so
                    ' existing rows are not sent to the insert.
                    Dim DS As New FwkPrintItemSettingUserData

                    While reader.Read()

                        ' FindBy searches the typed table's key of office, user, class, year and
                        ' item; the year passed is the source year plus one, so it asks whether
                        ' the target row already exists.
                        Dim DR As FwkPrintItemSettingUserData.M_FwkPrintItemSettingUserRow = Nothing
                        DR = DSM_FwkPrintItemSettingUser.M_FwkPrintItemSettingUser.FindByJimushoIDUserIDClassNameJigyoNendoItemID( _
                            userContext.JimushoID _
                          , NullReplace.NStr(reader.Item("UserID")) _
                          , NullReplace.NStr(reader.Item("ClassName")) _
                          , NullReplace.NInt(reader.Item("JigyoNendo")) + 1 _
                          , NullReplace.NStr(reader.Item("ItemID")))

                        ' Only rows absent from the target year are staged: if user U has item A
                        ' at year 10 and already has A at year 11, nothing is added; without year
                        ' 11 a new row is.
                        If (DR Is Nothing) Then
                            Dim DR2 As FwkPrintItemSettingUserData.M_FwkPrintItemSettingUserRow
                            DR2 = DS.M_FwkPrintItemSettingUser.NewM_FwkPrintItemSettingUserRow()
                            DR2.JimushoID = userContext.JimushoID
                            DR2.UserID = NullReplace.NStr(reader.Item("UserID"))
                            DR2.ClassName = NullReplace.NStr(reader.Item("ClassName"))
                            DR2.JigyoNendo = NullReplace.NInt(reader.Item("JigyoNendo")) + 1
                            DR2.ItemID = NullReplace.NStr(reader.Item("ItemID"))
                            DR2.TeishutsuPrintUmu = NullReplace.NBool(reader.Item("TeishutsuPrintUmu"))
                            DR2.HikaePrintUmu = NullReplace.NBool(reader.Item("HikaePrintUmu"))
                            DS.M_FwkPrintItemSettingUser.AddM_FwkPrintItemSettingUserRow(DR2)
                        End If

                    End While

                    ' The reader is closed before ExecInsert so the connection is free for the
                    ' insert statements.
                    reader.Close()

                    'tableに保存するデータの設定を保持する
                    If (con Is Nothing) Then
                        ExecInsert(DS, "M_FwkPrintItemSettingUser", "M_FwkPrintItemSettingUser", 0)
                    Else
                        ' The caller's connection and transaction are handed to ExecInsert along
                        ' with the staged DataSet and table name; an empty DS means no row needed
                        ' copying.
                        ExecInsert(DS, "M_FwkPrintItemSettingUser", "M_FwkPrintItemSettingUser", con, trans, 0)
                    End If

                Catch ex As SqlException
                    Throw New Pap05DBException("データベースアクセス時にエラーが発生しました。", ex)
                Finally
                    'データリーダーをクローズする
                    If (reader IsNot Nothing) Then
                        reader.Close()
                    End If
                End Try
            End Using
        Catch ex As SqlException
            Throw New Pap05DBException("データベースアクセス時にエラーが発生しました。", ex)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Holds one row read by Transfer while the reader is open; records are kept in an untyped
    ''' ArrayList and cast back with DirectCast.
    ''' </summary>
    Private Structure SettingRecord
        Public UserID As String
        Public ClassName As String
        Public JigyoNendo As Integer
        Public ItemID As String
        Public TeishutsuPrintUmu As Boolean
        Public HikaePrintUmu As Boolean
    End Structure
End Class

' Checks whether certificate rows exist in the old-format or new-format tables for the JimushoID
' and Komonsaki.NaibuID of a user context, and copies old-format rows into the new-format tables.
' Each public method opens its own connection to Pap05DB and its own transaction. The two
' existence checks only read row counts. ConvertZeirishiho332 passes one connection and
' transaction to four private converters, so the rows of all four tables are written or rolled
' back together. Each converter reads old rows, deletes the new-format rows for the same IDs,
' builds one list of GeneralColumnData per output row and hands all lists to
' CmmZeirishiho332ConvDac; detail rows are merged per run of equal keys, and fiscal years are
' recoded by ConvertNendo.
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Common.Data

''' <summary>
''' Has no instance fields; the table-name constants below are passed to CmmZeirishiho332ConvDac to
''' choose the new-format table to delete from and insert into.
''' </summary>
Public Class CmmZeirishiho332Logic
    Inherits Framework.BusinessLogic.BusinessLogicBase

#Region "テーブル名"
    ''' <summary>テーブル名_税理士法第３３条の２証明書</summary>
    Private Const TNameZeirishiho3321H200901 As String = "M_CmmZeirishiho3321H200901"
    ''' <summary>テーブル名_税理士法第３３条の２証明書_明細</summary>
    Private Const TNameZeirishiho3321MeisaiH200901 As String = "M_CmmZeirishiho3321MeisaiH200901"
    ''' <summary>テーブル名_税理士法第３３条の２証明書（相続の際被相続人）</summary>
    Private Const TNameZeirishiho3322H200901 As String = "M_CmmZeirishiho3322H200901"
    ''' <summary>テーブル名_税理士法第３３条の２証明書（相続の際被相続人）_明細</summary>
    Private Const TNameZeirishiho3322MeisaiH200901 As String = "M_CmmZeirishiho3322MeisaiH200901"
#End Region

    ''' <summary> 
    ''' 税理士法第３３条の２新様式テーブルにデータが存在するかチェックする
    ''' </summary> 
    '''<param name="UserContext">ユーザコンテキストデータ</param>
    ''' <returns>true:データが存在する、</returns> 
    ''' <remarks></remarks> 
    Public Function ExistsZeirishiho332New(ByVal UserContext As UserContextData) As Boolean

        ' These stay Nothing until assigned, so the Finally block disposes only what was created
        ' before a failure in Create, Open or BeginTransaction.
        Dim con As SqlClient.SqlConnection
        Dim trans As SqlClient.SqlTransaction

        '事業所IDの取得
        Dim dac1 As New DataAccess.CmmZeirishiho3321H200901Dac
        Dim dac2 As New DataAccess.CmmZeirishiho3322H200901Dac
        ' Both counts are limited to this one JimushoID and NaibuID pair, read once from the user
        ' context.
        Dim jimushoID As String = UserContext.JimushoID
        Dim naibuID As Integer = UserContext.Komonsaki.NaibuID
        '
        Try
            '接続の作成
            con = Framework.DataAccess.Connection.Create("Pap05DB")
            con.Open()
            '
            trans = con.BeginTransaction()

            Dim cnt As Integer

            '税理士法第３３条の２証明書
            cnt = dac1.GetCount(jimushoID, naibuID, con, trans, 0)
            ' The first table with any row decides the result, so the second table is counted only
            ' when the first count is zero. Returning here still runs the Finally block, which
            ' disposes the transaction and connection.
            If cnt > 0 Then
                Return True
            End If

            '税理士法第３３条の２証明書（相続の際被相続人）
            cnt = dac2.GetCount(jimushoID, naibuID, con, trans, 0)
            If cnt > 0 Then
                Return True
            End If
            '
        Catch ex As Exception
            Logger.Instance.WriteLine(LogLevel.Error, "税理士法第３３条の２新様式テーブルのデータ存在チェックでエラーが発生しました。" & vbCrLf & ex.ToString)
            ' The error is rethrown after logging, so callers never get False for a failed check;
            ' Finally still runs.
            Throw ex
        Finally
            ' The transaction is never committed; it only wraps the two reads and is disposed
            ' afterwards.
            If Not trans Is Nothing Then
                trans.Dispose()
            End If
            If Not con Is Nothing Then
                con.Dispose()
            End If
        End Try

        ' Reached only when neither count is positive.
        Return False

    End Function

    ''' <summary> 
    ''' 税理士法第３３条の２旧様式テーブルにデータが存在するかチェックする
    ''' </summary> 
    '''<param name="UserContext">ユーザコンテキストデータ</param>
    ''' <returns>true:データが存在する、</returns> 
    ''' <remarks></remarks> 
    Public Function ExistsZeirishiho332Old(ByVal UserContext As UserContextData) As Boolean

        ' Same flow as ExistsZeirishiho332New, but counts rows through the DAC classes without the
        ' H200901 suffix, which are the same sources ConvertZeirishiho3321 and
        ' ConvertZeirishiho3322 read from.
        Dim con As SqlClient.SqlConnection
        Dim trans As SqlClient.SqlTransaction

        '事業所IDの取得
        Dim dac1 As New DataAccess.CmmZeirishiho3321Dac
        Dim dac2 As New DataAccess.CmmZeirishiho3322Dac
        Dim jimushoID As String = UserContext.JimushoID
        Dim naibuID As Integer = UserContext.Komonsaki.NaibuID
        '
        Try
            '接続の作成
            con = Framework.DataAccess.Connection.Create("Pap05DB")
            con.Open()
            '
            trans = con.BeginTransaction()

            Dim cnt As Integer

            '税理士法第３３条の２証明書
            cnt = dac1.GetCount(jimushoID, naibuID, con, trans, 0)
            If cnt > 0 Then
                Return True
            End If

            '税理士法第３３条の２証明書（相続の際被相続人）
            cnt = dac2.GetCount(jimushoID, naibuID, con, trans, 0)
            ' As in the new-format check, the second table is counted only when the first has no
            ' rows.
            If cnt > 0 Then
                Return True
            End If
            '
        Catch ex As Exception
            Logger.Instance.WriteLine(LogLevel.Error, "税理士法第３３条の２旧様式テーブルのデータ存在チェックでエラーが発生しました。" & vbCrLf & ex.ToString)
            Throw ex
        Finally
            If Not trans Is Nothing Then
                trans.Dispose()
            End If
            If Not con Is Nothing Then
                con.Dispose()
            End If
        End Try

        ' Reached only when both old-format counts are zero or less.
        Return False

    End Function

    ''' <summary>
    ''' 税理士法第３３条の２証明書コンバート処理
    ''' </summary>
    ''' <param name="UserContext">ユーザコンテキストデータ</param>
    ''' <remarks></remarks>
    Public Sub ConvertZeirishiho332(ByVal UserContext As UserContextData)
        Dim con As SqlClient.SqlConnection
        Dim trans As SqlClient.SqlTransaction

        Try
            con = Framework.DataAccess.Connection.Create("Pap05DB")
            con.Open()
            ' One transaction covers all four conversions, so a failure in a later step also
            ' undoes the deletes and inserts of earlier steps.
            trans = con.BeginTransaction()

            '税理士法第３３条の２証明書
            ConvertZeirishiho3321(UserContext, con, trans)
            '税理士法第３３条の２証明書_明細
            ConvertZeirishiho332Meisai(UserContext, 1, con, trans)
            '税理士法第３３条の２証明書（相続の際被相続の方）
            ConvertZeirishiho3322(UserContext, con, trans)
            '税理士法第３３条の２証明書（相続の際被相続の方）_明細
            ConvertZeirishiho332Meisai(UserContext, 2, con, trans)

            ' Commit happens only after all four steps have returned without an exception.
            trans.Commit()

        Catch ex As Exception
            If Not trans Is Nothing Then
                ' Rollback comes before logging and rethrowing, so nothing from this run stays in
                ' the tables when the caller sees the error.
                trans.Rollback()
            End If
            Logger.Instance.WriteLine(LogLevel.Error, "税理士法第３３条の２新様式コンバート処理でエラーが発生しました。" & vbCrLf & ex.ToString)
            Throw ex
        Finally
            If Not trans Is Nothing Then
                trans.Dispose()
            End If
            If Not con Is Nothing Then
                con.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 税理士法第３３条の２証明書のデータをコンバートする
    ''' </summary>
    ''' <param name="UserContext">ユーザコンテキストデータ</param>
    ''' <param name="con"></param>
    ''' <param name="trans"></param>
    ''' <remarks></remarks>
    Private Sub ConvertZeirishiho3321(ByVal UserContext As UserContextData, ByVal con As SqlClient.SqlConnection, _
                                      ByVal trans As SqlClient.SqlTransaction)

        '1つの行分のデータを格納したArrayList
        Dim dataList As ArrayList
        ' Reads the old-format header rows for this JimushoID and NaibuID on the caller's
        ' connection and transaction.
        Dim dac As New DataAccess.CmmZeirishiho3321Dac
        ' 旧のデータ取得
        Dim oldDt As DataSet = dac.SelectInfo(UserContext.JimushoID, UserContext.Komonsaki.NaibuID, con, trans, 0)
        ' A Nothing result skips the whole block, so nothing is deleted or written.
        If Not oldDt Is Nothing Then
            If oldDt.Tables.Count = 0 Then
                Exit Sub
            End If
            ' These early returns come before the delete, so new-format rows already present are
            ' kept when the old table has no rows for this client.
            If oldDt.Tables(0).Rows.Count = 0 Then
                Exit Sub
            End If

            '税理士法３３条の２に移行データが存在する事があるので、コンバート前に削除
            Dim dacConv As New DataAccess.CmmZeirishiho332ConvDac
            ' Clears the new-format header table for this JimushoID and NaibuID inside the same
            ' transaction, before the rows below are inserted.
            dacConv.DeleteNewData(UserContext.JimushoID, UserContext.Komonsaki.NaibuID, TNameZeirishiho3321H200901, con, trans, 0)

            Dim allDataList As New ArrayList '行ごとのデータを格納したArrayListを複数格納
            Dim dr As DataRow

            For Each dr In oldDt.Tables(0).Rows
                ' ConvertNendo recodes the old era and year; e.g. era 1, year 20 gives "4" and
                ' "20", while any era other than 1 gives two DBNull values.
                Dim ary() As Object = ConvertNendo(dr("JigyoNendoEra"), dr("JigyoNendo"))

                dataList = New ArrayList
                ' Each entry pairs a column name with its value, and SetConvDataList receives only
                ' these pairs, so renaming a column here changes what is sent for this table.
                dataList.Add(SetConvData("JimushoID", dr("JimushoID")))
                dataList.Add(SetConvData("NaibuID", dr("NaibuID")))
                dataList.Add(SetConvData("DataKbn", "0")) '0:登録済み（共通）
                ' Every converted row gets DataNaibuID 0, whatever the source row holds.
                dataList.Add(SetConvData("DataNaibuID", 0))
                dataList.Add(SetConvData("TeishutsuSaki", dr("TeishutsuSaki")))
                dataList.Add(SetConvData("Zeimoku", dr("Zeimoku")))
                dataList.Add(SetConvData("Shinkokusho", dr("Shinkokusho")))
                dataList.Add(SetConvData("JigyoNendoEra", ary(0)))
                dataList.Add(SetConvData("JigyoNendo", ary(1)))
                dataList.Add(SetConvData("FromJigyoNendo", dr("FromJigyoNendo")))
                dataList.Add(SetConvData("ToJigyoNendo", dr("ToJigyoNendo")))
                dataList.Add(SetConvData("KakawaruJigyoNendo", dr("KakawaruJigyoNendo")))
                dataList.Add(SetConvData("DairiShoUmu", dr("DairiShoUmu")))
                dataList.Add(SetConvData("DairiKengenShosho", dr("DairiKengenShosho")))
                dataList.Add(SetConvData("Sonota", dr("Sonota")))
                allDataList.Add(dataList) '全行の配列に加える
            Next

            Dim dacNew As New DataAccess.CmmZeirishiho332ConvDac
            ' All rows are written in a single call, after the loop has built every list, tagged
            ' with the user ID from the context.
            dacNew.SetConvDataList(UserContext.User.UserID, allDataList, TNameZeirishiho3321H200901, con, trans, 0)
        End If

    End Sub

    ''' <summary>
    ''' 税理士法第３３条の２証明書_明細のデータをコンバートする
    ''' </summary>
    ''' <param name="UserContext">ユーザコンテキストデータ</param>
    ''' <param name="Ko"></param>
    ''' <param name="con"></param>
    ''' <param name="trans"></param>
    ''' <remarks></remarks>
    Private Sub ConvertZeirishiho332Meisai(ByVal UserContext As UserContextData, ByVal Ko As Integer, ByVal con As SqlClient.SqlConnection, _
                                           ByVal trans As SqlClient.SqlTransaction)

        Dim oldTName As String
        ' Ko picks both the new-format detail table and the old DAC: 1 goes with the 3321 tables,
        ' 2 with the 3322 tables.
        If Ko = 1 Then
            oldTName = TNameZeirishiho3321MeisaiH200901
        ElseIf Ko = 2 Then
            oldTName = TNameZeirishiho3322MeisaiH200901
        End If

        '1つの行分のデータを格納したArrayList
        Dim dataList As ArrayList
        ' 旧のデータ取得
        Dim ds As New DataSet
        If Ko = 1 Then
            Dim daoT332 As New DataAccess.CmmZeirishiho3321MeisaiDac
            ds = daoT332.SelectInfo(UserContext.JimushoID, UserContext.Komonsaki.NaibuID, con, trans, 0)
        ElseIf Ko = 2 Then
            Dim daoT332 As New DataAccess.CmmZeirishiho3322MeisaiDac
            ds = daoT332.SelectInfo(UserContext.JimushoID, UserContext.Komonsaki.NaibuID, con, trans, 0)
        End If

        If Not ds Is Nothing Then
            ' Also reached when Ko is neither 1 nor 2, because the DataSet created above then has
            ' no tables, so nothing is deleted or written.
            If ds.Tables.Count = 0 Then
                Exit Sub
            End If
            If ds.Tables(0).Rows.Count = 0 Then
                Exit Sub
            End If

            '税理士法３３条の２に移行データが存在する事があるので、コンバート前に削除
            Dim dacConv As New DataAccess.CmmZeirishiho332ConvDac
            dacConv.DeleteNewData(UserContext.JimushoID, UserContext.Komonsaki.NaibuID, oldTName, con, trans, 0)

            Dim allDataList As New ArrayList '行ごとのデータを格納したArrayListを複数格納

            Dim dt As DataTable = ds.Tables(0)
            Dim i As Integer

            Dim meisaiStr1 As String
            Dim meisaiStr2 As String
            Dim meisaiStr3 As String
            ' These collect MeisaiInfo1 to 3 for the group being built, joining its non-empty
            ' values with CrLf.
            Dim sbMeisaiStr1 As New System.Text.StringBuilder
            Dim sbMeisaiStr2 As New System.Text.StringBuilder
            Dim sbMeisaiStr3 As New System.Text.StringBuilder
            Dim dr As DataRow


            ' Key of the group being built. A group is a run of consecutive rows with equal
            ' TeishutsuSaki, Zeimoku, Shinkokusho and MeisaiShubetsu, so rows with the same key
            ' that are not adjacent in the SelectInfo result become separate output rows.
            Dim prevTeishutsuSaki As String
            Dim prevZeimoku As String
            Dim prevShinkokusho As String
            Dim prevShubetsu As String


            ' Example with keys A, A, B: rows 0 and 1 append their text. Row 2 sees the key
            ' change, emits A with both texts joined and starts B. Because it is also the last
            ' row, it emits B as well, giving two output rows.
            For i = 0 To dt.Rows.Count - 1
                dataList = New ArrayList
                dr = dt.Rows(i)
                Dim teishutsuSaki As String = NullReplace.NStr(dr("TeishutsuSaki"))
                Dim zeimoku As String = NullReplace.NStr(dr("Zeimoku"))
                Dim shinkokusho As String = NullReplace.NStr(dr("Shinkokusho"))
                Dim shubetsu As String = NullReplace.NStr(dr("MeisaiShubetsu"))
                ' Seeding the previous key from row 0 keeps the first row from counting as a key
                ' change, which would emit an empty group.
                If i = 0 Then
                    prevTeishutsuSaki = teishutsuSaki
                    prevZeimoku = zeimoku
                    prevShinkokusho = shinkokusho
                    prevShubetsu = shubetsu
                End If

                ' String.Equals is ordinal and case-sensitive, so keys differing only in case or
                ' trailing spaces start a new group.
                If Not (teishutsuSaki.Equals(prevTeishutsuSaki) _
                        AndAlso zeimoku.Equals(prevZeimoku) _
                        AndAlso shinkokusho.Equals(prevShinkokusho) _
                        AndAlso shubetsu.Equals(prevShubetsu)) Then
                    '変わり目

                    dataList.Add(SetConvData("JimushoID", dr("JimushoID")))
                    ' The key columns come from the prev variables, which belong to the finished
                    ' group, while JimushoID and NaibuID are read from the current row, which
                    ' starts the next group.
                    dataList.Add(SetConvData("NaibuID", dr("NaibuID")))
                    dataList.Add(SetConvData("DataKbn", "0")) '0:登録済み（共通）
                    dataList.Add(SetConvData("DataNaibuID", 0))
                    dataList.Add(SetConvData("TeishutsuSaki", prevTeishutsuSaki))
                    dataList.Add(SetConvData("Zeimoku", prevZeimoku))
                    dataList.Add(SetConvData("Shinkokusho", prevShinkokusho))
                    dataList.Add(SetConvData("MeisaiShubetsu", prevShubetsu))

                    'データがある場合は、MeisaiInfoNに値をセット
                    If sbMeisaiStr1.Length > 0 Then
                        ' Text is cut only when the group collected something. A column whose
                        ' values were all empty is left out of the list entirely, so the lists
                        ' sent to SetConvDataList can differ in column count.
                        meisaiStr1 = CutMeisaiStr(Ko, prevTeishutsuSaki, prevShubetsu, "1", sbMeisaiStr1.ToString)
                        dataList.Add(SetConvData("MeisaiInfo1", meisaiStr1))
                    End If
                    If sbMeisaiStr2.Length > 0 Then
                        meisaiStr2 = CutMeisaiStr(Ko, prevTeishutsuSaki, prevShubetsu, "2", sbMeisaiStr2.ToString)
                        dataList.Add(SetConvData("MeisaiInfo2", meisaiStr2))
                    End If
                    If sbMeisaiStr3.Length > 0 Then
                        meisaiStr3 = CutMeisaiStr(Ko, prevTeishutsuSaki, prevShubetsu, "3", sbMeisaiStr3.ToString)
                        dataList.Add(SetConvData("MeisaiInfo3", meisaiStr3))
                    End If

                    allDataList.Add(dataList) '全行の配列に加える

                    '変わり目のStringBuilderクリア
                    sbMeisaiStr1.Remove(0, sbMeisaiStr1.Length)
                    ' Clearing after emitting lets the current row become the first entry of the
                    ' new group in the append step below.
                    sbMeisaiStr2.Remove(0, sbMeisaiStr2.Length)
                    sbMeisaiStr3.Remove(0, sbMeisaiStr3.Length)
                End If

                '今回の値を変数に保存
                prevTeishutsuSaki = NullReplace.NStr(dr("TeishutsuSaki"))
                prevZeimoku = NullReplace.NStr(dr("Zeimoku"))
                prevShinkokusho = NullReplace.NStr(dr("Shinkokusho"))
                prevShubetsu = NullReplace.NStr(dr("MeisaiShubetsu"))

                meisaiStr1 = NullReplace.NStr(dr("MeisaiInfo1"))
                meisaiStr2 = NullReplace.NStr(dr("MeisaiInfo2"))
                meisaiStr3 = NullReplace.NStr(dr("MeisaiInfo3"))
                ' The CrLf separator goes only between values, never before the first, so a group
                ' holding one value gets no separator.
                If meisaiStr1.Length > 0 Then
                    If sbMeisaiStr1.Length > 0 Then
                        sbMeisaiStr1.Append(vbCrLf)
                    End If
                    sbMeisaiStr1.Append(meisaiStr1)
                End If
                If meisaiStr2.Length > 0 Then
                    If sbMeisaiStr2.Length > 0 Then
                        sbMeisaiStr2.Append(vbCrLf)
                    End If
                    sbMeisaiStr2.Append(meisaiStr2)
                End If
                If meisaiStr3.Length > 0 Then
                    If sbMeisaiStr3.Length > 0 Then
                        sbMeisaiStr3.Append(vbCrLf)
                    End If
                    sbMeisaiStr3.Append(meisaiStr3)
                End If

                ' The last row flushes the open group after its own text has been appended; a
                ' one-row table is emitted only here. The key columns are read from dr, which
                ' matches the prev values set above.
                If i = dt.Rows.Count - 1 Then

                    dataList = New ArrayList
                    dataList.Add(SetConvData("JimushoID", dr("JimushoID")))
                    dataList.Add(SetConvData("NaibuID", dr("NaibuID")))
                    dataList.Add(SetConvData("DataKbn", "0")) '0:登録済み（共通）
                    dataList.Add(SetConvData("DataNaibuID", 0))
                    dataList.Add(SetConvData("TeishutsuSaki", dr("TeishutsuSaki")))
                    dataList.Add(SetConvData("Zeimoku", dr("Zeimoku")))
                    dataList.Add(SetConvData("Shinkokusho", dr("Shinkokusho")))
                    dataList.Add(SetConvData("MeisaiShubetsu", dr("MeisaiShubetsu")))

                    'データがある場合は、MeisaiInfoNに値をセット
                    If sbMeisaiStr1.Length > 0 Then
                        ' The prev variables already hold this last row's key here, so the length
                        ' limits match the emitted key.
                        meisaiStr1 = CutMeisaiStr(Ko, prevTeishutsuSaki, prevShubetsu, "1", sbMeisaiStr1.ToString)
                        dataList.Add(SetConvData("MeisaiInfo1", meisaiStr1))
                    End If
                    If sbMeisaiStr2.Length > 0 Then
                        meisaiStr2 = CutMeisaiStr(Ko, prevTeishutsuSaki, prevShubetsu, "2", sbMeisaiStr2.ToString)
                        dataList.Add(SetConvData("MeisaiInfo2", meisaiStr2))
                    End If
                    If sbMeisaiStr3.Length > 0 Then
                        meisaiStr3 = CutMeisaiStr(Ko, prevTeishutsuSaki, prevShubetsu, "3", sbMeisaiStr3.ToString)
                        dataList.Add(SetConvData("MeisaiInfo3", meisaiStr3))
                    End If

                    allDataList.Add(dataList) '全行の配列に加える
                End If
            Next
            Dim dacNew As New DataAccess.CmmZeirishiho332ConvDac
            ' Inserts all merged groups into the table chosen by Ko in one call.
            dacNew.SetConvDataList(UserContext.User.UserID, allDataList, oldTName, con, trans, 0)
        End If

    End Sub

    ''' <summary>
    ''' 値を最大長に合わせてカット
    ''' </summary>
    ''' <param name="Ko"></param>
    ''' <param name="TeishutsuSaki"></param>
    ''' <param name="Shubetsu"></param>
    ''' <param name="ColNo"></param>
    ''' <param name="Val"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CutMeisaiStr(ByVal Ko As Integer _
                                             , ByVal TeishutsuSaki As String _
                                             , ByVal Shubetsu As String _
                                             , ByVal ColNo As String _
                                             , ByVal Val As String) As String
        Dim rtnStr As String
        Dim maxLenColName As String
        ' TeishutsuSaki "0" reads the MaxLengthKokuzei column of the map; any other value,
        ' including an empty string, reads MaxLengthChiho.
        If TeishutsuSaki.Equals("0") Then
            maxLenColName = "MaxLengthKokuzei"
        Else
            maxLenColName = "MaxLengthChiho"
        End If
        ' The limit is looked up by Ko, MeisaiShubetsu, column number "1" to "3" and the chosen
        ' max-length column name.
        Dim obj As Object = Common.Data.Zeirishiho332MeisaiMapData.SelectByKey(Ko, Shubetsu, ColNo, maxLenColName)
        Dim maxLen As Integer
        ' With no map entry the limit is 0, and Left then returns an empty string, which the
        ' caller still adds as the column value.
        If obj Is Nothing Then
            maxLen = 0
        Else
            maxLen = CType(obj, Integer)
        End If
        ' Left returns strings no longer than the limit unchanged and keeps the first maxLen
        ' characters otherwise; e.g. limit 5 turns "abcdefg" into "abcde". The cut can fall inside
        ' or just after a CrLf joined by the caller.
        rtnStr = Microsoft.VisualBasic.Left(Val, maxLen)

        Return rtnStr
    End Function

    ''' <summary>
    ''' 税理士法第３３条の２証明書（相続の際被相続人）のデータをコンバートする
    ''' </summary>
    ''' <param name="UserContext">ユーザコンテキストデータ</param>
    ''' <param name="con"></param>
    ''' <param name="trans"></param>
    ''' <remarks></remarks>
    Private Sub ConvertZeirishiho3322(ByVal UserContext As UserContextData, ByVal con As SqlClient.SqlConnection, _
                                      ByVal trans As SqlClient.SqlTransaction)

        '1つの行分のデータを格納したArrayList
        Dim dataList As ArrayList
        ' Same flow as ConvertZeirishiho3321, reading from the 3322 old-format table and copying
        ' one extra column, ShinsaKekka.
        Dim dac As New DataAccess.CmmZeirishiho3322Dac
        ' 旧のデータ取得
        Dim oldDt As DataSet = dac.SelectInfo(UserContext.JimushoID, UserContext.Komonsaki.NaibuID, con, trans, 0)
        If Not oldDt Is Nothing Then
            If oldDt.Tables.Count = 0 Then
                Exit Sub
            End If
            If oldDt.Tables(0).Rows.Count = 0 Then
                Exit Sub
            End If

            '税理士法３３条の２に移行データが存在する事があるので、コンバート前に削除
            Dim dacConv As New DataAccess.CmmZeirishiho332ConvDac
            ' Clears the new-format 3322 header table for this JimushoID and NaibuID before the
            ' insert, within the caller's transaction.
            dacConv.DeleteNewData(UserContext.JimushoID, UserContext.Komonsaki.NaibuID, TNameZeirishiho3322H200901, con, trans, 0)

            Dim allDataList As New ArrayList '行ごとのデータを格納したArrayListを複数格納
            Dim dr As DataRow

            For Each dr In oldDt.Tables(0).Rows
                Dim ary() As Object = ConvertNendo(dr("JigyoNendoEra"), dr("JigyoNendo"))

                dataList = New ArrayList
                dataList.Add(SetConvData("JimushoID", dr("JimushoID")))
                dataList.Add(SetConvData("NaibuID", dr("NaibuID")))
                dataList.Add(SetConvData("DataKbn", "0")) '0:登録済み（共通）
                dataList.Add(SetConvData("DataNaibuID", 0))
                dataList.Add(SetConvData("TeishutsuSaki", dr("TeishutsuSaki")))
                dataList.Add(SetConvData("Zeimoku", dr("Zeimoku")))
                dataList.Add(SetConvData("Shinkokusho", dr("Shinkokusho")))
                dataList.Add(SetConvData("JigyoNendoEra", ary(0)))
                dataList.Add(SetConvData("JigyoNendo", ary(1)))
                dataList.Add(SetConvData("FromJigyoNendo", dr("FromJigyoNendo")))
                dataList.Add(SetConvData("ToJigyoNendo", dr("ToJigyoNendo")))
                dataList.Add(SetConvData("KakawaruJigyoNendo", dr("KakawaruJigyoNendo")))
                dataList.Add(SetConvData("DairiShoUmu", dr("DairiShoUmu")))
                dataList.Add(SetConvData("DairiKengenShosho", dr("DairiKengenShosho")))
                dataList.Add(SetConvData("ShinsaKekka", dr("ShinsaKekka")))
                dataList.Add(SetConvData("Sonota", dr("Sonota")))
                allDataList.Add(dataList) '全行の配列に加える
            Next

            Dim dacNew As New DataAccess.CmmZeirishiho332ConvDac
            ' Writes all converted 3322 header rows in one call within the shared transaction.
            dacNew.SetConvDataList(UserContext.User.UserID, allDataList, TNameZeirishiho3322H200901, con, trans, 0)
        End If
    End Sub

    ''' <summary>
    ''' SetConvDataを作成
    ''' </summary>
    ''' <param name="ColName">カラム名</param>
    ''' <param name="OldData">旧から取得したデータ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetConvData(ByVal ColName As String, ByVal OldData As Object) As GeneralColumnData
        ' A new object is made on each call, so no two row lists share an entry. OldData is stored
        ' as given, including DBNull.
        Dim gcd As New GeneralColumnData
        gcd.ColumnName = ColName
        gcd.ColumnData = OldData

        Return gcd
    End Function

    ''' <summary>
    ''' 事業年度を新様式時用にコンバートする
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ConvertNendo(ByVal era As Object, ByVal nen As Object) As Object()
        ' rtn(1) declares two elements: index 0 holds the era code, index 1 the year as a string.
        Dim rtn(1) As Object
        Dim eraInt As Integer = NullReplace.NInt(era)
        Dim nenInt As Integer = NullReplace.NInt(nen)
        ' Only era 1 with a year above 0 is recoded; e.g. era 1 with year 0, or era 2 with any
        ' year, yields two DBNull values.
        If eraInt = 1 AndAlso nenInt > 0 Then
            '平成x年以降の場合

            '平成３２年以降は区分"5"とし、年を換算してセット
            If nenInt >= 32 Then
                rtn(0) = "5"
                ' Years from 32 are renumbered from 2 under code "5": 32 - 31 + 1 = 2, so 33
                ' becomes "3".
                rtn(1) = CStr(nenInt - 31 + 1)
            Else
                rtn(0) = "4"
                ' Years 1 to 31 keep their number, as a string, under code "4".
                rtn(1) = CStr(nenInt)
            End If
        Else
            '上記以外の場合
            rtn(0) = DBNull.Value
            rtn(1) = DBNull.Value
        End If

        Return rtn
    End Function

End Class

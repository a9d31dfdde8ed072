Imports System.Collections.Generic
Imports System.Text
Imports System.Data
Imports System.Data.SqlClient
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Framework.Library
'--------------------------------------------------
'顧問先移送情報テーブル自動作成
'--------------------------------------------------
Public Class TransferUpdateDac
    Inherits DacBase

#Region " メソッド "
    ''' <summary>
    ''' 顧問先の移送処理（システム単位）
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function UpdateSystemNendo(ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal user As UserContextData, ByVal komon As KomonsakiSelectData, ByVal SubSystemID As String, ByVal newID As Integer, ByVal newupdFlg As Boolean, ByVal motoNaibuID As Integer, ByVal tonenNaibuID As Integer) As TransferResultData

        ' Code 0 and the fixed message are set on every path that returns. Failures never show up
        ' as a non-zero code; they arrive as exceptions thrown by the helpers.
        Dim result As New TransferResultData
        ' Stays 0 when existing successors are updated, so NewNaibuID tells the caller whether a
        ' new row was created.
        Dim newNaibuID As Integer = 0

        ' False means no successor exists yet, so the source row komon.NaibuID is cloned under
        ' newID. True means successor rows already exist, and only their M_CmmKomonsakiShoriKbn
        ' periods for SubSystemID are rewritten; newID plays no part on that path.
        If newupdFlg = False Then
            '新規顧問先の場合
            InsertKomonInfo(con, trans, user.User.UserID, user.JimushoID, komon.NaibuID, Nothing, SubSystemID, newID, komon.GroupNumber)
            newNaibuID = newID
        Else
            '更新顧問先の場合  
            Dim kdac As New KomonsakiUtilDac

            '既存の顧問先NID
            Dim motoKomonsakiNaibuID As Integer = kdac.GetSubSystemDataVersion(user.JimushoID, motoNaibuID, SubSystemID, con, trans)
            Dim tonenNaibuDs As DataSet = Nothing
            Dim motoSubSystemInfoDs As DataSet = Nothing
            Dim motoToJigyoNendo As Date

            ' wkDesNbID is the cursor of a backward walk. It starts at the newest successor,
            ' tonenNaibuID, and steps to each row's ZennenNaibuID until it reaches komon.NaibuID.
            Dim wkDesNbID As Integer = tonenNaibuID
            ' The period of motoNaibuID's row for this subsystem is the base for every row updated
            ' in the loop. The first row is read without a count check, so that row must exist and
            ' its ToJigyoNendo must be non-null, or the conversion to Date fails.
            motoSubSystemInfoDs = Me.GetSubSystemInfo(con, trans, user.JimushoID, motoNaibuID, SubSystemID)
            motoToJigyoNendo = motoSubSystemInfoDs.Tables(0).Rows(0)("ToJigyoNendo")
            ' The walk stops when the cursor is komon.NaibuID, when the cursor has no
            ' M_CmmKomonsakiInfo row, when its ZennenNaibuID is null, or when that ZennenNaibuID
            ' is komon.NaibuID (which is updated first). Example chain C→B→A with tonenNaibuID C
            ' and komon.NaibuID A: C is updated and B becomes the cursor; B is updated; A is found
            ' as B's ZennenNaibuID, updated, and the loop exits. All three rows end up with the
            ' same period and DataVersion.
            Do
                '自身の顧問先情報の更新
                UpdateKomonInfo(con, trans, user.User.UserID, user.JimushoID, wkDesNbID, Nothing, SubSystemID, motoKomonsakiNaibuID, motoToJigyoNendo)
                ' Taken when tonenNaibuID is the source row itself, so only that one row is
                ' updated.
                If wkDesNbID = komon.NaibuID Then
                    'レコードがKomonsakiInfoの一つ目であればスルー
                    Exit Do
                Else
                    'レコードがKomonsakiInfoの二つ目以降の場合
                    '同じ顧問先IDをもつ前年、又はそれ以前のレコードのZennenNaibuIDを取得
                    tonenNaibuDs = GetZennenNaibuID(con, trans, user.JimushoID, wkDesNbID)
                    ' With no M_CmmKomonsakiInfo row for the cursor, the walk ends, keeping the
                    ' updates made so far.
                    If tonenNaibuDs.Tables(0).Rows.Count < 1 Then
                        '前の年度が存在しない場合
                        Exit Do
                    Else
                        ' A null link means the chain ends before reaching komon.NaibuID. This
                        ' check must come before the comparison below, because CInt on DBNull
                        ' throws.
                        If tonenNaibuDs.Tables(0).Rows(0)("ZennenNaibuID") Is DBNull.Value Then
                            Exit Do
                        End If
                        If CInt(tonenNaibuDs.Tables(0).Rows(0)("ZennenNaibuID")) = komon.NaibuID Then
                            ' The source row gets the same period and DataVersion as its
                            ' successors before the walk stops.
                            UpdateKomonInfo(con, trans, user.User.UserID, user.JimushoID, CInt(tonenNaibuDs.Tables(0).Rows(0)("ZennenNaibuID")), Nothing, SubSystemID, motoKomonsakiNaibuID, motoToJigyoNendo)
                            Exit Do
                        Else
                            ' Steps one link back; the next pass updates this older row.
                            wkDesNbID = CInt(tonenNaibuDs.Tables(0).Rows(0)("ZennenNaibuID"))
                        End If
                    End If
                End If
            Loop
        End If

        result.Code = 0
        result.Message = "正常終了。"
        result.NewNaibuID = newNaibuID

        Return result

    End Function

    ''' <summary>
    ''' 共通処理の移送処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub TransferCmmTable(ByVal Con As SqlClient.SqlConnection, ByVal Trans As SqlClient.SqlTransaction, ByVal TableName As String, ByVal ContextData As Framework.Data.UserContextData, ByVal OldID As Integer, ByVal NewID As Integer)

        ' Copies every row of TableName that belongs to OldID in the caller's office over to
        ' NewID, one INSERT per row, with the column list built from whatever SELECT * returns.
        ' Most columns are copied unchanged. For the table names tested below, date, era/year and
        ' year columns move forward one year and some columns are cleared. RowVersion is never
        ' inserted, LastUpdateTime becomes getdate() and LastUpdateUserID becomes the current
        ' user.
        Dim param As ParameterCollection
        Dim sql As String
        Dim ds As DataSet
        Dim arr_colname() As String
        Dim dr As DataRow
        Dim dc As DataColumn
        Dim index As Integer
        Dim columns As String
        Dim params As String

        'Select
        param = New ParameterCollection()
        ' TableName is spliced into the SQL text and only the two IDs are parameters, so TableName
        ' must name a table that has JimushoID and NaibuID columns.
        sql = "SELECT * FROM " & TableName & " WHERE JimushoID = @JimushoID AND NaibuID = @NaibuID "
        param.Add("@JimushoID", ContextData.JimushoID)
        param.Add("@NaibuID", OldID)
        ' GetRetDataSet supplies a DataSet holding a table named Transfer, which is why rows are
        ' read by that name here.
        ds = Me.ExecSelect(Con, Trans, sql, param, AddressOf GetRetDataSet, 0)
        ' Having nothing to copy is not an error: the method returns without inserting anything.
        If ds.Tables("Transfer").Rows.Count <= 0 Then
            Return
        End If

        'INSERT文
        columns = ""
        params = ""
        ' arr_colname keeps every column, RowVersion included, in SELECT order. The row loop walks
        ' it by index, and several cases read the next column as a partner, so they rely on that
        ' physical column order.
        ReDim arr_colname(ds.Tables("Transfer").Columns.Count - 1)
        For index = 0 To ds.Tables("Transfer").Columns.Count - 1
            dc = ds.Tables("Transfer").Columns(index)
            arr_colname(index) = dc.ColumnName
            ' RowVersion is left out of both lists, and a comma goes before each later kept
            ' column, so columns and params stay aligned one to one.
            If arr_colname(index) <> "RowVersion" Then
                If index > 0 Then
                    columns = columns & ","
                    params = params & ","
                End If
                columns = columns & dc.ColumnName
                ' LastUpdateTime is taken from the server clock, not from a parameter, so the row
                ' loop adds no @LastUpdateTime value.
                If dc.ColumnName = "LastUpdateTime" Then
                    params = params & "getdate()"
                Else
                    params = params & "@" & dc.ColumnName
                End If
            End If
        Next
        ' The result has the shape INSERT INTO TableName (A,B,LastUpdateTime) VALUES
        ' (@A,@B,getdate()). This one text serves every row; only the parameter values change.
        sql = "INSERT INTO " & TableName & " ("
        sql = sql & columns
        sql = sql & ") VALUES ("
        sql = sql & params
        sql = sql & ")"

        Dim setDateUtil As New DateUtil
        ' Turns an era number and era year into the first of January of that Gregorian year, adds
        ' one year and converts back. Going through the Gregorian date lets the result move into a
        ' following era instead of only raising the year number.
        Dim addAndSetEraYear1 As Func(Of Object, Object, JapaneseEra) = Function(era As Object, year As Object) setDateUtil.ToJapaneseEra(setDateUtil.ToChristianEra(CInt(era), CInt(year), 1, 1).AddYears(1))
        ' Same as the first lambda but starts from the thirty-first of December. The two differ
        ' only in which day of the next year is converted back, so they can label a year in which
        ' the era changes differently.
        Dim addAndSetEraYear2 As Func(Of Object, Object, JapaneseEra) = Function(era As Object, year As Object) setDateUtil.ToJapaneseEra(setDateUtil.ToChristianEra(CInt(era), CInt(year), 12, 31).AddYears(1))

        ' Each source row becomes one inserted row. A new ParameterCollection per row keeps the
        ' previous row's values out.
        For Each dr In ds.Tables("Transfer").Rows

            param.Clear()
            param = New ParameterCollection()

            ' Some cases below also advance index to use up a partner column, so index is a manual
            ' cursor over arr_colname, not a plain counter.
            For index = 0 To arr_colname.Length - 1
                If arr_colname(index) <> "RowVersion" Then
                    Select Case arr_colname(index)
                        Case "NaibuID"
                            ' Replacing the key with NewID is what attaches the copy to the new
                            ' client period.
                            param.Add("@" & arr_colname(index), NewID)

                        ' Each of the next three cases clears one column for one specific table
                        ' and copies it unchanged for every other table.
                        Case "ShinseiTodokedeInputItem"
                            If TableName = "M_DssSofushoHojin" Then
                                param.Add("@" & arr_colname(index), DBNull.Value)
                            Else
                                param.Add("@" & arr_colname(index), dr(arr_colname(index)))
                            End If

                        Case "Teishutsubi"
                            If TableName = "M_DssMakeEtaxData" Then
                                param.Add("@" & arr_colname(index), DBNull.Value)
                            Else
                                param.Add("@" & arr_colname(index), dr(arr_colname(index)))
                            End If
                        Case "TeishutsuDate"
                            If TableName = "M_DssMakeELtaxData" Then
                                param.Add("@" & arr_colname(index), DBNull.Value)
                            Else
                                param.Add("@" & arr_colname(index), dr(arr_colname(index)))
                            End If

                        Case "YoshikiKbn"
                            If TableName = "M_CmmKomonsakiZeimuDairi" Then
                                ' For M_CmmKomonsakiZeimuDairi, YoshikiKbn is derived from the
                                ' row's TeishutsuKbn: "0" gives "3" and any other string gives
                                ' "2". The source YoshikiKbn value is dropped.
                                If NStr(dr("TeishutsuKbn")) = "0" Then
                                    param.Add("@" & arr_colname(index), "3")
                                Else
                                    param.Add("@" & arr_colname(index), "2")
                                End If
                            Else
                                param.Add("@" & arr_colname(index), dr(arr_colname(index)))
                            End If

                        Case "JigyoNendoEra1", "JigyoNendoEra2", "JigyoNendoEra3"
                            If TableName = "M_CmmKomonsakiZeimuDairi" Then
                                ' For M_CmmKomonsakiZeimuDairi, each era column is paired with the
                                ' column right after it as its year, and both are written
                                ' together. A zero in either clears both; otherwise era e, year y
                                ' becomes the era and year of the next Gregorian year via the
                                ' January 1 variant.
                                If NInt(dr(arr_colname(index))) = 0 OrElse _
                                   NInt(dr(arr_colname(index + 1))) = 0 Then
                                    param.Add("@" & arr_colname(index), DBNull.Value)
                                    param.Add("@" & arr_colname(index + 1), DBNull.Value)
                                Else
                                    Dim ja As JapaneseEra = addAndSetEraYear1(dr(arr_colname(index)), dr(arr_colname(index + 1)))
                                    param.Add("@" & arr_colname(index), CStr(ja.EraNumber))
                                    param.Add("@" & arr_colname(index + 1), ja.Year)
                                End If
                                ' Skips the year column just written. Without this, the next pass
                                ' would add the same parameter name a second time through another
                                ' case.
                                index = index + 1
                            Else
                                param.Add("@" & arr_colname(index), dr(arr_colname(index)))
                            End If

                        Case "FromJigyoNendo1", "FromJigyoNendo2", "FromJigyoNendo3"
                            If TableName = "M_CmmKomonsakiZeimuDairi" Then
                                '事業年度(始)
                                If dr(arr_colname(index)) Is DBNull.Value Then
                                    param.Add("@" & arr_colname(index), dr(arr_colname(index)))
                                Else
                                    If dr(arr_colname(index + 1)) Is DBNull.Value Then
                                        param.Add("@" & arr_colname(index), CDate(dr(arr_colname(index))).AddYears(1))
                                    Else
                                        param.Add("@" & arr_colname(index), CDate(dr(arr_colname(index + 1))).AddDays(1))
                                    End If
                                End If
                            Else
                                param.Add("@" & arr_colname(index), dr(arr_colname(index)))
                            End If


                        Case "ToJigyoNendo1", "ToJigyoNendo2", "ToJigyoNendo3"
                            If TableName = "M_CmmKomonsakiZeimuDairi" Then
                                '事業年度(終)
                                If dr(arr_colname(index)) Is DBNull.Value Then
                                    param.Add("@" & arr_colname(index), dr(arr_colname(index)))
                                Else
                                    ' The year end is shifted as +1 day, +1 year, -1 day so that
                                    ' month ends stay month ends. A February 28 end in a year
                                    ' before a leap year becomes February 29, where AddYears(1)
                                    ' alone would give February 28; a February 29 end becomes
                                    ' February 28.
                                    param.Add("@" & arr_colname(index), CDate(dr(arr_colname(index))).AddDays(1).AddYears(1).AddDays(-1))
                                End If
                            Else
                                param.Add("@" & arr_colname(index), dr(arr_colname(index)))
                            End If

                        Case "IninNend"
                            If TableName = "M_CmmKomonsakiZeimuDairi" Then
                                '任意年度(終)
                                If dr(arr_colname(index)) Is DBNull.Value Then
                                    param.Add("@" & arr_colname(index), dr(arr_colname(index)))
                                Else
                                    ' Plain AddYears(1); .NET maps February 29 to February 28 of
                                    ' the following year.
                                    param.Add("@" & arr_colname(index), CDate(dr(arr_colname(index))).AddYears(1))
                                End If
                            Else
                                param.Add("@" & arr_colname(index), dr(arr_colname(index)))
                            End If

                        Case "NewJigyoNendoEra1", "NewJigyoNendoEra2", "NewJigyoNendoEra3", "NewJigyoNendoEra4", _
                             "NewJigyoNendoEra5", "NewJigyoNendoEra6", "NewJigyoNendoEra7", "NewJigyoNendoEra8"
                            If TableName = "M_CmmKomonsakiZeimuDairi" Then
                                ' The slot number is cut from the column name to find its flag;
                                ' for example, NewJigyoNendoEra3 reads NewZeimokuKbn3.
                                Dim wkZeimokuKbn As String = "NewZeimokuKbn" & arr_colname(index).Replace("NewJigyoNendoEra", "")
                                ' Era and year carry forward only when the slot's flag is true and
                                ' both values are non-zero. Otherwise both are nulled, so a
                                ' disabled or empty slot is cleared in the copy.
                                If NBool(dr(wkZeimokuKbn)) = True AndAlso _
                                   NInt(dr(arr_colname(index))) <> 0 AndAlso _
                                   NInt(dr(arr_colname(index + 1))) <> 0 Then
                                    '事業年度(始元号)
                                    Dim ja As JapaneseEra
                                    ' Only slot 1 can use the December 31 variant, and only when
                                    ' TeishutsuKbn is "0" and YoshikiKbn is "1", "2" or "3".
                                    ' YoshikiKbn here is the source row's value, not the "3" or
                                    ' "2" the YoshikiKbn case writes.
                                    If arr_colname(index) = "NewJigyoNendoEra1" AndAlso _
                                       NStr(dr("TeishutsuKbn")) = "0" AndAlso _
                                       Array.Exists(New String() {"1", "2", "3"}, Function(x As String) x = NStr(dr("YoshikiKbn"))) = True Then
                                        ja = addAndSetEraYear2(dr(arr_colname(index)), dr(arr_colname(index + 1)))
                                    Else
                                        ja = addAndSetEraYear1(dr(arr_colname(index)), dr(arr_colname(index + 1)))
                                    End If
                                    param.Add("@" & arr_colname(index), CStr(ja.EraNumber))
                                    param.Add("@" & arr_colname(index + 1), ja.Year)
                                Else
                                    param.Add("@" & arr_colname(index), DBNull.Value)
                                    param.Add("@" & arr_colname(index + 1), DBNull.Value)
                                End If
                                ' Consumes the year partner so it is not added a second time.
                                index = index + 1
                            Else
                                param.Add("@" & arr_colname(index), dr(arr_colname(index)))
                            End If

                        Case "NewFromJigyoNendo1", "NewFromJigyoNendo2", "NewFromJigyoNendo3", "NewFromJigyoNendo4", _
                             "NewFromJigyoNendo5", "NewFromJigyoNendo6", "NewFromJigyoNendo7", "NewFromJigyoNendo8"
                            '事業年度(始)
                            If TableName = "M_CmmKomonsakiZeimuDairi" Then
                                Dim wkZeimokuKbn As String
                                Dim wkToJigyoNendo As String
                                Dim no As Integer
                                ' Finds the slot's flag and end column by name. Unlike the
                                ' FromJigyoNendo1 to 3 case, this one does not depend on where the
                                ' end column sits.
                                Select Case arr_colname(index)
                                    Case "NewFromJigyoNendo1"
                                        no = 1
                                        wkZeimokuKbn = "NewZeimokuKbn1"
                                        wkToJigyoNendo = "NewToJigyoNendo1"
                                    Case "NewFromJigyoNendo2"
                                        no = 2
                                        wkZeimokuKbn = "NewZeimokuKbn2"
                                        wkToJigyoNendo = "NewToJigyoNendo2"
                                    Case "NewFromJigyoNendo3"
                                        no = 3
                                        wkZeimokuKbn = "NewZeimokuKbn3"
                                        wkToJigyoNendo = "NewToJigyoNendo3"
                                    Case "NewFromJigyoNendo4"
                                        no = 4
                                        wkZeimokuKbn = "NewZeimokuKbn4"
                                        wkToJigyoNendo = "NewToJigyoNendo4"
                                    Case "NewFromJigyoNendo5"
                                        no = 5
                                        wkZeimokuKbn = "NewZeimokuKbn5"
                                        wkToJigyoNendo = "NewToJigyoNendo5"
                                    Case "NewFromJigyoNendo6"
                                        no = 6
                                        wkZeimokuKbn = "NewZeimokuKbn6"
                                        wkToJigyoNendo = "NewToJigyoNendo6"
                                    Case "NewFromJigyoNendo7"
                                        no = 7
                                        wkZeimokuKbn = "NewZeimokuKbn7"
                                        wkToJigyoNendo = "NewToJigyoNendo7"
                                    Case "NewFromJigyoNendo8"
                                        no = 8
                                        wkZeimokuKbn = "NewZeimokuKbn8"
                                        wkToJigyoNendo = "NewToJigyoNendo8"
                                End Select

                                ' A false flag or a null start clears the start. Otherwise the new
                                ' start is the day after the slot's end, or the old start plus one
                                ' year when that end is null.
                                If NBool(dr(wkZeimokuKbn)) = True AndAlso _
                                   Not dr(arr_colname(index)) Is DBNull.Value Then
                                    If dr(wkToJigyoNendo) Is DBNull.Value Then
                                        param.Add("@" & arr_colname(index), CDate(dr(arr_colname(index))).AddYears(1))
                                    Else
                                        param.Add("@" & arr_colname(index), CDate(dr(wkToJigyoNendo)).AddDays(1))
                                    End If
                                Else
                                    param.Add("@" & arr_colname(index), DBNull.Value)
                                End If
                            Else
                                param.Add("@" & arr_colname(index), dr(arr_colname(index)))
                            End If

                        Case "NewToJigyoNendo1", "NewToJigyoNendo2", "NewToJigyoNendo3", "NewToJigyoNendo4", _
                             "NewToJigyoNendo5", "NewToJigyoNendo6", "NewToJigyoNendo7", "NewToJigyoNendo8"
                            '事業年度(終)
                            If TableName = "M_CmmKomonsakiZeimuDairi" Then
                                Dim wkZeimokuKbn As String
                                Dim no As Integer
                                Select Case arr_colname(index)
                                    Case "NewToJigyoNendo1"
                                        no = 1
                                        wkZeimokuKbn = "NewZeimokuKbn1"
                                    Case "NewToJigyoNendo2"
                                        no = 2
                                        wkZeimokuKbn = "NewZeimokuKbn2"
                                    Case "NewToJigyoNendo3"
                                        no = 3
                                        wkZeimokuKbn = "NewZeimokuKbn3"
                                    Case "NewToJigyoNendo4"
                                        no = 4
                                        wkZeimokuKbn = "NewZeimokuKbn4"
                                    Case "NewToJigyoNendo5"
                                        no = 5
                                        wkZeimokuKbn = "NewZeimokuKbn5"
                                    Case "NewToJigyoNendo6"
                                        no = 6
                                        wkZeimokuKbn = "NewZeimokuKbn6"
                                    Case "NewToJigyoNendo7"
                                        no = 7
                                        wkZeimokuKbn = "NewZeimokuKbn7"
                                    Case "NewToJigyoNendo8"
                                        no = 8
                                        wkZeimokuKbn = "NewZeimokuKbn8"
                                End Select

                                If NBool(dr(wkZeimokuKbn)) = True AndAlso _
                                   Not dr(arr_colname(index)) Is DBNull.Value Then
                                    ' Same month-end-preserving shift as the other end dates, but
                                    ' only for enabled slots; a disabled slot or a null end
                                    ' becomes null.
                                    param.Add("@" & arr_colname(index), CDate(dr(arr_colname(index))).AddDays(1).AddYears(1).AddDays(-1))
                                Else
                                    param.Add("@" & arr_colname(index), DBNull.Value)
                                End If
                            Else
                                param.Add("@" & arr_colname(index), dr(arr_colname(index)))
                            End If
                        Case "ThirdSzkKaishiDate5", "ThirdSzkKaishiDate6", "ThirdSzkKaishiDate7"
                            ' Copied unchanged for every table, the same outcome Case Else would
                            ' give.
                            param.Add("@" & arr_colname(index), dr(arr_colname(index)))

                        Case "ThirdNengetsubun5", "ThirdNengetsubun6", "ThirdNengetsubun7"
                            If TableName = "M_CmmKomonsakiZeimuDairi" Then
                                If dr(arr_colname(index)) IsNot DBNull.Value Then
                                    ' Moves forward one calendar year; a null stays null.
                                    param.Add("@" & arr_colname(index), CDate(dr(arr_colname(index))).AddYears(1))
                                Else
                                    param.Add("@" & arr_colname(index), DBNull.Value)
                                End If
                            Else
                                param.Add("@" & arr_colname(index), dr(arr_colname(index)))
                            End If

                        Case "ThirdNenbunEra5", "ThirdNenbunEra6", "ThirdNenbunEra7"
                            If TableName = "M_CmmKomonsakiZeimuDairi" Then
                                ' Era/year pair handled like JigyoNendoEra1 to 3: the January 1
                                ' variant, both cleared when either is zero, and the partner
                                ' skipped.
                                If NInt(dr(arr_colname(index))) <> 0 AndAlso _
                                   NInt(dr(arr_colname(index + 1))) <> 0 Then
                                    Dim ja As JapaneseEra = addAndSetEraYear1(dr(arr_colname(index)), dr(arr_colname(index + 1)))
                                    param.Add("@" & arr_colname(index), CStr(ja.EraNumber))
                                    param.Add("@" & arr_colname(index + 1), ja.Year)
                                Else
                                    param.Add("@" & arr_colname(index), DBNull.Value)
                                    param.Add("@" & arr_colname(index + 1), DBNull.Value)
                                End If
                                index = index + 1
                            Else
                                param.Add("@" & arr_colname(index), dr(arr_colname(index)))
                            End If
                        Case "NewChuki1", "NewChuki2", "NewChuki3", "NewChuki4", "NewChuki5", "NewChuki6", "NewChuki7", "NewChuki8", "ThirdChuki8"
                            If TableName = "M_CmmKomonsakiZeimuDairi" Then
                                ' These memo-like columns start empty in the copy for
                                ' M_CmmKomonsakiZeimuDairi only.
                                param.Add("@" & arr_colname(index), DBNull.Value)
                            Else
                                param.Add("@" & arr_colname(index), dr(arr_colname(index)))
                            End If

                        Case "JigyoNendo"
                            If TableName = "M_CmmZeirishiho3321" OrElse _
                               TableName = "M_CmmZeirishiho3322" Then
                                ' For M_CmmZeirishiho3321 and 3322, a numeric JigyoNendo goes up
                                ' by one (a stored "5" is inserted as 6). A null or non-numeric
                                ' value is copied as it stands.
                                If dr(arr_colname(index)) Is DBNull.Value OrElse IsNumeric(dr(arr_colname(index))) = False Then
                                    param.Add("@" & arr_colname(index), dr(arr_colname(index)))
                                Else
                                    param.Add("@" & arr_colname(index), CInt(dr(arr_colname(index))) + 1)
                                End If
                            ElseIf TableName = "M_CmmZeirishiho3321H200901" OrElse _
                               TableName = "M_CmmZeirishiho3322H200901" Then
                            Else
                                param.Add("@" & arr_colname(index), dr(arr_colname(index)))
                            End If

                        Case "JigyoNendoEra"
                            If TableName = "M_CmmZeirishiho3321H200901" OrElse _
                               TableName = "M_CmmZeirishiho3322H200901" Then
                                Dim ja As JapaneseEra
                                If NInt(dr(arr_colname(index))) = 0 OrElse _
                                   NInt(dr(arr_colname(index + 1))) = 0 Then
                                    param.Add("@" & arr_colname(index), DBNull.Value)
                                    param.Add("@" & arr_colname(index + 1), DBNull.Value)
                                Else
                                    ' For the two H200901 tables, a Zeimoku of "1" or "4" selects
                                    ' the December 31 variant and any other value selects January
                                    ' 1. A zero era or year clears both, and index skips the year
                                    ' partner.
                                    If Array.Exists(New String() {"1", "4"}, Function(x As String) x = NStr(dr("Zeimoku"))) = True Then
                                        ja = addAndSetEraYear2(dr(arr_colname(index)), dr(arr_colname(index + 1)))
                                    Else
                                        ja = addAndSetEraYear1(dr(arr_colname(index)), dr(arr_colname(index + 1)))
                                    End If
                                    param.Add("@" & arr_colname(index), CStr(ja.EraNumber))
                                    param.Add("@" & arr_colname(index + 1), ja.Year)
                                End If
                                index = index + 1
                            Else
                                param.Add("@" & arr_colname(index), dr(arr_colname(index)))
                            End If

                        Case "FromJigyoNendo"
                            If TableName = "M_CmmZeirishiho3321" OrElse _
                                TableName = "M_CmmZeirishiho3322" OrElse _
                                TableName = "M_CmmZeirishiho3321H200901" OrElse _
                                TableName = "M_CmmZeirishiho3322H200901" Then
                                ' For the four M_CmmZeirishiho tables, a null start stays null.
                                ' Otherwise the new start is the day after the row's ToJigyoNendo,
                                ' or the old start plus one year when ToJigyoNendo is null.
                                If dr(arr_colname(index)) Is DBNull.Value Then
                                    param.Add("@" & arr_colname(index), dr(arr_colname(index)))
                                Else
                                    If dr("ToJigyoNendo") Is DBNull.Value Then
                                        param.Add("@" & arr_colname(index), CDate(dr(arr_colname(index))).AddYears(1))
                                    Else
                                        param.Add("@" & arr_colname(index), CDate(dr("ToJigyoNendo")).AddDays(1))
                                    End If
                                End If
                            Else
                                param.Add("@" & arr_colname(index), dr(arr_colname(index)))
                            End If

                        Case "ToJigyoNendo"
                            If TableName = "M_CmmZeirishiho3321" OrElse _
                                TableName = "M_CmmZeirishiho3322" OrElse _
                                TableName = "M_CmmZeirishiho3321H200901" OrElse _
                                TableName = "M_CmmZeirishiho3322H200901" Then
                                If dr(arr_colname(index)) Is DBNull.Value Then
                                    param.Add("@" & arr_colname(index), dr(arr_colname(index)))
                                Else
                                    ' Same +1 day, +1 year, -1 day shift, keeping month-end period
                                    ' ends on month ends.
                                    param.Add("@" & arr_colname(index), CDate(dr(arr_colname(index))).AddDays(1).AddYears(1).AddDays(-1))
                                End If
                            Else
                                param.Add("@" & arr_colname(index), dr(arr_colname(index)))
                            End If
                        Case "LastUpdateUserID"
                            ' The copy is stamped with the caller's user, not the source row's.
                            param.Add("@" & arr_colname(index), ContextData.User.UserID)
                        Case "LastUpdateTime"
                            'INSERT で　getdate()　使うから　@LastUpdateTime　は不要
                        Case Else
                            param.Add("@" & arr_colname(index), dr(arr_colname(index)))
                    End Select
                End If
            Next
            ' Each INSERT must report exactly one affected row; anything else throws. Rows
            ' inserted before the failure remain for the caller's transaction to roll back.
            If Me.ExecInsert(Con, Trans, sql, param, 0) <> 1 Then
                Throw New Pap05DBException(TableName & "テーブルに処理年度更新レコードが正常に追加されませんでした。", New Exception)
            End If
        Next
    End Sub

    ''' <summary>
    ''' 最新年度の内部IDを取得する
    ''' </summary>
    ''' <param name="con"></param>
    ''' <param name="trans"></param>
    ''' <param name="naibuID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SelectMaxNendoNaibuID(ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal naibuID As Integer) As Integer

        ' Returns the NaibuID of the M_CmmKomonsakiInfo row with the latest FromJigyoNendo among
        ' the rows sharing the KomonsakiID of naibuID's M_KomonsakiInfo row. Only the first row
        ' read is returned, so a tie on the latest FromJigyoNendo goes to whichever row the server
        ' returns first.
        Dim command As SqlCommand = Nothing
        Try
            command = con.CreateCommand
            command.Transaction = trans
            command.CommandType = System.Data.CommandType.Text
            ' The timeout is read from the Pap05DB entry of ServerConfiguration, as in the other
            ' hand-built commands here.
            command.CommandTimeout = ServerConfiguration.Instance.CommandTimeout("Pap05DB")

            Dim sb As New Text.StringBuilder
            Dim param As SqlParameter

            sb.Append("select NaibuID")
            sb.Append(" from M_CmmKomonsakiInfo as A")
            sb.Append(" where A.KomonsakiID = ( select KomonsakiID from M_KomonsakiInfo")
            sb.Append(" where NaibuID = @naibuID )")
            sb.Append(" and FromJigyoNendo = ( select Max(FromJigyoNendo) from M_CmmKomonsakiInfo")
            sb.Append(" where KomonsakiID = A.KomonsakiID )")

            command.CommandText = sb.ToString

            param = command.Parameters.Add("@naibuID", SqlDbType.Int)
            param.Value = naibuID

            Dim reader As SqlDataReader = Nothing
            Try
                reader = command.ExecuteReader()
                While reader.Read()
                    Dim val As Object = reader.Item(0)
                    Dim retNaibuID As Integer = Convert.ToInt32(val)
                    ' Returning from inside the loop still runs both Finally blocks, so the reader
                    ' is closed and the command disposed.
                    Return retNaibuID
                End While
                ' Reached only when the query returned no rows. This is not a SqlException, so
                ' neither Catch rewraps it and it reaches the caller as is.
                Throw New Pap05DBException("顧問先内部ID=" & CStr(naibuID) & " のデータが存在しませんでした。", Nothing)
            Catch squlEx As System.Data.SqlClient.SqlException
                ' Wraps SqlExceptions raised while executing or reading; the outer Catch covers
                ' those raised while preparing the command.
                Throw New Pap05DBException("データベースアクセス時にエラーが発生しました。", squlEx)
            Finally
                If reader IsNot Nothing Then
                    reader.Close()
                End If
            End Try
        Catch sqlEx As System.Data.SqlClient.SqlException
            Throw New Pap05DBException("データベースアクセス時にエラーが発生しました。", sqlEx)
        Finally
            If command IsNot Nothing Then
                command.Dispose()
            End If
        End Try

    End Function

    ''' <summary>
    ''' 顧問先情報の挿入
    ''' </summary>
    ''' <param name="con"></param>
    ''' <param name="trans"></param>
    ''' <param name="userID"></param>
    ''' <param name="jimushoID"></param>
    ''' <param name="naibuID"></param>
    ''' <param name="fromNendo"></param>
    ''' <remarks></remarks>
    Private Sub InsertKomonInfo(ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal userID As String, ByVal jimushoID As String, _
            ByVal naibuID As Integer, ByVal fromNendo As Date, ByVal SubSystemID As String, ByVal newNaibuID As Integer, ByVal grpNumber As Integer)

        ' Clones naibuID's M_CmmKomonsakiInfo row as newNaibuID with its periods one year later
        ' and links it back through ZennenNaibuID. It then copies all of naibuID's
        ' M_CmmKomonsakiShoriKbn rows and shifts the period of the SubSystemID row only.
        ' firstKomonFlg decides whether ParentNaibuID in the copy is overwritten.
        Dim firstKomonFlg As Boolean
        Dim parentNumber As Integer = Me.GetParentNumber(con, trans, jimushoID, naibuID)
        ' GetParentNumber returns 0 when no link resolves. That, or a result equal to naibuID,
        ' marks the source as the first period, so the copy keeps the source's own ParentNaibuID.
        If parentNumber = 0 Then
            firstKomonFlg = True
        Else
            If naibuID = parentNumber Then
                firstKomonFlg = True
            Else
                firstKomonFlg = False
            End If

        End If
        Try
            Dim parm As New ParameterCollection
            Dim sql As String
            sql = "SELECT * FROM M_CmmKomonsakiInfo WHERE JimushoID = @JimushoID AND NaibuID = @NaibuID"
            parm.Add("@JimushoID", jimushoID)
            parm.Add("@NaibuID", naibuID)
            Dim ds As DataSet = ExecSelect(con, trans, sql, parm, AddressOf GetRetDataSet, 0)

            If ds Is Nothing OrElse ds.Tables(0).Rows.Count = 0 Then
                ' This argument exception is raised inside the Try, whose Catch wraps every
                ' exception, so callers receive it as the InnerException of a Pap05DBException.
                Throw New Pap05ArgumentException("顧問先情報テーブルに指定された内部IDは存在しません。")
            End If
            Dim dr As DataRow = ds.Tables(0).Rows(0)
            ' Only the in-memory DataRow is edited to prepare the new row's values; nothing is
            ' written back to the source row.
            dr("NaibuID") = newNaibuID
            '一つ目の課税期間の場合は、ParentNaibuIDを更新しない
            If firstKomonFlg = False Then
                dr("ParentNaibuID") = parentNumber
            End If
            '20120330 Mod Start
            If dr("FromJigyoNendo") IsNot DBNull.Value And dr("ToJigyoNendo") IsNot DBNull.Value Then
                '事業年度をインクリメント
                dr("FromJigyoNendo") = CDate(dr("ToJigyoNendo")).AddDays(1)
                ' The new period starts the day after the old end, and its end uses the
                ' month-end-preserving shift. Both ends must be present, or the period is copied
                ' unchanged.
                dr("ToJigyoNendo") = CDate(dr("ToJigyoNendo")).AddDays(1).AddYears(1).AddDays(-1)
            End If
            If dr("FromKazeiKikan") IsNot DBNull.Value And dr("ToKazeiKikan") IsNot DBNull.Value Then
                '課税期間がある場合、課税期間をインクリメント
                dr("FromKazeiKikan") = CDate(dr("ToKazeiKikan")).AddDays(1)
                ' The same rule applies to the taxation period: both ends must be present for the
                ' shift.
                dr("ToKazeiKikan") = CDate(dr("ToKazeiKikan")).AddDays(1).AddYears(1).AddDays(-1)
            End If
            '20120330 Mod End

            dr("ZennenNaibuID") = naibuID
            Dim Kisu As Integer
            Kisu = NInt(dr("Kisu"))
            ' Kisu 0 is kept, 999 restarts at 1, and any other value goes up by one; for example,
            ' 3 becomes 4.
            If Kisu <> 0 Then
                If Kisu = 999 Then
                    dr("Kisu") = 1
                Else
                    dr("Kisu") = Kisu + 1
                End If
            End If

            '挿入からは除く
            ds.Tables(0).Columns.Remove("RowVersion")
            ' These three columns are dropped so the loop below omits them. LastUpdateUserID and
            ' LastUpdateTime are appended explicitly afterwards, and RowVersion is not inserted.
            ' Columns.Remove throws when a name is missing, so the table must have all three.
            ds.Tables(0).Columns.Remove("LastUpdateUserID")
            ds.Tables(0).Columns.Remove("LastUpdateTime")

            dr = Nothing

            Dim Columns As String = ""
            Dim Params As String = ""

            Dim i As Integer
            Dim paramName As String

            parm.Clear()
            parm = New ParameterCollection
            ' Every remaining column becomes a parameter named after it and valued from the edited
            ' row, so the insert follows the source table's schema.
            For i = 0 To ds.Tables(0).Columns.Count - 1
                If i > 0 Then
                    Columns += ","
                    Params += ","
                End If
                Columns += ds.Tables(0).Columns(i).ColumnName
                paramName = "@" & ds.Tables(0).Columns(i).ColumnName
                Params += paramName
                parm.Add(paramName, ds.Tables(0).Rows(0)(ds.Tables(0).Columns(i).ColumnName))
            Next

            Columns += ",LastUpdateUserID,LastUpdateTime"
            Params += ",@LastUpdateUserID,getdate()"
            parm.Add("@LastUpdateUserID", userID)

            sql = "INSERT INTO M_CmmKomonsakiInfo (" & Columns & ") VALUES (" & Params & ")"
            ExecInsert(con, trans, sql, parm, 0)

            parm.Clear()
            ' The next statement copies every subsystem row of naibuID to newNaibuID with
            ' ShorijokyoKbn null, ConvertKbn 0 and the current user and time. The periods are
            ' copied unchanged at this step.
            parm = New ParameterCollection
            'マスタテーブル：顧問先処理区分
            sql = "INSERT INTO M_CmmKomonsakiShoriKbn " & _
                  "(JimushoID, NaibuID, SubSystemID, SubSystemUseFlg, FromJigyoNendo, ToJigyoNendo, DataVersion, ShorijokyoKbn, ConvertKbn, LastUpdateUserID, LastUpdateTime) " & _
                  "SELECT JimushoID, @newNaibuID, SubSystemID, SubSystemUseFlg, FromJigyoNendo, ToJigyoNendo, DataVersion, Null, 0, @userID, getdate()" & _
                  "FROM M_CmmKOmonsakiShoriKbn " & _
                  "WHERE JimushoID = @JimushoID AND NaibuID = @NaibuID"
            parm.Add("@JimushoID", jimushoID)
            parm.Add("@NaibuID", naibuID)
            parm.Add("@newNaibuID", newNaibuID)
            parm.Add("@userID", userID)
            Me.ExecInsert(con, trans, sql, parm, 0)

            parm.Clear()
            ' Only the SubSystemID row of the new ID moves to the next period, using the same
            ' day-plus-year-minus-day formula in SQL. Rows of other subsystems keep the copied
            ' period.
            parm = New ParameterCollection
            '顧問先処理区分→事業年度補正
            sql = "UPDATE M_CmmKomonsakiShoriKbn SET FromJigyoNendo = DATEADD(day, 1, ToJigyoNendo), ToJigyoNendo = DATEADD(day, -1, DATEADD(year, 1, DATEADD(day, 1, ToJigyoNendo))) WHERE JimushoID = @JimushoID AND NaibuID = @NaibuID AND SubSystemID = @SubSystemID"
            parm.Add("@JimushoID", jimushoID)
            parm.Add("@NaibuID", newNaibuID)
            parm.Add("@SubSystemID", SubSystemID)
            Me.ExecUpdate(con, trans, sql, parm, 0)

        Catch ex As System.Exception
            ' Every failure in the block, the missing-row check included, is rethrown as
            ' Pap05DBException with the original as inner exception.
            Throw New Pap05DBException("データベースアクセス時にエラーが発生しました。", ex)
        End Try
    End Sub

    ''' <summary>
    ''' 顧問先情報の親IDを返す
    ''' </summary>
    ''' <param name="jimushoID"></param>
    ''' <param name="naibuID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetParentNumber(ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal jimushoID As String, ByVal naibuID As Integer) As Integer

        ' Reads naibuID's ParentNaibuID and returns the NaibuID of the row in the same office
        ' whose ZennenNaibuID equals it. Returns 0 when naibuID has no row, its ParentNaibuID is
        ' null, or no row names the parent as its ZennenNaibuID.
        Dim parentID As Integer = 0

        Dim command As SqlCommand = Nothing
        Try
            command = con.CreateCommand
            command.Transaction = trans
            command.CommandType = System.Data.CommandType.Text
            command.CommandTimeout = ServerConfiguration.Instance.CommandTimeout("Pap05DB")

            Dim sb As New Text.StringBuilder
            Dim param As SqlParameter

            sb.Append("select NaibuID")
            sb.Append(" from M_CmmKomonsakiInfo")
            sb.Append(" where JimushoID = @jimushoID")
            sb.Append(" and ZennenNaibuID = ( select ParentNaibuID")
            sb.Append(" from M_CmmKomonsakiInfo")
            sb.Append(" where JimushoID = @jimushoID")
            sb.Append(" and NaibuID = @naibuID )")

            command.CommandText = sb.ToString

            param = command.Parameters.Add("@naibuID", SqlDbType.Int)
            param.Value = naibuID
            param = command.Parameters.Add("@jimushoID", SqlDbType.VarChar, 10)
            param.Value = jimushoID

            Dim reader As SqlDataReader = Nothing
            Try
                reader = command.ExecuteReader()
                ' Only the first row is used, and a DBNull value yields 0.
                While reader.Read()
                    Dim val As Object = reader.Item(0)
                    If val Is DBNull.Value Then
                        Return 0
                    End If
                    parentID = Convert.ToInt32(val)
                    Exit While
                End While
                Return parentID
            Catch squlEx As System.Data.SqlClient.SqlException
                Throw New Pap05DBException("データベースアクセス時にエラーが発生しました。", squlEx)
            Finally
                If reader IsNot Nothing Then
                    reader.Close()
                End If
            End Try
        Catch sqlEx As System.Data.SqlClient.SqlException
            Throw New Pap05DBException("データベースアクセス時にエラーが発生しました。", sqlEx)
        Finally
            If command IsNot Nothing Then
                command.Dispose()
            End If
        End Try

        Return parentID

    End Function

    ''' <summary>
    ''' 処理区分マスタの更新を行う
    ''' </summary>
    ''' <param name="con"></param>
    ''' <param name="trans"></param>
    ''' <param name="userID"></param>
    ''' <param name="jimushoID"></param>
    ''' <param name="naibuID"></param>
    ''' <param name="fromNendo"></param>
    ''' <remarks></remarks>
    Private Sub UpdateKomonInfo(ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal userID As String, ByVal jimushoID As String, _
                                        ByVal naibuID As Integer, ByVal fromNendo As Date, ByVal SubSystemID As String, ByVal motoDataVersion As Integer, ByVal motoToJigyoNendo As Date)
        ' Sets one subsystem row of naibuID to the period that follows motoToJigyoNendo, writes
        ' motoDataVersion as its DataVersion, sets SubSystemUseFlg to 1 and stamps the user and
        ' time. If no row matches, nothing changes and no error is raised, because the affected
        ' count is not examined.
        Dim command As SqlCommand = Nothing
        Try
            command = con.CreateCommand
            command.Transaction = trans
            command.CommandType = System.Data.CommandType.Text
            command.CommandTimeout = ServerConfiguration.Instance.CommandTimeout("Pap05DB")

            Dim sb As New Text.StringBuilder
            Dim param As SqlParameter

            sb.Append("update M_CmmKomonsakiShoriKbn")
            ' @ToJigyoNendo is the base row's period end, not this row's own, so every row updated
            ' during one UpdateSystemNendo call receives the same period. The +1 day, +1 year, -1
            ' day order keeps month ends on month ends.
            sb.Append(" set FromJigyoNendo = dateadd(day, 1, @ToJigyoNendo)")
            sb.Append(", ToJigyoNendo = dateadd( day, -1, dateadd(year, 1, dateadd(day, 1, @ToJigyoNendo)))")
            sb.Append(", DataVersion = @motoDataVersion")
            sb.Append(", SubSystemUseFlg = 1")
            sb.Append(", LastUpdateUserID = @userID")
            sb.Append(", LastUpdateTime = getdate()")
            sb.Append(" where JimushoID = @jimushoID")
            sb.Append(" and NaibuID = @naibuID")
            sb.Append(" and SubSystemID = @subSystemID")


            command.CommandText = sb.ToString

            param = command.Parameters.Add("@userID", SqlDbType.VarChar)
            param.Value = userID
            param = command.Parameters.Add("@jimushoID", SqlDbType.VarChar, 10)
            param.Value = jimushoID
            param = command.Parameters.Add("@naibuID", SqlDbType.Int)
            param.Value = naibuID
            param = command.Parameters.Add("@subSystemID", SqlDbType.Char, 3)
            param.Value = SubSystemID
            param = command.Parameters.Add("@motoDataVersion", SqlDbType.Int)
            param.Value = motoDataVersion
            param = command.Parameters.Add("@ToJigyoNendo", SqlDbType.DateTime)
            param.Value = motoToJigyoNendo

            Try
                command.ExecuteNonQuery()
            Catch squlEx As System.Data.SqlClient.SqlException
                Throw New Pap05DBException("データベースアクセス時にエラーが発生しました。", squlEx)
            End Try
        Catch sqlEx As System.Data.SqlClient.SqlException
            Throw New Pap05DBException("データベースアクセス時にエラーが発生しました。", sqlEx)
        Finally
            If command IsNot Nothing Then
                command.Dispose()
            End If
        End Try
    End Sub

    Private Function GetZennenNaibuID(ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal JimushoID As String, ByVal NaibuID As Integer) As DataSet

        ' Returns a DataSet whose first table holds the row's ZennenNaibuID, or no rows when
        ' naibuID has no row. UpdateSystemNendo calls it once per link to step one period back.
        Dim ds As DataSet
        Dim parm As New ParameterCollection
        Dim sql As New Text.StringBuilder

        sql.Append("select ZennenNaibuID ")
        sql.Append("from ")
        sql.Append("M_CmmKomonsakiInfo ")
        sql.Append("where ")
        sql.Append("JimushoID = @JimushoID ")
        sql.Append("AND ")
        sql.Append("NaibuID = @NaibuID ")

        parm.Add("@JimushoID", JimushoID)
        parm.Add("@NaibuID", NaibuID)

        ds = ExecSelect(con, trans, sql.ToString, parm, AddressOf GetRetDataSet, 0)

        Return ds

    End Function

    ''' <summary>
    ''' サブシステム処理区分の単体取得
    ''' </summary>
    ''' <param name="JimushoID">事務所ID</param>
    ''' <param name="NaibuID">内部ID</param>
    ''' <param name="SubSystemID">サブシステムID</param>
    ''' <returns>DataSet</returns>
    ''' <remarks></remarks>
    Public Function GetSubSystemInfo(ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal JimushoID As String, ByVal NaibuID As Integer, _
                                     ByVal SubSystemID As String) As DataSet

        ' Returns all columns of the processing row for one office, client and subsystem.
        ' UpdateSystemNendo reads ToJigyoNendo from its first row.
        Dim ds As DataSet
        Dim parm As New ParameterCollection
        Dim sql As New Text.StringBuilder
        sql.Append("select * ")
        sql.Append("from ")
        sql.Append("M_CmmKomonsakiShoriKbn ")
        sql.Append("where ")
        sql.Append("JimushoID = @JimushoID ")
        sql.Append("AND ")
        sql.Append("NaibuID = @NaibuID ")
        sql.Append("AND ")
        sql.Append("SubSystemID = @SubSystemID")

        parm.Add("@JimushoID", JimushoID)
        parm.Add("@NaibuID", NaibuID)
        parm.Add("@SubSystemID", SubSystemID)
        ds = ExecSelect(con, trans, sql.ToString, parm, AddressOf GetRetDataSet, 0)
        Return ds

    End Function

    Public Function GetKomonsakiInfo(ByVal JimushoID As String, ByVal NaibuID As Integer, _
                                     Optional ByVal con As SqlClient.SqlConnection = Nothing, _
                                     Optional ByVal trans As SqlClient.SqlTransaction = Nothing) As DataSet
        ' Uses the caller's transaction only when both con and trans are given; otherwise it calls
        ' the base-class overload that takes no connection. An empty result is returned as a
        ' DataSet with no rows.
        Dim ds As DataSet
        Dim parm As New ParameterCollection
        Dim sql As New Text.StringBuilder
        sql.Append("select * ")
        sql.Append("from ")
        sql.Append("M_CmmKomonsakiInfo ")
        sql.Append("where ")
        sql.Append("JimushoID = @JimushoID ")
        sql.Append("AND ")
        sql.Append("NaibuID = @NaibuID ")
        parm.Add("@JimushoID", JimushoID)
        parm.Add("@NaibuID", NaibuID)

        If (con IsNot Nothing) And (trans IsNot Nothing) Then
            ds = ExecSelect(con, trans, sql.ToString, parm, AddressOf GetRetDataSet, 0)
        Else
            ds = ExecSelect(sql.ToString, parm, AddressOf GetRetDataSet, 0)
        End If
        Return ds
    End Function

    Public Function GetKomonsakiInfoByKomonsakiID(ByVal JimushoID As String, ByVal KomonsakiID As String, _
                                     Optional ByVal con As SqlClient.SqlConnection = Nothing, _
                                     Optional ByVal trans As SqlClient.SqlTransaction = Nothing) As DataSet
        ' Same connection rule as GetKomonsakiInfo, but keyed by KomonsakiID, so it returns every
        ' row sharing that KomonsakiID in the office.
        Dim ds As DataSet
        Dim parm As New ParameterCollection
        Dim sql As New Text.StringBuilder
        sql.Append("select * ")
        sql.Append("from ")
        sql.Append("M_CmmKomonsakiInfo ")
        sql.Append("where ")
        sql.Append("JimushoID = @JimushoID ")
        sql.Append("AND ")
        sql.Append("KomonsakiID = @KomonsakiID ")
        parm.Add("@JimushoID", JimushoID)
        parm.Add("@KomonsakiID", KomonsakiID)

        If (con IsNot Nothing) And (trans IsNot Nothing) Then
            ds = ExecSelect(con, trans, sql.ToString, parm, AddressOf GetRetDataSet, 0)
        Else
            ds = ExecSelect(sql.ToString, parm, AddressOf GetRetDataSet, 0)
        End If
        Return ds
    End Function

    Public Function GetKomonsakiInfoByParentNaibuID(ByVal JimushoID As String, ByVal ParentNaibuID As Integer, _
                                     Optional ByVal con As SqlClient.SqlConnection = Nothing, _
                                     Optional ByVal trans As SqlClient.SqlTransaction = Nothing) As DataSet
        ' Returns the rows in the office whose ParentNaibuID equals the given ID, under the same
        ' connection rule.
        Dim ds As DataSet
        Dim parm As New ParameterCollection
        Dim sql As New Text.StringBuilder
        sql.Append("select * ")
        sql.Append("from ")
        sql.Append("M_CmmKomonsakiInfo ")
        sql.Append("where ")
        sql.Append("JimushoID = @JimushoID ")
        sql.Append("AND ")
        sql.Append("ParentNaibuID = @ParentNaibuID ")
        parm.Add("@JimushoID", JimushoID)
        parm.Add("@ParentNaibuID", ParentNaibuID)

        If (con IsNot Nothing) And (trans IsNot Nothing) Then
            ds = ExecSelect(con, trans, sql.ToString, parm, AddressOf GetRetDataSet, 0)
        Else
            ds = ExecSelect(sql.ToString, parm, AddressOf GetRetDataSet, 0)
        End If
        Return ds
    End Function

    Public Sub DeleteKomonsakiData(ByVal con As SqlClient.SqlConnection, _
                                   ByVal trans As SqlClient.SqlTransaction, _
                                   ByVal jimushoID As String, _
                                   ByVal naibuID As Integer, _
                                   ByVal list As String())
        ' Deletes the client's rows from each listed table in list order, reusing one parameter
        ' set for every statement. Table names go into the SQL text, so each entry must name a
        ' table with JimushoID and NaibuID columns; an empty list deletes nothing.
        Dim parm As New ParameterCollection
        Dim sql As String
        parm.Add("@JimushoID", jimushoID)
        parm.Add("@NaibuID", naibuID)
        For i As Integer = 0 To list.Length - 1
            sql = "delete from " & list(i) & " where JimushoID = @JimushoID and NaibuID = @NaibuID"
            Me.ExecDelete(con, trans, sql, parm, 0)
        Next
    End Sub
#End Region

#Region "テーブルチェック(存在するか？)"
    Public Function ExistsTable(ByVal tableName As String, _
                                Optional ByVal con As SqlClient.SqlConnection = Nothing, _
                                Optional ByVal Trans As SqlClient.SqlTransaction = Nothing) As Boolean
        ' OBJECT_ID resolves any schema-scoped object with that name, so a view or procedure of
        ' the same name also yields True. The name itself is passed as a parameter.
        Dim sql As String = "SELECT * FROM SYSOBJECTS WHERE ID = OBJECT_ID(@TableName)"
        Dim param As New ParameterCollection
        param.Add("@TableName", tableName)

        Dim ret_ds As DataSet
        ' Both branches return True when any row is found and fall through to False otherwise.
        ' They differ only in whether the caller's transaction is used.
        If (con IsNot Nothing) And (Trans IsNot Nothing) Then
            ret_ds = ExecSelect(con, Trans, sql, param, AddressOf GetRetDataSet, 0)
            If ret_ds.Tables(0).Rows.Count > 0 Then
                Return True
            End If
        Else
            ret_ds = ExecSelect(sql, param, AddressOf GetRetDataSet, 0)
            If ret_ds.Tables(0).Rows.Count > 0 Then
                Return True
            End If
        End If
        Return False
    End Function
#End Region

#Region "データセット"
    ''' <summary>内部領域としてのデータセットを返す
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetRetDataSet() As DataSet
        ' This factory is passed to every ExecSelect call in the class. It yields a DataSet with
        ' one empty table named Transfer, the name TransferCmmTable reads its rows from.
        Dim ds As New DataSet
        ds.Tables.Add("Transfer")
        Return CType(ds, DataSet)
    End Function
#End Region

#Region "締日更新"
    ''' <summary>
    ''' 移送先顧問先情報テーブルの締め日月と締め日を更新する。
    ''' </summary>
    ''' <param name="JimushoID">事務所ID</param>
    ''' <param name="NaibuID">内部ID</param>
    ''' <remarks></remarks>
    Public Sub UpdateShimebi(ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal JimushoID As String, ByVal NaibuID As Integer, ByVal SubSystemID As String)

        ' Copies the month and day of the subsystem row's ToJigyoNendo into ShimebiMonth and
        ' ShimebiDay of M_CmmKomonsakiInfo; a period ending on the 31st of March gives 3 and 31.
        ' The derived table limits the source to one office, client and subsystem, and the join on
        ' NaibuID picks the matching info row.
        Try
            Dim sql As New Text.StringBuilder
            sql.Append("UPDATE M_CmmKomonsakiInfo ")
            sql.Append("SET ShimebiMonth = MONTH(ShoriKbn.ToJigyoNendo), ")
            sql.Append("    ShimebiDay = DAY(ShoriKbn.ToJigyoNendo) ")
            sql.Append("FROM ")
            sql.Append("	(SELECT NaibuID, ToJigyoNendo ")
            sql.Append("	 FROM M_CmmKomonsakiShoriKbn ")
            sql.Append("	 WHERE JimushoID = @JimushoID ")
            sql.Append("	 AND NaibuID = @NaibuID ")
            sql.Append("	 AND SubSystemID = @SubSystemID) ShoriKbn ")
            sql.Append("WHERE M_CmmKomonsakiInfo.NaibuID = ShoriKbn.NaibuID ")
            ' When M_ZaiKanjoKamoku exists and already has rows for this client, NOT EXISTS makes
            ' the update change nothing. Without that table the filter is left out, since
            ' referring to a missing table would make the statement fail.
            If ExistsTable("M_ZaiKanjoKamoku", con, trans) = True Then
                sql.Append("AND NOT EXISTS ( ")
                sql.Append("   SELECT * FROM M_ZaiKanjoKamoku ")
                sql.Append("   WHERE JimushoID = @JimushoID ")
                sql.Append("   AND NaibuID = @NaibuID ) ")
            End If

            Dim param As New ParameterCollection
            param.Add("@JimushoID", JimushoID)
            param.Add("@NaibuID", NaibuID)
            param.Add("@SubSystemID", SubSystemID)

            ' Runs in the caller's transaction only when both are supplied; the ExistsTable call
            ' above follows the same rule with the same arguments.
            If (con IsNot Nothing) AndAlso (trans IsNot Nothing) Then
                Me.ExecUpdate(con, trans, sql.ToString, param, 0)
            Else
                Me.ExecUpdate(sql.ToString, param, 0)
            End If

        Catch exSql As Exception
            ' Any failure, including from ExistsTable, is rethrown as Pap05DBException with the
            ' original as inner exception.
            Throw New Pap05DBException("データベースアクセス時にエラーが発生しました。", exSql)
        Finally
        End Try

    End Sub
#End Region

End Class

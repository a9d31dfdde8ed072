' Shows the database backup log as a grid, newest entry first, and shows the selected entry's
' message in a detail box. The load handler picks the log path and then calls SetList. SetList
' reads the file, reverses the lines and splits each one into columns. Rows whose status is one of
' the two error constants are drawn in red. The cell events then keep the detail box and the
' highlight of the active cell in step with the selection, using the same column layout SetList
' writes.
Imports System.IO
Imports System.Text
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.UI
<Framework.Library.Attribute.ClassVersion("1.31.1")> _
Public Class frmCmmDataBackupLogList

    ''' <summary>
    ''' One-based field positions in a comma-separated log line. Grid column index is the value
    ''' minus one, so Status is column 2 and Message is column 3.
    ''' </summary>
    Public Enum LogColNum
        TimeStamp = 1
        Backupsaki = 2
        Status = 3
        Message = 4
        Line = 9
    End Enum

    Const con_BackupLogFileName As String = "DBBackup.log"
    ''' <summary>
    ''' The folder setting is joined directly to the file name, so it must already end with a path
    ''' separator.
    ''' </summary>
    Dim m_LogFilePath As String = RegUtil.GetSettingString("ePAPFolder", "SystemInfo") & con_BackupLogFileName

    ''' <summary>
    ''' Field separator for log lines, also used to rejoin message fields that contained commas.
    ''' </summary>
    Const sepa = ","c
    ''' <summary>
    ''' A status equal to either of these constants colours the row red, both when loading and when
    ''' a cell is entered.
    ''' </summary>
    Const con_ErrorStatus01 As String = "エラー"
    Const con_ErrorStatus02 As String = "異常終了"

#Region " Windows フォーム デザイナで生成されたコード "

#End Region

#Region "フォームロード"

    '-------------------------------------------------------------------------------
    '--　機能：フォームロード
    '--　引数：e:イベント
    '--　備考：
    '-------------------------------------------------------------------------------
    Private Sub frmCmmDataBackupLogList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            ' A non-numeric LocalType makes CInt throw, which is handled by the Catch below. A
            ' value of 3 reads the log from the folder under the MobileInfo key instead.
            If CInt(RegUtil.GetSettingString("LocalType", "SystemInfo")) = 3 Then
                '携帯用セットファイル無しでは、以下の行を処理する必要な無し
                m_LogFilePath = RegUtil.GetSettingString("ePAPFolder", "MobileInfo\SystemInfo") & con_BackupLogFileName
            End If

            SetList()
            ' Row 0 holds the newest entry after SetList's reversal, so the detail box starts with
            ' its message from column 3.
            If shtBackupLogList.MaxRows > 0 Then
                Me.txtDetailInfo.Text = shtBackupLogList(3, 0).Text
            End If
        Catch ex As Exception
            Logger.Instance.WriteLine(LogLevel.Exception, ex.ToString)
            UIUtil.ShowErrorMessage("画面ロード処理でエラーが発生しました。" + ControlChars.CrLf + ControlChars.CrLf + ex.Message, _
                                   MessageBoxButtons.OK, MessageBoxIcon.Error, False)

            ' On any load failure the form closes after the error is logged and shown, including
            ' errors rethrown by SetList.
            Me.Close()
        End Try

    End Sub
#End Region

#Region "リスト設定"

    '-------------------------------------------------------------------------------
    '--　機能：リストデータ
    '-------------------------------------------------------------------------------
    Private Sub SetList()


        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim l As Integer
        Dim m As Integer
        Dim n As Integer

        Dim logString As String = ""
        Dim lineCounter As Integer = 0
        Dim sidil() As String
        Dim logLines() As String
        Dim asString() As String
        Dim cellObj As GrapeCity.Win.ElTabelle.Cell
        Dim fs As StreamReader
        Try
            ' Painting is suspended while rows are filled and restored in Finally, even when an
            ' exception is rethrown. Clearing the rows first leaves an empty grid when the file is
            ' missing.
            shtBackupLogList.Redraw = False
            shtBackupLogList.MaxRows = 0

            If Not File.Exists(m_LogFilePath) Then
                Exit Sub
            End If

            Try
                fs = New StreamReader(m_LogFilePath, Encoding.GetEncoding("Shift_JIS"))
                logString = fs.ReadLine
                Do Until logString Is Nothing
                    ReDim Preserve logLines(lineCounter)
                    ' Tabs in a line become line breaks, so one log line can carry a multi-line
                    ' message.
                    logLines(lineCounter) = logString.Replace(ControlChars.Tab, ControlChars.CrLf)
                    logString = fs.ReadLine
                    lineCounter += 1
                Loop
            Finally
                If Not fs Is Nothing Then fs.Close()
                fs = Nothing
            End Try

            ' Reverses the lines so the last line of the file comes first. For example, lines L0,
            ' L1, L2 become L2, L1, L0.
            If lineCounter >= 1 Then
                i = lineCounter - 1
                For j = 0 To lineCounter - 1
                    ReDim Preserve asString(j)
                    asString(j) = logLines(i)
                    i = i - 1
                Next
                logLines = Nothing
                shtBackupLogList.MaxRows = asString.Length
                For k = 0 To asString.Length - 1
                    ' Split returns at least one field, so an empty line still fills column 0 with
                    ' an empty string.
                    sidil = Split(asString(k), sepa)

                    For l = 1 To sidil.Length
                        ' From the Message position onward, all remaining fields are rejoined with
                        ' commas into column 3. For example, "T,D,S,a,b" gives columns T, D, S and
                        ' "a,b". A line with fewer than four fields leaves the message empty.
                        If LogColNum.Message = l Then
                            shtBackupLogList(l - 1, k).Text = ""
                            For m = l To sidil.Length
                                If m > l Then
                                    shtBackupLogList(l - 1, k).Text &= sepa
                                End If
                                shtBackupLogList(l - 1, k).Text &= sidil(m - 1)
                            Next
                            Exit For
                        Else
                            shtBackupLogList(l - 1, k).Text = sidil(l - 1)
                        End If

                        ' The status check runs as soon as column 2 is written, so it colours the
                        ' whole row red, including the message cell that is filled afterward.
                        If LogColNum.Status = l Then
                            If shtBackupLogList(l - 1, k).Text = con_ErrorStatus01 _
                                OrElse shtBackupLogList(l - 1, k).Text = con_ErrorStatus02 Then
                                For n = 0 To shtBackupLogList.MaxColumns - 1
                                    cellObj = shtBackupLogList(n, k)
                                    cellObj.ForeColor = Color.Red
                                Next
                            End If
                        End If
                    Next
                Next
            End If
        Catch ex As Exception
            ' Rethrown so that the load handler logs it, reports it and closes the form.
            Throw
        Finally
            logString = Nothing
            shtBackupLogList.Redraw = True
        End Try
    End Sub

#End Region

#Region "終了処理"

    '-------------------------------------------------------------------------------
    '-- 機能：終了処理
    '-- 引数：
    '-- 返値：
    '-------------------------------------------------------------------------------
    Private Sub btnEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnd.Click
        Me.Close()
    End Sub

    Private Sub shtBackupLogList_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.LeaveCellEventArgs) Handles shtBackupLogList.LeaveCell
        Try
            ' Takes the message from column 3 of the row being moved to, so the detail box follows
            ' the selection.
            Me.txtDetailInfo.Text = shtBackupLogList(3, e.NewPosition.Row).Text
        Catch ex As Exception
            Logger.Instance.WriteLine(LogLevel.Exception, ex.ToString)
        End Try
    End Sub

    Private Sub shtBackupLogList_EnteringCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.EnteringCellEventArgs) Handles shtBackupLogList.EnteringCell
        Dim brdrLine As New GrapeCity.Win.ElTabelle.BorderLine
        Try
            brdrLine.Color = Color.LightGray
            brdrLine.LineStyle = GrapeCity.Win.ElTabelle.BorderLineStyle.DoubleLine
            ' Resets the active cell to a white background, then restores its text colour from the
            ' row's status in column 2. This matches the colouring SetList applied, so error rows
            ' stay red and other rows are black.
            shtBackupLogList(shtBackupLogList.ActivePosition.Column, shtBackupLogList.ActivePosition.Row).BackColor = Color.White

            If shtBackupLogList(2, shtBackupLogList.ActivePosition.Row).Text = con_ErrorStatus01 _
                OrElse shtBackupLogList(2, shtBackupLogList.ActivePosition.Row).Text = con_ErrorStatus02 Then


                shtBackupLogList(shtBackupLogList.ActivePosition.Column, shtBackupLogList.ActivePosition.Row).ForeColor = Color.Red
            Else
                shtBackupLogList(shtBackupLogList.ActivePosition.Column, shtBackupLogList.ActivePosition.Row).ForeColor = Color.Black
            End If


            '-- 選択されているフィールドにマークをつける
            shtBackupLogList(shtBackupLogList.ActivePosition.Column, shtBackupLogList.ActivePosition.Row) _
                .SetBorder(brdrLine, GrapeCity.Win.ElTabelle.Borders.All)

            '-- アクティブセルを指定セル位置に移動
            shtBackupLogList.Controller.InitCell()

        Catch ex As Exception
            Logger.Instance.WriteLine(LogLevel.Exception, ex.ToString)
        End Try
    End Sub

#End Region

End Class

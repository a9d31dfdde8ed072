Option Explicit On

Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.UI
Imports System.IO
Imports GrapeCity.Win.ElTabelle

<Framework.Library.Attribute.ClassVersion("1.0.0")> Public Class frmCmmProgramListSituation
    Inherits Framework.UI.FormBase

#Region " 定数宣言 "
#End Region

#Region " 変数宣言 "

#End Region

#Region " フォームイベント "

    ''' <summary>
    ''' Shared by all the form's handlers to write each caught exception to the log after the error
    ''' message is shown.
    ''' </summary>
    Private PrvObjCommon As New CmmCommon()

    Private Sub frmCmmProgramListSituation_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim objRead As StreamReader = Nothing
        Dim Fsm As FileStream = Nothing
        Try
            Dim DateUtil As New DateUtil
            Dim strSplit() As String
            Dim strProgList As String
            Dim ToDate As String
            Dim introw As Integer

            'ファイルを開く
            strProgList = Framework.Library.RegUtil.GetSettingString("ePAPFolder", "SystemInfo") & "\Backup\TEMP\ProgramListSituation.TXT"
            ' The file comes from the TEMP folder under the registry-configured base folder; the
            ' Closing handler rebuilds the same path to delete it, so both paths must stay in
            ' sync. A missing file throws here and the outer catch closes the form.
            Fsm = New FileStream(strProgList, FileMode.Open)
            objRead = New StreamReader(Fsm)
            btnPrint.AutoRepeat = False

            '先頭行から末尾行までを表示
            introw = 0
            ' Each comma-separated line becomes one sheet row, and MaxRows grows by one per line,
            ' so the sheet ends with as many rows as lines read.
            Do While objRead.Peek > 0
                Try
                    ToDate = objRead.ReadLine
                    shtProgList.MaxRows = introw + 1
                    ' A line needs at least three fields; with fewer, strSplit(2) throws and the
                    ' inner catch shows an error, closes both streams and closes the form,
                    ' discarding the rows already filled.
                    strSplit = Split(ToDate, ",")
                    shtProgList.Cells(0, introw).Value = NullReplace.NStr(strSplit(0)) 'プログラムID
                    shtProgList.Cells(1, introw).Value = NullReplace.NStr(strSplit(1)) '資源名
                    If introw <> 0 Then
                        ' Each row after the first takes the editor of the row above, so the date
                        ' cells of all rows share the editor set on row 0.
                        shtProgList.Cells(2, introw).Editor = shtProgList.Cells(2, introw - 1).Editor
                    End If
                    ' The third field holds only a year: empty or "0" leaves the cell blank, while
                    ' a value such as "2015" becomes "2015/01/01" before ChgWareki converts it.
                    If Not (NullReplace.NStr(strSplit(2)) = "") And Not (NullReplace.NStr(strSplit(2)) = "0") Then  'バックアップ日付
                        shtProgList.Cells(2, introw).Value = CmmCommon.ChgWareki(CmmCommon.NullReplaceDate(strSplit(2) & "/01/01"), 1)
                    Else
                        shtProgList.Cells(2, introw).Value = ""
                    End If
                    introw = introw + 1

                Catch ex As Exception
                    Framework.UI.UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                    PrvObjCommon.PubSubWriteLog(ex, "")
                    objRead.Close()
                    Fsm.Close()
                    Me.Close()
                    Exit Sub
                End Try
            Loop
            ' Borders cover columns A to C for all filled rows; for example, three lines read
            ' gives the range "A1:C3".
            Dim strRange As String = "A1:C" & CStr(introw)
            shtProgList.SetBorder(New Range(strRange), New BorderLine(Color.Black, BorderLineStyle.Thin), Borders.All)

            ' Each column's font is copied from its cell in the first row, with the ID and name
            ' columns left-aligned and the date column centred.
            shtProgList.Columns(0).Font = shtProgList.Cells(0, 0).Font
            shtProgList.Columns(0).AlignHorizontal = AlignHorizontal.Left
            shtProgList.Columns(1).Font = shtProgList.Cells(1, 0).Font
            shtProgList.Columns(1).AlignHorizontal = AlignHorizontal.Left
            shtProgList.Columns(2).Font = shtProgList.Cells(2, 0).Font
            shtProgList.Columns(2).AlignHorizontal = AlignHorizontal.Center

            'ファイルを閉じる
            objRead.Close()
            Fsm.Close()

            '行の高さを設定する。
            shtProgList.Rows.SetAllRowsHeight(shtProgList.Rows(0).Height)
            shtProgList.Controller.InitSheet()
            ' The controller is initialised on the sheet before it is stored in the WithEvents
            ' field, and initialised again after the row header caption is cleared.
            SheetController = shtProgList.Controller
            shtProgList.RowHeaders.GetColumn(0).CaptionFormat = ""
            SheetController.InitSheet()

        Catch ex As Exception
            Framework.UI.UIUtil.ShowErrorMessage("エラーが発生しました。処理を中断します。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            PrvObjCommon.PubSubWriteLog(ex, "")
            If Not objRead Is Nothing Then
                objRead.Close()
            End If
            If Not Fsm Is Nothing Then
                Fsm.Close()
            End If
            Me.Close()
            Exit Sub
        End Try

    End Sub

    Private Sub shtProgList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles shtProgList.Click
        ' Cell help is shown only while item-help mode is active; otherwise the click does
        ' nothing.
        If HelpController.Instance.IsItemHelp Then
            shtProgList.Controller.ShowCellHelp("shtProgList")
        End If
        Return
    End Sub

    Private Sub btnEnd_Click(ByVal sender As System.Object _
                    , ByVal e As System.EventArgs) _
                    Handles btnEnd.Click
        Me.Close()
    End Sub

    Private Sub frmCmmProgramListSituation_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            Dim strProgList As String = Framework.Library.RegUtil.GetSettingString("ePAPFolder", "SystemInfo") & "\Backup\TEMP\ProgramListSituation.TXT"
            ' Runs on each close, including the closes that the Load error paths trigger, so the
            ' temporary list is removed after each viewing. A failed delete only shows and logs an
            ' error, because e.Cancel is never set and closing goes on.
            IO.File.Delete(strProgList)
        Catch ex As System.IO.IOException
            Framework.UI.UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            PrvObjCommon.PubSubWriteLog(ex, "")
        Catch ex As System.Exception
            Framework.UI.UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            PrvObjCommon.PubSubWriteLog(ex, "")
        End Try
    End Sub

    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Try
            ' An invalid printer gets its own message and is not logged; any other failure is
            ' shown and logged.
            shtProgList.Document.Print()
        Catch ex As System.Drawing.Printing.InvalidPrinterException
            Framework.UI.UIUtil.ShowErrorMessage("プリンタの設定が無効な為、印刷出来ませんでした。プリンタの設定を確認後、やり直して下さい。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        Catch ex As Exception
            Framework.UI.UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            PrvObjCommon.PubSubWriteLog(ex, "")
        End Try
    End Sub

#End Region

#Region " プロパティ "

#End Region

    ''' <summary>
    ''' Holds the sheet's controller; it is assigned near the end of Load.
    ''' </summary>
    Private WithEvents SheetController As Framework.UI.JalnorexSheetController
End Class

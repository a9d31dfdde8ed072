' Loads a comma-separated list file, whose path comes from CmmCommon.GetDLSFilePath(0), into a
' four-column sheet with one row per line, and deletes that file whenever the form closes. The
' Load handler does all the parsing. Column 0 restores line breaks that the file stores as literal
' text, columns 1 and 2 are copied as they are, and column 3 shows a Japanese-era fiscal-year
' range built from fields 3 and 4. Once every row is filled, Load copies the fonts, draws the
' borders and hands the sheet's controller to SheetController. Any load error shows a message, is
' logged and closes the form, and the Closing handler then removes the file.
Option Strict On
Imports System.IO
Imports GrapeCity.Win.ElTabelle
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library.Attribute


<ClassVersionAttribute("11.0.0")>
Public Class frmCmmDataListSituation
    Inherits Framework.UI.FormBase

    ''' <summary>
    ''' Nothing until the end of a successful Load, when it is set to shtDataList.Controller.
    ''' </summary>
    Private WithEvents SheetController As Framework.UI.JalnorexSheetController

    ''' <summary>
    ''' Used here only to write exceptions to the log.
    ''' </summary>
    Private PrvObjCommon As New CmmCommon

    Public Sub New()

        InitializeComponent()

    End Sub

    '----------------------------------------------------------------------
    ' 処理概要:  frmCmmDataListSituation ロード処理
    ' 引数　　：  Byval sender
    '　引数　　：　Byval e
    '----------------------------------------------------------------------
    Private Sub frmCmmDataListSituation_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim strReadFilePath As String
        Dim objFileStream As FileStream = Nothing
        Dim objReadFile As StreamReader = Nothing
        Dim PubBordReturn As String

        'CSVのパスを入れる
        strReadFilePath = CmmCommon.GetDLSFilePath(0)
        Dim bl As BorderLine

        'スタイルを定義
        bl = New BorderLine(Color.Black, BorderLineStyle.Thin)

        Try

            ' FileMode.Open throws FileNotFoundException when the file is absent, which the first
            ' Catch handles.
            objFileStream = New FileStream(strReadFilePath, FileMode.Open)
            objReadFile = New StreamReader(objFileStream)

            btnPrint.AutoRepeat = False

            PubBordReturn = String.Empty

            Dim PrvIntRow As Integer = 0

            'すべてのデータを読み込み
            While objReadFile.Peek() > 0
                Dim PrvStrDataList As String
                Dim PrvDataArray() As String

                '1行読込
                PrvStrDataList = objReadFile.ReadLine()
                'Sheetの行を設定
                shtDataList.MaxRows = PrvIntRow + 1
                'カンマで区切る
                PrvDataArray = Split(PrvStrDataList, ",")

                Dim PrevBordArray() As String

                ' Splits on the seven-character literal text "vbCrLf", not on a real line break.
                PrevBordArray = Split(PrvDataArray(0), "vbCrLf")

                'スタイルを設定 CELL[列Index,行Index]
                'IniでタイプをTEXTに設定した場合、改行(vbCrLf)が入ると、キーを押した時表示がおかしくなるため、値として入れ直す
                If PrvIntRow <> 0 Then
                    ' Each row after the first reuses the editor of the column 3 cell in the row
                    ' above.
                    Me.shtDataList(3, PrvIntRow).Editor = Me.shtDataList(3, PrvIntRow - 1).Editor
                End If

                '改行を戻す
                Dim PubIntBord As Integer

                ' Rejoins the pieces with real line breaks. For example, "ABCvbCrLfDEF" splits
                ' into "ABC" and "DEF" and becomes "ABC" & vbCrLf & "DEF".
                For PubIntBord = 0 To PrevBordArray.Length - 1
                    If PubIntBord = 0 Then
                        PubBordReturn = NullReplace.NStr(PrevBordArray(PubIntBord))
                    Else
                        PubBordReturn = PubBordReturn & vbCrLf & NullReplace.NStr(PrevBordArray(PubIntBord))
                    End If
                Next


                Me.shtDataList(0, PrvIntRow).Value = PubBordReturn
                Me.shtDataList(1, PrvIntRow).Value = NullReplace.NStr(PrvDataArray(1))
                Me.shtDataList(2, PrvIntRow).Value = NullReplace.NStr(PrvDataArray(2))

                'From,Toの両方がある場合のみ、～でつなぐ
                Dim fdate As String
                Dim tdate As String

                ' The range is built only when both fields are non-blank and ChkWarekiSeireki
                ' returns 0 or more for each one. Otherwise column 3 is cleared.
                If Trim(PrvDataArray(3)).Length > 0 AndAlso Trim(PrvDataArray(4)).Length > 0 AndAlso
                   CmmCommon.ChkWarekiSeireki(PrvDataArray(3)) >= 0 AndAlso CmmCommon.ChkWarekiSeireki(PrvDataArray(4)) >= 0 Then
                    '年度のみ表示する
                    fdate = PrvDataArray(3)
                    tdate = PrvDataArray(4)

                    '西暦の場合は、和暦にする
                    If CmmCommon.ChkWarekiSeireki(PrvDataArray(3)) = 0 Then
                        ' A ChkWarekiSeireki result of exactly 0 sends the value through
                        ' NullReplaceDate and then ChgWareki before it is formatted.
                        fdate = CmmCommon.ChgWareki(CmmCommon.NullReplaceDate(PrvDataArray(3)), 0)
                    End If
                    If CmmCommon.ChkWarekiSeireki(PrvDataArray(4)) = 0 Then
                        tdate = CmmCommon.ChgWareki(CmmCommon.NullReplaceDate(PrvDataArray(4)), 0)
                    End If

                    ' Both ends are formatted with the same ChgFormatWareki arguments and joined
                    ' with "～".
                    Me.shtDataList(3, PrvIntRow).Value = NullReplace.NStr(CmmCommon.ChgFormatWareki(fdate, 1, 2, True, "年度") & "～" & CmmCommon.ChgFormatWareki(tdate, 1, 2, True, "年度"))
                Else
                    'どちらか一方で、年度のチェックが入っている場合、全角のスペースが入っているため、クリアしておく
                    Me.shtDataList(3, PrvIntRow).Value = ""
                End If

                '▼改行を想定してセル個々の高さを設定 
                shtDataList.Rows(PrvIntRow).Height = shtDataList.Rows(PrvIntRow).MaxContentHeight

                ''行の高さがシート本体の高さを越えた場合、ウィンドウサイズを変更
                If shtDataList.Size.Height - shtDataList.ColumnHeaders(0).Size.Height < shtDataList.Rows(PrvIntRow).Height Then
                    Me.Location = New Drawing.Point(Me.Location.X, 0)
                    Me.Size = New Drawing.Size(Me.Size.Width, 820)
                End If

                ' Reset per row so the next line's column 0 text starts empty.
                PrevBordArray = Nothing
                PubBordReturn = String.Empty

                PrvIntRow += 1
            End While

            'ファイルを閉じる
            objReadFile.Close()
            objFileStream.Close()

            ' Column fonts are taken from the row 0 cells.
            Me.shtDataList.Columns(0).Font = Me.shtDataList(0, 0).Font
            Me.shtDataList.Columns(1).Font = Me.shtDataList(1, 0).Font
            Me.shtDataList.Columns(2).Font = Me.shtDataList(2, 0).Font
            Me.shtDataList.Columns(3).Font = Me.shtDataList(3, 0).Font

            ' InitSheet runs again after the borders are set, on the same controller now held in
            ' SheetController.
            shtDataList.Controller.InitSheet()
            Me.SheetController = shtDataList.Controller

            'シートの左の「1,2」を非表示
            Me.shtDataList.RowHeaders.GetColumn(0).CaptionFormat = ""
            Me.shtDataList.CellRange = New Range("A:D") '戻さないと縦線が引けない
            Me.shtDataList.SetBorder(Me.shtDataList.CellRange, bl, Borders.All)
            SheetController.InitSheet()

        Catch ex As FileNotFoundException
            UIUtil.ShowErrorMessage("DataListSituation.TXTファイルが見つかりませんでした。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            PrvObjCommon.PubSubWriteLog(ex, "")
            ex = Nothing
            ' Closing the form raises the Closing handler, which deletes the file.
            Me.Close()
            'プログラムを異常終了した時、dataListSituationのファイルを消す
        Catch io As IOException
            UIUtil.ShowErrorMessage("DataListSituation.TXTファイルの入出力障害が発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            ' The reader and stream may still be Nothing if the failure happened while opening
            ' them.
            If Not objReadFile Is Nothing Then
                objReadFile.Close()
            End If
            If Not objFileStream Is Nothing Then
                objFileStream.Close()
            End If
            PrvObjCommon.PubSubWriteLog(io, "")
            io = Nothing
            Me.Close()
        Catch exc As Exception
            UIUtil.ShowErrorMessage("エラーが発生しました。処理を中断します。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            If Not objReadFile Is Nothing Then
                objReadFile.Close()
            End If
            If Not objFileStream Is Nothing Then
                objFileStream.Close()
            End If
            PrvObjCommon.PubSubWriteLog(exc, "")
            exc = Nothing

            ' This path deletes the file before closing, so the delete in the Closing handler
            ' finds no file and does nothing.
            Call DeleteDataListSituation()
            Me.Close()
        End Try
    End Sub

    Private Sub shtDataList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles shtDataList.Click
        ' Cell help is shown only while item-help mode is on.
        If HelpController.Instance.IsItemHelp = True Then
            Me.shtDataList.Controller.ShowCellHelp("shtDataList")
        End If
    End Sub

    Private Sub btnEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnd.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs on every close, including closes from Load's error paths.
    ''' </summary>
    Private Sub frmCmmDataListSituation_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
            'データリスト一覧ファイル削除処理
            Call DeleteDataListSituation()

        Catch excb As Exception
            UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            PrvObjCommon.PubSubWriteLog(excb, "")
            excb = Nothing
            ' Leaves the close going ahead even when the deletion failed.
            e.Cancel = False
        End Try
    End Sub

    '----------------------------------------------------------------------
    ' 処理概要:  ファイル削除処理メソッド
    ' 　　　　　　データリスト一覧ファイルを削除
    '----------------------------------------------------------------------
    Private Sub DeleteDataListSituation()

        Dim PrvStrReadFilePath As String

        Try
            ' Uses the same argument 0 as Load, so it targets the file that was read.
            PrvStrReadFilePath = CmmCommon.GetDLSFilePath(0)
            If File.Exists(PrvStrReadFilePath) = True Then
                File.Delete(PrvStrReadFilePath)
            End If

        Catch exIOEx As IOException
            ' Both exception kinds are passed back to the caller, where Closing shows and logs
            ' them.
            Throw exIOEx
        Catch objEx As Exception
            Throw objEx
        End Try

    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Try
            ' An invalid printer only shows a message and keeps the form open. Any other print
            ' error is logged and closes the form.
            shtDataList.Document.Print()
        Catch ex As Drawing.Printing.InvalidPrinterException
            ' プリンタの設定が無効な場合に発生します。
            UIUtil.ShowErrorMessage("プリンタの設定が無効な為、印刷出来ませんでした。プリンタの設定を確認後、やり直して下さい。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        Catch objEx As Exception
            UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            PrvObjCommon.PubSubWriteLog(objEx, "")
            objEx = Nothing
            Me.Close()
        End Try
    End Sub


End Class

' Shows a printable list of error rows from the first table of the data holder's ZaiErrDS, with a
' heading and an explanation that depend on that table's name. On load, the form reads the MstChk
' and SwkChk flags from the communication-info gateway and turns them into a direction code. It
' then fills the sheet through SetErrList and writes the explanation through SetErrMsg. For
' subsidiary-account errors, account codes and names are looked up in a dataset that comes either
' from the received backup archive or from a gateway call, depending on the flags.
Imports System.Text
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Framework.UI

Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Backup.UI.ServiceGateway

Imports GrapeCity.Win.ElTabelle
Imports GrapeCity.Win.ElTabelle.Editors

<ClassVersionAttribute("1.0.2")> _
Public Class frmCmmDataListZaimuError
  Inherits FormBase

#Region "Field,Const,ClassLevel"


#End Region

#Region "Constructor"

  Public Sub New()
    InitializeComponent()
  End Sub

#End Region

#Region "Event"

  ''' <summary>
  ''' Set once in Load from DataHolder. GetKJDSMst reads BackUpObject from it, so it must be
  ''' assigned before that lookup runs.
  ''' </summary>
  Private MyDH As DataBackupDataHolder

  Private Sub frmCmmDataListZaimuError_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Dim dtCmmInfoDR() As DataRow
    Dim FromToKbn As Int32
    Dim dtDR() As DataRow

    Dim colName() As String
    Dim fieldname() As String
    Dim fcolName() As String
    Dim ffieldname() As String
    Dim fobj As DataSet

    Dim cmminfo As New CmmDataCommunicationsInfoLogicGW()
    Dim dsSend As DataSet

    Try
      dsSend = cmminfo.GetCmmDataComInfoLogic(UserContext).CmmDataComInfoDs

      If Not dsSend Is Nothing Then
        ' If the gateway returns Nothing or an empty table, dtCmmInfoDR stays Nothing. The
        ' indexing below then throws, and the Catch shows only the exception message.
        If dsSend.Tables(0).Select.Length > 0 Then
          dtCmmInfoDR = dsSend.Tables(0).Select
        End If
      End If

      ' Both flags set gives 2, only MstChk gives 0, and only SwkChk gives 1. With neither flag
      ' set, FromToKbn keeps its default of 0. SetErrMsg uses this value to choose which side is
      ' named as sender and which as receiver.
      If NBool(dtCmmInfoDR(0)("MstChk")) = True And NBool(dtCmmInfoDR(0)("SwkChk")) = True Then
        FromToKbn = 2
      Else
        If NBool(dtCmmInfoDR(0)("MstChk")) = True Then
          FromToKbn = 0
        End If
        If NBool(dtCmmInfoDR(0)("SwkChk")) = True Then
          FromToKbn = 1
        End If
      End If

      MyDH = DataHolder

      dtDR = MyDH.ZaiErrDS.Tables(0).Select

      Dim strTableName As String
      strTableName = MyDH.ZaiErrDS.Tables(0).TableName
      ' The table name is trimmed and upper-cased before matching. A name that matches no case
      ' leaves the title, sheet and message untouched.
      Select Case Trim(UCase(strTableName))
        Case "KANJO"
          lblErrTitle.Text = "勘定科目エラー一覧"
          colName = New String() {"勘定科目コード", "勘定科目名称"}
          fieldname = New String() {"KJCode", "KJName"}
          Call SetErrList(colName, fieldname, dtDR)
          Call SetErrMsg(FromToKbn, 0)

        Case "ERRHOJO1", "ERRHOJO2"
          lblErrTitle.Text = "補助科目エラー一覧"
          fcolName = New String() {"補助科目コード", "補助科目名称", "勘定科目コード", "勘定科目名称"}
          ' There are four captions but only three fields. SetErrList turns the third field, an
          ' internal account ID, into the account code and name, which fill columns 2 and 3.
          ffieldname = New String() {"HJCD", "HJName", "KJNaibuID"}
          fobj = Nothing
          ' MstChk wins when both flags are set. If neither is set, fobj stays Nothing, so column
          ' 2 shows the raw ID and column 3 stays empty.
          If NBool(dtCmmInfoDR(0)("MstChk")) = True Then
            fobj = GetKJDSMst()
          ElseIf NBool(dtCmmInfoDR(0)("SwkChk")) = True Then
            fobj = GetKJDSSwk()
          End If
          Call SetErrList(fcolName, ffieldname, dtDR, fobj)
          Call SetErrMsg(FromToKbn, 1)

        Case "ERRBUMON1", "ERRBUMON2"
          lblErrTitle.Text = "部門エラー一覧"
          colName = New String() {"部門コード", "部門名称"}
          fieldname = New String() {"BMCD", "BMName"}
          Call SetErrList(colName, fieldname, dtDR)
          Call SetErrMsg(FromToKbn, 2)

        Case "ERRKAZEI"
          lblErrTitle.Text = "課税区分エラー一覧"
          colName = New String() {"伝票番号", "伝票日付", "エラー内容"}
          fieldname = New String() {"DenpyoNumber", "DenpyoDate", "ErrKbn"}
          Call SetErrList(colName, fieldname, dtDR)
          Call SetErrMsg(FromToKbn, 3)
      End Select

    Catch ex As Exception
      MessageBox.Show(ex.Message)
    Finally
      cmminfo = Nothing
    End Try

  End Sub

  ''' <summary>
  ''' A printer-configuration failure gets its own message; any other failure gets a generic one.
  ''' </summary>
  Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
    Try
      shtDataList.Document.Print()
    Catch ex As Drawing.Printing.InvalidPrinterException
      UIUtil.ShowErrorMessage( _
                              "プリンタの設定が無効な為、印刷出来ませんでした。" & _
                              "プリンタの設定を確認後、やり直して下さい。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

    Catch ex As Exception
      UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

    End Try
  End Sub

  Private Sub btnEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnd.Click
    Me.Close()
  End Sub

#End Region

#Region "Private Function"

  ''' <summary>
  ''' Asks the backup object, which must be a CmmBackupZaiShori or DirectCast throws, for the
  ''' account master text file inside the ZAI archive. Only the first returned dataset is used. Any
  ''' exception propagates to Load's Catch.
  ''' </summary>
  Private Function GetKJDSMst() As DataSet
    Dim ZipFileName(0) As String
    Dim TxtDataName(0) As String
    Dim ziplst() As DataSet
    Dim zaiBackupLogic As CmmBackupZaiShori

    Try
      ZipFileName(0) = "ZAI.ZIP"
      TxtDataName(0) = "M_ZaiKanjoKamoku.txt"

      zaiBackupLogic = DirectCast(MyDH.BackUpObject, CmmBackupZaiShori)
      ziplst = zaiBackupLogic.GetDSRecvData(UserContext, 0, "ZAI", ZipFileName, TxtDataName)
      Return ziplst(0)
    Catch ex As Exception
      Throw ex
    Finally
      zaiBackupLogic = Nothing
      ziplst = Nothing
    End Try
  End Function

  ''' <summary>
  ''' Fetches the account list from the gateway, keyed by the current client's internal ID taken
  ''' from UserContext.
  ''' </summary>
  Private Function GetKJDSSwk() As DataSet
    Dim ds As DataSet
    Dim logic As New CmmZaimuCheckLogicGW

    Try
      ds = logic.GetZaiKJKamoku(UserContext, UserContext.Komonsaki.NaibuID)
      Return ds
    Catch ex As Exception
      Throw ex
    Finally
      logic = Nothing
    End Try
  End Function

  ''' <summary>
  ''' Column count follows the caption count. The widths for 2, 3 or 4 columns each add up to 580
  ''' (200+380, 140+140+300, 100+190+100+190), so the sheet keeps the same total width. Other counts
  ''' keep the previous widths.
  ''' </summary>
  Private Sub SetErrList(ByVal ArgColName() As String, ByVal ArgFieldName() As String, ByVal ArgErrDTDR() As DataRow, Optional ByVal ArgKJDS As DataSet = Nothing)
    Dim i As Int32
    Dim j As Int32
    Dim buf As String
    Dim wkField As String
    Dim wkDR() As DataRow

    Try

      shtDataList.MaxColumns = ArgColName.Length
      Select Case ArgColName.Length
        Case 2
          shtDataList.Columns(0).Width = 200
          shtDataList.Columns(1).Width = 380
        Case 3
          shtDataList.Columns(0).Width = 140
          shtDataList.Columns(1).Width = 140
          shtDataList.Columns(2).Width = 300
        Case 4
          shtDataList.Columns(0).Width = 100
          shtDataList.Columns(1).Width = 190
          shtDataList.Columns(2).Width = 100
          shtDataList.Columns(3).Width = 190
      End Select

      For i = 0 To ArgColName.Length - 1
        shtDataList.ColumnHeaders(i).Caption = ArgColName(i)
        shtDataList.Columns(i).Editor = New TextEditor
        shtDataList.Columns(i).AlignHorizontal = AlignHorizontal.Left
      Next


      ' One sheet row per error row, with cells filled by field position j.
      shtDataList.MaxRows = ArgErrDTDR.Length
      Dim RowCnt As Int32

      For RowCnt = 0 To ArgErrDTDR.Length - 1
        For j = 0 To ArgFieldName.Length - 1
          buf = NStr(ArgErrDTDR(RowCnt)(ArgFieldName(j)))
          ' The ID lookup happens only when a lookup dataset is passed and only at field index 2.
          ' For example, a value of "15" builds the filter "KamokuNaibuID = 15", and the first
          ' match's KamokuCode and KamokuName go into columns 2 and 3. With no match, both cells
          ' stay blank.
          If Not ArgKJDS Is Nothing AndAlso j = 2 Then
            wkField = "KamokuNaibuID = " & CInt(buf)
            wkDR = Nothing
            wkDR = ArgKJDS.Tables(0).Select(wkField)
            If Not wkDR Is Nothing AndAlso wkDR.Length > 0 Then
              shtDataList(j, RowCnt).Text = NStr(wkDR(0)("KamokuCode"))
              shtDataList(j + 1, RowCnt).Text = NStr(wkDR(0)("KamokuName"))
            End If
          ElseIf Trim(UCase(ArgFieldName(j))) = "ERRKBN" Then
            shtDataList(j, RowCnt).Text = GetKazeiErrMSG(CInt(buf))
          Else
            shtDataList(j, RowCnt).Text = buf
          End If
        Next
      Next

      ' The range spans every filled cell, so the thin black border covers the whole list.
      shtDataList.CellRange = New Range(0, 0, shtDataList.MaxColumns - 1, shtDataList.MaxRows - 1)
      shtDataList.SetBorder(shtDataList.CellRange, New BorderLine(Color.Black, BorderLineStyle.Thin), Borders.All)
    Catch ex As Exception
      Throw ex
    Finally
      wkDR = Nothing
    End Try
  End Sub

  ''' <summary>
  ''' Codes 1 and 2 are general errors, 11 to 14 are debit-side errors and 21 to 24 are credit-side
  ''' errors. Any other code maps to the catch-all text.
  ''' </summary>
  Private Function GetKazeiErrMSG(ByVal ArgErrKbn As Integer) As String
    Select Case Trim(CStr(ArgErrKbn))
      Case "1"
        Return "入力区分エラー"
      Case "2"
        Return "税率エラー"
      Case "11"
        Return "借方 課税区分エラー"
      Case "12"
        Return "借方 入力区分エラー"
      Case "13"
        Return "借方 税率エラー"
      Case "14"
        Return "借方 請求区分エラー"
      Case "21"
        Return "貸方 課税区分エラー"
      Case "22"
        Return "貸方 入力区分エラー"
      Case "23"
        Return "貸方 税率エラー"
      Case "24"
        Return "貸方 請求区分エラー"
      Case Else
        Return "その他"
    End Select
  End Function


  ''' <summary>
  ''' The first argument sets the sender and receiver wording and the closing advice; the second
  ''' picks the sentence template. For example, (1, 2) names the receiver as the source side and
  ''' asks for masters to be sent too. Template 3 uses only the advice. An unknown first argument
  ''' leaves all three strings Nothing, so they add no text.
  ''' </summary>
  Private Sub SetErrMsg(ByVal ArgMstSekKbn As Int32, ByVal ArgErrKbn As Int32)
    Dim buf As New StringBuilder
    Dim Msg As String
    Dim SendFrom As String
    Dim SendTo As String
    Select Case ArgMstSekKbn
      Case 0
        SendFrom = "送信元"
        SendTo = "取込先"
        Msg = "仕訳も一緒に送信してください。"

      Case 1
        SendFrom = "取込先"
        SendTo = "送信元"
        Msg = "マスタも一緒に送信してください。"

      Case 2
        SendFrom = "送信元"
        SendTo = "送信されてきた仕訳の期間以外での、取込先"
        Msg = "送信されてきた期間以外の取込先の仕訳も送信してください。"

    End Select

    Select Case ArgErrKbn
      Case 0
        buf.Append("一覧画面には、")
        buf.Append(SendTo)
        buf.Append("の仕訳で入力されている勘定科目で、")
        buf.Append(SendFrom)
        buf.Append("の勘定科目マスタに未登録、または未使用の勘定科目の一覧が表示されています。")
        buf.Append(ControlChars.NewLine)
        buf.Append(Msg)
      Case 1
        buf.Append("一覧画面には、")
        buf.Append(SendTo)
        buf.Append("の仕訳で入力されている補助科目で、")
        buf.Append(SendFrom)
        buf.Append("の補助科目マスタに未登録の補助科目の一覧が表示されています。")
        buf.Append(ControlChars.NewLine)
        buf.Append(Msg)
      Case 2
        buf.Append("一覧画面には、")
        buf.Append(SendTo)
        buf.Append("の仕訳で使用されている部門で、")
        buf.Append(SendFrom)
        buf.Append("の部門マスタに未登録の部門の一覧が表示されています。")
        buf.Append(ControlChars.NewLine)
        buf.Append(Msg)
      Case 3
        buf.Append("一覧画面には、取込処理後に、課税区分が不正と判断された仕訳の一覧が表示されています。")
        buf.Append(ControlChars.NewLine)
        buf.Append(Msg)
    End Select
    Me.lblErr.Text = buf.ToString
  End Sub

#End Region

End Class

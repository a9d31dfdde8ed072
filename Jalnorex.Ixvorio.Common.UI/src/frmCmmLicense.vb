Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.UI
Imports Framework.Library.CSV

''' <summary>
''' Dialog that reads a license CSV file, checks every row against the signed-in office, and sends
''' the rows to the license service gateway.
''' </summary>
Public Class frmCmmLicense
    ''' <summary>
    ''' Set only when the browse dialog returns OK, so the OK button uses whatever file was last
    ''' picked.
    ''' </summary>
    Private fName As String
    Private myRlt As DialogResult
    Private myCsvUtil As New CsvUtility
    ''' <summary>
    ''' Replaced by a fresh load result on each OK click.
    ''' </summary>
    Private myCsvLoad As New CsvLoadResultData
    Private myFormat As New CsvFormat

    Private Sub btnSansho_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSansho.Click

        Try
            ' Cancelling the dialog leaves both the stored path and the text box unchanged.
            myRlt = OpenFileDialog1.ShowDialog
            If myRlt = Windows.Forms.DialogResult.OK Then
                fName = OpenFileDialog1.FileName
                txtLicenses.Text = OpenFileDialog1.FileName
            End If
        Catch ex As Exception
            UIUtil.ShowErrorMessage("参照に失敗しました。" & vbCrLf & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim errInfo As ErrInfoCollection
        Dim bResult As Boolean
        Dim ds As DataSet
        Dim licCnt As Integer
        Try
            ' The column renames below depend on position, so the file needs at least five
            ' columns. A narrower file makes Columns(n) throw, and the outer Catch reports it.
            myCsvLoad = myCsvUtil.LoadCsv(fName, True, myFormat)

            myCsvLoad.CsvData.TableName = "License"
            myCsvLoad.CsvData.Columns(0).ColumnName = "JimushoID"
            myCsvLoad.CsvData.Columns(1).ColumnName = "SubSystemID"
            myCsvLoad.CsvData.Columns(2).ColumnName = "LicenseCount"
            myCsvLoad.CsvData.Columns(3).ColumnName = "FromKigen"
            myCsvLoad.CsvData.Columns(4).ColumnName = "ToKigen"

            ' One row with a different JimushoID stops the whole import before anything reaches
            ' the gateway, so nothing is partly registered. An empty file skips this loop.
            For rw As Integer = 0 To myCsvLoad.CsvData.Rows.Count - 1
                If myCsvLoad.CsvData.Rows(rw).Item("JimushoID").ToString <> UserContext.JimushoID Then
                    Dim frm1 As New frmFwkMessageInfo("ライセンスエラー", "ライセンスが違います。" & vbCrLf & _
                                                         "お手数ですがテクニカルサポートセンターに連絡ください。", _
                                                         MessageBoxButtons.OK, _
                                                         MessageBoxIcon.Error, True)
                    Dim rtn = frm1.ShowDialog().ToString
                    Exit Sub
                End If
            Next
            errInfo = myCsvLoad.Err
            bResult = myCsvLoad.Result
            ds = New DataSet()
            ' Each click loads a new DataTable, so adding it to a new DataSet never finds it
            ' already owned by another set.
            ds.Tables.Add(myCsvLoad.CsvData)
            Dim gw As New FwkLicenseLogicGW
            licCnt = gw.myLicenseUpdate(Me.UserContext, ds, bResult)
            ' Success needs one update per row. For example, 5 rows with 4 updates shows the
            ' failure message, while an empty file with 0 updates counts as success.
            If licCnt = myCsvLoad.CsvData.Rows.Count Then
                Dim frm As New frmFwkMessageInfo("登録しました", "ライセンスを登録しました。", _
                                                 MessageBoxButtons.OK, _
                                                 MessageBoxIcon.Information, False)
                Dim r = frm.ShowDialog().ToString
            Else
                Dim frm As New frmFwkMessageInfo("ライセンスエラー", "ライセンス登録に失敗しました。" & vbCrLf & _
                                                 "もう一度登録しなおしてください。" & vbCrLf & _
                                                 "再度行なって登録できないようでしたら、" & vbCrLf & _
                                                 "お手数ですがテクニカルサポートセンターに連絡ください。", _
                                                 MessageBoxButtons.OK, _
                                                 MessageBoxIcon.Error, True)
                Dim r = frm.ShowDialog().ToString
            End If
        Catch ex As Exception
            ' Also catches load failures and missing columns from the steps above.
            UIUtil.ShowErrorMessage("登録処理に失敗しました。" & vbCrLf & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

End Class

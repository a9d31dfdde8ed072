' Shows a license-expiry notice listing systems whose contract is near or past its end. A caller
' sets Status and LisenceLimit before the form loads. On Load, Status picks the message text: 2
' means the end date is near and 3 means it has passed. Any other value closes the form at once.
' Each table row whose column 1 is not 1 becomes a grid line with the name from column 0, and the
' end date from column 2 when column 1 is 0 or -1.
Imports System.ComponentModel
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library

''' <summary>ライセンスの有効期限を確認してください。</summary>
''' <remarks></remarks>
<ClassVersionAttribute("11.0.0")> _
Partial Public Class frmCmmLisenceLimit
    Inherits Framework.UI.FormBase

    ''' <summary>
    ''' Read by column index: 0 is the system name, 1 is a state code, 2 is the end date.
    ''' </summary>
    Private m_LisenceLimit As DataTable
    Private m_Status As Integer

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>ステータスを取得または設定します</summary>
    <DefaultValue("")> _
        <System.ComponentModel.Description("ステータスを取得または設定します")> _
        <System.ComponentModel.Category("Jalnorex")> _
        Public Property Status() As Integer
        Get
            Return m_Status
        End Get
        Set(ByVal Value As Integer)
            m_Status = Value

        End Set
    End Property


    ''' <summary>データテーブルを取得または設定します</summary>
    <DefaultValue("")> _
       <System.ComponentModel.Category("Jalnorex")> _
    <System.ComponentModel.Description("データテーブルを取得または設定します")> _
    Public Property LisenceLimit() As DataTable
        Get
            Return m_LisenceLimit
        End Get
        Set(ByVal Value As DataTable)
            m_LisenceLimit = Value

        End Set
    End Property


    Private Sub frmCmmLisenceLimit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        pic1.Image = ImageList1.Images(1)

        '契約期限のタイトル
        Select Case m_Status
            Case 2
                lblMessage1.Text = "以下のシステムの契約期限が近づいています。"
                lblMessage2.Text = "ご利用を継続される場合は、システムライセンスの更新が必要です。"
                lblMessage3.Text = "担当の当社営業所までご連絡ください。"
                lblMessage4.Text = ""

            Case 3
                lblMessage1.Text = "以下のシステムの契約期限が過ぎました。"
                lblMessage2.Text = "ご利用を継続される場合は、システムライセンスの更新が必要です。"
                lblMessage3.Text = "担当の当社営業所までご連絡ください。"
                lblMessage4.Text = "※この通知は、期限後1ヶ月経過まで表示します。"
            ' Closing here returns before the table is read, so LisenceLimit may be left unset for
            ' statuses other than 2 and 3.
            Case Else
                '1(すでに期限が過ぎてから1か月は経過している)、0の場合は閉じる
                CloseMe()
                Exit Sub
        End Select


        '幅の設定
        Sheet1.SetColumnWidth(0, 240)
        Sheet1.SetColumnWidth(1, 62)
        Sheet1.SetColumnWidth(2, 120)

        Dim dt_Kikan As DateTime
        Dim intColumn As Integer
        Dim strText As String = ""
        intColumn = 0
        Sheet1.Redraw = False
        ' The full row count is only an upper bound; it is cut back to the lines actually filled
        ' after the loop.
        Sheet1.MaxMRows = m_LisenceLimit.Rows.Count
        For ii As Integer = 0 To m_LisenceLimit.Rows.Count - 1

            '30日(期限切れ)あとのデータは表示しない
            If NInt(m_LisenceLimit.Rows(ii).Item(1)) <> 1 Then


                ' Column 2 must convert to a date for every row that passes the filter.
                dt_Kikan = CDate(m_LisenceLimit.Rows(ii).Item(2))

                '商品名
                Sheet1(intColumn, 0, 0).Text = "・" & NStr(m_LisenceLimit.Rows(ii).Item(0))
                ' State 0 gets the plain end-date label and -1 the expired label. Any other state
                ' leaves grid columns 1 and 2 empty.
                If NInt(m_LisenceLimit.Rows(ii).Item(1)) = 0 Then
                    '契約期限のタイトル
                    Sheet1(intColumn, 1, 0).Text = "【期限"
                    '契約期限の月日
                    Sheet1(intColumn, 2, 0).Text = "：" & Format(dt_Kikan, "yyyy年MM月dd日") & "】"
                End If

                If NInt(m_LisenceLimit.Rows(ii).Item(1)) = -1 Then
                    '契約期限のタイトル
                    Sheet1(intColumn, 1, 0).Text = "【期限切れ"
                    '契約期限の月日
                    Sheet1(intColumn, 2, 0).Text = "：" & Format(dt_Kikan, "yyyy年MM月dd日") & "】"
                End If

                ' intColumn is the next free grid line, not a column.
                intColumn = intColumn + 1
            End If
        Next ii


        Sheet1.MaxMRows = intColumn
        Sheet1.Redraw = True


        If Framework.UI.AccessController.Instance.isCloud() = True Then
            lblCloudChuki1.Visible = True
            lblCloudChuki2.Visible = True
            lblChukiBackColor.Visible = True
        Else
            lblCloudChuki1.Visible = False
            lblCloudChuki2.Visible = False
            lblChukiBackColor.Visible = False
        End If

        btnOk.Focus()

    End Sub


    Private Function LenB(ByVal stTarget As String) As Integer
        ' Gives the Shift_JIS byte count, so a full-width character counts as two.
        LenB = System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(stTarget)
    End Function

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        CloseMe()
    End Sub


End Class

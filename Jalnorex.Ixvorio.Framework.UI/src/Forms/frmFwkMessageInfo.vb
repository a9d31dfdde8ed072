Namespace UI

    ''' <summary>
    ''' The program's message box: a title, an icon, the message and the buttons asked for.
    ''' With isDetail and an exception, the exception's text shows below the message.
    ''' The result is the DialogResult of the button pressed.
    ''' </summary>
    Public Class frmFwkMessageInfo
        Inherits Form

        ''' <summary>
        ''' Never Nothing, because a null message is stored as an empty string; MessageText and the
        ''' Replace calls in the big layout rely on that.
        ''' </summary>
        Private ReadOnly m_Message As String

        ''' <summary>
        ''' Forwards with big False, so the message goes into a wrapping label rather than a
        ''' scrolling text box.
        ''' </summary>
        Public Sub New(ByVal title As String, ByVal message As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon,
                       Optional ByVal isDetail As Boolean = False, Optional ByVal defaultSecond As Boolean = False, Optional ByVal ex As Exception = Nothing)
            Me.New(title, message, buttons, icon, isDetail, defaultSecond, ex, False)
        End Sub

        ''' <summary>
        ''' For callers that pass an exception but no defaultSecond; the first button stays the
        ''' default.
        ''' </summary>
        Public Sub New(ByVal title As String, ByVal message As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon,
                       ByVal isDetail As Boolean, ByVal ex As Exception)
            Me.New(title, message, buttons, icon, isDetail, False, ex, False)
        End Sub

        ''' <summary>big: the message goes in a scrolling text box (long lists).</summary>
        Protected Sub New(ByVal title As String, ByVal message As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon,
                          ByVal isDetail As Boolean, ByVal defaultSecond As Boolean, ByVal ex As Exception, ByVal big As Boolean)
            ' Every constructor ends here; only frmFwkBigMessageInfo passes big True.
            m_Message = If(message, "")
            Me.Text = If(title, "")
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.ShowInTaskbar = False
            Me.StartPosition = FormStartPosition.CenterParent
            ' With GrowAndShrink the form sizes itself to its contents, so the 520-pixel limits on
            ' the message and detail controls also bound the form's width.
            Me.AutoSize = True
            Me.AutoSizeMode = AutoSizeMode.GrowAndShrink
            Me.Padding = New Padding(12)

            ' Column 0 holds the icon and column 1 holds the message in row 0 and the exception in
            ' row 1; with no icon, column 0 stays empty.
            Dim layout As New TableLayoutPanel With {.AutoSize = True, .ColumnCount = 2, .Dock = DockStyle.Fill}
            ' IconOf gives Nothing for None or any unmapped value, so no PictureBox is added.
            Dim iconImage As Icon = IconOf(icon)
            If iconImage IsNot Nothing Then
                layout.Controls.Add(New PictureBox With {.Image = iconImage.ToBitmap(), .Size = New Size(32, 32), .Margin = New Padding(0, 0, 12, 0)}, 0, 0)
            End If
            If big Then
                ' Turns CRLF into LF and then every LF into CRLF, so mixed endings all break lines
                ' in the multiline TextBox: "a\nb\r\nc" becomes "a\r\nb\r\nc".
                Dim box As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical, .Text = m_Message.Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf), .Size = New Size(520, 260), .Name = "txtMessage"}
                layout.Controls.Add(box, 1, 0)
            Else
                ' A MaximumSize height of 0 leaves the height free, so text wraps at 520 pixels
                ' and the label grows downwards.
                layout.Controls.Add(New Label With {.AutoSize = True, .MaximumSize = New Size(520, 0), .Text = m_Message, .Name = "lblMessage"}, 1, 0)
            End If
            ' Both conditions are needed; isDetail without an exception adds nothing. WordWrap is
            ' off so the lines of a stack trace stay whole and scroll sideways instead.
            If isDetail AndAlso ex IsNot Nothing Then
                Dim detail As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .WordWrap = False, .Text = ex.ToString(), .Size = New Size(520, 120), .Name = "txtDetail"}
                layout.Controls.Add(detail, 1, 1)
            End If

            ' RightToLeft places the first control added at the right edge.
            Dim buttonPanel As New FlowLayoutPanel With {.AutoSize = True, .FlowDirection = FlowDirection.RightToLeft, .WrapContents = False, .Dock = DockStyle.Bottom}
            Dim results As DialogResult() = ResultsOf(buttons)
            Dim created As New List(Of Button)
            For Each result As DialogResult In results
                Dim btn As New Button With {.Text = TextOf(result), .DialogResult = result, .AutoSize = True, .Name = "btn" & result.ToString()}
                created.Add(btn)
            Next
            ' Adding the buttons in reverse undoes RightToLeft, so they read left to right in
            ' ResultsOf order: Yes, No, Cancel for YesNoCancel.
            For i As Integer = created.Count - 1 To 0 Step -1
                buttonPanel.Controls.Add(created(i))
            Next
            Me.Controls.Add(layout)
            Me.Controls.Add(buttonPanel)
            ' Enter presses the first button, or the second when defaultSecond is set and there
            ' are at least two; YesNo with defaultSecond makes No the default. With a single
            ' button, defaultSecond is ignored.
            Me.AcceptButton = created(If(defaultSecond AndAlso created.Count > 1, 1, 0))
            ' Escape maps to the Cancel button when there is one (index 2 for YesNoCancel) and to
            ' the only button of a one-button box; YesNo and AbortRetryIgnore get no CancelButton.
            If results.Contains(DialogResult.Cancel) Then
                Me.CancelButton = created(Array.IndexOf(results, DialogResult.Cancel))
            ElseIf results.Length = 1 Then
                Me.CancelButton = created(0)
            End If
            ' Gives the default button the focus when the form opens.
            Me.ActiveControl = DirectCast(Me.AcceptButton, Control)
        End Sub

        ''' <summary>The message shown.</summary>
        Public ReadOnly Property MessageText As String
            Get
                ' The stored text, not the CRLF-normalised copy shown in the big layout.
                Return m_Message
            End Get
        End Property

        ''' <summary>
        ''' Error also covers Hand and Stop, Warning covers Exclamation, and Information covers
        ''' Asterisk, because those enum members share values.
        ''' </summary>
        Private Shared Function IconOf(ByVal icon As MessageBoxIcon) As Icon
            Select Case icon
                Case MessageBoxIcon.Error : Return SystemIcons.Error
                Case MessageBoxIcon.Warning : Return SystemIcons.Warning
                Case MessageBoxIcon.Question : Return SystemIcons.Question
                Case MessageBoxIcon.Information : Return SystemIcons.Information
            End Select
            Return Nothing
        End Function

        ''' <summary>
        ''' The array order is both the display order and the index base used for AcceptButton and
        ''' CancelButton; OK and any unlisted value give one OK button.
        ''' </summary>
        Private Shared Function ResultsOf(ByVal buttons As MessageBoxButtons) As DialogResult()
            Select Case buttons
                Case MessageBoxButtons.OKCancel : Return {DialogResult.OK, DialogResult.Cancel}
                Case MessageBoxButtons.YesNo : Return {DialogResult.Yes, DialogResult.No}
                Case MessageBoxButtons.YesNoCancel : Return {DialogResult.Yes, DialogResult.No, DialogResult.Cancel}
                Case MessageBoxButtons.RetryCancel : Return {DialogResult.Retry, DialogResult.Cancel}
                Case MessageBoxButtons.AbortRetryIgnore : Return {DialogResult.Abort, DialogResult.Retry, DialogResult.Ignore}
            End Select
            Return {DialogResult.OK}
        End Function

        ''' <summary>
        ''' "(&amp;Y)" and similar make the letter an Alt accelerator; Cancel has none and is
        ''' reached through Escape instead. Unlisted results, including OK, show "OK".
        ''' </summary>
        Private Shared Function TextOf(ByVal result As DialogResult) As String
            Select Case result
                Case DialogResult.Yes : Return "はい(&Y)"
                Case DialogResult.No : Return "いいえ(&N)"
                Case DialogResult.Cancel : Return "キャンセル"
                Case DialogResult.Retry : Return "再試行(&R)"
                Case DialogResult.Abort : Return "中止(&A)"
                Case DialogResult.Ignore : Return "無視(&I)"
            End Select
            Return "OK"
        End Function

    End Class

    ''' <summary>The message box for long messages (lists of clients, users ...): the text scrolls.</summary>
    Public Class frmFwkBigMessageInfo
        Inherits frmFwkMessageInfo

        ''' <summary>
        ''' Same arguments as the base's public constructor, but the message goes into a read-only
        ''' 520×260 text box with a vertical scroll bar.
        ''' </summary>
        Public Sub New(ByVal title As String, ByVal message As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon,
                       Optional ByVal isDetail As Boolean = False, Optional ByVal defaultSecond As Boolean = False, Optional ByVal ex As Exception = Nothing)
            MyBase.New(title, message, buttons, icon, isDetail, defaultSecond, ex, True)
        End Sub

    End Class

End Namespace

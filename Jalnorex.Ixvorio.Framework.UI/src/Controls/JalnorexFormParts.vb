Imports System.ComponentModel
Imports Jalnorex.Ixvorio.Framework.Data

Namespace UI

    ''' <summary>
    ''' The band at the top of a screen: screen title, business name and the chosen client
    ''' (number, name, fiscal year). RedrawByContextData fills the client part from UserContext.
    ''' </summary>
    Public Class JalnorexHeaderControl
        Inherits UserControl

        Private _formTitle As String = ""
        Private _gyomuName As String = ""
        Private _komonName As String = ""
        Private _komonNumber As String = ""
        Private _nendoFrom As String = ""
        Private _nendoTo As String = ""
        Private _isDisplayGyomuName As Boolean = True
        Private _isDisplayKomonInfo As Boolean = True
        Private _subSystemColor As Color = Color.SteelBlue
        Private _kubunColor As Color = Color.LightSteelBlue
        Private _columnColor As Color = Color.White
        Private _isDisplayBtnTodokede As Boolean
        ''' <summary>
        ''' The filing-forms button stays hidden until IsDisplayBtnTodokede is set; WithEvents lets
        ''' btnTodokede_Click handle its clicks.
        ''' </summary>
        Private WithEvents btnTodokede As New Button With {.Text = "届出フォーム", .Size = New Size(100, 28), .Visible = False}

        Public Sub New()
            ' ResizeRedraw repaints the whole band on every resize, because the client box and the
            ' bottom line are placed from the current width.
            Me.SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            Me.BackColor = Color.White
            Me.Size = New Size(800, 36)
            Me.Controls.Add(btnTodokede)
        End Sub

        ''' <summary>Keeps the filing-forms button at the right of the width the header has on screen, laid out after a scaling has moved it.</summary>
        Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
            MyBase.OnLayout(e)
            ' Puts the button 4 pixels from the right edge and 4 from the top. With a width of
            ' 800, its left edge is 800-100-4 = 696.
            btnTodokede.Location = New Point(Me.ClientSize.Width - btnTodokede.Width - 4, 4)
        End Sub

        ''' <summary>The context that RedrawByContextData reads; the form base sets it.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property UserContext As UserContextData

        Public Property FormTitle As String
            Get
                Return _formTitle
            End Get
            Set(ByVal value As String)
                ' Nothing becomes an empty string here and in the other text setters, so OnPaint
                ' can test Length without a null check.
                _formTitle = If(value, "")
                ' Each setter only repaints; the new value is drawn in the next OnPaint.
                Invalidate()
            End Set
        End Property

        Public Property GyomuName As String
            Get
                Return _gyomuName
            End Get
            Set(ByVal value As String)
                _gyomuName = If(value, "")
                Invalidate()
            End Set
        End Property

        Public Property IsDisplayGyomuName As Boolean
            Get
                Return _isDisplayGyomuName
            End Get
            Set(ByVal value As Boolean)
                _isDisplayGyomuName = value
                Invalidate()
            End Set
        End Property

        Public Property IsDisplayKomonInfo As Boolean
            Get
                Return _isDisplayKomonInfo
            End Get
            Set(ByVal value As Boolean)
                _isDisplayKomonInfo = value
                Invalidate()
            End Set
        End Property

        Public Property KomonName As String
            Get
                Return _komonName
            End Get
            Set(ByVal value As String)
                _komonName = If(value, "")
                Invalidate()
            End Set
        End Property

        Public Property KomonNumber As String
            Get
                Return _komonNumber
            End Get
            Set(ByVal value As String)
                _komonNumber = If(value, "")
                Invalidate()
            End Set
        End Property

        Public Property NendoFrom As String
            Get
                Return _nendoFrom
            End Get
            Set(ByVal value As String)
                _nendoFrom = If(value, "")
                Invalidate()
            End Set
        End Property

        Public Property NendoTo As String
            Get
                Return _nendoTo
            End Get
            Set(ByVal value As String)
                _nendoTo = If(value, "")
                Invalidate()
            End Set
        End Property

        Public Property SubSystemColor As Color
            Get
                Return _subSystemColor
            End Get
            Set(ByVal value As Color)
                _subSystemColor = value
                Invalidate()
            End Set
        End Property

        Public Property KubunColor As Color
            Get
                Return _kubunColor
            End Get
            Set(ByVal value As Color)
                _kubunColor = value
                Invalidate()
            End Set
        End Property

        Public Property ColumnColor As Color
            Get
                Return _columnColor
            End Get
            Set(ByVal value As Color)
                _columnColor = value
                Invalidate()
            End Set
        End Property

        Public Property KomonKubun As Short
        Public Property IsKanendo As Boolean
        Public Property KanendoImage As Image
        Public Property ActiveSubSystem As String
        Public Property EnableBtnChangeKomon As Boolean = True
        Public Property EnableBtnKomonInfo As Boolean = True

        ''' <summary>Shows the filing-forms button at the right, which opens frmCmmTodokedeRenkei over this header's form.</summary>
        Public Property IsDisplayBtnTodokede As Boolean
            Get
                Return _isDisplayBtnTodokede
            End Get
            Set(ByVal value As Boolean)
                _isDisplayBtnTodokede = value
                ' Showing or hiding the button also moves the client box in OnPaint, hence the
                ' repaint.
                btnTodokede.Visible = value
                Invalidate()
            End Set
        End Property

        Private Sub btnTodokede_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnTodokede.Click
            ' The form that holds this header is passed as the owner of the opened screen.
            FormController.Instance.Open("frmCmmTodokedeRenkei", FindForm(), Nothing)
        End Sub

        ''' <summary>Shows the client and fiscal year of UserContext.</summary>
        Public Sub RedrawByContextData()
            Dim ctx As UserContextData = Me.UserContext
            ' With no context or no client, the fields shown before are kept and only a repaint is
            ' requested.
            If ctx Is Nothing OrElse ctx.Komonsaki Is Nothing Then
                Invalidate()
                Return
            End If
            ' The fields are written directly rather than through their properties, so one
            ' Invalidate at the end replaces one per property.
            With ctx.Komonsaki
                _komonNumber = If(.KomonsakiID, "")
                _komonName = If(.Name, "")
                KomonKubun = CShort(.Kubun)
                _nendoFrom = FormatNendo(.FromJigyoNendo)
                _nendoTo = FormatNendo(.ToJigyoNendo)
            End With
            IsKanendo = ctx.IsKanendo
            Invalidate()
        End Sub

        Private Shared Function FormatNendo(ByVal value As Date) As String
            ' Date.MinValue stands for no date and becomes an empty string, so OnPaint then leaves
            ' the fiscal-year range out.
            If value = Date.MinValue Then Return ""
            Return value.ToString("yyyy/MM/dd")
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            Dim h As Integer = Me.ClientSize.Height
            ' A 6-pixel bar in the subsystem colour runs down the left edge.
            Using bar As New SolidBrush(_subSystemColor)
                g.FillRectangle(bar, 0, 0, 6, h)
            End Using
            Using titleFont As New Font(Me.Font.FontFamily, Me.Font.Size + 3, FontStyle.Bold)
                Dim x As Single = 12
                TextRenderer.DrawText(g, _formTitle, titleFont, New Point(CInt(x), 4), Me.ForeColor)
                ' The business name starts 12 pixels after the measured width of the bold title,
                ' so a longer title pushes it right.
                x += TextRenderer.MeasureText(_formTitle, titleFont).Width + 12
                If _isDisplayGyomuName AndAlso _gyomuName.Length > 0 Then
                    TextRenderer.DrawText(g, "[" & _gyomuName & "]", Me.Font, New Point(CInt(x), 8), Me.ForeColor)
                End If
            End Using
            ' The client box is drawn only when there is a client name or number. Once the start
            ' date is set, the range is shown even when its end is empty.
            If _isDisplayKomonInfo AndAlso (_komonName.Length > 0 OrElse _komonNumber.Length > 0) Then
                Dim info As String = _komonNumber & "  " & _komonName
                If _nendoFrom.Length > 0 Then info &= "  " & _nendoFrom & " ～ " & _nendoTo
                Dim size As Size = TextRenderer.MeasureText(info, Me.Font)
                ' The box's right edge is the button's left edge or the client width; it starts
                ' textwidth+16 before that and is textwidth+12 wide, so it ends 4 pixels short.
                ' With width 800, no button and text 200 wide, it spans 584 to 796.
                Dim box As New Rectangle(If(_isDisplayBtnTodokede, btnTodokede.Left, Me.ClientSize.Width) - size.Width - 16, 4, size.Width + 12, h - 8)
                Using back As New SolidBrush(_kubunColor)
                    g.FillRectangle(back, box)
                End Using
                TextRenderer.DrawText(g, info, Me.Font, box, Me.ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.HorizontalCenter)
            End If
            Using line As New Pen(_subSystemColor)
                ' The bottom line is drawn at height-1, the last pixel row inside the band.
                g.DrawLine(line, 0, h - 1, Me.ClientSize.Width, h - 1)
            End Using
        End Sub

    End Class

    ''' <summary>The status bar at the foot of a menu or screen.</summary>
    Public Class JalnorexStatusBar
        Inherits StatusStrip

        Private ReadOnly _loadPanel As New ToolStripStatusLabel()

        Public Sub New()
            ' Spring makes the one label take all the width of the strip, so long texts aren't cut
            ' short early.
            _loadPanel.Spring = True
            _loadPanel.TextAlign = ContentAlignment.MiddleLeft
            Me.Items.Add(_loadPanel)
            Me.SizingGrip = False
        End Sub

        ''' <summary>The text of the status panel.</summary>
        Public Property StatusPanelLoad As String
            Get
                Return _loadPanel.Text
            End Get
            Set(ByVal value As String)
                _loadPanel.Text = value
            End Set
        End Property

    End Class

    ''' <summary>A framed guide text shown on a screen.</summary>
    Public Class JalnorexFixGuide
        Inherits Panel

        Private _fixGuideString As String = ""
        Private _contentBackColor As Color = Color.Empty
        Private _contentBorderColor As Color = Color.Empty

        Public Sub New()
            Me.SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        End Sub

        Public Property FixGuideString As String
            Get
                Return _fixGuideString
            End Get
            Set(ByVal value As String)
                _fixGuideString = If(value, "")
                Invalidate()
            End Set
        End Property

        Public Property ContentBackColor As Color
            Get
                Return _contentBackColor
            End Get
            Set(ByVal value As Color)
                _contentBackColor = value
                Invalidate()
            End Set
        End Property

        Public Property ContentBorderColor As Color
            Get
                Return _contentBorderColor
            End Get
            Set(ByVal value As Color)
                _contentBorderColor = value
                Invalidate()
            End Set
        End Property

        Public Property UseConfirmArea As Boolean = True

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim box As Rectangle = Me.DisplayRectangle
            ' DrawRectangle draws one pixel past Width and Height, so shrinking by 1 keeps the
            ' right and bottom border inside the panel.
            box.Width -= 1
            box.Height -= 1
            ' An empty colour means no fill here and no border below; only the text is drawn then.
            If Not _contentBackColor.IsEmpty Then
                Using back As New SolidBrush(_contentBackColor)
                    e.Graphics.FillRectangle(back, box)
                End Using
            End If
            If Not _contentBorderColor.IsEmpty Then
                Using border As New Pen(_contentBorderColor)
                    e.Graphics.DrawRectangle(border, box)
                End Using
            End If
            ' The text is kept 4 pixels inside the frame on every side and wraps at words within
            ' it.
            box.Inflate(-4, -4)
            TextRenderer.DrawText(e.Graphics, _fixGuideString, Me.Font, box, Me.ForeColor, TextFormatFlags.WordBreak)
        End Sub

    End Class

    ''' <summary>Up to four help links (Q1-Q4) shown beside a menu.</summary>
    Public Class JalnorexQuickHelp
        Inherits UserControl

        ''' <summary>
        ''' An upper bound of 3 gives four links, indexes 0 to 3, for Q1 to Q4.
        ''' </summary>
        Private ReadOnly _links(3) As LinkLabel

        Public Sub New()
            For i As Integer = 0 To 3
                Dim link As New LinkLabel()
                link.AutoSize = True
                ' The links are stacked 20 pixels apart in one column, in Q1 to Q4 order.
                link.Location = New Point(4, 4 + i * 20)
                _links(i) = link
                Me.Controls.Add(link)
            Next
        End Sub

        Public Property Q1Text As String
            Get
                ' Each Q property reads and writes the link with index one less than its number.
                Return _links(0).Text
            End Get
            Set(ByVal value As String)
                _links(0).Text = value
            End Set
        End Property

        Public Property Q2Text As String
            Get
                Return _links(1).Text
            End Get
            Set(ByVal value As String)
                _links(1).Text = value
            End Set
        End Property

        Public Property Q3Text As String
            Get
                Return _links(2).Text
            End Get
            Set(ByVal value As String)
                _links(2).Text = value
            End Set
        End Property

        Public Property Q4Text As String
            Get
                Return _links(3).Text
            End Get
            Set(ByVal value As String)
                _links(3).Text = value
            End Set
        End Property

        Public Property Q1Enabled As Boolean
            Get
                Return _links(0).Enabled
            End Get
            Set(ByVal value As Boolean)
                _links(0).Enabled = value
            End Set
        End Property

        Public Property Q2Enabled As Boolean
            Get
                Return _links(1).Enabled
            End Get
            Set(ByVal value As Boolean)
                _links(1).Enabled = value
            End Set
        End Property

        Public Property Q3Enabled As Boolean
            Get
                Return _links(2).Enabled
            End Get
            Set(ByVal value As Boolean)
                _links(2).Enabled = value
            End Set
        End Property

        Public Property Q4Enabled As Boolean
            Get
                Return _links(3).Enabled
            End Get
            Set(ByVal value As Boolean)
                _links(3).Enabled = value
            End Set
        End Property

    End Class

End Namespace

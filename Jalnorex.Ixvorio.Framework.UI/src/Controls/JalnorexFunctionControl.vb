Imports System.ComponentModel

Namespace UI

    ''' <summary>
    ''' The row of function-key buttons at the foot of a screen (F1-F12, Shift+F1-F12).
    ''' A click on a button (with Shift held for the Shift keys) or the key pressed on the
    ''' form (through ProcessFunctionKey) raises the key's event when the key is enabled and has a
    ''' caption: a key without one is off, as its button is.
    ''' </summary>
    Public Class JalnorexFunctionControl
        Inherits UserControl

        ''' <summary>
        ''' Holds one key's settings, for either the plain layer or the Shift layer. Enabled starts
        ''' True, matching the DefaultValue(True) attributes below. KeyText starts as Nothing, so
        ''' every key starts off until a caption is set.
        ''' </summary>
        Private Class KeyState
            Public Enabled As Boolean = True
            Public KeyText As String
            Public ToolTipText As String
        End Class

        ''' <summary>A key button that leaves the focus where it is (on the field being edited).</summary>
        Private Class KeyButton
            Inherits Button

            ''' <summary>
            ''' Turning off the Selectable style keeps a mouse click from moving focus onto the
            ''' button. Turning off TabStop keeps the Tab key from landing on it.
            ''' </summary>
            Public Sub New()
                Me.SetStyle(ControlStyles.Selectable, False)
                Me.TabStop = False
            End Sub
        End Class

        ''' <summary>
        ''' Indexed as (layer, key). Layer 0 is plain and layer 1 is Shift; key 0-11 stands for
        ''' F1-F12. VB upper bounds are inclusive, so this holds 2 x 12 = 24 states. Both layers of
        ''' a key number share the one button in _buttons.
        ''' </summary>
        Private ReadOnly _keys(1, 11) As KeyState
        ''' <summary>
        ''' One button per key number. Button i shows either the F(i+1) caption or the SF(i+1)
        ''' caption, as chosen by RefreshButton.
        ''' </summary>
        Private ReadOnly _buttons(11) As Button
        ''' <summary>
        ''' A single ToolTip instance serves all twelve buttons. SetToolTip keys each text by its
        ''' button.
        ''' </summary>
        Private ReadOnly _toolTip As New ToolTip()

        ''' <summary>
        ''' These events carry no arguments and are raised only from PressKey, after its
        ''' enabled-and-caption check passes.
        ''' </summary>
        Public Event F1KeyDown()
        Public Event F2KeyDown()
        Public Event F3KeyDown()
        Public Event F4KeyDown()
        Public Event F5KeyDown()
        Public Event F6KeyDown()
        Public Event F7KeyDown()
        Public Event F8KeyDown()
        Public Event F9KeyDown()
        Public Event F10KeyDown()
        Public Event F11KeyDown()
        Public Event F12KeyDown()
        ''' <summary>
        ''' The Shift-layer events, reached in PressKey through the flattened indices 12-23.
        ''' </summary>
        Public Event SF1KeyDown()
        Public Event SF2KeyDown()
        Public Event SF3KeyDown()
        Public Event SF4KeyDown()
        Public Event SF5KeyDown()
        Public Event SF6KeyDown()
        Public Event SF7KeyDown()
        Public Event SF8KeyDown()
        Public Event SF9KeyDown()
        Public Event SF10KeyDown()
        Public Event SF11KeyDown()
        Public Event SF12KeyDown()

        ''' <summary>
        ''' All 24 states are created before any button exists, because RefreshButton reads both
        ''' layers for each index as soon as its button is added.
        ''' </summary>
        Public Sub New()
            For s As Integer = 0 To 1
                For i As Integer = 0 To 11
                    _keys(s, i) = New KeyState()
                Next
            Next
            For i As Integer = 0 To 11
                Dim btn As New KeyButton()
                ' The Tag holds the key number 0-11. Button_Click reads it back with CInt to know
                ' which column to press.
                btn.Tag = i
                ' All buttons share one handler, which tells them apart by Tag and chooses the
                ' layer from the Shift key.
                AddHandler btn.Click, AddressOf Button_Click
                _buttons(i) = btn
                Me.Controls.Add(btn)
                ' Runs after _buttons(i) is assigned, since RefreshButton returns early for a
                ' missing button. With every KeyText still Nothing, each button starts disabled
                ' with the caption "F(i+1)" over an empty second line.
                RefreshButton(i)
            Next
            ' This only sets a starting size. OnLayout derives each button's bounds from whatever
            ' ClientSize the control ends up with.
            Me.Size = New Size(800, 40)
        End Sub

        ''' <summary>
        ''' Called by the form's key handling: raises the event of F1-F12 or Shift+F1-F12
        ''' when that key is enabled and has a caption. Returns True when the key was taken.
        ''' </summary>
        Public Function ProcessFunctionKey(ByVal keyData As Keys) As Boolean
            ' Splits the key code from the modifier bits. For Shift+F3, code is Keys.F3 and
            ' modifiers is Keys.Shift.
            Dim code As Keys = keyData And Keys.KeyCode
            Dim modifiers As Keys = keyData And Keys.Modifiers
            ' Relies on Keys.F1 through Keys.F12 being consecutive values, so that code - Keys.F1
            ' below falls in 0-11.
            If code < Keys.F1 OrElse code > Keys.F12 Then Return False
            ' Any Ctrl or Alt combination, including one with Shift as well, returns False without
            ' touching the keys, so the caller can handle it elsewhere.
            If modifiers <> Keys.None AndAlso modifiers <> Keys.Shift Then Return False
            ' For Shift+F3 this gives layer 1 and index Keys.F3 - Keys.F1 = 2, which becomes
            ' PressKey(1, 2) and raises SF3KeyDown.
            Return PressKey(If(modifiers = Keys.Shift, 1, 0), CInt(code - Keys.F1))
        End Function

        ''' <summary>
        ''' The shared path for both form keys and button clicks. It refuses (returns False) when
        ''' the whole control is disabled, when the key's own Enabled is False, or when its caption
        ''' is Nothing or empty. Otherwise it raises exactly one event and returns True.
        ''' </summary>
        Private Function PressKey(ByVal shift As Integer, ByVal index As Integer) As Boolean
            If Not Me.Enabled OrElse Not _keys(shift, index).Enabled OrElse String.IsNullOrEmpty(_keys(shift, index).KeyText) Then Return False
            ' Flattens (layer, key) into 0-23. For example, (1, 2) gives 1 * 12 + 2 = 14, which is
            ' SF3. (0, 11) gives 11, which is F12.
            Select Case shift * 12 + index
                Case 0 : RaiseEvent F1KeyDown()
                Case 1 : RaiseEvent F2KeyDown()
                Case 2 : RaiseEvent F3KeyDown()
                Case 3 : RaiseEvent F4KeyDown()
                Case 4 : RaiseEvent F5KeyDown()
                Case 5 : RaiseEvent F6KeyDown()
                Case 6 : RaiseEvent F7KeyDown()
                Case 7 : RaiseEvent F8KeyDown()
                Case 8 : RaiseEvent F9KeyDown()
                Case 9 : RaiseEvent F10KeyDown()
                Case 10 : RaiseEvent F11KeyDown()
                Case 11 : RaiseEvent F12KeyDown()
                Case 12 : RaiseEvent SF1KeyDown()
                Case 13 : RaiseEvent SF2KeyDown()
                Case 14 : RaiseEvent SF3KeyDown()
                Case 15 : RaiseEvent SF4KeyDown()
                Case 16 : RaiseEvent SF5KeyDown()
                Case 17 : RaiseEvent SF6KeyDown()
                Case 18 : RaiseEvent SF7KeyDown()
                Case 19 : RaiseEvent SF8KeyDown()
                Case 20 : RaiseEvent SF9KeyDown()
                Case 21 : RaiseEvent SF10KeyDown()
                Case 22 : RaiseEvent SF11KeyDown()
                Case 23 : RaiseEvent SF12KeyDown()
            End Select
            ' Returns True whenever the checks passed, even if no handler is attached to the
            ' event, so the caller treats the key as taken either way.
            Return True
        End Function

        ''' <summary>
        ''' The Boolean from PressKey is ignored here. A click on a usable button whose chosen layer
        ''' has no caption simply does nothing.
        ''' </summary>
        Private Sub Button_Click(ByVal sender As Object, ByVal e As EventArgs)
            ' Reads the live modifier state at the moment of the click. Suppose a button shows
            ' only an SF caption because its plain caption is empty. Clicking it without Shift
            ' reaches layer 0, where PressKey returns False.
            Dim shift As Integer = If((Control.ModifierKeys And Keys.Shift) = Keys.Shift, 1, 0)
            PressKey(shift, CInt(DirectCast(sender, Button).Tag))
        End Sub

        ''' <summary>
        ''' Recomputes a button's caption, enabled state and tooltip from both layers of one key
        ''' number. Every property setter and the constructor call it, so the button never lags
        ''' behind the stored state.
        ''' </summary>
        Private Sub RefreshButton(ByVal index As Integer)
            Dim btn As Button = _buttons(index)
            ' During construction, this guards against a state change reaching a button that does
            ' not exist yet.
            If btn Is Nothing Then Return
            Dim state As KeyState = _keys(0, index)
            Dim shiftState As KeyState = _keys(1, index)
            ' The same Enabled-plus-caption rule that PressKey applies, computed for each layer.
            ' It does not look at the control's own Enabled.
            Dim usable As Boolean = state.Enabled AndAlso Not String.IsNullOrEmpty(state.KeyText)
            Dim shiftUsable As Boolean = shiftState.Enabled AndAlso Not String.IsNullOrEmpty(shiftState.KeyText)
            ' The SF label is shown only when the plain caption is empty and the Shift caption is
            ' not. If F5KeyText is "" and SF5KeyText is "Save", button 4 reads "SF5" over "Save".
            ' If both are set, the plain caption wins and the Shift caption is not shown.
            If String.IsNullOrEmpty(state.KeyText) AndAlso Not String.IsNullOrEmpty(shiftState.KeyText) Then
                btn.Text = "SF" & (index + 1).ToString() & vbCrLf & shiftState.KeyText
            Else
                btn.Text = "F" & (index + 1).ToString() & vbCrLf & state.KeyText
            End If
            ' The button stays clickable if either layer could fire. It is disabled only when
            ' neither could. A disabled button does not stop ProcessFunctionKey from firing, since
            ' that path checks only the stored state.
            btn.Enabled = usable OrElse shiftUsable
            ' The tooltip comes from the plain layer only. Nothing is passed on as an empty
            ' string.
            _toolTip.SetToolTip(btn, If(state.ToolTipText, ""))
        End Sub

        Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
            MyBase.OnLayout(e)
            ' Three groups of four keys with a small gap between the groups.
            Dim gap As Integer = 8
            ' Four gaps are taken out before sharing the width among 12 buttons. At a client width
            ' of 800 this gives (800 - 32) \ 12 = 64 per slot. Math.Max keeps the width at least 1
            ' on a very narrow control.
            Dim width As Integer = Math.Max(1, (Me.ClientSize.Width - gap * 4) \ 12)
            For i As Integer = 0 To 11
                Dim btn As Button = _buttons(i)
                If btn Is Nothing Then Continue For
                ' x = gap + i * width + (i \ 4) * gap adds one extra gap at the start of each
                ' group of four. At width 64, F4 (i = 3) starts at 200 and ends at 262. F5 (i = 4)
                ' starts at 8 + 256 + 8 = 272. F12 (i = 11) starts at 728 and ends at 790. Each
                ' button is 2 pixels narrower than its slot, and sits 2 pixels from the top and
                ' bottom.
                btn.SetBounds(gap + i * width + (i \ 4) * gap, 2, width - 2, Math.Max(1, Me.ClientSize.Height - 4))
            Next
        End Sub

        ''' <summary>
        ''' The designer leaves this property out of generated code while it is True, which matches
        ''' KeyState's initial value.
        ''' </summary>
        <DefaultValue(True)>
        Public Property F1Enabled() As Boolean
            Get
                Return _keys(0, 0).Enabled
            End Get
            Set(ByVal value As Boolean)
                _keys(0, 0).Enabled = value
                RefreshButton(0)
            End Set
        End Property

        ''' <summary>
        ''' Setting Nothing or "" turns F1 off for both the keyboard and the button. It can also let
        ''' an SF1 caption take over the button's label.
        ''' </summary>
        Public Property F1KeyText() As String
            Get
                Return _keys(0, 0).KeyText
            End Get
            Set(ByVal value As String)
                _keys(0, 0).KeyText = value
                RefreshButton(0)
            End Set
        End Property

        ''' <summary>
        ''' Only plain-layer tooltips exist as properties. This text is the one shown for button 0,
        ''' whichever layer's caption the button displays.
        ''' </summary>
        Public Property F1ToolTipText() As String
            Get
                Return _keys(0, 0).ToolTipText
            End Get
            Set(ByVal value As String)
                _keys(0, 0).ToolTipText = value
                RefreshButton(0)
            End Set
        End Property

        ''' <summary>
        ''' Writes column 1 of the plain layer and refreshes button 1. While F2 is disabled, the
        ''' button stays enabled if SF2 is still usable.
        ''' </summary>
        <DefaultValue(True)>
        Public Property F2Enabled() As Boolean
            Get
                Return _keys(0, 1).Enabled
            End Get
            Set(ByVal value As Boolean)
                _keys(0, 1).Enabled = value
                RefreshButton(1)
            End Set
        End Property

        Public Property F2KeyText() As String
            Get
                Return _keys(0, 1).KeyText
            End Get
            Set(ByVal value As String)
                _keys(0, 1).KeyText = value
                RefreshButton(1)
            End Set
        End Property

        Public Property F2ToolTipText() As String
            Get
                Return _keys(0, 1).ToolTipText
            End Get
            Set(ByVal value As String)
                _keys(0, 1).ToolTipText = value
                RefreshButton(1)
            End Set
        End Property

        <DefaultValue(True)>
        Public Property F3Enabled() As Boolean
            Get
                Return _keys(0, 2).Enabled
            End Get
            Set(ByVal value As Boolean)
                _keys(0, 2).Enabled = value
                RefreshButton(2)
            End Set
        End Property

        ''' <summary>
        ''' Changing this caption can flip button 2 between its F3 and SF3 labels, because
        ''' RefreshButton picks the label by which caption is empty.
        ''' </summary>
        Public Property F3KeyText() As String
            Get
                Return _keys(0, 2).KeyText
            End Get
            Set(ByVal value As String)
                _keys(0, 2).KeyText = value
                RefreshButton(2)
            End Set
        End Property

        Public Property F3ToolTipText() As String
            Get
                Return _keys(0, 2).ToolTipText
            End Get
            Set(ByVal value As String)
                _keys(0, 2).ToolTipText = value
                RefreshButton(2)
            End Set
        End Property

        ''' <summary>
        ''' F4 is the last key of the first group. Its button ends at slot 3 before the group gap.
        ''' </summary>
        <DefaultValue(True)>
        Public Property F4Enabled() As Boolean
            Get
                Return _keys(0, 3).Enabled
            End Get
            Set(ByVal value As Boolean)
                _keys(0, 3).Enabled = value
                RefreshButton(3)
            End Set
        End Property

        Public Property F4KeyText() As String
            Get
                Return _keys(0, 3).KeyText
            End Get
            Set(ByVal value As String)
                _keys(0, 3).KeyText = value
                RefreshButton(3)
            End Set
        End Property

        Public Property F4ToolTipText() As String
            Get
                Return _keys(0, 3).ToolTipText
            End Get
            Set(ByVal value As String)
                _keys(0, 3).ToolTipText = value
                RefreshButton(3)
            End Set
        End Property

        ''' <summary>
        ''' F5 opens the second group. Its x position includes one extra gap, because 4 \ 4 = 1.
        ''' </summary>
        <DefaultValue(True)>
        Public Property F5Enabled() As Boolean
            Get
                Return _keys(0, 4).Enabled
            End Get
            Set(ByVal value As Boolean)
                _keys(0, 4).Enabled = value
                RefreshButton(4)
            End Set
        End Property

        Public Property F5KeyText() As String
            Get
                Return _keys(0, 4).KeyText
            End Get
            Set(ByVal value As String)
                _keys(0, 4).KeyText = value
                RefreshButton(4)
            End Set
        End Property

        Public Property F5ToolTipText() As String
            Get
                Return _keys(0, 4).ToolTipText
            End Get
            Set(ByVal value As String)
                _keys(0, 4).ToolTipText = value
                RefreshButton(4)
            End Set
        End Property

        <DefaultValue(True)>
        Public Property F6Enabled() As Boolean
            Get
                Return _keys(0, 5).Enabled
            End Get
            Set(ByVal value As Boolean)
                _keys(0, 5).Enabled = value
                RefreshButton(5)
            End Set
        End Property

        ''' <summary>
        ''' The caption set here becomes the second line of button 5's text, under "F6".
        ''' </summary>
        Public Property F6KeyText() As String
            Get
                Return _keys(0, 5).KeyText
            End Get
            Set(ByVal value As String)
                _keys(0, 5).KeyText = value
                RefreshButton(5)
            End Set
        End Property

        Public Property F6ToolTipText() As String
            Get
                Return _keys(0, 5).ToolTipText
            End Get
            Set(ByVal value As String)
                _keys(0, 5).ToolTipText = value
                RefreshButton(5)
            End Set
        End Property

        <DefaultValue(True)>
        Public Property F7Enabled() As Boolean
            Get
                Return _keys(0, 6).Enabled
            End Get
            Set(ByVal value As Boolean)
                _keys(0, 6).Enabled = value
                RefreshButton(6)
            End Set
        End Property

        Public Property F7KeyText() As String
            Get
                Return _keys(0, 6).KeyText
            End Get
            Set(ByVal value As String)
                _keys(0, 6).KeyText = value
                RefreshButton(6)
            End Set
        End Property

        Public Property F7ToolTipText() As String
            Get
                Return _keys(0, 6).ToolTipText
            End Get
            Set(ByVal value As String)
                _keys(0, 6).ToolTipText = value
                RefreshButton(6)
            End Set
        End Property

        ''' <summary>
        ''' Column 7 of the plain layer. Pressing F8 on the form is refused while this is False,
        ''' even if the button is enabled through SF8.
        ''' </summary>
        <DefaultValue(True)>
        Public Property F8Enabled() As Boolean
            Get
                Return _keys(0, 7).Enabled
            End Get
            Set(ByVal value As Boolean)
                _keys(0, 7).Enabled = value
                RefreshButton(7)
            End Set
        End Property

        Public Property F8KeyText() As String
            Get
                Return _keys(0, 7).KeyText
            End Get
            Set(ByVal value As String)
                _keys(0, 7).KeyText = value
                RefreshButton(7)
            End Set
        End Property

        Public Property F8ToolTipText() As String
            Get
                Return _keys(0, 7).ToolTipText
            End Get
            Set(ByVal value As String)
                _keys(0, 7).ToolTipText = value
                RefreshButton(7)
            End Set
        End Property

        ''' <summary>
        ''' F9 opens the third group. Its x includes two extra gaps, because 8 \ 4 = 2.
        ''' </summary>
        <DefaultValue(True)>
        Public Property F9Enabled() As Boolean
            Get
                Return _keys(0, 8).Enabled
            End Get
            Set(ByVal value As Boolean)
                _keys(0, 8).Enabled = value
                RefreshButton(8)
            End Set
        End Property

        Public Property F9KeyText() As String
            Get
                Return _keys(0, 8).KeyText
            End Get
            Set(ByVal value As String)
                _keys(0, 8).KeyText = value
                RefreshButton(8)
            End Set
        End Property

        Public Property F9ToolTipText() As String
            Get
                Return _keys(0, 8).ToolTipText
            End Get
            Set(ByVal value As String)
                _keys(0, 8).ToolTipText = value
                RefreshButton(8)
            End Set
        End Property

        <DefaultValue(True)>
        Public Property F10Enabled() As Boolean
            Get
                Return _keys(0, 9).Enabled
            End Get
            Set(ByVal value As Boolean)
                _keys(0, 9).Enabled = value
                RefreshButton(9)
            End Set
        End Property

        ''' <summary>
        ''' Per PressKey, F10 with an empty caption returns False from ProcessFunctionKey, so the
        ''' form's own handling still sees the key.
        ''' </summary>
        Public Property F10KeyText() As String
            Get
                Return _keys(0, 9).KeyText
            End Get
            Set(ByVal value As String)
                _keys(0, 9).KeyText = value
                RefreshButton(9)
            End Set
        End Property

        Public Property F10ToolTipText() As String
            Get
                Return _keys(0, 9).ToolTipText
            End Get
            Set(ByVal value As String)
                _keys(0, 9).ToolTipText = value
                RefreshButton(9)
            End Set
        End Property

        <DefaultValue(True)>
        Public Property F11Enabled() As Boolean
            Get
                Return _keys(0, 10).Enabled
            End Get
            Set(ByVal value As Boolean)
                _keys(0, 10).Enabled = value
                RefreshButton(10)
            End Set
        End Property

        Public Property F11KeyText() As String
            Get
                Return _keys(0, 10).KeyText
            End Get
            Set(ByVal value As String)
                _keys(0, 10).KeyText = value
                RefreshButton(10)
            End Set
        End Property

        Public Property F11ToolTipText() As String
            Get
                Return _keys(0, 10).ToolTipText
            End Get
            Set(ByVal value As String)
                _keys(0, 10).ToolTipText = value
                RefreshButton(10)
            End Set
        End Property

        ''' <summary>
        ''' F12 is index 11, the last plain-layer entry and the last case (11) before the Shift
        ''' cases in PressKey.
        ''' </summary>
        <DefaultValue(True)>
        Public Property F12Enabled() As Boolean
            Get
                Return _keys(0, 11).Enabled
            End Get
            Set(ByVal value As Boolean)
                _keys(0, 11).Enabled = value
                RefreshButton(11)
            End Set
        End Property

        Public Property F12KeyText() As String
            Get
                Return _keys(0, 11).KeyText
            End Get
            Set(ByVal value As String)
                _keys(0, 11).KeyText = value
                RefreshButton(11)
            End Set
        End Property

        ''' <summary>
        ''' Sets the tooltip for button 11, which is also the tooltip shown while that button
        ''' carries an SF12 label.
        ''' </summary>
        Public Property F12ToolTipText() As String
            Get
                Return _keys(0, 11).ToolTipText
            End Get
            Set(ByVal value As String)
                _keys(0, 11).ToolTipText = value
                RefreshButton(11)
            End Set
        End Property

        ''' <summary>
        ''' Writes the Shift layer (row 1) but refreshes button 0, which SF1 shares with F1.
        ''' </summary>
        <DefaultValue(True)>
        Public Property SF1Enabled() As Boolean
            Get
                Return _keys(1, 0).Enabled
            End Get
            Set(ByVal value As Boolean)
                _keys(1, 0).Enabled = value
                RefreshButton(0)
            End Set
        End Property

        ''' <summary>
        ''' Shown on button 0 only while F1KeyText is empty. It fires from Shift+F1, or from a
        ''' Shift-held click on that button.
        ''' </summary>
        Public Property SF1KeyText() As String
            Get
                Return _keys(1, 0).KeyText
            End Get
            Set(ByVal value As String)
                _keys(1, 0).KeyText = value
                RefreshButton(0)
            End Set
        End Property

        <DefaultValue(True)>
        Public Property SF2Enabled() As Boolean
            Get
                Return _keys(1, 1).Enabled
            End Get
            Set(ByVal value As Boolean)
                _keys(1, 1).Enabled = value
                RefreshButton(1)
            End Set
        End Property

        ''' <summary>
        ''' Setting this to Nothing or "" turns off SF2. Button 1 stays enabled only if F2 is
        ''' usable.
        ''' </summary>
        Public Property SF2KeyText() As String
            Get
                Return _keys(1, 1).KeyText
            End Get
            Set(ByVal value As String)
                _keys(1, 1).KeyText = value
                RefreshButton(1)
            End Set
        End Property

        <DefaultValue(True)>
        Public Property SF3Enabled() As Boolean
            Get
                Return _keys(1, 2).Enabled
            End Get
            Set(ByVal value As Boolean)
                _keys(1, 2).Enabled = value
                RefreshButton(2)
            End Set
        End Property

        Public Property SF3KeyText() As String
            Get
                Return _keys(1, 2).KeyText
            End Get
            Set(ByVal value As String)
                _keys(1, 2).KeyText = value
                RefreshButton(2)
            End Set
        End Property

        <DefaultValue(True)>
        Public Property SF4Enabled() As Boolean
            Get
                Return _keys(1, 3).Enabled
            End Get
            Set(ByVal value As Boolean)
                _keys(1, 3).Enabled = value
                RefreshButton(3)
            End Set
        End Property

        Public Property SF4KeyText() As String
            Get
                Return _keys(1, 3).KeyText
            End Get
            Set(ByVal value As String)
                _keys(1, 3).KeyText = value
                RefreshButton(3)
            End Set
        End Property

        <DefaultValue(True)>
        Public Property SF5Enabled() As Boolean
            Get
                Return _keys(1, 4).Enabled
            End Get
            Set(ByVal value As Boolean)
                _keys(1, 4).Enabled = value
                RefreshButton(4)
            End Set
        End Property

        ''' <summary>
        ''' SF5 flattens to 1 * 12 + 4 = 16 in PressKey's Select Case.
        ''' </summary>
        Public Property SF5KeyText() As String
            Get
                Return _keys(1, 4).KeyText
            End Get
            Set(ByVal value As String)
                _keys(1, 4).KeyText = value
                RefreshButton(4)
            End Set
        End Property

        <DefaultValue(True)>
        Public Property SF6Enabled() As Boolean
            Get
                Return _keys(1, 5).Enabled
            End Get
            Set(ByVal value As Boolean)
                _keys(1, 5).Enabled = value
                RefreshButton(5)
            End Set
        End Property

        Public Property SF6KeyText() As String
            Get
                Return _keys(1, 5).KeyText
            End Get
            Set(ByVal value As String)
                _keys(1, 5).KeyText = value
                RefreshButton(5)
            End Set
        End Property

        <DefaultValue(True)>
        Public Property SF7Enabled() As Boolean
            Get
                Return _keys(1, 6).Enabled
            End Get
            Set(ByVal value As Boolean)
                _keys(1, 6).Enabled = value
                RefreshButton(6)
            End Set
        End Property

        Public Property SF7KeyText() As String
            Get
                Return _keys(1, 6).KeyText
            End Get
            Set(ByVal value As String)
                _keys(1, 6).KeyText = value
                RefreshButton(6)
            End Set
        End Property

        <DefaultValue(True)>
        Public Property SF8Enabled() As Boolean
            Get
                Return _keys(1, 7).Enabled
            End Get
            Set(ByVal value As Boolean)
                _keys(1, 7).Enabled = value
                RefreshButton(7)
            End Set
        End Property

        ''' <summary>
        ''' A caption here is never displayed while F8KeyText is set, though Shift+F8 still fires
        ''' when this caption is non-empty and SF8 is enabled.
        ''' </summary>
        Public Property SF8KeyText() As String
            Get
                Return _keys(1, 7).KeyText
            End Get
            Set(ByVal value As String)
                _keys(1, 7).KeyText = value
                RefreshButton(7)
            End Set
        End Property

        <DefaultValue(True)>
        Public Property SF9Enabled() As Boolean
            Get
                Return _keys(1, 8).Enabled
            End Get
            Set(ByVal value As Boolean)
                _keys(1, 8).Enabled = value
                RefreshButton(8)
            End Set
        End Property

        Public Property SF9KeyText() As String
            Get
                Return _keys(1, 8).KeyText
            End Get
            Set(ByVal value As String)
                _keys(1, 8).KeyText = value
                RefreshButton(8)
            End Set
        End Property

        <DefaultValue(True)>
        Public Property SF10Enabled() As Boolean
            Get
                Return _keys(1, 9).Enabled
            End Get
            Set(ByVal value As Boolean)
                _keys(1, 9).Enabled = value
                RefreshButton(9)
            End Set
        End Property

        Public Property SF10KeyText() As String
            Get
                Return _keys(1, 9).KeyText
            End Get
            Set(ByVal value As String)
                _keys(1, 9).KeyText = value
                RefreshButton(9)
            End Set
        End Property

        ''' <summary>
        ''' Row 1, column 10. SF11 raises case 22 in PressKey.
        ''' </summary>
        <DefaultValue(True)>
        Public Property SF11Enabled() As Boolean
            Get
                Return _keys(1, 10).Enabled
            End Get
            Set(ByVal value As Boolean)
                _keys(1, 10).Enabled = value
                RefreshButton(10)
            End Set
        End Property

        Public Property SF11KeyText() As String
            Get
                Return _keys(1, 10).KeyText
            End Get
            Set(ByVal value As String)
                _keys(1, 10).KeyText = value
                RefreshButton(10)
            End Set
        End Property

        <DefaultValue(True)>
        Public Property SF12Enabled() As Boolean
            Get
                Return _keys(1, 11).Enabled
            End Get
            Set(ByVal value As Boolean)
                _keys(1, 11).Enabled = value
                RefreshButton(11)
            End Set
        End Property

        ''' <summary>
        ''' The last state, (1, 11), flattens to 23, the highest case in PressKey. It refreshes
        ''' button 11, the rightmost one, which is shared with F12.
        ''' </summary>
        Public Property SF12KeyText() As String
            Get
                Return _keys(1, 11).KeyText
            End Get
            Set(ByVal value As String)
                _keys(1, 11).KeyText = value
                RefreshButton(11)
            End Set
        End Property
    End Class

End Namespace

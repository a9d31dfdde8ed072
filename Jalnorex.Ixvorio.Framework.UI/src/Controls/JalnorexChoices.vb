Imports System.ComponentModel
Imports Infragistics.Win

Namespace UI

    ''' <summary>The framework's radio button.</summary>
    Public Class JalnorexRadioButton
        Inherits RadioButton
    End Class

    ''' <summary>The framework's check box: a CheckBox that takes its colours from an Appearance.</summary>
    Public Class JalnorexCheckEditor
        Inherits CheckBox
        Implements ISupportInitialize

        ''' <summary>
        ''' Holds the Appearance whose Changed event this box listens to; it stays Nothing until the
        ''' getter or setter of Appearance first runs.
        ''' </summary>
        Private _appearance As Appearance

        Public Shadows Property Appearance As Appearance
            Get
                ' Creates the Appearance through the setter rather than the field, so the new
                ' object also gets the Changed handler and is applied at once.
                If _appearance Is Nothing Then Me.Appearance = New Appearance()
                Return _appearance
            End Get
            Set(ByVal value As Appearance)
                ' Attach unhooks the handler from the old Appearance before hooking the new one,
                ' so a replaced Appearance can no longer repaint this box.
                _appearance = AppearanceHelper.Attach(_appearance, value, AddressOf Appearance_Changed)
                ShowAppearance()
            End Set
        End Property

        ''' <summary>The back colour where the Appearance sets none.</summary>
        Public Property BackColorInternal As Color
            Get
                ' Gives the control's own BackColor, so the getter can differ from the value just
                ' set when the Appearance applies a back colour of its own.
                Return Me.BackColor
            End Get
            Set(ByVal value As Color)
                ' An empty colour is ignored; the Appearance is then applied again, so its colours
                ' win over the one just set.
                If Not value.IsEmpty Then Me.BackColor = value
                ShowAppearance()
            End Set
        End Property

        Private Sub Appearance_Changed(ByVal sender As Object, ByVal e As EventArgs)
            ShowAppearance()
        End Sub

        ''' <summary>
        ''' Every change (a new Appearance, a change inside it, a new back colour) ends here and
        ''' applies the whole Appearance again.
        ''' </summary>
        Private Sub ShowAppearance()
            If _appearance IsNot Nothing Then _appearance.ApplyTo(Me)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

    End Class

    ''' <summary>
    ''' A set of option buttons built from ValueListItems: CheckedIndex is the chosen item
    ''' (-1 for none), Value its DataValue. ValueChanged follows every change of the choice.
    ''' </summary>
    Public Class JalnorexOptionSet
        Inherits UserControl
        Implements ISupportInitialize

        Public Event ValueChanged As EventHandler

        Private ReadOnly _items As New ValueListItemsCollection()
        ''' <summary>
        ''' One RadioButton per item, in item order; each button's Tag holds its index, which
        ''' Button_CheckedChanged reads back.
        ''' </summary>
        Private ReadOnly _buttons As New List(Of RadioButton)
        ''' <summary>
        ''' -1 means no item is chosen; CheckedItem and Value then give Nothing.
        ''' </summary>
        Private _checkedIndex As Integer = -1
        Private _itemOrigin As Point = Point.Empty
        Private _itemSpacingHorizontal As Integer
        Private _itemSpacingVertical As Integer
        ''' <summary>
        ''' True while CheckedIndex sets the buttons itself, so their CheckedChanged events don't
        ''' set CheckedIndex again.
        ''' </summary>
        Private _updating As Boolean

        Public Sub New()
            ' Any change to the items rebuilds every button, so the buttons always match the item
            ' list one for one.
            AddHandler _items.Changed, AddressOf Items_Changed
        End Sub

        Public ReadOnly Property Items As ValueListItemsCollection
            Get
                Return _items
            End Get
        End Property

        Public Property CheckedIndex As Integer
            Get
                Return _checkedIndex
            End Get
            Set(ByVal value As Integer)
                ' Out-of-range values become -1 rather than an error: with 3 items, 5 or -2 both
                ' clear the choice.
                If value < -1 OrElse value >= _items.Count Then value = -1
                ' Setting the current index again raises no ValueChanged.
                If value = _checkedIndex Then Return
                _checkedIndex = value
                _updating = True
                For i As Integer = 0 To _buttons.Count - 1
                    _buttons(i).Checked = (i = value)
                Next
                _updating = False
                ' ValueChanged is raised once per change, after all buttons show the new state.
                OnValueChanged(EventArgs.Empty)
            End Set
        End Property

        Public ReadOnly Property CheckedItem As ValueListItem
            Get
                If _checkedIndex < 0 Then Return Nothing
                Return _items(_checkedIndex)
            End Get
        End Property

        Public Property Value As Object
            Get
                Dim item As ValueListItem = CheckedItem
                Return If(item Is Nothing, Nothing, item.DataValue)
            End Get
            Set(ByVal value As Object)
                ' An item matches when its DataValue equals the value or has the same text, so
                ' DataValue 1 matches "1". The first match wins, and no match clears the choice.
                For i As Integer = 0 To _items.Count - 1
                    If Object.Equals(_items(i).DataValue, value) OrElse
                       (value IsNot Nothing AndAlso _items(i).DataValue IsNot Nothing AndAlso _items(i).DataValue.ToString() = value.ToString()) Then
                        CheckedIndex = i
                        Return
                    End If
                Next
                CheckedIndex = -1
            End Set
        End Property

        Public WriteOnly Property FocusedIndex As Integer
            Set(ByVal value As Integer)
                ' An index with no button is ignored.
                If value >= 0 AndAlso value < _buttons.Count Then _buttons(value).Focus()
            End Set
        End Property

        Public Property ItemOrigin As Point
            Get
                Return _itemOrigin
            End Get
            Set(ByVal value As Point)
                _itemOrigin = value
                PerformLayout()
            End Set
        End Property

        Public Property ItemSpacingHorizontal As Integer
            Get
                Return _itemSpacingHorizontal
            End Get
            Set(ByVal value As Integer)
                _itemSpacingHorizontal = value
                PerformLayout()
            End Set
        End Property

        Public Property ItemSpacingVertical As Integer
            Get
                Return _itemSpacingVertical
            End Get
            Set(ByVal value As Integer)
                _itemSpacingVertical = value
                PerformLayout()
            End Set
        End Property

        Public Shadows Property BorderStyle As UIElementBorderStyle = UIElementBorderStyle.Default
        Public Property Appearance As Appearance
        Public Property ItemAppearance As Appearance

        Protected Overridable Sub OnValueChanged(ByVal e As EventArgs)
            RaiseEvent ValueChanged(Me, e)
        End Sub

        Private Sub Items_Changed(ByVal sender As Object, ByVal e As EventArgs)
            RebuildButtons()
        End Sub

        ''' <summary>
        ''' The old buttons are removed and disposed before new ones are made, so nothing keeps a
        ''' button from an earlier item list.
        ''' </summary>
        Private Sub RebuildButtons()
            For Each btn As RadioButton In _buttons
                Me.Controls.Remove(btn)
                btn.Dispose()
            Next
            _buttons.Clear()
            For i As Integer = 0 To _items.Count - 1
                Dim btn As New RadioButton()
                btn.AutoSize = True
                btn.Tag = i
                ' Checked is set before the handler is added, so building the buttons raises no
                ' ValueChanged.
                btn.Checked = (i = _checkedIndex)
                AddHandler btn.CheckedChanged, AddressOf Button_CheckedChanged
                _buttons.Add(btn)
                Me.Controls.Add(btn)
            Next
            ' When the items shrank below the chosen index, the choice is cleared through
            ' CheckedIndex, which raises ValueChanged.
            If _checkedIndex >= _items.Count Then CheckedIndex = -1
            RefreshTexts()
            PerformLayout()
        End Sub

        Private Sub RefreshTexts()
            For i As Integer = 0 To _buttons.Count - 1
                Dim text As String = _items(i).ToString()
                ' Text is only set when it differs; RefreshTexts runs on every paint, and setting
                ' the same text each time would cause needless repaints.
                If _buttons(i).Text <> text Then _buttons(i).Text = text
            Next
        End Sub

        Private Sub Button_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
            Dim btn As RadioButton = DirectCast(sender, RadioButton)
            ' Unchecking the old button also raises CheckedChanged; only the button that became
            ' checked sets the index.
            If _updating OrElse Not btn.Checked Then Return
            CheckedIndex = CInt(btn.Tag)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            ' Item texts may be changed after the items were added.
            RefreshTexts()
            MyBase.OnPaint(e)
        End Sub

        Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
            MyBase.OnLayout(e)
            ' Items go down a column and start a new column when the next would not fit.
            Dim x As Integer = _itemOrigin.X
            Dim y As Integer = _itemOrigin.Y
            Dim columnWidth As Integer = 0
            For Each btn As RadioButton In _buttons
                Dim size As Size = btn.PreferredSize
                ' The first item of a column never wraps, even when it is taller than the control,
                ' so the loop always goes forward.
                If y > _itemOrigin.Y AndAlso y + size.Height > Me.ClientSize.Height Then
                    ' The next column starts after the widest button of this one, with at least 8
                    ' pixels between. With origin (0,0), height 50, buttons 20 high and spacing 4,
                    ' items sit at y 0 and 24, and the third (48+20>50) starts the next column.
                    x += columnWidth + Math.Max(_itemSpacingHorizontal, 8)
                    y = _itemOrigin.Y
                    columnWidth = 0
                End If
                btn.Location = New Point(x, y)
                y += size.Height + _itemSpacingVertical
                columnWidth = Math.Max(columnWidth, size.Width)
            Next
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

    End Class

End Namespace

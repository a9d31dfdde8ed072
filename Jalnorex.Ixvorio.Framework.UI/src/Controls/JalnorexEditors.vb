Imports System.ComponentModel
Imports GrapeCity.Win.Input

Namespace UI

    ''' <summary>
    ''' The framework's text box: an InputMan Edit (Format, Shortcuts, TextChanging) that can mark
    ''' itself as wrong (SetError) and give its text as a database value.
    ''' </summary>
    Public Class JalnorexTextEditor
        Inherits Edit

        Private Shared ReadOnly ErrorBackColor As Color = Color.MistyRose
        Private _normalBackColor As Color = Color.Empty

        Public Property MenuHelpEnabled As Boolean = True

        ''' <summary>The text, or Nothing when empty.</summary>
        Public Property DBValue As Object
            Get
                If Me.Text.Length = 0 Then Return Nothing
                Return Me.Text
            End Get
            Set(ByVal value As Object)
                Me.Text = If(value Is Nothing OrElse TypeOf value Is DBNull, "", value.ToString())
            End Set
        End Property

        ''' <summary>Marks the field as wrong (its back colour) until ClearError.</summary>
        Public Sub SetError()
            If _normalBackColor.IsEmpty Then _normalBackColor = Me.BackColor
            Me.BackColor = ErrorBackColor
        End Sub

        Public Sub ClearError()
            If _normalBackColor.IsEmpty Then Return
            Me.BackColor = _normalBackColor
            _normalBackColor = Color.Empty
        End Sub

    End Class

    ''' <summary>
    ''' The framework's combo box: an InputMan Combo whose Items.Add also takes a plain value
    ''' (shown as its text) and whose Value falls back on the item's content.
    ''' </summary>
    Public Class JalnorexComboEditor
        Inherits Combo

        ''' <summary>The items of the combo box, as ComboItems.</summary>
        Public Class ItemCollection
            Implements IEnumerable

            Private ReadOnly _items As ComboItemCollection

            Friend Sub New(ByVal items As ComboItemCollection)
                _items = items
            End Sub

            Public ReadOnly Property Count As Integer
                Get
                    Return _items.Count
                End Get
            End Property

            Default Public ReadOnly Property Item(ByVal index As Integer) As ComboItem
                Get
                    Return _items(index)
                End Get
            End Property

            Public Function Add(ByVal value As Object) As Integer
                Dim item As ComboItem = TryCast(value, ComboItem)
                If item Is Nothing Then
                    item = New ComboItem()
                    item.Content = If(value Is Nothing, "", value.ToString())
                    item.Value = value
                End If
                Return _items.Add(item)
            End Function

            Public Sub AddRange(ByVal items() As ComboItem)
                _items.AddRange(items)
            End Sub

            Public Sub Remove(ByVal item As ComboItem)
                _items.Remove(item)
            End Sub

            Public Sub Clear()
                _items.Clear()
            End Sub

            ''' <summary>The combo's own InputMan item list (Dim items As ListItemCollectionBase = cbo.Items).</summary>
            Public Shared Widening Operator CType(ByVal items As ItemCollection) As ListItemCollectionBase
                Return items._items
            End Operator

            Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
                Return _items.GetEnumerator()
            End Function
        End Class

        Private ReadOnly _items As ItemCollection

        Public Sub New()
            _items = New ItemCollection(MyBase.Items)
        End Sub

        Public Shadows ReadOnly Property Items As ItemCollection
            Get
                Return _items
            End Get
        End Property

        ''' <summary>The chosen item's value as text (its content where it has none); the typed text when none is chosen.</summary>
        Public Shadows Property Value As String
            Get
                Dim item As ComboItem = Me.SelectedItem
                If item Is Nothing OrElse item.Value Is Nothing Then Return MyBase.Value
                Return Convert.ToString(item.Value)
            End Get
            Set(ByVal value As String)
                MyBase.Value = value
            End Set
        End Property

        Public Property MenuCenterEnabled As Boolean = True
        Public Property MenuLeftEnabled As Boolean = True
        Public Property MenuRightEnabled As Boolean = True

        ''' <summary>Empties the box: no item chosen, no text; the items stay (the screens clear a combo on disabling it and choose again).</summary>
        Public Sub Clear()
            Me.SelectedIndex = -1
            Me.Text = ""
        End Sub

    End Class

    ''' <summary>The framework's number box: an InputMan Number that also gives its value for the database.</summary>
    Public Class JalnorexNumericEditor
        Inherits Number

        Public Property CalculateValue As Decimal

        ''' <summary>The number, or DBNull when empty.</summary>
        Public Property DBValue As Object
            Get
                Dim number As Decimal? = Me.Value
                If number.HasValue Then Return number.Value
                Return DBNull.Value
            End Get
            Set(ByVal value As Object)
                If value Is Nothing OrElse TypeOf value Is DBNull Then
                    Me.Value = Nothing
                Else
                    Me.Value = Convert.ToDecimal(value)
                End If
            End Set
        End Property

    End Class

    ''' <summary>The framework's date/time box: an InputMan Date.</summary>
    Public Class JalnorexDateTimeEditor
        Inherits GrapeCity.Win.Input.Date

        ''' <summary>Looks of the calendar drop-down.</summary>
        Public Class CalendarLooks
            Public Property FlatStyle As FlatStyle
            Public Property HeaderFormat As String
            Public Property Size As Size
            Public Property UseHeaderFormat As Boolean
        End Class

        Private ReadOnly _calendar As New CalendarLooks()

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public Shadows ReadOnly Property DropDownCalendar As CalendarLooks
            Get
                Return _calendar
            End Get
        End Property

    End Class

    ''' <summary>
    ''' A date typed as year, month and day: Year/Month/Day are 0 while empty, Value is the date
    ''' they make (DefaultValue while they make none), DBValue the date or Nothing.
    ''' </summary>
    Public Class JalnorexDateTimeEditor2
        Inherits UserControl

        Private ReadOnly _year As New TextBox()
        Private ReadOnly _month As New TextBox()
        Private ReadOnly _day As New TextBox()

        Public Sub New()
            Dim x As Integer = 0
            For Each part As Tuple(Of TextBox, String, Integer) In {Tuple.Create(_year, "年", 48), Tuple.Create(_month, "月", 28), Tuple.Create(_day, "日", 28)}
                part.Item1.SetBounds(x, 0, part.Item3, 20)
                part.Item1.MaxLength = If(part.Item1 Is _year, 4, 2)
                part.Item1.TextAlign = HorizontalAlignment.Right
                AddHandler part.Item1.KeyPress, AddressOf Part_KeyPress
                Dim caption As New Label()
                caption.Text = part.Item2
                caption.AutoSize = True
                caption.Location = New Point(x + part.Item3 + 2, 3)
                Me.Controls.Add(part.Item1)
                Me.Controls.Add(caption)
                x += part.Item3 + 22
            Next
            Me.Size = New Size(x, 22)
        End Sub

        Public Property Year As Integer
            Get
                Return PartValue(_year)
            End Get
            Set(ByVal value As Integer)
                _year.Text = If(value = 0, "", value.ToString())
            End Set
        End Property

        Public Property Month As Integer
            Get
                Return PartValue(_month)
            End Get
            Set(ByVal value As Integer)
                _month.Text = If(value = 0, "", value.ToString())
            End Set
        End Property

        Public Property Day As Integer
            Get
                Return PartValue(_day)
            End Get
            Set(ByVal value As Integer)
                _day.Text = If(value = 0, "", value.ToString())
            End Set
        End Property

        Public Property DefaultValue As DateTime
        Public Property Era As String = ""
        Public Property EraNumber As Integer

        Public Property Value As DateTime
            Get
                Dim d As DateTime
                If DateTime.TryParseExact(String.Format("{0:0000}/{1:00}/{2:00}", Year, Month, Day), "yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d) Then Return d
                Return DefaultValue
            End Get
            Set(ByVal value As DateTime)
                If value.Ticks = 0 Then
                    Year = 0 : Month = 0 : Day = 0
                Else
                    Year = value.Year : Month = value.Month : Day = value.Day
                End If
            End Set
        End Property

        Public Property DBValue As Object
            Get
                If Year = 0 AndAlso Month = 0 AndAlso Day = 0 Then Return Nothing
                Return Value
            End Get
            Set(ByVal value As Object)
                If value Is Nothing OrElse TypeOf value Is DBNull Then
                    Me.Value = New DateTime(0)
                Else
                    Me.Value = CDate(value)
                End If
            End Set
        End Property

        Private Shared Function PartValue(ByVal box As TextBox) As Integer
            Dim n As Integer
            Return If(Integer.TryParse(box.Text, n), n, 0)
        End Function

        Private Sub Part_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
            If Not Char.IsControl(e.KeyChar) AndAlso Not Char.IsDigit(e.KeyChar) Then e.Handled = True
        End Sub

    End Class

End Namespace

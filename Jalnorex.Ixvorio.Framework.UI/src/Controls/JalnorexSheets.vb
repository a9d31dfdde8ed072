Imports GrapeCity.Win.ElTabelle
Imports Jalnorex.Ixvorio.Framework.Data

Namespace UI

    ''' <summary>
    ''' The framework's grid: a sheet whose Enter key moves the active cell in EnterMoveDirection
    ''' (what happens at the last cell: LastEnter) and whose Tab key follows its Controller.
    ''' </summary>
    Public Class JalnorexSheet
        Inherits Sheet

        ''' <summary>Where Enter moves the active cell.</summary>
        Public Enum Direction
            Right
            Down
        End Enum

        ''' <summary>What Enter does on the last cell.</summary>
        Public Enum LastCellEnter
            None
            MoveOff
            MoveToTop
            FirstCell
            ToNextRow
        End Enum

        Private ReadOnly _controller As JalnorexSheetController

        Public Sub New()
            _controller = New JalnorexSheetController(Me)
        End Sub

        ''' <summary>Line and cell operations of this sheet.</summary>
        Public ReadOnly Property Controller As JalnorexSheetController
            Get
                Return _controller
            End Get
        End Property

        Public Property EnterMoveDirection As Direction = Direction.Right
        Public Property LastEnter As LastCellEnter = LastCellEnter.None
        Public Property HelpKind As FwkConst.SheetHelpKind
        Public Property CustomToolTipInfo As SheetToolTipDataCollection
        Public Property ToolTipDisplayPositionLowerRate As Decimal
        Public Property HoldBackColor As Color
        Public Property HoldForeColor As Color
        Public Property FocusBackColor As Color
        Public Property FocusForeColor As Color
        Public Property EvenBackColor As Color
        Public Property EvenFocusBackColor As Color
        Public Property OddFocusBackColor As Color
        Public Property OverWriteBackColor As Color

        ''' <summary>The cell's value as the database takes it (DBNull for an empty cell).</summary>
        Public Function GetDBValue(ByVal position As Position) As Object
            Dim value As Object = Me(position).Value
            If value Is Nothing OrElse (TypeOf value Is String AndAlso CStr(value).Length = 0) Then Return DBNull.Value
            Return value
        End Function

        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
            Select Case keyData
                Case Keys.Enter, Keys.Enter Or Keys.Shift
                    If _controller.IsFocusMoveOnEnter Then Return MoveOff(keyData = Keys.Enter)
                    Return MoveOnEnter(keyData = Keys.Enter)
                Case Keys.Tab, Keys.Tab Or Keys.Shift
                    Dim forward As Boolean = (keyData = Keys.Tab)
                    If _controller.IsCellMoveOnTab AndAlso MoveCell(forward, Direction.Right) Then Return True
                    If _controller.IsMoveOnTab Then Return MoveOff(forward)
            End Select
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function

        Private Function MoveOnEnter(ByVal forward As Boolean) As Boolean
            Me.EditState = False
            If MoveCell(forward, EnterMoveDirection) Then Return True
            Select Case LastEnter
                Case LastCellEnter.MoveOff
                    Return MoveOff(forward)
                Case LastCellEnter.MoveToTop, LastCellEnter.FirstCell, LastCellEnter.ToNextRow
                    If forward Then _controller.InitCell()
            End Select
            Return True
        End Function

        Private Function MoveOff(ByVal forward As Boolean) As Boolean
            Me.EditState = False
            Dim form As Form = Me.FindForm()
            If form Is Nothing Then Return False
            Return form.SelectNextControl(Me, forward, True, True, True)
        End Function

        ''' <summary>Moves the active cell to the next visible cell; False at the end of the sheet.</summary>
        Private Function MoveCell(ByVal forward As Boolean, ByVal way As Direction) As Boolean
            Dim p As Position = Me.ActivePosition
            If p.Row < 0 OrElse Me.MaxRows = 0 OrElse Me.MaxColumns = 0 Then Return False
            Dim column As Integer = p.Column
            Dim row As Integer = p.Row
            Dim stepBy As Integer = If(forward, 1, -1)
            Do
                If way = Direction.Right Then
                    column += stepBy
                    If column >= Me.MaxColumns Then
                        column = 0
                        row += 1
                    ElseIf column < 0 Then
                        column = Me.MaxColumns - 1
                        row -= 1
                    End If
                Else
                    row += stepBy
                    If row >= Me.MaxRows Then
                        row = 0
                        column += 1
                    ElseIf row < 0 Then
                        row = Me.MaxRows - 1
                        column -= 1
                    End If
                End If
                If row < 0 OrElse row >= Me.MaxRows OrElse column < 0 OrElse column >= Me.MaxColumns Then Return False
            Loop While Me.Columns(column).Hidden OrElse Me.Rows(row).Hidden
            Me.ActivePosition = New Position(column, row)
            Return True
        End Function

    End Class

    ''' <summary>The framework's grid for editing lists (adds clip-board and editing settings).</summary>
    Public Class JalnorexSheetEx
        Inherits JalnorexSheet

        Public Property AlterLineColor As Boolean
        Public Property TransformEditor As Boolean

    End Class

    ''' <summary>
    ''' Line and cell operations on a sheet. On a sheet bound to a DataTable the lines are the
    ''' table's rows (added, inserted and deleted there); otherwise they are the sheet's own rows.
    ''' </summary>
    Public Class JalnorexSheetController

        Private ReadOnly _sheet As Sheet

        Friend Sub New(ByVal sheet As Sheet)
            _sheet = sheet
        End Sub

        ''' <summary>Tab moves from cell to cell.</summary>
        Public Property IsCellMoveOnTab As Boolean

        ''' <summary>Tab (after the last cell) moves on to the next control.</summary>
        Public Property IsMoveOnTab As Boolean

        ''' <summary>Enter moves on to the next control instead of the next cell.</summary>
        Public Property IsFocusMoveOnEnter As Boolean

        ''' <summary>Readies the sheet after its lines are set (the callers set MaxRows first): the lines stay, the first cell is active.</summary>
        Public Sub InitSheet()
            InitCell()
        End Sub

        ''' <summary>Makes the first cell the active one.</summary>
        Public Sub InitCell()
            If _sheet.MaxRows > 0 AndAlso _sheet.MaxColumns > 0 Then _sheet.ActivePosition = New Position(0, 0)
        End Sub

        ''' <summary>Adds an empty line at the end.</summary>
        Public Sub AddLine()
            Dim view As DataView = BoundView()
            If view IsNot Nothing Then
                view.Table.Rows.Add(view.Table.NewRow())
            Else
                _sheet.MaxRows += 1
            End If
        End Sub

        ''' <summary>Inserts an empty line before the line at index (at the end when index is past it).</summary>
        Public Sub InsertLine(ByVal index As Integer)
            Dim view As DataView = BoundView()
            If view IsNot Nothing Then
                view.Table.Rows.InsertAt(view.Table.NewRow(), Math.Min(index, view.Table.Rows.Count))
            Else
                _sheet.InsertRow(index, 1)
            End If
        End Sub

        ''' <summary>Deletes the line at index; the lines below move up.</summary>
        Public Sub DeleteLine(ByVal index As Integer)
            If index < 0 OrElse index >= _sheet.MaxRows Then Return
            Dim view As DataView = BoundView()
            If view IsNot Nothing Then
                view(index).Row.Delete()
                Return
            End If
            If index < _sheet.MaxRows - 1 AndAlso _sheet.MaxColumns > 0 Then
                Dim below As New Range(0, index + 1, _sheet.MaxColumns - 1, _sheet.MaxRows - 1)
                _sheet.Copy(below, New Position(0, index), DataTransferMode.ValueAndFormatWithoutLock)
            End If
            _sheet.MaxRows -= 1
        End Sub

        ''' <summary>Sets a cell's value (on a bound sheet it reaches the table too).</summary>
        Public Sub SetDBValue(ByVal position As Position, ByVal value As Object)
            _sheet(position).Value = If(TypeOf value Is DBNull, Nothing, value)
        End Sub

        Public Sub SetCellBackColor(ByVal position As Position, ByVal color As Color)
            _sheet(position).BackColor = color
        End Sub

        Public Sub SetCellForeColor(ByVal position As Position, ByVal color As Color)
            _sheet(position).ForeColor = color
        End Sub

        ''' <summary>Raised by ShowCellHelp: the item help shows the help of that sheet's active cell.</summary>
        Public Shared Event CellHelpRequested(ByVal sheetName As String, ByVal sheet As Control, ByVal position As Position)

        ''' <summary>Asks the item help (HelpController) to show the help of the active cell.</summary>
        Public Sub ShowCellHelp(ByVal sheetName As String)
            RaiseEvent CellHelpRequested(sheetName, _sheet, _sheet.ActivePosition)
        End Sub

        ''' <summary>The DataView the sheet is bound to, as the sheet binds it; Nothing when unbound.</summary>
        Private Function BoundView() As DataView
            Dim source As Object = _sheet.DataSource
            If TypeOf source Is DataView Then Return DirectCast(source, DataView)
            If TypeOf source Is DataTable Then Return DirectCast(source, DataTable).DefaultView
            Dim ds As DataSet = TryCast(source, DataSet)
            If ds Is Nothing OrElse ds.Tables.Count = 0 Then Return Nothing
            Dim member As String = If(_sheet.DataMember, "")
            Return If(member.Length > 0 AndAlso ds.Tables.Contains(member), ds.Tables(member), ds.Tables(0)).DefaultView
        End Function

    End Class

    ''' <summary>A multi-row sheet with the framework's settings and a Controller.</summary>
    Public Class JalnorexMultiRowSheetEx
        Inherits MultiRowSheet

        ''' <summary>Where Enter moves the active cell.</summary>
        Public Enum Direction
            Right
            Down
        End Enum

        ''' <summary>What Enter does on the last cell.</summary>
        Public Enum LastCellEnter
            None
            FirstCell
            ToNextRow
        End Enum

        Private ReadOnly _controller As New MultiRowController(Me)

        Public ReadOnly Property Controller As MultiRowController
            Get
                Return _controller
            End Get
        End Property

        Public Property EnterMoveDirection As Direction = Direction.Right
        Public Property LastEnter As LastCellEnter = LastCellEnter.None
        Public Property HelpKind As FwkConst.MultiRowSheetHelpKind
        Public Property CustomToolTipInfo As SheetToolTipDataCollection
        Public Property ToolTipDisplayPositionLowerRate As Decimal
        Public Property UseToolTip As Boolean
        Public Property FocusBackColor As Color

        ''' <summary>The cell operations that the screens call on a multi-row sheet.</summary>
        Public Class MultiRowController

            Private ReadOnly _sheet As MultiRowSheet

            Friend Sub New(ByVal sheet As MultiRowSheet)
                _sheet = sheet
            End Sub

            Public Property IsCellMoveOnTab As Boolean
            Public Property IsMoveOnTab As Boolean

            ''' <summary>Makes the first cell the active one.</summary>
            Public Sub InitCell()
                If _sheet.MaxMRows > 0 Then _sheet.ActivePosition = New MPosition(0, 0, 0)
            End Sub

        End Class

    End Class

End Namespace

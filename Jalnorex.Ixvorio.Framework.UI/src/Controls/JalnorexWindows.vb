Imports System.ComponentModel

Namespace UI

    ''' <summary>The arguments of JalnorexBrowser.NewWindow3: the address of the window to open.</summary>
    Public Class WebBrowserNewWindow3EventArgs
        Inherits CancelEventArgs

        Public Sub New(ByVal url As String)
            Me.bstrUrl = url
        End Sub

        Public ReadOnly Property bstrUrl As String

        ''' <summary>The browser object that is to show the new window.</summary>
        Public Property ppDisp As Object
    End Class

    ''' <summary>The framework's web browser; NewWindow3 tells which address a new window asks for.</summary>
    Public Class JalnorexBrowser
        Inherits WebBrowser

        Public Event NewWindow3 As EventHandler(Of WebBrowserNewWindow3EventArgs)
        ''' <summary>Handled by the screens; Mono's browser reports no page closing its window, so it stays silent.</summary>
        Public Event WindowClosing As EventHandler

        ''' <summary>The browser object itself.</summary>
        Public ReadOnly Property Application As Object
            Get
                Return Me.ActiveXInstance
            End Get
        End Property

        Public Property RegisterAsBrowser As Boolean

        Protected Overrides Sub OnNewWindow(ByVal e As CancelEventArgs)
            Dim args As New WebBrowserNewWindow3EventArgs(Me.StatusText)
            RaiseEvent NewWindow3(Me, args)
            e.Cancel = args.Cancel
            MyBase.OnNewWindow(e)
        End Sub

    End Class

    ''' <summary>The framework's file-open dialogue.</summary>
    Public Class JalnorexOpenFileDialog

        Public Property FileName As String = ""
        Public Property Filter As String = ""
        Public Property InitialDirectory As String = ""
        Public Property Title As String = ""

        Public Function ShowDialog() As DialogResult
            Using dialog As New OpenFileDialog()
                dialog.Filter = Filter
                dialog.InitialDirectory = InitialDirectory
                dialog.Title = Title
                dialog.FileName = FileName
                Dim result As DialogResult = dialog.ShowDialog()
                If result = DialogResult.OK Then FileName = dialog.FileName
                Return result
            End Using
        End Function

    End Class

    ''' <summary>
    ''' A small window with a message and a progress bar, shown while a long task runs.
    ''' With UseTimer the bar moves by itself; otherwise Value tells how far the task is.
    ''' </summary>
    Public Class JalnorexProgressDialog
        Inherits Form

        Private ReadOnly _message As New Label()
        Private ReadOnly _wait As New Label()
        Private ReadOnly _bar As New ProgressBar()
        Private ReadOnly _percent As New Label()
        Private _useTimer As Boolean

        Public Sub New()
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.ControlBox = False
            Me.ShowInTaskbar = False
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.ClientSize = New Size(360, 110)
            _message.SetBounds(12, 10, 336, 20)
            _wait.SetBounds(12, 32, 336, 20)
            _wait.Text = "しばらくお待ちください。"
            _wait.Visible = False
            _bar.SetBounds(12, 56, 290, 22)
            _percent.SetBounds(306, 58, 48, 20)
            _percent.Visible = False
            Me.Controls.AddRange(New Control() {_message, _wait, _bar, _percent})
        End Sub

        Public Property Message As String
            Get
                Return _message.Text
            End Get
            Set(ByVal value As String)
                _message.Text = value
                _message.Update()
            End Set
        End Property

        Public Property Title As String
            Get
                Return Me.Text
            End Get
            Set(ByVal value As String)
                Me.Text = value
            End Set
        End Property

        Public Property Minimum As Integer
            Get
                Return _bar.Minimum
            End Get
            Set(ByVal value As Integer)
                _bar.Minimum = value
            End Set
        End Property

        Public Property Maximum As Integer
            Get
                Return _bar.Maximum
            End Get
            Set(ByVal value As Integer)
                _bar.Maximum = value
            End Set
        End Property

        Public Property Value As Integer
            Get
                Return _bar.Value
            End Get
            Set(ByVal value As Integer)
                _bar.Value = Math.Max(_bar.Minimum, Math.Min(_bar.Maximum, value))
                Dim span As Integer = Math.Max(1, _bar.Maximum - _bar.Minimum)
                _percent.Text = ((_bar.Value - _bar.Minimum) * 100 \ span).ToString() & "%"
                _bar.Update()
                _percent.Update()
            End Set
        End Property

        Public Property TextVisible As Boolean
            Get
                Return _percent.Visible
            End Get
            Set(ByVal value As Boolean)
                _percent.Visible = value
            End Set
        End Property

        Public Property UseWaitMessage As Boolean
            Get
                Return _wait.Visible
            End Get
            Set(ByVal value As Boolean)
                _wait.Visible = value
            End Set
        End Property

        Public Property UseTimer As Boolean
            Get
                Return _useTimer
            End Get
            Set(ByVal value As Boolean)
                _useTimer = value
                _bar.Style = If(value, System.Windows.Forms.ProgressBarStyle.Marquee, System.Windows.Forms.ProgressBarStyle.Blocks)
            End Set
        End Property

        Public Property Style As Infragistics.Win.UltraWinProgressBar.ProgressBarStyle

        ''' <summary>Kept for the callers that ask the dialogue not to pause before it closes.</summary>
        Public Property NotClosedSleep As Boolean

        ''' <summary>
        ''' Closes the dialogue also from another thread than the one that showed it (the backup screens show it
        ''' from a worker thread that they end before they close it): Mono hands a window's messages, the close
        ''' among them, only to the thread that showed it, so the window is destroyed here.
        ''' </summary>
        Public Shadows Sub Close()
            If InvokeRequired Then Dispose() Else MyBase.Close()
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso InvokeRequired Then DestroyHandle()
            MyBase.Dispose(disposing)
        End Sub

    End Class

    ''' <summary>The framework's tree: an UltraTree (a TreeView of keyed UltraTreeNodes).</summary>
    Public Class JalnorexTree
        Inherits Infragistics.Win.UltraWinTree.UltraTree
        Implements ISupportInitialize

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

    End Class

    ''' <summary>The framework's list box.</summary>
    Public Class JalnorexList
        Inherits ListBox
        Implements ISupportInitialize

        Public Property FlatStyle As FlatStyle = FlatStyle.Standard
        Public Property ListBoxStyle As GrapeCity.Win.Input.ListBoxStyle

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

    End Class

End Namespace

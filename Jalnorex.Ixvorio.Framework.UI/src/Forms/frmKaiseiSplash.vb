Imports System.IO

Namespace UI

    ''' <summary>
    ''' The notes of a subsystem's revision, shown before its menu opens: the text file of the
    ''' version (with a button for its PDF when there is one). Without the text file nothing shows.
    ''' </summary>
    Public Class frmKaiseiSplash
        Inherits Form

        Private ReadOnly txtNotes As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical, .Dock = DockStyle.Fill, .Name = "txtNotes"}
        Private ReadOnly btnPdf As New Button With {.Text = "詳細(PDF)", .AutoSize = True, .Name = "btnPdf"}
        Private ReadOnly btnOK As New Button With {.Text = "OK", .AutoSize = True, .DialogResult = DialogResult.OK, .Name = "btnOK"}
        Private m_PdfPath As String

        Public Sub New()
            Me.Text = "改正情報"
            Me.Size = New Size(560, 420)
            Me.StartPosition = FormStartPosition.CenterParent
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.ShowInTaskbar = False
            Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .AutoSize = True}
            buttons.Controls.Add(btnOK)
            buttons.Controls.Add(btnPdf)
            Me.Controls.Add(txtNotes)
            Me.Controls.Add(buttons)
            Me.AcceptButton = btnOK
            Me.CancelButton = btnOK
            AddHandler btnPdf.Click, Sub(s, e) Process.Start(m_PdfPath)
        End Sub

        ''' <summary>Shows the notes of the version from textPath over owner; None when there are no notes.</summary>
        Public Overloads Function ShowDialog(ByVal version As Integer, ByVal textPath As String, ByVal pdfPath As String, ByVal owner As IWin32Window) As DialogResult
            If String.IsNullOrEmpty(textPath) OrElse Not File.Exists(textPath) Then Return DialogResult.None
            txtNotes.Text = File.ReadAllText(textPath)
            m_PdfPath = pdfPath
            btnPdf.Visible = Not String.IsNullOrEmpty(pdfPath) AndAlso File.Exists(pdfPath)
            Return MyBase.ShowDialog(owner)
        End Function

    End Class

    ''' <summary>
    ''' Chooses a file of a library folder (InLibPath, files matching InLibFilter) and opens it
    ''' with its program. LoadMode "1" opens the chosen file.
    ''' </summary>
    Public Class frmFwkLibSelect
        Inherits Form

        Private ReadOnly lstFiles As New ListBox With {.Dock = DockStyle.Fill, .Name = "lstFiles"}
        Private ReadOnly btnOpen As New Button With {.Text = "開く", .AutoSize = True, .Name = "btnOpen"}
        Private ReadOnly btnClose As New Button With {.Text = "閉じる", .AutoSize = True, .DialogResult = DialogResult.Cancel, .Name = "btnClose"}

        Public Sub New()
            Me.Size = New Size(480, 360)
            Me.StartPosition = FormStartPosition.CenterParent
            Me.ShowInTaskbar = False
            Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .AutoSize = True}
            buttons.Controls.Add(btnClose)
            buttons.Controls.Add(btnOpen)
            Me.Controls.Add(lstFiles)
            Me.Controls.Add(buttons)
            Me.CancelButton = btnClose
            AddHandler btnOpen.Click, AddressOf OpenSelected
            AddHandler lstFiles.DoubleClick, AddressOf OpenSelected
        End Sub

        Public Property LoadMode As String
        Public Property InLibTitle As String
        Public Property InLibPath As String
        ''' <summary>A file dialogue filter ("name|pattern;pattern|...").</summary>
        Public Property InLibFilter As String
        ''' <summary>The file chosen (full path), Nothing when none.</summary>
        Public Property SelectedFile As String

        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            Me.Text = InLibTitle
            lstFiles.Items.Clear()
            If Not String.IsNullOrEmpty(InLibPath) AndAlso Directory.Exists(InLibPath) Then
                Dim patterns As String() = {"*.*"}
                If Not String.IsNullOrEmpty(InLibFilter) AndAlso InLibFilter.Contains("|") Then patterns = InLibFilter.Split("|"c)(1).Split(";"c)
                For Each file As String In patterns.SelectMany(Function(p) Directory.GetFiles(InLibPath, p.Trim())).Distinct().OrderBy(Function(f) f)
                    lstFiles.Items.Add(Path.GetFileName(file))
                Next
            End If
            MyBase.OnLoad(e)
        End Sub

        Private Sub OpenSelected(ByVal sender As Object, ByVal e As EventArgs)
            If lstFiles.SelectedItem Is Nothing Then Return
            SelectedFile = Path.Combine(InLibPath, CStr(lstFiles.SelectedItem))
            If LoadMode = "1" Then Process.Start(SelectedFile)
            Me.DialogResult = DialogResult.OK
        End Sub

    End Class

End Namespace

Namespace UI

    ''' <summary>The remote assistance invitations (*.msrcincident in the user's documents) of a remote station; one is opened.</summary>
    Public Class frmFwkInvitationList
        Inherits frmFwkLibSelect

        Public Sub New()
            MyBase.New()
            LoadMode = "1"
            InLibTitle = "リモートアシスタンスの招待"
            InLibPath = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            InLibFilter = "招待ファイル|*.msrcincident"
        End Sub

    End Class

End Namespace

Namespace UI

    ''' <summary>
    ''' Base of a wizard: a tree of steps on the left (treBase), the page of the chosen step in
    ''' the middle (JalnorexGroupBox1) and the previous/next buttons below it (pnlBaseFixedArea).
    ''' The subclass adds the steps with NodeAdd (a node names its page class, a TreePageBase2
    ''' of the subclass's assembly) and creates the pages with CreateInstance. Before a page is
    ''' left its PageBeforeSelect runs (True keeps it), after a page is shown its PageAfterSelect.
    ''' </summary>
    Public Class TreeInputBase2
        Inherits FormBase

        Protected Friend WithEvents uclBaseHeader As JalnorexHeaderControl
        Protected Friend WithEvents uclBaseFunction As JalnorexFunctionControl
        Protected Friend WithEvents pnlBaseTree As JalnorexPanel
        Protected Friend WithEvents treBase As JalnorexTree
        Protected Friend WithEvents pnlBaseFixedArea As JalnorexPanel
        Protected Friend WithEvents chkBaseMoveItem As JalnorexCheckEditor
        Protected Friend WithEvents JalnorexGroupBox1 As JalnorexGroupBox
        Protected Friend WithEvents btnBaseMovePrevious As JalnorexButton
        Protected Friend WithEvents btnBaseMoveNext As JalnorexButton

        Public Event F10KeyDown()
        Public Event F12KeyDown()

        ''' <summary>Page class name of each node key, in the order the nodes were added.</summary>
        Private ReadOnly m_PageClasses As New List(Of KeyValuePair(Of String, String))
        Private ReadOnly m_Pages As New Dictionary(Of String, TreePageBase2)(StringComparer.OrdinalIgnoreCase)
        Private m_CurrentKey As String
        Private m_Selecting As Boolean

        Public Sub New()
            MyBase.New()
            Me.SuspendLayout()
            uclBaseHeader = New JalnorexHeaderControl() With {.Name = "uclBaseHeader", .Dock = DockStyle.Top}
            ' F10 (to the page's confirm button) and F12 (close) reach the wizard through the handlers below;
            ' the wizards' designers give them no text, and a key without one is off.
            uclBaseFunction = New JalnorexFunctionControl() With {.Name = "uclBaseFunction", .Dock = DockStyle.Bottom, .F10KeyText = "確認へ", .F12KeyText = "終了"}
            treBase = New JalnorexTree() With {.Name = "treBase", .Dock = DockStyle.Fill}
            pnlBaseTree = New JalnorexPanel() With {.Name = "pnlBaseTree", .Dock = DockStyle.Left, .Width = 220}
            pnlBaseTree.Controls.Add(treBase)
            btnBaseMovePrevious = New JalnorexButton() With {.Name = "btnBaseMovePrevious", .Text = "< 前へ", .Size = New Size(100, 28), .Location = New Point(8, 6)}
            btnBaseMoveNext = New JalnorexButton() With {.Name = "btnBaseMoveNext", .Text = "次へ >", .Size = New Size(100, 28), .Location = New Point(116, 6)}
            chkBaseMoveItem = New JalnorexCheckEditor() With {.Name = "chkBaseMoveItem", .Location = New Point(230, 10), .AutoSize = True}
            pnlBaseFixedArea = New JalnorexPanel() With {.Name = "pnlBaseFixedArea", .Dock = DockStyle.Bottom, .Height = 40}
            pnlBaseFixedArea.Controls.Add(btnBaseMovePrevious)
            pnlBaseFixedArea.Controls.Add(btnBaseMoveNext)
            pnlBaseFixedArea.Controls.Add(chkBaseMoveItem)
            JalnorexGroupBox1 = New JalnorexGroupBox() With {.Name = "JalnorexGroupBox1", .Dock = DockStyle.Fill}
            Me.Controls.Add(JalnorexGroupBox1)
            Me.Controls.Add(pnlBaseFixedArea)
            Me.Controls.Add(pnlBaseTree)
            Me.Controls.Add(uclBaseFunction)
            Me.Controls.Add(uclBaseHeader)
            Me.ResumeLayout(False)
        End Sub

        ''' <summary>The page of the chosen step.</summary>
        Public ReadOnly Property CurrentPage As TreePageBase2
            Get
                If m_CurrentKey Is Nothing Then Return Nothing
                Return m_Pages(m_CurrentKey)
            End Get
        End Property

        ''' <summary>
        ''' Adds a step to the tree under parentKey (at the top when Nothing). pageClassName names
        ''' the step's page (Nothing for a heading); isPage False makes a heading.
        ''' </summary>
        Public Sub NodeAdd(ByVal key As String, ByVal text As String, ByVal pageClassName As String,
                           ByVal image As Object, ByVal tag As Object, ByVal helpID As Object,
                           ByVal checkState As CheckState, ByVal parentKey As String, ByVal isPage As Boolean)
            Dim node As New Infragistics.Win.UltraWinTree.UltraTreeNode(key, text)
            Dim parent As Infragistics.Win.UltraWinTree.UltraTreeNode = If(parentKey Is Nothing, Nothing, treBase.GetNodeByKey(parentKey))
            If parent Is Nothing Then treBase.Nodes.Add(node) Else parent.Nodes.Add(node)
            If parent IsNot Nothing Then parent.Expand()
            If isPage AndAlso Not String.IsNullOrEmpty(pageClassName) Then m_PageClasses.Add(New KeyValuePair(Of String, String)(key, pageClassName))
        End Sub

        ''' <summary>Creates the pages of the steps and shows the first.</summary>
        Public Sub CreateInstance()
            Dim asm As Reflection.Assembly = Me.GetType().Assembly
            For Each entry As KeyValuePair(Of String, String) In m_PageClasses
                Dim pageType As Type = asm.GetTypes().First(Function(t) String.Equals(t.Name, entry.Value, StringComparison.OrdinalIgnoreCase))
                Dim page As TreePageBase2 = DirectCast(Activator.CreateInstance(pageType), TreePageBase2)
                page.TreeBase = Me
                page.UserContext = Me.UserContext
                page.TopLevel = False
                page.FormBorderStyle = FormBorderStyle.None
                page.Dock = DockStyle.Fill
                page.Visible = False
                JalnorexGroupBox1.Controls.Add(page)
                m_Pages.Add(entry.Key, page)
            Next
            If m_PageClasses.Count > 0 Then ShowPage(m_PageClasses(0).Key)
        End Sub

        ''' <summary>Shows the page of the step key (no PageBeforeSelect of the page left).</summary>
        Public Sub treeActiveControl(ByVal key As String)
            If m_Pages.ContainsKey(key) Then ShowPage(key)
        End Sub

        Private Function PageIndex() As Integer
            Return m_PageClasses.FindIndex(Function(p) String.Equals(p.Key, m_CurrentKey, StringComparison.OrdinalIgnoreCase))
        End Function

        ''' <summary>True when the chosen step is the last.</summary>
        Public ReadOnly Property IsLastPage As Boolean
            Get
                Return PageIndex() = m_PageClasses.Count - 1
            End Get
        End Property

        ''' <summary>Goes to the next step (the current page may keep it).</summary>
        Public Sub MoveNext()
            Dim i As Integer = PageIndex()
            If i >= 0 AndAlso i < m_PageClasses.Count - 1 Then MoveTo(m_PageClasses(i + 1).Key)
        End Sub

        ''' <summary>Goes to the previous step (the current page may keep it).</summary>
        Public Sub MovePrevious()
            Dim i As Integer = PageIndex()
            If i > 0 Then MoveTo(m_PageClasses(i - 1).Key)
        End Sub

        Private Sub MoveTo(ByVal key As String)
            If String.Equals(key, m_CurrentKey, StringComparison.OrdinalIgnoreCase) Then Return
            If CurrentPage IsNot Nothing AndAlso CurrentPage.PageBeforeSelect() Then
                SelectNode(m_CurrentKey)
                Return
            End If
            ShowPage(key)
        End Sub

        Private Sub ShowPage(ByVal key As String)
            Dim page As TreePageBase2 = m_Pages(key)
            Dim previous As TreePageBase2 = CurrentPage
            m_CurrentKey = key
            SelectNode(key)
            If previous IsNot Nothing AndAlso previous IsNot page Then previous.Visible = False
            page.Visible = True
            page.BringToFront()
            page.PageAfterSelect()
        End Sub

        Private Sub SelectNode(ByVal key As String)
            m_Selecting = True
            Try
                treBase.ActiveNode = treBase.GetNodeByKey(key)
            Finally
                m_Selecting = False
            End Try
        End Sub

        Private Sub treBase_AfterSelect(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTree.SelectEventArgs) Handles treBase.AfterSelect
            If m_Selecting OrElse e.NewSelection Is Nothing Then Return
            If m_Pages.ContainsKey(e.NewSelection.Key) Then
                MoveTo(e.NewSelection.Key)
            ElseIf m_CurrentKey IsNot Nothing Then
                SelectNode(m_CurrentKey)
            End If
        End Sub

        Private Sub btnBaseMovePrevious_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBaseMovePrevious.Click
            If CurrentPage IsNot Nothing Then CurrentPage.RaiseMovePrevious()
            MovePrevious()
        End Sub

        Private Sub btnBaseMoveNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBaseMoveNext.Click
            If CurrentPage IsNot Nothing Then CurrentPage.RaiseMoveNext()
            MoveNext()
        End Sub

        ' The function keys reach the current page first, then the wizard.
        Private Sub uclBaseFunction_F2KeyDown() Handles uclBaseFunction.F2KeyDown
            If CurrentPage IsNot Nothing Then CurrentPage.RaiseFunctionKey(Keys.F2)
        End Sub

        Private Sub uclBaseFunction_F3KeyDown() Handles uclBaseFunction.F3KeyDown
            If CurrentPage IsNot Nothing Then CurrentPage.RaiseFunctionKey(Keys.F3)
        End Sub

        Private Sub uclBaseFunction_F10KeyDown() Handles uclBaseFunction.F10KeyDown
            RaiseEvent F10KeyDown()
        End Sub

        Private Sub uclBaseFunction_F12KeyDown() Handles uclBaseFunction.F12KeyDown
            If CurrentPage IsNot Nothing Then CurrentPage.RaiseFunctionKey(Keys.F12)
            RaiseEvent F12KeyDown()
        End Sub

    End Class

    ''' <summary>
    ''' A page of a TreeInputBase2 wizard: its confirm button (btnAffirmation), the hooks the
    ''' wizard calls when the page is left or shown, and the function keys and previous/next
    ''' buttons of the wizard as events of the page.
    ''' </summary>
    Public Class TreePageBase2
        Inherits FormBase

        Protected Friend WithEvents btnAffirmation As JalnorexButton

        Public Event F2KeyDown()
        Public Event F3KeyDown()
        Public Event F12KeyDown()
        Public Event Click_btnBaseMovePrevious()
        Public Event Click_btnBaseMoveNext()

        Public Sub New()
            MyBase.New()
            ' The size the pages' designers lay their anchored controls out on (the guide at the
            ' bottom ends at 595): the wizard then stretches the page from it.
            Me.ClientSize = New Size(850, 595)
            btnAffirmation = New JalnorexButton() With {.Name = "btnAffirmation", .Text = "確認", .Size = New Size(100, 28),
                .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right}
            btnAffirmation.Location = New Point(Me.ClientSize.Width - 110, Me.ClientSize.Height - 36)
            Me.Controls.Add(btnAffirmation)
        End Sub

        ''' <summary>The wizard the page belongs to.</summary>
        Public Property TreeBase As TreeInputBase2

        ''' <summary>True when this is the wizard's last step.</summary>
        Public ReadOnly Property IsLastPage As Boolean
            Get
                Return TreeBase IsNot Nothing AndAlso TreeBase.CurrentPage Is Me AndAlso TreeBase.IsLastPage
            End Get
        End Property

        ''' <summary>Goes to the wizard's next step.</summary>
        Public Sub MoveNext()
            If TreeBase IsNot Nothing Then TreeBase.MoveNext()
        End Sub

        ''' <summary>Called before the page is left: True keeps the page.</summary>
        Protected Friend Overridable Function PageBeforeSelect() As Boolean
            Return False
        End Function

        ''' <summary>Called after the page is shown.</summary>
        Protected Friend Overridable Sub PageAfterSelect()
        End Sub

        ''' <summary>Keeps the page's input.</summary>
        Protected Friend Overridable Function PageSave() As Boolean
            Return False
        End Function

        Friend Sub RaiseFunctionKey(ByVal key As Keys)
            Select Case key
                Case Keys.F2 : RaiseEvent F2KeyDown()
                Case Keys.F3 : RaiseEvent F3KeyDown()
                Case Keys.F12 : RaiseEvent F12KeyDown()
            End Select
        End Sub

        Friend Sub RaiseMovePrevious()
            RaiseEvent Click_btnBaseMovePrevious()
        End Sub

        Friend Sub RaiseMoveNext()
            RaiseEvent Click_btnBaseMoveNext()
        End Sub

    End Class

End Namespace

Imports System.IO
Imports System.Reflection
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library

Namespace UI

    ''' <summary>
    ''' Opens the screens of the program by their form ID and keeps the list of open screens.
    ''' A form ID is the class name of a form in one of the program's UI assemblies: the
    ''' assemblies in the program folder (the folder of Framework.UI.dll) that are loaded, and
    ''' the *.UI.dll files there. A form ID of a screen that is not in the program (another
    ''' subsystem's) makes Open/OpenAppend/OpenReplace throw Pap05InvalidOperationException
    ''' and NextFormOpen return False.
    ''' </summary>
    Public Class FormController

        ''' <summary>How a screen is opened from another.</summary>
        Friend Enum OpenKind
            NextForm
            Append
            Replace
            Independent
        End Enum

        Private Shared ReadOnly s_Instance As New FormController()
        Private ReadOnly m_OpenForms As New List(Of Form)
        Private ReadOnly m_FormTypes As New Dictionary(Of String, Type)(StringComparer.OrdinalIgnoreCase)
        Private m_ScannedFiles As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)

        Public Shared ReadOnly Property Instance As FormController
            Get
                Return s_Instance
            End Get
        End Property

        Private Sub New()
        End Sub

        ''' <summary>True when the program is being closed from the cloud side (no end prompt).</summary>
        Public Property IsCloudClose As Boolean

        ''' <summary>The first screen still open (the top menu): the root of the open screens.</summary>
        Public ReadOnly Property RootNode As Form
            Get
                Return m_OpenForms.FirstOrDefault(Function(f) Not f.IsDisposed)
            End Get
        End Property

        ''' <summary>The open screens, oldest first.</summary>
        Public ReadOnly Property OpenForms As IList(Of Form)
            Get
                Return m_OpenForms.AsReadOnly()
            End Get
        End Property

        ''' <summary>Registers a screen that was shown without the controller (the top menu).</summary>
        Public Sub Register(ByVal frm As Form)
            If m_OpenForms.Contains(frm) Then Return
            m_OpenForms.Add(frm)
            AddHandler frm.FormClosed, AddressOf Form_FormClosed
        End Sub

        Private Sub Form_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
            m_OpenForms.Remove(DirectCast(sender, Form))
        End Sub

        ''' <summary>Opens the screen formID over owner with holder.</summary>
        Public Sub Open(ByVal formID As String, ByVal owner As Form, ByVal holder As DataHolder)
            OpenCore(formID, owner, holder, OpenKind.NextForm)
        End Sub

        ''' <summary>Opens the screen formID with holder; independent: as a window of its own, not owned by owner.</summary>
        Public Sub Open(ByVal formID As String, ByVal owner As Form, ByVal independent As Boolean, ByVal holder As DataHolder)
            OpenCore(formID, owner, holder, If(independent, OpenKind.Independent, OpenKind.NextForm))
        End Sub

        ''' <summary>Opens the screen formID beside owner (owner stays as it is). True when it is open.</summary>
        Public Function OpenAppend(ByVal formID As String, ByVal owner As Form, ByVal holder As DataHolder) As Boolean
            Dim child As Form = OpenCore(formID, owner, holder, OpenKind.Append)
            Return Not child.IsDisposed
        End Function

        ''' <summary>Opens the screen formID in place of owner, which closes.</summary>
        Public Sub OpenReplace(ByVal formID As String, ByVal owner As Form, ByVal holder As DataHolder)
            OpenCore(formID, owner, holder, OpenKind.Replace)
        End Sub

        Private Function OpenCore(ByVal formID As String, ByVal owner As Form, ByVal holder As DataHolder, ByVal kind As OpenKind) As Form
            Dim child As Form = CreateForm(formID)
            If child Is Nothing Then Throw New Pap05InvalidOperationException("画面 " & formID & " が見つかりません。")
            ShowChild(child, owner, holder, kind)
            Return child
        End Function

        ''' <summary>Shows frm as a modal dialogue over owner, handing it the owner's context and holder.</summary>
        Public Function ShowDialog(ByVal frm As Form, ByVal owner As Form, Optional ByVal holder As DataHolder = Nothing) As DialogResult
            Prepare(frm, owner, holder)
            Dim base As FormBase = TryCast(frm, FormBase)
            If base IsNot Nothing Then base.IsModalDialog = True
            Register(frm)
            If owner IsNot Nothing AndAlso Not owner.IsDisposed AndAlso owner.Visible Then Return frm.ShowDialog(owner)
            Return frm.ShowDialog()
        End Function

        ''' <summary>A copy of ctx that shares no object with it.</summary>
        Public Function Copy2NewUserContext(ByVal ctx As UserContextData) As UserContextData
            If ctx Is Nothing Then Return Nothing
            Return ctx.Clone()
        End Function

        ''' <summary>
        ''' Closes every open screen but the first (the top menu), newest first. False when a
        ''' screen refused to close.
        ''' </summary>
        Public Function AllClose() As Boolean
            Return CloseForms(False)
        End Function

        ''' <summary>Closes every open screen, the top menu too (the program ends).</summary>
        Public Sub AllLogOff()
            CloseForms(True)
        End Sub

        Private Function CloseForms(ByVal withRoot As Boolean) As Boolean
            Dim root As Form = RootNode
            For Each frm As Form In m_OpenForms.ToArray().Reverse()
                If frm Is root AndAlso Not withRoot Then Continue For
                If frm.IsDisposed Then Continue For
                If frm.Modal Then frm.DialogResult = DialogResult.Cancel
                ' Mono's ShowDialog disables the open screens until its dialogue closes, and Close leaves a disabled
                ' screen open (Windows closes it): under a dialogue not of this list (the bulk restore's) it is enabled first.
                If Not frm.Modal Then frm.Enabled = True
                frm.Close()
                ' A modal screen given its DialogResult ends once its dialog loop resumes.
                If Not frm.IsDisposed AndAlso frm.Visible AndAlso Not frm.Modal Then Return False
            Next
            Return True
        End Function

        ''' <summary>Gives node and every screen it owns the size it was designed at.</summary>
        Public Sub AllDefaultSize(ByVal node As Form)
            If node Is Nothing Then Return
            Dim base As FormBase = TryCast(node, FormBase)
            If base IsNot Nothing AndAlso node.WindowState = FormWindowState.Normal Then node.ClientSize = base.DesignSize
            For Each owned As Form In node.OwnedForms
                AllDefaultSize(owned)
            Next
        End Sub

        ''' <summary>A new instance of the form class named formID, or Nothing if the program has none.</summary>
        Friend Function CreateForm(ByVal formID As String) As Form
            If String.IsNullOrEmpty(formID) Then Return Nothing
            Dim t As Type = FindFormType(formID)
            If t Is Nothing Then Return Nothing
            Dim frm As Form = DirectCast(Activator.CreateInstance(t), Form)
            Dim base As FormBase = TryCast(frm, FormBase)
            If base IsNot Nothing Then base.FormID = formID
            Return frm
        End Function

        Private Function FindFormType(ByVal formID As String) As Type
            Dim t As Type = Nothing
            If m_FormTypes.TryGetValue(formID, t) Then Return t
            Dim folder As String = PathInfo.GetProgramFolder()
            ' Assemblies of the program folder that are loaded already, then the UI assemblies there.
            For Each asm As Assembly In AppDomain.CurrentDomain.GetAssemblies()
                If asm.IsDynamic OrElse String.IsNullOrEmpty(asm.Location) Then Continue For
                If Not String.Equals(Path.GetDirectoryName(asm.Location), folder, StringComparison.OrdinalIgnoreCase) Then Continue For
                AddFormTypes(asm)
            Next
            If m_FormTypes.TryGetValue(formID, t) Then Return t
            For Each file As String In Directory.GetFiles(folder, "*.UI*.dll")
                Dim name As String = Path.GetFileName(file)
                If name.IndexOf(".ServiceGateway", StringComparison.OrdinalIgnoreCase) >= 0 Then Continue For
                If m_ScannedFiles.Contains(name) Then Continue For
                Try
                    AddFormTypes(Assembly.LoadFrom(file))
                Catch ex As BadImageFormatException
                    Logger.Instance.WriteLine(LogLevel.Warn, "FormController: {0} is not an assembly", name)
                End Try
                If m_FormTypes.TryGetValue(formID, t) Then Return t
            Next
            Return Nothing
        End Function

        Private Sub AddFormTypes(ByVal asm As Assembly)
            If Not m_ScannedFiles.Add(Path.GetFileName(asm.Location)) Then Return
            Dim types As Type()
            Try
                types = asm.GetTypes()
            Catch ex As ReflectionTypeLoadException
                types = ex.Types.Where(Function(x) x IsNot Nothing).ToArray()
            End Try
            For Each t As Type In types
                If t.IsAbstract OrElse Not GetType(Form).IsAssignableFrom(t) Then Continue For
                If t.GetConstructor(Type.EmptyTypes) Is Nothing Then Continue For
                If Not m_FormTypes.ContainsKey(t.Name) Then m_FormTypes.Add(t.Name, t)
            Next
        End Sub

        ''' <summary>Hands child the owner's context (a copy) and the holder, and registers it.</summary>
        Private Sub Prepare(ByVal child As Form, ByVal owner As Form, ByVal holder As DataHolder)
            Dim base As FormBase = TryCast(child, FormBase)
            If base Is Nothing Then Return
            Dim ownerBase As FormBase = TryCast(owner, FormBase)
            If base.UserContext Is Nothing AndAlso ownerBase IsNot Nothing Then base.UserContext = Copy2NewUserContext(ownerBase.UserContext)
            If holder IsNot Nothing Then base.DataHolder = holder
        End Sub

        Friend Sub ShowChild(ByVal child As Form, ByVal owner As Form, ByVal holder As DataHolder, ByVal kind As OpenKind)
            Prepare(child, owner, holder)
            Register(child)
            Dim hideOwner As Boolean = kind = OpenKind.NextForm AndAlso owner IsNot Nothing AndAlso LocalSettings.Instance.AlwaysReplaceForm
            If owner IsNot Nothing Then
                Dim childID As String = If(TypeOf child Is FormBase, DirectCast(child, FormBase).FormID, child.Name)
                AddHandler child.FormClosed,
                    Sub(sender As Object, e As FormClosedEventArgs)
                        If owner.IsDisposed Then Return
                        If hideOwner Then owner.Show()
                        Dim ownerBase As FormBase = TryCast(owner, FormBase)
                        If ownerBase IsNot Nothing Then ownerBase.ChildFormClosed(childID)
                    End Sub
            End If
            Select Case kind
                Case OpenKind.Independent
                    child.Show()
                Case OpenKind.Replace
                    Dim newOwner As Form = If(owner Is Nothing, Nothing, owner.Owner)
                    If newOwner Is Nothing Then child.Show() Else child.Show(newOwner)
                    If owner IsNot Nothing Then owner.Close()
                Case Else
                    If owner Is Nothing OrElse Not owner.Visible Then child.Show() Else child.Show(owner)
                    If hideOwner AndAlso Not child.IsDisposed Then owner.Hide()
            End Select
        End Sub

    End Class

End Namespace

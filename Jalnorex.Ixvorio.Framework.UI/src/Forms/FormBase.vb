Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library

Namespace UI

    ''' <summary>How a screen ended, as the screens write it into their data holders.</summary>
    Public Enum FormStatus
        Success = 0
        Cancel = 1
        Fail = 2
    End Enum

    ''' <summary>
    ''' Base of every screen: the context it works in (UserContext), the data handed to it
    ''' (DataHolder), its form ID and help ID. Function keys pressed anywhere on the form go to
    ''' the form's function control (JalnorexFunctionControl), which raises the key's event.
    ''' The subclasses place their own header, function and status controls.
    ''' </summary>
    Public Class FormBase
        Inherits Form

        Private m_UserContext As UserContextData
        Private m_FormID As String
        Private m_InLoad As Boolean
        Private m_CloseRequested As Boolean
        Private m_IsClosed As Boolean

        ''' <summary>Corporate (0) or individual (1) client, as the client screens write Komonsaki.Kubun.</summary>
        Public Enum compKubun
            Hojin = 0
            Kojin = 1
        End Enum

        Public Enum KomonsakiKubun
            Hojin = 0
            Kojin = 1
        End Enum

        ''' <summary>How a processing screen ended, as FormStatus (the backup screens write it into their holders).</summary>
        Public Enum EndStatusCons
            Normal = 0
            Cancel = 1
            ErrExit = 2
        End Enum

        Public Sub New()
            MyBase.New()
            Me.KeyPreview = True
        End Sub

        ''' <summary>The context (office, user, client, subsystem) the screen works in; the header bands show it.</summary>
        <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
        Public Property UserContext As UserContextData
            Get
                Return m_UserContext
            End Get
            Set(ByVal value As UserContextData)
                m_UserContext = value
                For Each header As JalnorexHeaderControl In FindControls(Of JalnorexHeaderControl)(Me)
                    header.UserContext = value
                Next
            End Set
        End Property

        ''' <summary>The data the opener hands in and reads back.</summary>
        <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
        Public Property DataHolder As DataHolder

        ''' <summary>The screen's ID: the class name unless set.</summary>
        Public Property FormID As String
            Get
                If String.IsNullOrEmpty(m_FormID) Then Return Me.GetType().Name
                Return m_FormID
            End Get
            Set(ByVal value As String)
                m_FormID = value
            End Set
        End Property

        ''' <summary>The help topic of the screen (HelpController takes the form ID when it is empty).</summary>
        Public Property HelpID As String

        ''' <summary>True when the screen is shown as a modal dialogue.</summary>
        Public Property IsModalDialog As Boolean

        ''' <summary>True once the screen has closed.</summary>
        Public ReadOnly Property IsClosed As Boolean
            Get
                Return m_IsClosed OrElse Me.IsDisposed
            End Get
        End Property

        ''' <summary>The size the screen was designed at (the size controller scales from it).</summary>
        Public Overridable ReadOnly Property DesignSize As Size
            Get
                Return Me.ClientSize
            End Get
        End Property

        ''' <summary>
        ''' Closes the screen. Called while the screen loads, it closes once loading is done.
        ''' </summary>
        Public Sub CloseMe()
            If m_InLoad OrElse Not Me.IsHandleCreated Then
                m_CloseRequested = True
                Return
            End If
            Me.Close()
        End Sub

        ''' <summary>
        ''' Opens the screen named formID (a form class of the program) as the next screen, with
        ''' a copy of this screen's context and the holder. False when no such screen exists or
        ''' the screen closed itself while opening.
        ''' </summary>
        Public Function NextFormOpen(ByVal formID As String, Optional ByVal holder As DataHolder = Nothing) As Boolean
            Dim child As Form = FormController.Instance.CreateForm(formID)
            If child Is Nothing Then
                Logger.Instance.WriteLine(LogLevel.Warn, "NextFormOpen: form {0} not found", formID)
                Return False
            End If
            FormController.Instance.ShowChild(child, Me, holder, FormController.OpenKind.NextForm)
            Return Not child.IsDisposed
        End Function

        ''' <summary>value cut (toward zero) to digits decimals.</summary>
        Protected Shared Function RoundDown(ByVal value As Double, ByVal digits As Integer) As Double
            Dim scale As Double = Math.Pow(10, digits)
            Return Math.Truncate(value * scale) / scale
        End Function

        ''' <summary>Called when a screen this screen opened has closed.</summary>
        Public Overridable Sub ChildFormClosed(ByVal childFormName As String)
        End Sub

        ''' <summary>Writes an access to personal data (backup, restore, export, import) to the log.</summary>
        Public Sub RegistPersonalInfoLog(ByVal logKbn As FwkConst.PersonalInfoLogKbn, ByVal ctx As UserContextData, ByVal title As String, ByVal detail As String)
            Dim userID As String = If(ctx Is Nothing OrElse ctx.User Is Nothing, "", ctx.User.UserID)
            Dim komonsakiID As String = If(ctx Is Nothing OrElse ctx.Komonsaki Is Nothing, "", ctx.Komonsaki.KomonsakiID)
            Logger.Instance.WriteLine(LogLevel.Info, "PersonalInfoLog {0} user={1} client={2} {3} {4}", logKbn, userID, komonsakiID, title, detail)
        End Sub

        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            m_InLoad = True
            Try
                For Each header As JalnorexHeaderControl In FindControls(Of JalnorexHeaderControl)(Me)
                    header.UserContext = m_UserContext
                Next
                MyBase.OnLoad(e)
            Finally
                m_InLoad = False
            End Try
            If m_CloseRequested Then Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
        End Sub

        Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
            m_IsClosed = True
            MyBase.OnFormClosed(e)
        End Sub

        ''' <summary>
        ''' F1-F12 and Shift+F1-F12 go to the first function control of the form. The key's handler runs in
        ''' the key's pre-processing, which Mono's message loop, unlike .NET's, runs outside its guard: an
        ''' exception that the handler lets out goes to Application.ThreadException, as from a click.
        ''' </summary>
        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
            Dim code As Keys = keyData And Keys.KeyCode
            If code >= Keys.F1 AndAlso code <= Keys.F12 Then
                For Each fn As JalnorexFunctionControl In FindControls(Of JalnorexFunctionControl)(Me)
                    Try
                        If fn.ProcessFunctionKey(keyData) Then Return True
                    Catch ex As Exception
                        Application.OnThreadException(ex)
                        Return True
                    End Try
                Next
            End If
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function

        ''' <summary>The controls of type T in parent and its children, in order.</summary>
        Friend Shared Function FindControls(Of T As Control)(ByVal parent As Control) As List(Of T)
            Dim found As New List(Of T)
            For Each c As Control In parent.Controls
                If TypeOf c Is T Then found.Add(DirectCast(c, T))
                If Not TypeOf c Is Form Then found.AddRange(FindControls(Of T)(c))
            Next
            Return found
        End Function

    End Class

End Namespace

Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway

Namespace UI

    ''' <summary>Level of a message of the message master (M_FwkMessage.MessageLevel).</summary>
    Public Enum MessageLevel
        ''' <summary>
        ''' These numbers are the values stored in M_FwkMessage.MessageLevel, and ShowMaster casts
        ''' the stored value to this enum. Renumbering would therefore change which buttons existing
        ''' messages get. A stored value outside 1 to 6 falls to the default of OK with the
        ''' information icon.
        ''' </summary>
        Information = 1
        Question = 2
        Warning = 3
        Alert = 4
        QuestionCancel = 5
        ConfirmOKCancel = 6
    End Enum

    ''' <summary>
    ''' Messages and small helpers of the screens. ShowMessage reads the message master through
    ''' FwkMessageInfoLogicGW: the text with its {KEY} placeholders filled, the title, and the
    ''' level, which gives the buttons (1 OK, 2 Yes/No, 3 OK warning, 4 OK error, 5 Yes/No/Cancel,
    ''' 6 OK/Cancel).
    ''' </summary>
    Public Module UIUtil

        ''' <summary>How a label looks when SetEnable switches it.</summary>
        Public Enum TextState
            ''' <summary>
            ''' Only an enabled label with Emphasis is bold. A disabled label is always regular,
            ''' whatever state is passed.
            ''' </summary>
            Normal = 0
            Emphasis = 1
        End Enum

        ''' <summary>Shows the message id of the message master with up to three KEY/value pairs.</summary>
        Public Function ShowMessage(ByVal ctx As UserContextData, ByVal messageID As String,
                                    Optional ByVal key1 As String = "", Optional ByVal value1 As String = "",
                                    Optional ByVal key2 As String = "", Optional ByVal value2 As String = "",
                                    Optional ByVal key3 As String = "", Optional ByVal value3 As String = "") As DialogResult
            Return ShowMaster(ctx, messageID, False, key1, value1, key2, value2, key3, value3)
        End Function

        ''' <summary>ShowMessage, for the messages that come on top of another dialogue.</summary>
        Public Function ShowMessage2(ByVal ctx As UserContextData, ByVal messageID As String,
                                     Optional ByVal key1 As String = "", Optional ByVal value1 As String = "",
                                     Optional ByVal key2 As String = "", Optional ByVal value2 As String = "",
                                     Optional ByVal key3 As String = "", Optional ByVal value3 As String = "") As DialogResult
            ' This passes exactly the same arguments to ShowMaster as ShowMessage does (big
            ' False), so the box looks and behaves the same. Its owner is chosen by ShowBox from
            ' the active form.
            Return ShowMaster(ctx, messageID, False, key1, value1, key2, value2, key3, value3)
        End Function

        ''' <summary>ShowMessage in the large message box (long lists).</summary>
        Public Function ShowBigMessage(ByVal ctx As UserContextData, ByVal messageID As String,
                                       Optional ByVal key1 As String = "", Optional ByVal value1 As String = "",
                                       Optional ByVal key2 As String = "", Optional ByVal value2 As String = "",
                                       Optional ByVal key3 As String = "", Optional ByVal value3 As String = "") As DialogResult
            Return ShowMaster(ctx, messageID, True, key1, value1, key2, value2, key3, value3)
        End Function

        ''' <summary>
        ''' The common path of the three ShowMessage variants. It looks up the message with its
        ''' placeholder pairs, falls back when the message is missing, maps the level to buttons and
        ''' icon, then shows the normal or large form modally.
        ''' </summary>
        Private Function ShowMaster(ByVal ctx As UserContextData, ByVal messageID As String, ByVal big As Boolean,
                                    ByVal key1 As String, ByVal value1 As String, ByVal key2 As String, ByVal value2 As String,
                                    ByVal key3 As String, ByVal value3 As String) As DialogResult
            Dim info As MessageInfoData = New FwkMessageInfoLogicGW().GetMessageInfo(ctx, messageID, key1, value1, key2, value2, key3, value3)
            ' A missing message id does not stop the caller. A warning is logged, and an
            ' Alert-level box naming the id is shown, whose only button is OK. A caller expecting
            ' Yes or No therefore gets OK here.
            If info Is Nothing Then
                Logger.Instance.WriteLine(LogLevel.Warn, "Message {0} is not in the message master", messageID)
                info = New MessageInfoData With {.MessageID = messageID, .MessageTitle = "エラー",
                    .MessageContents = "メッセージが存在しませんでした。MessageID=" & messageID, .MessageLevel = MessageLevel.Alert}
            End If
            ' These defaults cover Information and any unknown level. Warning and Alert change
            ' only the icon. Example: level 5 gives Yes/No/Cancel with the question icon, so
            ' callers of such messages must handle Cancel as well as Yes and No.
            Dim buttons As MessageBoxButtons = MessageBoxButtons.OK
            Dim icon As MessageBoxIcon = MessageBoxIcon.Information
            Select Case CType(info.MessageLevel, MessageLevel)
                Case MessageLevel.Question
                    buttons = MessageBoxButtons.YesNo : icon = MessageBoxIcon.Question
                Case MessageLevel.Warning
                    icon = MessageBoxIcon.Warning
                Case MessageLevel.Alert
                    icon = MessageBoxIcon.Error
                Case MessageLevel.QuestionCancel
                    buttons = MessageBoxButtons.YesNoCancel : icon = MessageBoxIcon.Question
                Case MessageLevel.ConfirmOKCancel
                    buttons = MessageBoxButtons.OKCancel : icon = MessageBoxIcon.Question
            End Select
            ' frmFwkBigMessageInfo is assigned to a frmFwkMessageInfo variable, so both kinds of
            ' box go through the same ShowBox path.
            Dim frm As frmFwkMessageInfo
            If big Then
                frm = New frmFwkBigMessageInfo(info.MessageTitle, info.MessageContents, buttons, icon)
            Else
                frm = New frmFwkMessageInfo(info.MessageTitle, info.MessageContents, buttons, icon)
            End If
            Return ShowBox(frm)
        End Function

        Public Function ShowErrorMessage(ByVal message As String, Optional ByVal buttons As MessageBoxButtons = MessageBoxButtons.OK,
                                         Optional ByVal icon As MessageBoxIcon = MessageBoxIcon.Error, Optional ByVal isDetail As Boolean = False) As DialogResult
            ' The title is fixed. Unlike the exception overload, isDetail defaults to False here.
            Return ShowBox(New frmFwkMessageInfo("エラー", message, buttons, icon, isDetail))
        End Function

        ''' <summary>An error message with the exception, which is logged and shown as the detail.</summary>
        Public Function ShowErrorMessage(ByVal message As String, ByVal ex As Exception, Optional ByVal buttons As MessageBoxButtons = MessageBoxButtons.OK,
                                         Optional ByVal icon As MessageBoxIcon = MessageBoxIcon.Error, Optional ByVal isDetail As Boolean = True) As DialogResult
            ' The full exception text (ToString) is logged at Error level before the box opens.
            ' When ex is Nothing, nothing is logged, but the box is still shown with the message.
            If ex IsNot Nothing Then Logger.Instance.WriteTrace(LogLevel.Error, message, ex.ToString())
            Return ShowBox(New frmFwkMessageInfo("エラー", message, buttons, icon, isDetail, ex))
        End Function

        Public Function ShowWarningMessage(ByVal message As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon,
                                           Optional ByVal isDetail As Boolean = False) As DialogResult
            Return ShowBox(New frmFwkMessageInfo("警告", message, buttons, icon, isDetail))
        End Function

        Public Function ShowInfomationMessage(ByVal message As String, Optional ByVal buttons As MessageBoxButtons = MessageBoxButtons.OK,
                                              Optional ByVal icon As MessageBoxIcon = MessageBoxIcon.Information, Optional ByVal isDetail As Boolean = False) As DialogResult
            Return ShowBox(New frmFwkMessageInfo("情報", message, buttons, icon, isDetail))
        End Function

        Public Function ShowConfirmMessage(ByVal message As String, Optional ByVal buttons As MessageBoxButtons = MessageBoxButtons.YesNo,
                                           Optional ByVal icon As MessageBoxIcon = MessageBoxIcon.Question, Optional ByVal isDetail As Boolean = False) As DialogResult
            Return ShowBox(New frmFwkMessageInfo("確認", message, buttons, icon, isDetail))
        End Function

        ''' <summary>
        ''' Using disposes the form once the modal call returns, so callers must not keep a
        ''' reference to it.
        ''' </summary>
        Private Function ShowBox(ByVal frm As frmFwkMessageInfo) As DialogResult
            Using frm
                Dim owner As Form = Form.ActiveForm
                ' The box is owned by the active form only if that form is visible and is not the
                ' box itself. Otherwise, for example before any screen is shown or when the active
                ' form is hidden, it opens without an owner.
                If owner IsNot Nothing AndAlso owner IsNot frm AndAlso owner.Visible Then Return frm.ShowDialog(owner)
                Return frm.ShowDialog()
            End Using
        End Function

        ''' <summary>The control named name in parent or its children (Nothing if none).</summary>
        Public Function FindControl(ByVal parent As Control, ByVal name As String) As Control
            ' A Nothing parent returns Nothing instead of throwing. The search covers all
            ' descendants, and when several controls share the name, the first in the array that
            ' Find returns is used.
            If parent Is Nothing Then Return Nothing
            Dim found As Control() = parent.Controls.Find(name, True)
            If found.Length = 0 Then Return Nothing
            Return found(0)
        End Function

        ''' <summary>Enables or disables a label; state says how the enabled text looks.</summary>
        Public Sub SetEnable(ByVal label As Control, ByVal enabled As Boolean, ByVal state As TextState)
            label.Enabled = enabled
            ' A new Font is built from the current one on each call, and only its style changes.
            ' For example, SetEnable(lbl, False, TextState.Emphasis) gives a disabled label in
            ' regular type.
            label.Font = New Font(label.Font, If(enabled AndAlso state = TextState.Emphasis, FontStyle.Bold, FontStyle.Regular))
        End Sub

        ''' <summary>The program's beep, unless switched off (SystemInfo\IsBeep = "0").</summary>
        Public Sub JalnorexBeep()
            ' Only the exact value "0" silences the beep; any other value plays it.
            If RegUtil.GetSettingString("IsBeep", "SystemInfo") = "0" Then Return
            System.Media.SystemSounds.Beep.Play()
        End Sub

        ''' <summary>Runs an administration tool with raised rights: 0 when started, -1 when it could not be.</summary>
        Public Function AdminExcec(ByVal command As String) As Integer
            Try
                ' Shell execute with the runas verb asks Windows for elevated rights. The process
                ' handle is disposed at once without waiting, so 0 means the tool started, not
                ' that it finished or succeeded.
                Dim info As New ProcessStartInfo(command) With {.UseShellExecute = True, .Verb = "runas"}
                Using Process.Start(info)
                End Using
                Return 0
            Catch ex As Exception When TypeOf ex Is ComponentModel.Win32Exception OrElse TypeOf ex Is IO.FileNotFoundException OrElse TypeOf ex Is InvalidOperationException
                Logger.Instance.WriteTrace(LogLevel.Warn, "AdminExcec " & command, ex.ToString())
                Return -1
            End Try
        End Function

    End Module

End Namespace

Namespace UI

    ''' <summary>The errors of a CSV read (CsvLoadResultData.Err), one message a line.</summary>
    Public Class ErrInfoCollection
        Inherits List(Of String)
    End Class

End Namespace

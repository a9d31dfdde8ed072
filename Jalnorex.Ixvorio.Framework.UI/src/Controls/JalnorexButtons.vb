Imports Infragistics.Win

Namespace UI

    ''' <summary>Moves an Appearance's Changed handler from the old appearance to the new one.</summary>
    Friend Module AppearanceHelper

        Friend Function Attach(ByVal oldValue As Appearance, ByVal newValue As Appearance, ByVal handler As EventHandler) As Appearance
            If oldValue IsNot Nothing Then RemoveHandler oldValue.Changed, handler
            If newValue IsNot Nothing Then AddHandler newValue.Changed, handler
            Return newValue
        End Function

    End Module

    ''' <summary>
    ''' The framework's push button: an UltraButton (a Button showing an Appearance) that shows
    ''' HotTrackAppearance under the mouse and can pass Enter / Shift+Enter on to the next control.
    ''' </summary>
    Public Class JalnorexButton
        Inherits Infragistics.Win.Misc.UltraButton

        Private _hotTrackAppearance As Appearance
        Private _hot As Boolean

        Public Shadows Property Appearance As Appearance
            Get
                If MyBase.Appearance Is Nothing Then MyBase.Appearance = New Appearance()
                Return MyBase.Appearance
            End Get
            Set(ByVal value As Appearance)
                MyBase.Appearance = value
            End Set
        End Property

        Public Property HotTrackAppearance As Appearance
            Get
                If _hotTrackAppearance Is Nothing Then Me.HotTrackAppearance = New Appearance()
                Return _hotTrackAppearance
            End Get
            Set(ByVal value As Appearance)
                _hotTrackAppearance = AppearanceHelper.Attach(_hotTrackAppearance, value, AddressOf HotTrackAppearance_Changed)
            End Set
        End Property

        Public Property PressedAppearance As Appearance
        Public Property AutoRepeat As Boolean
        Public Property ShowOutline As Boolean = True
        Public Property MenuHelpEnabled As Boolean = True

        ''' <summary>Enter on the focused button clicks it (False: Enter moves to the next control).</summary>
        Public Property ExecuteEnterClick As Boolean = True

        ''' <summary>Shift+Enter moves the focus back to the previous control.</summary>
        Public Property MoveShiftEnter As Boolean

        Private Sub HotTrackAppearance_Changed(ByVal sender As Object, ByVal e As EventArgs)
            If _hot Then _hotTrackAppearance.ApplyTo(Me)
        End Sub

        Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
            MyBase.OnMouseEnter(e)
            If UseHotTracking = DefaultableBoolean.True AndAlso _hotTrackAppearance IsNot Nothing AndAlso Me.Enabled Then
                _hot = True
                _hotTrackAppearance.ApplyTo(Me)
            End If
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            MyBase.OnMouseLeave(e)
            If _hot Then
                _hot = False
                If MyBase.Appearance IsNot Nothing Then MyBase.Appearance.ApplyTo(Me)
            End If
        End Sub

        Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
            If keyData = Keys.Enter AndAlso Not ExecuteEnterClick AndAlso Me.Parent IsNot Nothing Then
                Return Me.Parent.SelectNextControl(Me, True, True, True, True)
            End If
            If keyData = (Keys.Enter Or Keys.Shift) AndAlso MoveShiftEnter AndAlso Me.Parent IsNot Nothing Then
                Return Me.Parent.SelectNextControl(Me, False, True, True, True)
            End If
            Return MyBase.ProcessDialogKey(keyData)
        End Function

    End Class

    ''' <summary>
    ''' A menu entry: FormID names the form that the menu opens, FunctionID the function whose
    ''' permission it needs, MenuNumber its number on the menu.
    ''' </summary>
    Public Class JalnorexMenuButton
        Inherits JalnorexButton

        Public Property FormID As String = ""
        Public Property FunctionID As String = ""
        Public Property MenuNumber As String = ""
        Public Property IsCloudEnabled As Boolean = True
        Public Property IsRemoteEnabled As Boolean = True
        Public Property UseKomonsakiUser As Boolean = True

    End Class

    ''' <summary>The button of the top menu that leads to the web services.</summary>
    Public Class JalnorexWebMenuButton
        Inherits JalnorexButton

        Public Property IsSelectedKomon As Boolean

    End Class

End Namespace

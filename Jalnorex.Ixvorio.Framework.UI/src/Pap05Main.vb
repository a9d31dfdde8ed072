Namespace UI

    ''' <summary>
    ''' The program shell's notice that the top menu is up: the start raises ShowTopMenu after it
    ''' has shown the top menu, whose Load subscribes to it (start-up checks of the top menu).
    ''' </summary>
    Public NotInheritable Class Pap05Main

        Private Sub New()
        End Sub

        Public Shared Event ShowTopMenu()

        ''' <summary>Raises ShowTopMenu.</summary>
        Public Shared Sub RaiseShowTopMenu()
            RaiseEvent ShowTopMenu()
        End Sub

    End Class

End Namespace

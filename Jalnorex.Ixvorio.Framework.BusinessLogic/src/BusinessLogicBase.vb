Namespace BusinessLogic

    ''' <summary>Base of the business logic classes: the helpers their methods call unqualified.</summary>
    Public Class BusinessLogicBase

        ''' <summary>Throws an ArgumentException with the message when the condition does not hold.</summary>
        Protected Sub Assert(ByVal condition As Boolean, ByVal message As String)
            If Not condition Then Throw New ArgumentException(message)
        End Sub

        Protected Shared Function RemoveSpace(ByVal value As Object) As String
            Return Library.Strings.RemoveSpace(value)
        End Function

    End Class

End Namespace

Namespace Library.Attribute

    ''' <summary>The revision of a class, written on the class.</summary>
    <AttributeUsage(AttributeTargets.All, AllowMultiple:=True, Inherited:=False)>
    Public NotInheritable Class ClassVersionAttribute
        Inherits System.Attribute

        Public ReadOnly Property Version As String

        Public Sub New(ByVal version As String)
            Me.Version = version
        End Sub
    End Class

End Namespace

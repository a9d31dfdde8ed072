Namespace Library

    ''' <summary>Base of the program's own exceptions.</summary>
    Public Class Pap05Exception
        Inherits Exception

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal innerException As Exception)
            MyBase.New(message, innerException)
        End Sub
    End Class

    ''' <summary>A database operation failed (inner: the SqlException or a nested Pap05DBException).</summary>
    Public Class Pap05DBException
        Inherits Pap05Exception

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal innerException As Exception)
            MyBase.New(message, innerException)
        End Sub
    End Class

    ''' <summary>An argument was not acceptable.</summary>
    Public Class Pap05ArgumentException
        Inherits Pap05Exception

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal innerException As Exception)
            MyBase.New(message, innerException)
        End Sub
    End Class

    ''' <summary>An operation is not possible in the current state.</summary>
    Public Class Pap05InvalidOperationException
        Inherits Pap05Exception

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal innerException As Exception)
            MyBase.New(message, innerException)
        End Sub
    End Class

    ''' <summary>A subsystem assembly of an old (.NET 1.1) version was met.</summary>
    Public Class Pap05AssemblyV11Exception
        Inherits Pap05Exception

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal innerException As Exception)
            MyBase.New(message, innerException)
        End Sub
    End Class

End Namespace

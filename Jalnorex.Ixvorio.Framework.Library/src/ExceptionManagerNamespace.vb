' 18 files of Backup.Data write "using Jalnorex.Ixvorio.Framework.ExceptionManager;" and use nothing from
' it; C# needs the namespace to exist, so it holds this one internal marker.
Namespace ExceptionManager

    Friend NotInheritable Class NamespaceMarker
    End Class

End Namespace

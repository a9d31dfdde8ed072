' Pckaikei.UI's frmPckaikeiDateSetting2.cs writes "using Jalnorex.Ixvorio.Framework.Library.Message;" and
' uses nothing from it; C# needs the namespace to exist, so it holds this one internal marker.
Namespace Library.Message

    Friend NotInheritable Class NamespaceMarker
    End Class

End Namespace

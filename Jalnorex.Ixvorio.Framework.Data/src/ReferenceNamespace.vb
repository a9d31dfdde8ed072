' Pckaikei.UI's frmPckaikeiMasterParamMapping.MasterSelectionAndRowEditing.cs writes "using Jalnorex.Ixvorio.Framework.Data.Reference;" and
' uses nothing from it; C# needs the namespace to exist, so it holds this one internal marker.
Namespace Data.Reference

    Friend NotInheritable Class NamespaceMarker
    End Class

End Namespace

' Stand-in for the COM interop of Microsoft Internet Controls (SHDocVw), which is not to be had
' here: frmCmmBackupSettei creates an InternetExplorerClass and never uses it.
Namespace Global.SHDocVw

    Public Interface InternetExplorer
    End Interface

    Public Class InternetExplorerClass
        Implements InternetExplorer
    End Class

End Namespace

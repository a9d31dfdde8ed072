''' <summary>The constructor that the designer file's InitializeComponent needs (no file of frmCmmInfo holds one).</summary>
Partial Class frmCmmInfo

    Public Sub New()
        InitializeComponent()
    End Sub

End Class

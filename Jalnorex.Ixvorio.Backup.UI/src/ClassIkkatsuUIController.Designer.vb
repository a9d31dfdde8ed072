Partial Class ClassIkkatsuUIController

    Private Sub InitializeComponent()
        Me.SuspendLayout()
        Me.ClientSize = New System.Drawing.Size(1016, 696)
        Me.Name = "ClassIkkatsuUIController"
        Me.ResumeLayout(False)

    End Sub

End Class

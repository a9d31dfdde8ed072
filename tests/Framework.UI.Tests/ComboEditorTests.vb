Imports Jalnorex.Ixvorio.Framework.UI
Imports Xunit

Public Class ComboEditorTests

    ' The history screens set a filter combo's text in Load before all the filter fields its
    ' handler reads are set: only a choice (SelectedIndex, the user) raises SelectedIndexChanged.
    <Fact>
    Public Sub TextSetFromCodeChoosesTheItemWithoutTheChangeEvent()
        Using combo As New JalnorexComboEditor()
            combo.DropDownStyle = ComboBoxStyle.DropDownList
            combo.Items.Add("すべて")
            combo.Items.Add("法人")
            Dim raised As Integer = 0
            AddHandler combo.SelectedIndexChanged, Sub() raised += 1

            combo.Text = "法人"
            Assert.Equal(1, combo.SelectedIndex)
            Assert.Equal(0, raised)

            combo.SelectedIndex = 0
            Assert.Equal(1, raised)
        End Using
    End Sub

End Class

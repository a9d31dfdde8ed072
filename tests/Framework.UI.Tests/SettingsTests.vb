Imports System.IO
Imports Jalnorex.Ixvorio.Framework.UI
Imports Xunit

''' <summary>The per-user settings files of this machine (under %APPDATA%\JalnorexSoftware\ePAP).</summary>
Public Class SettingsTests

    ''' <summary>As frmCmmKeyboardSettei does: a value set through Instance is written by the Save of the reference taken before.</summary>
    <Fact>
    Public Sub TheKeyboardSettingsSetThroughInstanceAreWrittenBySave()
        Dim settings As FwkEPapInputControlData = FwkEPapInputControlData.Instance
        FwkEPapInputControlData.Instance.LicenceExpirationDate = New Date(2027, 3, 31)
        settings.Save()
        Dim settingsFile As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "JalnorexSoftware", "ePAP", "FwkEPapInputControl.txt")
        Assert.Contains("LicenceExpirationDate=" & New Date(2027, 3, 31).Ticks, File.ReadAllLines(settingsFile))
    End Sub

End Class

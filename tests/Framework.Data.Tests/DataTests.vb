Imports Jalnorex.Ixvorio.Framework.Data
Imports Xunit

Public Class DataTests

    <Fact>
    Public Sub CloneOfUserContextSharesNothingWithTheOriginal()
        Dim ctx As New UserContextData With {.JimushoID = "J1", .SubSystemID = "Zai"}
        ctx.User.UserID = "u1"
        ctx.Komonsaki.NaibuID = 5

        ' Clone must copy the nested User and Komonsaki objects as well, or the changes made to
        ' the copy below would show through in ctx.
        Dim copy As UserContextData = ctx.Clone()
        copy.SubSystemID = "Nen"
        copy.User.UserID = "u2"
        copy.Komonsaki.NaibuID = 6

        Assert.Equal("Zai", ctx.SubSystemID)
        Assert.Equal("u1", ctx.User.UserID)
        Assert.Equal(5, ctx.Komonsaki.NaibuID)
        ' A field left untouched on the copy keeps the original's value.
        Assert.Equal("J1", copy.JimushoID)
    End Sub

    <Fact>
    Public Sub ShoriKbnOfASubsystemIsFoundByIdAndAMissingOneIsNotInUse()
        Dim list As New ShoriKbnCollection()
        list.Add(New ShoriKbnData With {.SubSystemID = "Zai", .SubSystemUseFlg = True, .DataVersion = 30})

        ' The ID is matched without regard to case: "ZAI" finds the entry added as "Zai".
        Assert.Equal(30, list.GetShoriKbnData("ZAI").DataVersion)
        ' An ID that is not in the list still gives back an object, with SubSystemUseFlg False.
        Assert.False(list.GetShoriKbnData("Nen").SubSystemUseFlg)
    End Sub

    <Fact>
    Public Sub ConfigElementIsReadFromTheProgramConfigFile()
        ' The values come from the appSettings entries in the program's config file; a key that
        ' isn't there returns the default passed last.
        Assert.Equal("lounge.xml", ConfigUtil.GetConfigElement("appSettings", "add", "key", "LoungeSearchUrl", "value", ""))
        Assert.Equal("none", ConfigUtil.GetConfigElement("appSettings", "add", "key", "Missing", "value", "none"))
        Assert.Equal("lounge.xml", ConfigUtil.GetAppSettingsProperty("LoungeSearchUrl", ""))
    End Sub

    <Fact>
    Public Sub IniValuesAreWrittenIntoTheirSectionAndReadBack()
        ' A new GUID-named file in the temp folder does not exist yet, so the first read must
        ' return the default.
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString() & ".ini")
        Try
            Assert.Equal("False", IniFileUtil.GetIni("NumberBasicInfo", "NumberUmu", "False", path))
            IniFileUtil.SetIni("NumberBasicInfo", "NumberUmu", "True", path)
            IniFileUtil.SetIni("ｼｽﾃﾑ情報", "ESMDIR", "C:\ESM", path)
            IniFileUtil.SetIni("NumberBasicInfo", "NumberShoriID", "7", path)
            ' Section and key are matched without regard to case, so this lower-case write
            ' replaces the earlier "True" instead of adding a second entry.
            IniFileUtil.SetIni("numberbasicinfo", "numberumu", "False", path)

            Assert.Equal("False", IniFileUtil.GetIni("NumberBasicInfo", "NumberUmu", "", path))
            Assert.Equal("7", IniFileUtil.GetIni("NumberBasicInfo", "NumberShoriID", "", path))
            Assert.Equal("C:\ESM", IniFileUtil.GetIni("ｼｽﾃﾑ情報", "ESMDIR", "", path))
            ' A key is looked up only in its own section: NumberShoriID exists under
            ' NumberBasicInfo but not here, so the default "" comes back.
            Assert.Equal("", IniFileUtil.GetIni("ｼｽﾃﾑ情報", "NumberShoriID", "", path))
        Finally
            ' Deletes the temporary file even when an assertion fails.
            IO.File.Delete(path)
        End Try
    End Sub

End Class

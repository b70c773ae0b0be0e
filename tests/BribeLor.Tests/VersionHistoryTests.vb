''' <summary>
''' Checks that the release history names every version from 5631 to 5758 newest first, taking each
''' section's first Header output as its title, with the two beta sections placed between 5705 and
''' 5704, and that AppInfoSetup records the program name and 5758 as the current version.
''' </summary>
Public Class VersionHistoryTests

    <Fact>
    Public Sub HistoryListsEveryReleaseNewestFirstWithTheBetaSectionsAfter5705()
        Dim Headers = StackVersionHistory.GetVersionHistory.Select(Function(s) s.Section.First(Function(o) o.Kind = OutputKind.Header).Text).ToList
        Dim Versions = Headers.Where(Function(h) h.StartsWith("Version ")).Select(Function(h) CInt(h.Substring(8))).ToList

        Assert.Equal(Enumerable.Range(5631, 5758 - 5631 + 1).Reverse, Versions)
        Dim i = Headers.IndexOf("Version 5705")
        Assert.Equal({"New Springs Functionality - Beta", "New Gap Functionality - Beta", "Version 5704"}, Headers.Skip(i + 1).Take(3))
    End Sub

    <Fact>
    Public Sub AppInfoSetupDescribesThisProgram()
        GlobalInfo.AppInfoSetup()

        Assert.Equal("BribeLor", Valretro_ApplicationInfo.AppInfo.Name)
        Assert.Equal(5758, Valretro_ApplicationInfo.AppInfo.CurrentVersion)
    End Sub

End Class

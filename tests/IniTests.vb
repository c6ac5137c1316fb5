''' <summary>The INI and path rules that every job rests on (Module1, PathEx).</summary>
Public Module IniTests
    ''' <summary>
    ''' Each write rereads data.w. The second Pixel write replaces its line in place, FontSize is
    ''' inserted at the end of [Set] before [Links], and removing the absent key b leaves the lines
    ''' as they were.
    ''' </summary>
    Public Sub IniWritesKeepOtherSectionsAndReadsFallBack()
        WriteINI("Set", "Pixel", "24", "data.w")
        WriteINI("Links", "a", "/p/a", "data.w")
        WriteINI("Set", "Pixel", "28", "data.w")
        WriteINI("Set", "FontSize", "12", "data.w")
        WriteINI("Links", "b", Nothing, "data.w")
        Assert.Equal("[Set],Pixel=28,FontSize=12,[Links],a=/p/a", ReadFile("data.w"))
        WriteINI("Set", "Pixel", Nothing, "data.w")
        Assert.Equal("[Set],FontSize=12,[Links],a=/p/a", ReadFile("data.w"))

        ' ReadSection reads only the named section, so a key that exists only under [Set] gives ""
        ' when asked for under [Links].
        Assert.Equal("", ReadStrFromINI("Links", "FontSize", "data.w"))
        WriteINI("Set", "ZoomPicture", "x", "data.w")
        ' "x" does not parse as an integer, so the default 1 comes back. A missing file gives the
        ' default as well.
        Assert.Equal(1, ReadIntFromINI("Set", "ZoomPicture", 1, "data.w"))
        Assert.Equal(16, ReadIntFromINI("Set", "Pixel", 16, "missing.ini"))
        Assert.Empty(ReadiniX("missing.ini"))
        ' ReadiniFile drops empty and blank lines but keeps "-", the separator's name.
        WriteFile("Root.ini", "A", "", "  ", "-")
        Assert.Equal({"A", "-"}, ReadiniFile("Root.ini"))
    End Sub

    Public Sub OnlyDriveUncAndRootedPathsAreFullyQualified()
        ' A relative name such as image\x.png or run.sh is not fully qualified.
        Assert.Equal({True, True, True, False, False}, {"C:\x.exe", "\\server\x", "/usr/bin/x", "image\x.png", "run.sh"}.Select(AddressOf PathEx.IsPathFullyQualified))
    End Sub
End Module

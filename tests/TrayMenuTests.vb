Imports System.IO

''' <summary>The tray menu's jobs (Form3): start, start with a path, click, 设置 and 退出.</summary>
Public Module TrayMenuTests
    Public Sub StartBuildsTheMenuFromTheIniFiles()
        WriteFile("data.w", "[Set]", "Pixel=24", "ZoomPicture=0", "FontSize=12")
        StartMenu({"A", "-", "B"}, {"A=x|x|y|", "Z=q"}, {"x=/bin/true"})

        Assert.Equal("A(x|y)|-|B|设置|退出", Shape())
        Assert.Equal("[Menu],A=x|y", ReadFile("Secondary.ini"))
        Assert.Equal("/bin/true", menuLink("x"))
        Assert.Equal(New Size(24, 24), Form3.ContextMenuStrip1.ImageScalingSize)
        Assert.False(zoomPng)
        Assert.Equal(12.0F, Form3.ContextMenuStrip1.Font.Size)
        Assert.True(Form3.NotifyIcon1.Visible)
    End Sub

    Public Sub ExitEndsTheProgramAndKeepsTheFontSize()
        WriteFile("Root.ini", "A")
        Assert.True(RunProgram("exit"), "退出 left the process running")
        WriteFile("data.w", "[Set]", "FontSize=20")
        Assert.True(RunProgram("settings"), "退出 after 设置 left the process running")
        Assert.Equal("21", ReadStrFromINI("Set", "FontSize", "data.w"))
    End Sub
End Module

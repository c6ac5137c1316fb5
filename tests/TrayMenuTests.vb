Imports System.IO

''' <summary>The tray menu's jobs (Form3): start, start with a path, click, 设置 and 退出.</summary>
Public Module TrayMenuTests
    Public Sub StartBuildsTheMenuFromTheIniFiles()
        WriteFile("data.w", "[Set]", "Pixel=24", "ZoomPicture=0", "FontSize=12")
        ' The three arrays fill Root.ini, Secondary.ini and link.ini in that order; the second
        ' secondary line names Z, which is not a root entry.
        StartMenu({"A", "-", "B"}, {"A=x|x|y|", "Z=q"}, {"x=/bin/true"})

        ' A's sub entries x|x|y| are expected to come back as x|y, so the repeated x and the empty
        ' tail are dropped, and the Z line gives no item.
        Assert.Equal("A(x|y)|-|B|设置|退出", Shape())
        ' Secondary.ini is expected to be rewritten with only the lines that survived building the
        ' menu.
        Assert.Equal("[Menu],A=x|y", ReadFile("Secondary.ini"))
        Assert.Equal("/bin/true", menuLink("x"))
        Assert.Equal(New Size(24, 24), Form3.ContextMenuStrip1.ImageScalingSize)
        Assert.False(zoomPng)
        Assert.Equal(12.0F, Form3.ContextMenuStrip1.Font.Size)
        Assert.True(Form3.NotifyIcon1.Visible)
    End Sub

    Public Sub StartFallsBackOnMissingOrBadData()
        ' Pixel=30 and FontSize=40 are expected to be rejected, and ZoomPicture is left out on
        ' purpose.
        WriteFile("data.w", "[Set]", "Pixel=30", "FontSize=40")
        ' With no Root.ini, only the two fixed items should appear.
        Form3.Show()

        Assert.Equal("设置|退出", Shape())
        Assert.Equal(New Size(16, 16), Form3.ContextMenuStrip1.ImageScalingSize)
        Assert.True(zoomPng)
        Assert.NotEqual(40.0F, Form3.ContextMenuStrip1.Font.Size)

        ' A file dropped on the program twice stands twice in Root.ini.
        WriteFile("Root.ini", "A", "A")
        WriteFile("Secondary.ini", "[Menu]", "A=x")
        Restart()
        ' Unlike repeated sub entries, repeated root entries are kept.
        Assert.Equal("A(x)|A(x)|设置|退出", Shape())
    End Sub

    Public Sub StartWithAPathAddsItToTheMenuFiles()
        WriteFile("Root.ini", "A")
        Dim dropped As String = Path.Combine(Folder, "note.txt")

        ' The call must return true for the test to go on; the dropped file's name is then
        ' expected to be added to the root list.
        Assert.True(RunProgram("start", dropped))
        Assert.Equal("A,note.txt", ReadFile("Root.ini"))
        Assert.Equal("[Links],note.txt=" & dropped, ReadFile("link.ini"))
    End Sub

    ''' <summary>Writes a script that leaves ran.txt in the program folder, and returns whether it ran.</summary>
    Private Function Ran(click As Action) As Boolean
        ' Deleting the marker first keeps an earlier run from passing this one.
        File.Delete(Path.Combine(Folder, "ran.txt"))
        ' dirname of $0 puts ran.txt beside the script, whatever working folder the click starts
        ' it in.
        File.WriteAllText(Path.Combine(Folder, "run.sh"), "#!/bin/sh" & vbLf & "touch ""$(dirname ""$0"")/ran.txt""" & vbLf)
        ' WaitForExit makes sure the script is executable before the click runs it.
        Process.Start("chmod", "+x """ & Path.Combine(Folder, "run.sh") & """").WaitForExit()
        click()
        Dim waited As Stopwatch = Stopwatch.StartNew()
        ' The link is started apart from the test, so this polls every 50 ms for at most 5
        ' seconds.
        Do Until File.Exists(Path.Combine(Folder, "ran.txt")) OrElse waited.ElapsedMilliseconds > 5000
            Threading.Thread.Sleep(50)
        Loop
        Return File.Exists(Path.Combine(Folder, "ran.txt"))
    End Function

    Public Sub ClickStartsTheEntrysLink()
        ' A 25-character name, past the 20 characters named in the message below.
        Dim longName As String = New String("s"c, 25)
        StartMenu({"A", "B"}, {"B=" & longName}, {"A=" & Path.Combine(Folder, "run.sh"), longName & "=" & Path.Combine(Folder, "run.sh")})

        Assert.True(Ran(Sub() Form3.ContextMenuStrip1.Items("A").PerformClick()))
        Assert.True(Ran(Sub() CType(Form3.ContextMenuStrip1.Items("B"), ToolStripMenuItem).DropDownItems(0).PerformClick()), "a sub entry of over 20 characters")
    End Sub

    Public Sub ClickTakesARelativeLinkInTheProgramFolderAndWarnsWithoutOne()
        ' A's link is the bare name run.sh, and B has no link at all.
        StartMenu({"A", "B"}, {}, {"A=run.sh"})

        Assert.True(Ran(Sub() Form3.ContextMenuStrip1.Items("A").PerformClick()))
        Form3.ContextMenuStrip1.Items("B").PerformClick()
        ' Exactly one warning is expected, from B.
        Assert.Equal({"路径不存在"}, Messages)
    End Sub

    Public Sub SettingsOpensCentredWithTheUserEntries()
        StartMenu({"A", "-", "B"}, {}, {})
        OpenSettings()

        Assert.True(SetFrm.Visible)
        Assert.Equal({"A", "-", "B"}, SetFrm.ComboBox1.Items.Cast(Of String))
        ' CInt rounds halves to even, so a 1920-wide screen and a 401-wide form give (1920 - 401)
        ' / 2 = 759.5, which becomes 760.
        Assert.Equal(New Point(CInt((Screen.PrimaryScreen.Bounds.Width - SetFrm.Width) / 2), CInt((Screen.PrimaryScreen.Bounds.Height - SetFrm.Height) / 2)), SetFrm.Location)
    End Sub

    Public Sub ExitEndsTheProgramAndKeepsTheFontSize()
        WriteFile("Root.ini", "A")
        Assert.True(RunProgram("exit"), "退出 left the process running")
        WriteFile("data.w", "[Set]", "FontSize=20")
        Assert.True(RunProgram("settings"), "退出 after 设置 left the process running")
        ' Starting from FontSize=20, the saved value is expected to read 21 after the settings
        ' run.
        Assert.Equal("21", ReadStrFromINI("Set", "FontSize", "data.w"))
    End Sub
End Module

Imports System.IO
Imports Microsoft.Win32

''' <summary>The settings window's jobs (SetFrm), each checked in the tray menu and the files.</summary>
Public Module SettingsTests
    ''' <summary>The menu A (subs x, y), separator, B, with links for x and B, and its settings window.</summary>
    Private Sub OpenSample()
        ' Root.ini, Secondary.ini and link.ini for the sample. A is the only main with subs, and
        ' the separator has no link.
        StartMenu({"A", "-", "B"}, {"A=x|y"}, {"x=/p/x", "B=/p/b"})
        OpenSettings()
    End Sub

    Public Sub CreateMenuAddsMainsSubsAndSeparators()
        StartMenu({"A"}, {}, {})
        OpenSettings()
        ' Each row is main, sub and path. M is a new main with a link. N is a new main with sub
        ' s1. s2 goes under the existing A. Then come two separators, the second typed with a
        ' path.
        For Each entry As String() In {({"M", "", "/p/m"}), ({"N", "s1", "/p/s1"}), ({"A", "s2", "/p/s2"}), ({"-", "", ""}), ({"-", "", "/p/sep"})}
            Fill(entry(0), entry(1), entry(2))
            SetFrm.AddMenu.PerformClick()
        Next

        ' The new mains and separators are appended before 设置 and 退出, which stay the last two
        ' items.
        Assert.Equal("A(s2)|M|N(s1)|-|-|设置|退出", Shape())
        Assert.Equal("A,M,N,-,-", ReadFile("Root.ini"))
        ' N is expected before A here, although A comes first in Root.ini. Neither separator gets
        ' a link, even the one typed with /p/sep.
        Assert.Equal("[Menu],N=s1,A=s2", ReadFile("Secondary.ini"))
        Assert.Equal("[Links],M=/p/m,s1=/p/s1,s2=/p/s2", ReadFile("link.ini"))
        ' All five clicks confirm with the same message, the separators included.
        Assert.Equal(Enumerable.Repeat("菜单已创建并保存！", 5), Messages)
    End Sub

    Public Sub CreateMenuRefusesBadNames()
        OpenSample()
        ' The key is main, sub and path; the value is the one expected message, compared exactly,
        ' leading space included. x is already a sub of A, yet it is refused as a main, so a name
        ' may be used once across mains and subs. A with no sub is refused as taken, while A with
        ' a new sub adds to it, as the previous test shows.
        Dim refusals As New Dictionary(Of String(), String) From {
            {{"", "", "/p"}, " 主菜单名称不能为空！"},
            {{"a/b", "", ""}, "主菜单名称存在特殊符号，请重新命名！"},
            {{"Q", "x=1", ""}, "次级菜单名称存在特殊符号，请重新命名！"},
            {{"Q", "Q", ""}, " 主菜单名称与次级菜单名称不能重名！"},
            {{"B", "", "/p"}, "主菜单名称已被占用，请重新命名！"},
            {{"A", "", "/p"}, "主菜单名称已被占用，请重新命名！"},
            {{"Q", "y", ""}, "次级菜单名称已被占用，请重新命名！"},
            {{"x", "s", ""}, "主菜单名称已被占用，请重新命名！"},
            {{"-", "s", ""}, "主菜单名称为分隔符号，无法创建次级菜单"}}
        For Each refusal As KeyValuePair(Of String(), String) In refusals
            ' Cleared for each case, so each case must show exactly one message.
            Messages.Clear()
            Fill(refusal.Key(0), refusal.Key(1), refusal.Key(2))
            SetFrm.AddMenu.PerformClick()
            Assert.Equal({refusal.Value}, Messages)
        Next

        ' None of the refused attempts changed the menu or Root.ini.
        Assert.Equal("A(x|y)|-|B|设置|退出", Shape())
        Assert.Equal("A,-,B", ReadFile("Root.ini"))
    End Sub

    Public Sub InsertMainPutsTheEntryAboveTheSelectedOne()
        OpenSample()
        ' B sits at index 2, after the separator, so C is inserted at index 2 and B moves down to
        ' 3.
        Pick("B")
        Fill("C", "", "/p/c")
        SetFrm.insertMainmnu.PerformClick()

        Assert.Equal("A(x|y)|-|C|B|设置|退出", Shape())
        Assert.Equal("A,-,C,B", ReadFile("Root.ini"))
        Assert.Equal("/p/c", ReadStrFromINI("Links", "C", "link.ini"))
    End Sub

    Public Sub InsertSubPutsTheEntryAboveTheSelectedOne()
        OpenSample()
        ' y is A's sub at index 1, so w is inserted at index 1 between x and y, and
        ' Secondary.ini's A value becomes x|w|y.
        Pick("A", "y")
        Fill("A", "w", "/p/w")
        SetFrm.insertSecondmnu.PerformClick()

        Assert.Equal("A(x|w|y)|-|B|设置|退出", Shape())
        Assert.Equal("x|w|y", ReadStrFromINI("Menu", "A", "Secondary.ini"))
        Assert.Equal("/p/w", ReadStrFromINI("Links", "w", "link.ini"))
    End Sub

    Public Sub InsertRefusesWithoutAPlaceOrAFreeName()
        OpenSample()
        ' In a fresh window no main is picked, so this insert has no place.
        Fill("C", "", "")
        SetFrm.insertMainmnu.PerformClick()
        Pick("B")
        Fill("A", "", "")
        SetFrm.insertMainmnu.PerformClick()
        ' The separator is picked as the main, and it cannot hold subs.
        Pick("-")
        Fill("-", "s", "")
        SetFrm.insertSecondmnu.PerformClick()
        ' A is picked without a sub, so there is no place for the new sub.
        Pick("A")
        Fill("A", "s", "")
        SetFrm.insertSecondmnu.PerformClick()
        Pick("A", "x")
        ' y is already a sub of A, so the name is taken.
        Fill("A", "y", "")
        SetFrm.insertSecondmnu.PerformClick()

        ' Five refusals and no confirmation. The instruction texts keep their vbCrLf line breaks.
        Assert.Equal({"1.在主菜单下拉列表中选择要嵌入在上方位置的菜单名称，" & vbCrLf & "2.重新输入新的菜单名称，最后点击嵌入菜单",
                      "主菜单名称已被占用，请重新命名！", "主菜单名称为分隔符号，无法创建次级菜单",
                      "1.在主菜单下拉列表中选择包含有次级菜单数据的名称" & vbCrLf & "2.在次级菜单下拉列表中选择要嵌入在上方位置的菜单" & vbCrLf & "3.在次级菜单地方输入新的菜单名称，最后点击嵌入菜单",
                      "次级菜单名称已被占用，请重新命名！"}, Messages)
        ' No refused insert changed the menu.
        Assert.Equal("A(x|y)|-|B|设置|退出", Shape())
    End Sub

    Public Sub RemoveTakesASubThenAMainWithItsSubs()
        OpenSample()
        Pick("A", "x")
        SetFrm.delSecondmnu.PerformClick()
        Assert.Equal("A(y)|-|B|设置|退出", Shape())
        ' Only y is left under A, so its Secondary.ini value is y alone.
        Assert.Equal("[Menu],A=y", ReadFile("Secondary.ini"))

        Pick("A")
        ' Removing A takes its sub y with it, so [Menu] is left with only its header line.
        SetFrm.delMainmnu.PerformClick()
        Assert.Equal("-|B|设置|退出", Shape())
        Assert.Equal("-,B", ReadFile("Root.ini"))
        Assert.Equal("[Menu]", ReadFile("Secondary.ini"))
        ' Each removal asks first, is answered OK by the timer, and then reports that it is done.
        Assert.Equal({"确定要移除该次级菜单吗？", "次级菜单移除完成！", "确定要移除该主菜单吗？", "主菜单移除完成！"}, Messages)
    End Sub

    Public Sub RemoveNeedsASelectionAndAConfirmation()
        OpenSample()
        ' Nothing is picked yet, so each button shows one refusal. StartsWith is used because
        ' these texts go on past the checked start.
        SetFrm.delSecondmnu.PerformClick()
        SetFrm.delMainmnu.PerformClick()
        ' From here on the confirmations are answered Cancel. That makes four messages in all: two
        ' refusals and two questions, with no report of removal.
        AnswerCancel = True
        Pick("A", "x")
        SetFrm.delSecondmnu.PerformClick()
        Pick("B")
        SetFrm.delMainmnu.PerformClick()

        Assert.Equal(4, Messages.Count)
        Assert.StartsWith("移除次级菜单，请先选择主菜单列表名称", Messages(0))
        Assert.StartsWith("请在下拉列表中选择需要要移除的主菜单名称。", Messages(1))
        Assert.Equal("A(x|y)|-|B|设置|退出", Shape())
        ' After both cancels the menu and Root.ini are unchanged.
        Assert.Equal("A,-,B", ReadFile("Root.ini"))
    End Sub

    Public Sub ChangePathSetsTheLinkOfAMainOrASub()
        OpenSample()
        Pick("B")
        Fill("B", "", "/new/b")
        ' B has no subs, so the main's own link is changed.
        SetFrm.btnChangePath.PerformClick()
        Pick("A", "x")
        Fill("A", "x", "/new/x")
        SetFrm.btnChangePath.PerformClick()

        Assert.Equal({"主菜单路径已修改!", "次级菜单路径已修改!"}, Messages)
        ' Both links keep the line order link.ini had (x, then B), and the new value is in
        ' menuLink as well as in the file.
        Assert.Equal("[Links],x=/new/x,B=/new/b", ReadFile("link.ini"))
        Assert.Equal("/new/b", menuLink("B"))
    End Sub

    Public Sub ChangePathRefusesWithoutAnEntryOrAPath()
        OpenSample()
        ' Nothing is picked, so the first refusal is shown.
        SetFrm.btnChangePath.PerformClick()
        Pick("A")
        ' A has subs, so a sub must be picked before its path can be changed.
        SetFrm.btnChangePath.PerformClick()
        Pick("-")
        SetFrm.btnChangePath.PerformClick()
        Pick("B")
        ' A picked entry with an empty path is refused last.
        Fill("B", "", "")
        SetFrm.btnChangePath.PerformClick()

        Assert.Equal({"在下拉列表中选择需要修改的菜单，路径不能为空", "在次级菜单下拉列表中选择需要修改的菜单，路径不能为空",
                      "主菜单是分隔线不能修改路径", "可访问路径不能为空"}, Messages)
        ' The four refusals leave link.ini as it was written.
        Assert.Equal("[Links],x=/p/x,B=/p/b", ReadFile("link.ini"))
    End Sub

    Public Sub PickingAndDroppingFillTheFields()
        OpenSample()
        Pick("A")
        ' Picking a main with subs fills ComboBox2 with their names, in menu order.
        Assert.Equal({"x", "y"}, SetFrm.ComboBox2.Items.Cast(Of String))
        Pick("B")
        ' B has no subs, so picking it shows its own link.
        Assert.Equal("/p/b", SetFrm.TextBox3.Text)
        Pick("A", "x")
        Assert.Equal({"A", "x", "/p/x"}, {SetFrm.TextBox1.Text, SetFrm.TextBox2.Text, SetFrm.TextBox3.Text})

        ' A file drop has no click to perform, so OnDragDrop is raised directly. The dropped
        ' file's name without its extension becomes the sub name, and its full path becomes the
        ' link.
        Raise(SetFrm.LB, "OnDragDrop", New DragEventArgs(New DataObject(DataFormats.FileDrop, {"/home/u/report.pdf"}), 0, 0, 0, DragDropEffects.Link, DragDropEffects.Link))
        Assert.Equal({"report", "/home/u/report.pdf"}, {SetFrm.TextBox2.Text, SetFrm.TextBox3.Text})
    End Sub

    Public Sub IconSizeZoomModeAndFontSizeAreSaved()
        ' The start is 12, so two increases and one decrease leave 13.
        WriteFile("data.w", "[Set]", "FontSize=12")
        OpenSample()
        ' SelectionChangeCommitted is raised directly because setting SelectedIndex does not raise
        ' it. The commit changes the menu's ImageScalingSize to 24 by 24.
        SetFrm.cmbimg.SelectedIndex = SetFrm.cmbimg.Items.IndexOf("24X24")
        Raise(SetFrm.cmbimg, "OnSelectionChangeCommitted", EventArgs.Empty)
        SetFrm.RadioButton2.PerformClick()
        SetFrm.Button5.PerformClick()
        SetFrm.Button5.PerformClick()
        SetFrm.Button6.PerformClick()
        Assert.Equal(New Size(24, 24), Form3.ContextMenuStrip1.ImageScalingSize)
        Assert.Equal(13.0F, Form3.ContextMenuStrip1.Font.Size)
        ' Pixel 24, ZoomPicture 0 from RadioButton2, and FontSize 13 are all expected in data.w
        ' once the window is closed.
        SetFrm.Close()

        Assert.Equal({"24", "0", "13"}, {"Pixel", "ZoomPicture", "FontSize"}.Select(Function(k) ReadStrFromINI("Set", k, "data.w")))
        ' Restart builds a new Form3 from the files, so the font, the image size and zoomPng must
        ' all come back from data.w.
        Restart()
        Assert.Equal(13.0F, Form3.ContextMenuStrip1.Font.Size)
        Assert.Equal(New Size(24, 24), Form3.ContextMenuStrip1.ImageScalingSize)
        Assert.False(zoomPng)
        OpenSettings()
        SetFrm.RadioButton1.PerformClick()
        ' RadioButton1 writes ZoomPicture=1 without the window being closed.
        Assert.Equal("1", ReadStrFromINI("Set", "ZoomPicture", "data.w"))
    End Sub

    Public Sub FontSizeStaysWithinNineToThirtyFive()
        For Each bound As Integer In {9, 35}
            Reset()
            WriteFile("data.w", "[Set]", "FontSize=" & bound)
            OpenSample()
            ' At 9 a decrease, and at 35 an increase, leaves the size unchanged and shows exactly
            ' one message.
            If bound = 9 Then SetFrm.Button6.PerformClick() Else SetFrm.Button5.PerformClick()
            Assert.Equal(CSng(bound), Form3.ContextMenuStrip1.Font.Size)
            Assert.Equal(1, Messages.Count)
        Next
    End Sub

    Public Sub ExplorerEntriesAreAddedAndRemoved()
        OpenSample()
        Try
            ' Raised through OnClick, as a user's click would be. It writes the command "exe path"
            ' "%1" under both the * and the Directory shell keys, and Regcheck=1.
            Raise(SetFrm.CheckBox2, "OnClick", EventArgs.Empty)
            For Each key As String In {"*\shell\WMENU\command", "Directory\shell\WMENU\command"}
                Assert.Equal("""" & Application.ExecutablePath & """ ""%1""", Registry.ClassesRoot.OpenSubKey(key).GetValue(""))
            Next
            Assert.Equal("1", ReadStrFromINI("Set", "Regcheck", "data.w"))

            ' The second click deletes both WMENU keys and sets Regcheck to 0.
            Raise(SetFrm.CheckBox2, "OnClick", EventArgs.Empty)
            Assert.Null(Registry.ClassesRoot.OpenSubKey("*\shell\WMENU"))
            Assert.Null(Registry.ClassesRoot.OpenSubKey("Directory\shell\WMENU"))
            Assert.Equal("0", ReadStrFromINI("Set", "Regcheck", "data.w"))
        Finally
            ' throwOnMissingSubKey is False, so the cleanup runs whether or not the test got far
            ' enough to make the keys.
            Registry.ClassesRoot.DeleteSubKeyTree("*\shell\WMENU", False)
            Registry.ClassesRoot.DeleteSubKeyTree("Directory\shell\WMENU", False)
        End Try
    End Sub

    Public Sub AutostartWritesTheRunValue()
        ' The Run key that every Windows has; Mono's registry lacks it until it is made.
        Dim run As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Run")
        ' The key is reopened on each call, so it reads the value as it is now.
        Dim runValue = Function() Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run").GetValue("WMENU")
        OpenSample()
        Try
            Raise(SetFrm.CheckBox1, "OnClick", EventArgs.Empty)
            Assert.Equal("""" & Application.ExecutablePath & """", runValue())
            ' The old window is dropped, so OpenSettings builds a new one that must show CheckBox1
            ' checked from the saved state.
            My.Forms.SetFrm = Nothing
            OpenSettings()
            Assert.True(SetFrm.CheckBox1.Checked)

            ' Unchecking deletes the WMENU value, not just its text.
            Raise(SetFrm.CheckBox1, "OnClick", EventArgs.Empty)
            Assert.Null(runValue())
        Finally
            ' throwOnMissingValue is False, so the cleanup passes when the value is already gone.
            run.DeleteValue("WMENU", False)
        End Try
    End Sub

    Public Sub HelpShowsAndHides()
        OpenSample()
        ' Button1 toggles the help text: the first click shows it and the second hides it.
        SetFrm.Button1.PerformClick()
        Assert.True(SetFrm.TextBox4.Visible)
        Assert.StartsWith("使用须知", SetFrm.TextBox4.Text)
        SetFrm.Button1.PerformClick()
        Assert.False(SetFrm.TextBox4.Visible)
    End Sub

    Public Sub RelatedAppsMenuListsThreeProgramsWithTwoAddresses()
        OpenSample()
        ' A left MouseDown at 5,5 on Button7 opens SetFrm's own ContextMenuStrip1. It has three
        ' items, each with two sub items.
        Raise(SetFrm.Button7, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))

        Assert.True(SetFrm.ContextMenuStrip1.Visible)
        Assert.Equal({2, 2, 2}, SetFrm.ContextMenuStrip1.Items.Cast(Of ToolStripMenuItem).Select(Function(i) i.DropDownItems.Count))
        ' Closed here so the shown menu does not outlive the test.
        SetFrm.ContextMenuStrip1.Close()
    End Sub

    Public Sub RewardOpensForm4()
        OpenSample()
        SetFrm.Button4.PerformClick()

        ' The new form is expected to be visible with its title set.
        Assert.True(Form4.Visible)
        Assert.Equal("微信打赏", Form4.Text)
    End Sub

    Public Sub ClosingHidesAndClearsTheWindowForTheNextOpen()
        OpenSample()
        Dim window As SetFrm = SetFrm
        Pick("A", "x")
        ' Showing the help first lets the close check that the help is hidden again.
        SetFrm.Button1.PerformClick()
        SetFrm.Close()

        Assert.False(window.Visible)
        ' Closing only hides the window; the same instance stays alive for the next open.
        Assert.False(window.IsDisposed)
        Assert.Equal(-1, window.ComboBox1.SelectedIndex)
        Assert.Equal({0, 0, 0}, {window.ComboBox2.Items.Count, window.TextBox2.TextLength, window.TextBox3.TextLength})
        Assert.False(window.TextBox4.Visible)
        ' On close the menu's current font size is expected to be written to data.w.
        Assert.Equal(CStr(Form3.ContextMenuStrip1.Font.Size), ReadStrFromINI("Set", "FontSize", "data.w"))
        OpenSettings()
        ' Reopening through 设置 shows the very same instance again.
        Assert.Same(window, SetFrm)
        Assert.True(window.Visible)
    End Sub
End Module

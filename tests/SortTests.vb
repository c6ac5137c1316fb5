''' <summary>排序与改名 (sortfrm), opened from SetFrm as the program does.</summary>
Public Module SortTests
    ''' <summary>Opens sortfrm through SetFrm's 排序与改名 and plays the steps while it is modal.</summary>
    Private Sub InSortDialog(steps As Action, Optional root As String() = Nothing, Optional secondary As String() = Nothing)
        ' The defaults are the sample menu A (subs x, y), separator, B, with links for x and B.
        StartMenu(If(root, {"A", "-", "B"}), If(secondary, {"A=x|y"}), {"x=/p/x", "B=/p/b"})
        OpenSettings()
        Dim failure As Exception = Nothing
        ' Button2 opens sortfrm with ShowDialog, which blocks until it closes, so TestMain's timer
        ' runs these steps from inside the modal loop. Any exception is caught so that
        ' sortfrm.Close always ends the loop, and it is rethrown afterwards with its own stack
        ' trace.
        Pending = Sub()
                      Try
                          steps()
                      Catch ex As Exception
                          failure = ex
                      End Try
                      sortfrm.Close()
                  End Sub
        SetFrm.Button2.PerformClick()
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Public Sub SortMovesAndRenamesMainsAndSubs()
        Dim settings As SetFrm = Nothing
        InSortDialog(Sub()
                         ' Kept because sortfrm's close posts SetFrm.Close. A later use of the
                         ' default SetFrm would build a new window, not show the disposed one.
                         settings = SetFrm
                         Assert.Equal({"A", "-", "B"}, sortfrm.ListBox1.Items.Cast(Of String))
                         ' B at index 2 moves up to 1, above the separator, and is then renamed C.
                         ' Next, in A, y at index 1 moves up to 0 and is renamed z.
                         sortfrm.ListBox1.SelectedIndex = 2
                         sortfrm.Button1.PerformClick()
                         sortfrm.TextBox1.Text = "C"
                         sortfrm.Button3.PerformClick()
                         sortfrm.ListBox1.SelectedIndex = 0
                         sortfrm.ListBox2.SelectedIndex = 1
                         sortfrm.Button1.PerformClick()
                         sortfrm.TextBox1.Text = "z"
                         sortfrm.Button3.PerformClick()
                         Assert.Equal("A(z|x)|C|-|设置|退出", Shape())
                     End Sub)

        Assert.False(sortMenu)
        ' Runs the SetFrm.Close that sortfrm's FormClosed posted with BeginInvoke.
        Application.DoEvents()
        Assert.True(settings.IsDisposed)
        Assert.Equal("A,C,-", ReadFile("Root.ini"))
        Assert.Equal("[Menu],A=z|x", ReadFile("Secondary.ini"))
        ' B's link follows the rename to C. y had no link, so z gets none.
        Assert.Equal("[Links],x=/p/x,C=/p/b", ReadFile("link.ini"))
        ' Restart rebuilds the menu from the saved files, and the settings list shows the new
        ' order.
        Restart()
        Assert.Equal("A(z|x)|C|-|设置|退出", Shape())
        Assert.Equal("/p/b", menuLink("C"))
        OpenSettings()
        Assert.Equal({"A", "C", "-"}, SetFrm.ComboBox1.Items.Cast(Of String))

        ' The same sub entry under two mains, as Secondary.ini may hold it.
        Reset()
        ' x is listed under both A and B. Moving A down gives B(x)|A(x), and link.ini holds x once
        ' because menuLink has one entry per name.
        InSortDialog(Sub()
                         sortfrm.ListBox1.SelectedIndex = 0
                         sortfrm.Button2.PerformClick()
                     End Sub, {"A", "B"}, {"A=x", "B=x"})
        Assert.Equal("B(x)|A(x)|设置|退出", Shape())
        Assert.Equal("[Links],x=/p/x", ReadFile("link.ini"))
    End Sub

    Public Sub SortRefusesBadNamesAndKeepsTheEnds()
        InSortDialog(Sub()
                         ' Nothing is picked, and then index 1, the separator, is picked; each
                         ' rename is refused.
                         sortfrm.Button3.PerformClick()
                         sortfrm.ListBox1.SelectedIndex = 1
                         sortfrm.Button3.PerformClick()
                         sortfrm.ListBox1.SelectedIndex = 0
                         ' A is already first, so moving it up returns without a message.
                         sortfrm.Button1.PerformClick()
                         ' The names are refused as follows: "" is empty; "a|b" has "|"; "B" is a
                         ' main; "y" is a sub; "-" names a separator. Each shows one message.
                         For Each name As String In {"", "a|b", "B", "y", "-"}
                             sortfrm.TextBox1.Text = name
                             sortfrm.Button3.PerformClick()
                         Next
                         sortfrm.ListBox1.SelectedIndex = 2
                         ' B is last, so moving it down also returns silently, leaving exactly
                         ' seven messages and an unchanged menu.
                         sortfrm.Button2.PerformClick()
                     End Sub)

        Assert.Equal({"请在列表中选择需要改名的菜单，分隔线不能改名", "请在列表中选择需要改名的菜单，分隔线不能改名", "菜单名称不能为空！",
                      "菜单名称存在特殊符号，请重新命名！", "菜单名称已被占用，请重新命名！", "菜单名称已被占用，请重新命名！", "菜单名称已被占用，请重新命名！"}, Messages)
        Assert.Equal("A(x|y)|-|B|设置|退出", Shape())
    End Sub

    Public Sub SettingsWhileSortingRestoresTheSortDialog()
        InSortDialog(Sub()
                         sortfrm.WindowState = FormWindowState.Minimized
                         ' Asking for 设置 while sorting is expected to restore the minimized sort
                         ' dialog and to leave SetFrm hidden.
                         OpenSettings()
                         Assert.Equal(FormWindowState.Normal, sortfrm.WindowState)
                         Assert.False(SetFrm.Visible)
                     End Sub)
    End Sub
End Module

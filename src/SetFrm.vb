' Settings form that edits a two-level context menu held by Form3.ContextMenuStrip1 and saves it
' to INI-style files. It also sets registry options for Explorer shell entries and for start-up at
' log-on. ComboBox1 mirrors the strip's top-level items in the same order, minus the strip's last
' two items, so a ComboBox1 index doubles as a strip index. ComboBox2 lists the subs of the main
' chosen in ComboBox1. Each edit changes the live strip, the shared dictionaries menuX (main name
' to "|"-joined sub names) and menuLink (item name to path), then the files Root.ini,
' Secondary.ini and link.ini.
Imports System
Imports System.Linq
Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports System.Security.Cryptography
Imports System.Drawing
Imports Microsoft.Win32
Imports Microsoft.VisualBasic


Public Class SetFrm
    ''' <summary>
    ''' Light gray 1-pixel pen that LB_Paint uses to draw a border around the drop target.
    ''' </summary>
    Dim pen1 As New Pen(Color.FromArgb(220, 220, 220), 1)
    ''' <summary>
    ''' Set to True by ADDFileReg, ADDDirReg or DelALLFile when a registry call throws;
    ''' CheckBox2_Click clears it before calling them and reads it afterwards to decide whether the
    ''' box stays checked.
    ''' </summary>
    Dim failtoReg As Boolean
    ''' <summary>
    ''' Trimmed copies of TextBox1, TextBox2 and TextBox3, taken at the start of each edit handler;
    ''' they keep the user's input after the handler's own selection changes rewrite the text boxes,
    ''' and AddmenuName reads secondMenu.
    ''' </summary>
    Dim mainMenu As String
    Dim secondMenu As String
    Dim linkpath As String
    ''' <summary>
    ''' Only the first dropped path is used: it becomes the link path and its file name without
    ''' extension becomes the proposed sub name, so dropping C:\Tools\notes.txt fills TextBox3 with
    ''' that path and TextBox2 with "notes".
    ''' </summary>
    Private Sub LB_DragDrop(sender As Object, e As DragEventArgs) Handles LB.DragDrop
        Dim strArray As String() = CType(e.Data.GetData(DataFormats.FileDrop), String())
        TextBox3.Text = strArray(0)

        TextBox2.Text = Path.GetFileNameWithoutExtension(strArray(0))
    End Sub

    Private Sub LB_DragEnter(sender As Object, e As DragEventArgs) Handles LB.DragEnter
        ' Only dropped files are accepted, as a link.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then e.Effect = DragDropEffects.Link
    End Sub

    ''' <summary>
    ''' Adds a main entry, a sub under a main, or a separator ("-") at either level, from TextBox1
    ''' (main), TextBox2 (sub) and TextBox3 (optional path). The checks run in order, and each
    ''' failure shows a message and returns before anything changes: invalid characters, empty main,
    ''' equal names, taken names, then a sub under a separator main.
    ''' </summary>
    Private Sub AddMenu_Click(sender As Object, e As EventArgs) Handles AddMenu.Click
        mainMenu = TextBox1.Text.Trim
        secondMenu = TextBox2.Text.Trim
        linkpath = TextBox3.Text.Trim

        If mainMenu.IndexOfAny(InvalidChars.ToArray()) > -1 Then
            MsgBox("主菜单名称存在特殊符号，请重新命名！", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If secondMenu.IndexOfAny(InvalidChars.ToArray()) > -1 Then
            MsgBox("次级菜单名称存在特殊符号，请重新命名！", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If mainMenu.Length = 0 Then
            MsgBox(" 主菜单名称不能为空！", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If mainMenu.Equals(secondMenu) Then
            MsgBox(" 主菜单名称与次级菜单名称不能重名！", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' A taken main name is only an error when no sub name is given, because adding a sub under
        ' an existing main is allowed; a name that a sub entry holds is always taken. "-" may repeat
        ' because it marks a separator.
        If Not mainMenu = "-" AndAlso (secondMenu = "" OrElse getMenu(mainMenu) Is Nothing) AndAlso haveMenu(mainMenu) Then
            TextBox1.Select()
            TextBox1.SelectAll()
            MsgBox("主菜单名称已被占用，请重新命名！", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' Sub names must be unique across the whole strip, since menuLink is keyed by the item
        ' name alone.
        If Not secondMenu = "-" AndAlso secondMenu.Length > 0 AndAlso haveMenu(secondMenu) Then
            TextBox2.Select()
            TextBox2.SelectAll()
            MsgBox("次级菜单名称已被占用，请重新命名！", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If mainMenu = "-" AndAlso secondMenu.Length > 0 Then
            TextBox1.Text = ""
            TextBox2.Text = ""
            MsgBox("主菜单名称为分隔符号，无法创建次级菜单", MsgBoxStyle.Critical)
            Exit Sub
        End If

        ' New top-level items go just above the strip's last two items, which stay at the end; for
        ' a strip of 5 items the insert index is 3.
        Dim index As Integer = Form3.ContextMenuStrip1.Items.Count - 2
        Dim itemSelect As Integer

        ' A bare "-" with no sub and no path adds only a top-level separator; nothing is linked or
        ' written to Secondary.ini.
        If mainMenu = "-" AndAlso secondMenu.Length = 0 AndAlso linkpath.Length = 0 Then
            ComboBox1.Items.Add("-")
            Dim sep As ToolStripSeparator = New ToolStripSeparator()
            sep.Name = "-"
            Form3.ContextMenuStrip1.Items.Insert(index, sep)
        Else
            ' An existing main is reused, so this branch only creates a top-level item when the
            ' name is new or is a separator.
            If mainMenu = "-" OrElse haveMenu(mainMenu) = False Then
                If mainMenu = "-" Then
                    Dim sep As ToolStripSeparator = New ToolStripSeparator()
                    sep.Name = "-"
                    Form3.ContextMenuStrip1.Items.Insert(index, sep)
                    ComboBox1.Items.Add("-")
                Else

                    Dim mnu As New ToolStripMenuItem
                    mnu.Text = mainMenu
                    mnu.Name = mainMenu
                    Form3.ContextMenuStrip1.Items.Insert(index, mnu)

                    ComboBox1.Items.Add(mainMenu)
                End If

            End If

            ' Selecting the main runs ComboBox1_SelectedIndexChanged, which reloads ComboBox2 with
            ' that main's subs and rewrites TextBox1 to TextBox3; the fields captured above still
            ' hold the user's input.
            itemSelect = ComboBox1.SelectedIndex
            Dim i = ComboBox1.Items.IndexOf(mainMenu)
            If Not itemSelect = i Then ComboBox1.SelectedIndex = ComboBox1.Items.IndexOf(mainMenu)

            ' For a main that already has subs, a missing sub name stops here with a prompt, and
            ' Root.ini is not rewritten on this path.
            If secondMenu.Length = 0 AndAlso ComboBox2.Items.Count > 0 Then
                MsgBox("请为该主菜单输入新的次级菜单名称", MsgBoxStyle.Information)
                Exit Sub
            End If
            ' Nothing when mainMenu is a separator; the sub branches below do not run in that
            ' case, because a sub under "-" was rejected earlier.
            Dim mnu1 As ToolStripMenuItem = getMenu(mainMenu)

            ' A sub separator is appended to the drop-down and recorded in ComboBox2 as "-", so it
            ' is stored in the Secondary.ini list like any sub.
            If secondMenu = "-" Then
                ComboBox2.Items.Add("-")
                Dim msep As ToolStripSeparator = New ToolStripSeparator()
                msep.Name = "-"
                mnu1.DropDown.Items.Add(msep)
                ' AddmenuName must run after ComboBox2 gains the new entry, because for an
                ' existing main it rebuilds the menuX value from ComboBox2's items.
                AddmenuName(mainMenu)
                WriteSencondary()
            Else
                If secondMenu.Length > 0 AndAlso Not secondMenu = "-" Then
                    ComboBox2.Items.Add(secondMenu)
                    Dim mnu2 As New ToolStripMenuItem With {
                    .Text = secondMenu,
                    .Name = secondMenu
                }
                    mnu1.DropDown.Items.Add(mnu2)
                    ' Every sub gets the icon for the current size, and MenuItemClicked is
                    ' attached whether or not a path is given.
                    AddPNG(mnu2)
                    AddHandler mnu2.Click, AddressOf Form3.MenuItemClicked
                    ' A name that already has a path overwrites it in menuLink and in link.ini
                    ' instead of adding a second entry.
                    If linkpath.Length > 0 Then
                        If menuLink.ContainsKey(secondMenu) Then
                            menuLink(secondMenu) = linkpath
                        Else
                            menuLink.Add(secondMenu, linkpath)
                        End If

                        WriteINI("Links", secondMenu, linkpath, "link.ini")
                    End If
                    AddmenuName(mainMenu)
                    WriteSencondary()

                End If
                ' A main with a path and no sub becomes a clickable entry itself; a separator takes no path.
                If Not secondMenu.Length > 0 AndAlso linkpath.Length > 0 AndAlso Not mainMenu = "-" Then
                    AddHandler getMenu(mainMenu).Click, AddressOf Form3.MenuItemClicked
                    WriteINI("Links", mainMenu, linkpath, "link.ini")
                    If Not menuLink.ContainsKey(mainMenu) Then
                        menuLink.Add(mainMenu, linkpath)
                    Else
                        menuLink(mainMenu) = linkpath
                    End If

                End If
            End If
        End If

        ' Root.ini is rewritten from ComboBox1 on every path that reaches here, including a
        ' separator-only add.
        WriteMainMenu()
        TextBox2.Text = ""
        TextBox3.Text = ""
        MsgBox("菜单已创建并保存！", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Chooses the embedded image that matches menuPngsize; values outside 16 to 48 in steps of 4
    ''' leave the item's image unchanged.
    ''' </summary>
    Private Sub AddPNG(ByVal i As ToolStripMenuItem)
        Select Case menuPngsize
            Case 16
                i.Image = My.Resources.Resource._16
            Case 20
                i.Image = My.Resources.Resource._20
            Case 24
                i.Image = My.Resources.Resource._24
            Case 28
                i.Image = My.Resources.Resource._28
            Case 32
                i.Image = My.Resources.Resource._32
            Case 36
                i.Image = My.Resources.Resource._36
            Case 40
                i.Image = My.Resources.Resource._40
            Case 44
                i.Image = My.Resources.Resource._44
            Case 48
                i.Image = My.Resources.Resource._48

        End Select
    End Sub
    ''' <summary>
    ''' Saves the sub list shown in ComboBox2 under the key in TextBox1, joined with "|"; subs "A",
    ''' "-" and "B" are stored as A|-|B.
    ''' </summary>
    Private Sub WriteSencondary()
        WriteINI("Menu", TextBox1.Text, String.Join("|", ComboBox2.Items.Cast(Of String)), "Secondary.ini")
    End Sub
    ''' <summary>
    ''' True when text names a top-level menu item or any item one level below it. The type check
    ''' skips top-level separators, so a "-" there never counts, while a drop-down separator named
    ''' "-" does; callers test for "-" before calling.
    ''' </summary>
    Friend Function haveMenu(ByVal text As String) As Boolean
        Dim i As Integer
        For Each menuItem As ToolStripItem In Form3.ContextMenuStrip1.Items
            If TypeOf menuItem Is ToolStripMenuItem Then
                If menuItem.Name = text Then
                    i += 1
                    Exit For
                Else
                    Dim p As ToolStripMenuItem = CType(menuItem, ToolStripMenuItem) '转换为子菜单
                    ' This Exit For leaves only the drop-down loop; the outer loop keeps going,
                    ' which does not change the result because any hit already makes i positive.
                    For Each sender As ToolStripItem In p.DropDownItems
                        If sender.Name = text Then
                            i += 1
                            Exit For
                        End If
                    Next
                End If

            End If
        Next
        Return i > 0
    End Function
    ''' <summary>
    ''' Returns the first top-level ToolStripMenuItem with that name, or Nothing; separators and
    ''' drop-down items are never returned.
    ''' </summary>
    Private Function getMenu(ByVal text As String) As ToolStripMenuItem
        For Each menuItem As ToolStripItem In Form3.ContextMenuStrip1.Items  '只比较第一层
            If TypeOf menuItem Is ToolStripMenuItem AndAlso menuItem.Name = text Then
                Return CType(menuItem, ToolStripMenuItem) '转换为子菜单
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Lists the names of all top-level items in strip order, with separators as "-" and the last
    ''' two fixed items included; returns Nothing rather than an empty list when the strip has no
    ''' items.
    ''' </summary>
    Private Function getMainMenuName() As List(Of String)
        Dim names As New List(Of String)

        For Each menuItem As ToolStripItem In Form3.ContextMenuStrip1.Items  '只比较第一层
            names.Add(menuItem.Name)
        Next
        If names.Count > 0 Then
            Return names
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Prepares the form at its collapsed height of 302, centred on the primary screen, and loads
    ''' the current settings into the controls.
    ''' </summary>
    Private Sub 快捷获取_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ReLoadData = False
        Button1.Tag = "0"
        Me.Height = 302
        Me.Location = New Point((Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) / 2)

        ' Fills the size list with 16X16, 20X20 and so on up to 48X48, nine entries matching the
        ' sizes AddPNG handles; a pixelSize not in the list leaves nothing selected, because
        ' IndexOf returns -1.
        For i As Integer = 16 To 48 Step 4
            cmbimg.Items.Add(i & "X" & i)
        Next
        cmbimg.SelectedIndex = cmbimg.Items.IndexOf(pixelSize & "X" & pixelSize)
        Dim mainNames As List(Of String) = getMainMenuName()
        ' The strip's last two items are left out of ComboBox1, matching the Count - 2 insert
        ' point used when adding; with two or fewer items ComboBox1 stays empty.
        If mainNames.Count > 2 Then
            mainNames.RemoveAt(mainNames.Count - 1)
            mainNames.RemoveAt(mainNames.Count - 1)

            ComboBox1.Items.AddRange(mainNames.ToArray)
        End If

        ' CheckBox2 reflects the saved Regcheck flag, while CheckBox1 reflects whether the Run
        ' value currently exists.
        If ReadIntFromINI("Set", "Regcheck", 0, "data.w") = 1 Then
            CheckBox2.Checked = True
        End If

        If zoomPng = True Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        If 开机启动状态("WMENU") = True Then
            CheckBox1.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Makes the file and folder shell entries consistent: when exactly one of the two WMENU keys
    ''' exists, the missing one is created, and CheckBox2 is checked whenever either exists.
    ''' CreateSubKey opens each parent key and creates it if it is absent.
    ''' </summary>
    Private Sub zhucebiao()
        Dim key As RegistryKey = My.Computer.Registry.ClassesRoot.CreateSubKey("*\shell")
        Dim entryCount As Integer
        Dim hasKey As RegistryKey = key.OpenSubKey("WMENU")
        If IsNothing(hasKey) Then
            entryCount = 0
        Else
            entryCount = 1
            CheckBox2.Checked = True
        End If

        key.Close()

        Dim key2 As RegistryKey = My.Computer.Registry.ClassesRoot.CreateSubKey("Directory\shell")
        Dim hasKey2 As RegistryKey = key2.OpenSubKey("WMENU")
        If IsNothing(hasKey2) Then
            ' entryCount = 1 here means only the file entry exists.
            If entryCount = 1 Then
                ADDDirReg()
            End If
        Else
            entryCount += 1
            ' entryCount = 1 here means only the folder entry exists.
            If entryCount = 1 Then
                ADDFileReg()
            End If
            CheckBox2.Checked = True
        End If

        key2.Close()


    End Sub
    ''' <summary>
    ''' Shows the chosen main's subs in ComboBox2 from menuX and copies its name into TextBox1. A
    ''' main with no menuX entry is treated as a direct item, and its path from menuLink is shown
    ''' with the caret at the end. Setting SelectedIndex to -1 elsewhere also lands here and leaves
    ''' TextBox1 empty.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        TextBox2.Text = ""
        ComboBox2.Items.Clear()

        Dim subNames As String()
        Dim subList As String = ""
        If menuX.ContainsKey(ComboBox1.Text) Then
            subList = menuX(ComboBox1.Text)
            ' A value that AddmenuName creates for a first sub ends in "|", so the trailing
            ' separator is cut before splitting: "Notes|" gives one name and "A|B" gives two.
            If Strings.Right(subList, 1) = "|" Then
                subList = Mid(subList, 1, subList.Length - 1)

            End If
            subNames = subList.Split("|"c)
            ' Splitting an empty string still gives one empty element, so nothing is added when
            ' subList is empty.
            If subList.Length > 0 Then
                ComboBox2.Items.AddRange(subNames)
                TextBox3.Text = ""
            End If
        ElseIf menuLink.ContainsKey(ComboBox1.Text) Then
            TextBox3.Text = menuLink(ComboBox1.Text)
            TextBox3.SelectionStart = TextBox3.TextLength
        End If

        TextBox1.Text = ComboBox1.Text
        TextBox2.Focus()
    End Sub
    ''' <summary>
    ''' Copies the chosen sub name into TextBox2 and shows its path, or clears the path box when the
    ''' sub has none.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        TextBox2.Text = ComboBox2.Text
        If menuLink.ContainsKey(ComboBox2.Text) Then
            TextBox3.Text = menuLink(ComboBox2.Text)
            TextBox3.SelectionStart = TextBox3.TextLength
        Else
            TextBox3.Text = ""
        End If

    End Sub
    ''' <summary>
    ''' Removes one sub from the main selected in ComboBox1, once both lists have a selection and
    ''' the user confirms. The drop-down item loses its click handler, its link is removed from
    ''' menuLink, and Nothing is passed for its key in link.ini.
    ''' </summary>
    Private Sub delSecondmnu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles delSecondmnu.Click
        mainMenu = TextBox1.Text.Trim
        secondMenu = TextBox2.Text.Trim
        If ComboBox1.SelectedIndex = -1 OrElse ComboBox2.SelectedIndex = -1 Then
            MsgBox("移除次级菜单，请先选择主菜单列表名称，" & vbCrLf & "然后选择需要移除的次级菜单名称", MsgBoxStyle.Exclamation)
            Exit Sub
        End If


        If mainMenu.Length = 0 Then
            MsgBox("主菜单名称请在下拉列表中选中", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If secondMenu.Length = 0 Then
            MsgBox("次级菜单名称请在下拉列表中选中", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If MessageBox.Show("确定要移除该次级菜单吗？", "移除菜单", MessageBoxButtons.OKCancel) = DialogResult.Cancel Then
            Exit Sub
        End If
        Dim i As Integer
        ' Only the first sub with the matching name is removed, because Exit For stops the inner
        ' loop after it.
        For Each menuItem As ToolStripItem In Form3.ContextMenuStrip1.Items  '只比较第一层
            If menuItem.Name = mainMenu Then

                Dim mnu As ToolStripMenuItem = CType(menuItem, ToolStripMenuItem) '转换为子菜单
                For Each subItem As ToolStripItem In mnu.DropDownItems
                    If subItem.Name = secondMenu Then
                        RemoveHandler subItem.Click, AddressOf Form3.MenuItemClicked
                        mnu.DropDown.Items.Remove(subItem)
                        ComboBox2.Items.Remove(secondMenu)
                        TextBox2.Text = ""
                        i += 1
                        menuLink.Remove(secondMenu)
                        WriteINI("Links", secondMenu, Nothing, "link.ini")
                        Exit For
                    End If

                Next
            End If
        Next
        TextBox2.Text = ""
        ' When subs remain, menuX and Secondary.ini get the shorter list. When the last sub is
        ' gone, the main's menuX entry is removed and Nothing is passed for its key in
        ' Secondary.ini, so ComboBox1_SelectedIndexChanged then treats the main as a direct item.
        If i > 0 Then
            If ComboBox2.Items.Count > 0 Then
                AddmenuName(ComboBox1.Text)
                WriteSencondary()
            Else
                menuX.Remove(ComboBox1.Text)
                WriteINI("Menu", ComboBox1.Text, Nothing, "Secondary.ini")
            End If
            MsgBox("次级菜单移除完成！", MsgBoxStyle.Information)

        Else
            MsgBox("不存在该次级菜单名称！", MsgBoxStyle.Critical)
        End If


    End Sub
    ''' <summary>
    ''' Removes the selected main together with all its subs and their links. TextBox1 must still
    ''' equal the selected entry, which stops one main being deleted while another name is typed.
    ''' </summary>
    Private Sub delMainmnu_Click(sender As Object, e As EventArgs) Handles delMainmnu.Click
        mainMenu = TextBox1.Text.Trim

        If ComboBox1.SelectedIndex = -1 OrElse mainMenu.Length = 0 Then
            MsgBox("请在下拉列表中选择需要要移除的主菜单名称。" & vbCrLf &
                   "注意：移除主菜单，若存在次级菜单，将一并移除", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If Not mainMenu.Equals(ComboBox1.SelectedItem.ToString) Then
            MsgBox("主菜单名称不在下拉列表中，请在下拉列表中选择。" & vbCrLf &
                   "注意：移除主菜单，若存在次级菜单，将一并移除", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If MessageBox.Show("确定要移除该主菜单吗？", "移除菜单", MessageBoxButtons.OKCancel) = DialogResult.Cancel Then
            Exit Sub
        End If
        ' ComboBox1 and the strip share indexes for main entries, so the same index removes the
        ' item from both.
        Dim index As Integer = ComboBox1.SelectedIndex
        With Form3.ContextMenuStrip1 '移除菜单
            menuX.Remove(ComboBox1.Text)
            ' The links of the main and of its subs go with them.
            For Each gone As String In ComboBox2.Items.Cast(Of String).Concat({mainMenu})
                menuLink.Remove(gone)
                WriteINI("Links", gone, Nothing, "link.ini")
            Next
            .Items.RemoveAt(index)
            ComboBox1.Items.RemoveAt(index)
            ComboBox2.Items.Clear()
            ' With no mains left, Root.ini is overwritten with a single empty line; otherwise
            ' WriteMainMenu rewrites it from ComboBox1.
            If ComboBox1.Items.Count = 0 Then
                Using file As New StreamWriter(Path.Combine(Application.StartupPath, "Root.ini"), False, Encoding.Default)
                    file.WriteLine("")
                End Using
                WriteINI("Menu", mainMenu, Nothing, "Secondary.ini")
            Else
                WriteINI("Menu", mainMenu, Nothing, "Secondary.ini")
                WriteMainMenu()
                ComboBox1.SelectedIndex = -1
            End If

            TextBox1.Text = ""
            TextBox2.Text = ""
            TextBox3.Text = ""
            MsgBox("主菜单移除完成！", MsgBoxStyle.Information)
        End With

    End Sub
    ''' <summary>
    ''' Keeps menuX in step with ComboBox2 for menuName. An existing entry is rebuilt from all
    ''' ComboBox2 items with no trailing "|". A new entry is created only from the secondMenu field,
    ''' as "Notes|" for a first sub named Notes, and none is made when secondMenu is empty.
    ''' </summary>
    Private Sub AddmenuName(ByVal menuName As String)

        '设置一个字典项的键(enu)的值为列表数据用“|”合并的字符串
        If menuX.ContainsKey(menuName) Then
            menuX(menuName) = String.Join("|", ComboBox2.Items.Cast(Of String))
        Else
            If secondMenu.Length > 0 Then menuX.Add(menuName, secondMenu & "|")
        End If
    End Sub

    ''' <summary>
    ''' Inserts a new main directly above the main selected in ComboBox1, or above the last two
    ''' fixed items when the list is empty. When mains exist, one must be selected, so the
    ''' SelectedIndex = -1 branches below apply only to an empty list.
    ''' </summary>
    Private Sub insertMainmnu_Click(sender As Object, e As EventArgs) Handles insertMainmnu.Click
        mainMenu = TextBox1.Text.Trim
        linkpath = TextBox3.Text.Trim

        If mainMenu.IndexOfAny(InvalidChars.ToArray()) > -1 Then
            MsgBox("主菜单名称存在特殊符号，请重新命名！", MsgBoxStyle.Critical)
            Exit Sub
        End If

        If mainMenu.Length = 0 OrElse (ComboBox1.SelectedIndex = -1 AndAlso ComboBox1.Items.Count > 0) Then
            MsgBox("1.在主菜单下拉列表中选择要嵌入在上方位置的菜单名称，" & vbCrLf &
                   "2.重新输入新的菜单名称，最后点击嵌入菜单", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' Selecting a main copies its name into TextBox1, so the user has to type a new name over
        ' it for this check to pass.
        If Not mainMenu = "-" AndAlso haveMenu(mainMenu) Then
            MsgBox("主菜单名称已被占用，请重新命名！", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If mainMenu = "-" Then

            Dim sp As New ToolStripSeparator
            sp.Name = "-"

            If ComboBox1.SelectedIndex = -1 OrElse ComboBox1.Items.Count = 0 Then
                Form3.ContextMenuStrip1.Items.Insert(Form3.ContextMenuStrip1.Items.Count - 2, sp)
            Else
                Form3.ContextMenuStrip1.Items.Insert(ComboBox1.SelectedIndex, sp)
            End If

        Else
            ' An inserted main gets MenuItemClicked at once, with or without a path, unlike a main
            ' created in AddMenu_Click.
            Dim mnu As New ToolStripMenuItem(mainMenu)
            mnu.Name = mainMenu
            AddHandler mnu.Click, AddressOf Form3.MenuItemClicked
            If ComboBox1.SelectedIndex = -1 OrElse ComboBox1.Items.Count = 0 Then
                Form3.ContextMenuStrip1.Items.Insert(Form3.ContextMenuStrip1.Items.Count - 2, mnu)
            Else
                Form3.ContextMenuStrip1.Items.Insert(ComboBox1.SelectedIndex, mnu)
            End If

        End If

        ' The name goes into ComboBox1 at the same index used in the strip, which keeps the two
        ' aligned.
        If ComboBox1.SelectedIndex = -1 OrElse ComboBox1.Items.Count = 0 Then
            ComboBox1.Items.Add(mainMenu)
        Else
            ComboBox1.Items.Insert(ComboBox1.SelectedIndex, mainMenu)
        End If

        If linkpath.Length > 0 Then
            If menuLink.ContainsKey(mainMenu) Then
                menuLink(mainMenu) = linkpath
            Else
                menuLink.Add(mainMenu, linkpath)
            End If
            WriteINI("Links", mainMenu, linkpath, "link.ini")
        End If
        ' WriteMainMenu saves the new order and selects the entry that matches TextBox1; the
        ' selection is then cleared, so the next insert needs a fresh choice.
        WriteMainMenu()
        TextBox1.Text = ""
        TextBox3.Text = ""
        ComboBox1.SelectedIndex = -1
        ComboBox1.Focus()
        If linkpath.Length > 0 Then
            MsgBox("主菜单嵌入成功")
        Else
            MsgBox("主菜单名称嵌入成功")
        End If

    End Sub

    ''' <summary>
    ''' Inserts a new sub above the sub selected in ComboBox2, under the main selected in ComboBox1,
    ''' or appends it when that main has no subs yet. A selected sub is required whenever the main
    ''' already has subs.
    ''' </summary>
    Private Sub insertSecondmnu_Click(sender As Object, e As EventArgs) Handles insertSecondmnu.Click
        Dim insertHelp As String = "1.在主菜单下拉列表中选择包含有次级菜单数据的名称" & vbCrLf & "2.在次级菜单下拉列表中选择要嵌入在上方位置的菜单" & vbCrLf & "3.在次级菜单地方输入新的菜单名称，最后点击嵌入菜单"

        mainMenu = TextBox1.Text.Trim
        secondMenu = TextBox2.Text.Trim
        linkpath = TextBox3.Text.Trim

        If mainMenu.IndexOfAny(InvalidChars.ToArray()) > -1 Then
            MsgBox("主菜单名称存在特殊符号，请重新命名！", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If secondMenu.IndexOfAny(InvalidChars.ToArray()) > -1 Then
            MsgBox("次级菜单名称存在特殊符号，请重新命名！", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If ComboBox1.Items.Count = 0 Then
            MsgBox("请先创建主菜单名称", MsgBoxStyle.Information)
            Exit Sub
        End If
        If ComboBox1.SelectedIndex = -1 AndAlso ComboBox1.Items.Count > 0 Then
            MsgBox(insertHelp, MsgBoxStyle.Information)
            Exit Sub
        End If
        If mainMenu = "-" Then
            TextBox1.Text = ""
            MsgBox("主菜单名称为分隔符号，无法创建次级菜单", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If ComboBox2.SelectedIndex = -1 AndAlso ComboBox2.Items.Count > 0 Then
            MsgBox(insertHelp, MsgBoxStyle.Information)
            Exit Sub
        End If
        If secondMenu.Length = 0 Then
            MsgBox("请输入新的菜单名称", MsgBoxStyle.Information)
            Exit Sub
        End If
        If Not secondMenu = "-" AndAlso haveMenu(secondMenu) Then
            MsgBox("次级菜单名称已被占用，请重新命名！", MsgBoxStyle.Critical)
            Exit Sub
        End If
        Dim itemSelect As Integer = ComboBox2.SelectedIndex
        Dim cms As ContextMenuStrip = Form3.ContextMenuStrip1
        With cms

            Dim i As Integer
            ' i counts strip items from 1, so the item at ComboBox1.SelectedIndex is the match;
            ' with index 2 selected, the third item is used.
            For Each menuItem As ToolStripItem In .Items  '只比较第一层
                i += 1
                If i = ComboBox1.SelectedIndex + 1 Then

                    Dim mnu As ToolStripMenuItem = CType(menuItem, ToolStripMenuItem) '转换为子菜单

                    If secondMenu = "-" Then
                        Dim sp As New ToolStripSeparator
                        sp.Name = "-"
                        If itemSelect = -1 OrElse ComboBox2.Items.Count = 0 Then
                            mnu.DropDown.Items.Add(sp)
                        Else
                            mnu.DropDown.Items.Insert(itemSelect, sp)
                        End If

                    Else
                        Dim subItem As New ToolStripMenuItem
                        subItem.Name = secondMenu
                        subItem.Text = secondMenu
                        If itemSelect = -1 OrElse ComboBox2.Items.Count = 0 Then
                            mnu.DropDown.Items.Add(subItem)
                        Else
                            mnu.DropDown.Items.Insert(itemSelect, subItem)
                        End If

                        AddPNG(subItem)
                        AddHandler subItem.Click, AddressOf Form3.MenuItemClicked

                    End If
                    ' ComboBox2 gets the name at the same position as in the drop-down, so the
                    ' order saved by WriteSencondary matches the menu.
                    If itemSelect = -1 OrElse ComboBox2.Items.Count = 0 Then
                        ComboBox2.Items.Add(secondMenu)
                    Else
                        ComboBox2.Items.Insert(itemSelect, secondMenu)
                    End If

                    WriteSencondary()

                    Exit For
                End If
            Next

        End With
        If linkpath.Length > 0 Then
            If menuLink.ContainsKey(secondMenu) Then
                menuLink(secondMenu) = linkpath
            Else
                menuLink.Add(secondMenu, linkpath)
            End If
            WriteINI("Links", secondMenu, linkpath, "link.ini")
        End If

        TextBox2.Text = ""
        TextBox3.Text = ""
        ' Runs after WriteSencondary, so only menuX is updated here; for a main's first sub it
        ' creates the "name|" entry.
        AddmenuName(ComboBox1.Text)
        ComboBox2.SelectedIndex = -1
        If linkpath.Length > 0 Then
            MsgBox("次级菜单嵌入成功", MsgBoxStyle.Information)
        Else
            MsgBox("次级菜单名称嵌入成功", MsgBoxStyle.Information)
        End If

    End Sub
    ''' <summary>
    ''' Toggles between the collapsed form (302 high) and the expanded form (580 high, with TextBox4
    ''' shown), tracked by Button1.Tag as "0" or "1".
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Button1.Tag = IIf(Button1.Tag = "0", "1", "0")
        If Button1.Tag = "1" Then
            Me.Height = 580
            TextBox4.Visible = True
        Else
            Me.Height = 302
            TextBox4.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Resets to the collapsed height each time the form is shown, whatever Load or the designer
    ''' set.
    ''' </summary>
    Private Sub SetFrm_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Me.Height = 302
    End Sub
    ''' <summary>
    ''' Decrypts Base64 DES ciphertext, using the UTF-8 bytes of myKey and myIV as key and IV; DES
    ''' needs both to be 8 bytes, and any other length makes the Key or IV setter throw. The
    ''' plaintext is read as text to the end of the stream.
    ''' </summary>
    Public Function DecryptDes(ByVal SourceStr As String, ByVal myKey As String, ByVal myIV As String) As String
        Dim DesCSP As New DESCryptoServiceProvider
        DesCSP.Key = Encoding.UTF8.GetBytes(myKey)
        DesCSP.IV = Encoding.UTF8.GetBytes(myIV)
        Dim buffer() As Byte = Convert.FromBase64String(SourceStr)
        Dim ms As New MemoryStream(buffer)
        Dim cs As New CryptoStream(ms, DesCSP.CreateDecryptor, CryptoStreamMode.Read)
        Dim sr As New StreamReader(cs)
        Return sr.ReadToEnd
    End Function
    ''' <summary>
    ''' Shows the text that DecryptDes recovers from the stored constant in a message box titled as
    ''' an about box.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Const keyin As String = "DN82se+wt4yp3v16jJvmMXy/nqNeylC2F84jY6tpW6MwlQ9vKHYTWRWXzbjquD/pzxAwU175cduTimnN9fKSlg=="
        MsgBox(DecryptDes(keyin, "KEY_HERE", "IV__HERE"), MsgBoxStyle.Information, "关于")
    End Sub


    ''' <summary>
    ''' Changes the stored path of an existing item: the selected main when it has no subs,
    ''' otherwise the sub selected in ComboBox2. The path may not be empty, and a separator main
    ''' cannot take one.
    ''' </summary>
    Private Sub btnChangePath_Click(sender As Object, e As EventArgs) Handles btnChangePath.Click
        mainMenu = TextBox1.Text.Trim
        secondMenu = TextBox2.Text.Trim
        linkpath = TextBox3.Text.Trim
        If ComboBox1.Items.Count = 0 Then Exit Sub
        If ComboBox1.SelectedIndex = -1 AndAlso ComboBox1.Items.Count > 0 Then
            MsgBox("在下拉列表中选择需要修改的菜单，路径不能为空", MsgBoxStyle.Information, "WMENU")
            Exit Sub
        End If
        If ComboBox1.SelectedIndex <> -1 AndAlso ComboBox2.Items.Count > 0 AndAlso ComboBox2.SelectedIndex = -1 Then
            MsgBox("在次级菜单下拉列表中选择需要修改的菜单，路径不能为空", MsgBoxStyle.Information, "WMENU")
            Exit Sub
        End If
        If ComboBox1.Text = "-" Then
            MsgBox("主菜单是分隔线不能修改路径", MsgBoxStyle.Information, "WMENU")
            Exit Sub
        End If
        If linkpath.Length = 0 Then
            MsgBox("可访问路径不能为空", MsgBoxStyle.Information, "WMENU")
            Exit Sub
        End If
        If ComboBox1.Text <> "-" AndAlso ComboBox2.Items.Count = 0 Then
            Dim mnu As ToolStripMenuItem = getMenu(ComboBox1.Text)
            If menuLink.ContainsKey(ComboBox1.Text) Then
                menuLink(ComboBox1.Text) = linkpath
            Else
                menuLink.Add(ComboBox1.Text, linkpath)
            End If
            ' Removing before adding leaves exactly one subscription: a main added without a path
            ' has no handler yet, while one that already has a handler would otherwise run it
            ' twice.
            RemoveHandler mnu.Click, AddressOf Form3.MenuItemClicked
            AddHandler mnu.Click, AddressOf Form3.MenuItemClicked
            WriteINI("Links", ComboBox1.Text, linkpath, "link.ini")
            MsgBox("主菜单路径已修改!", MsgBoxStyle.Information, "WMENU")
            Exit Sub '主菜单没有次级菜单
        End If
        ' A selected sub separator ends here with no change and no message.
        If ComboBox2.SelectedIndex <> -1 AndAlso ComboBox2.Text <> "-" Then
            For Each menuItem As ToolStripItem In Form3.ContextMenuStrip1.Items  '只比较第一层
                If menuItem.Name = mainMenu Then

                    Dim mnu As ToolStripMenuItem = CType(menuItem, ToolStripMenuItem) '转换为子菜单
                    For Each subItem As ToolStripItem In mnu.DropDownItems
                        If subItem.Name = ComboBox2.Text Then
                            If menuLink.ContainsKey(ComboBox2.Text) Then
                                menuLink(ComboBox2.Text) = linkpath
                            Else
                                menuLink.Add(ComboBox2.Text, linkpath)
                            End If
                            RemoveHandler subItem.Click, AddressOf Form3.MenuItemClicked
                            AddHandler subItem.Click, AddressOf Form3.MenuItemClicked

                            WriteINI("Links", ComboBox2.Text, linkpath, "link.ini")
                            MsgBox("次级菜单路径已修改!", MsgBoxStyle.Information, "WMENU")
                            Exit For
                        End If

                    Next
                End If
            Next
        End If

    End Sub

    Private Sub TextBox3_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.DoubleClick
        TextBox3.SelectAll()
    End Sub
    ''' <summary>
    ''' Writes ComboBox1's names to Root.ini, one per line in list order, then selects the entry
    ''' equal to TextBox1, or clears the selection when TextBox1 is not in the list; a changed index
    ''' runs ComboBox1_SelectedIndexChanged.
    ''' </summary>
    Private Sub WriteMainMenu()
        Dim index As Integer
        index = ComboBox1.Items.IndexOf(TextBox1.Text)
        IO.File.WriteAllLines(Path.Combine(Application.StartupPath, "Root.ini"), ComboBox1.Items.Cast(Of String).ToArray, Encoding.Default)
        ComboBox1.SelectedIndex = index

    End Sub

    ''' <summary>
    ''' Typed characters found in InvalidChars are rejected here. Pasted text skips this, which is why
    ''' the click handlers check IndexOfAny again.
    ''' </summary>
    Private Sub MenuName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress, TextBox1.KeyPress
        e.Handled = InvalidChars.IndexOf(e.KeyChar) > -1
    End Sub

    ''' <summary>
    ''' Opens the web page in the default browser; any failure to start it is ignored.
    ''' </summary>
    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Try
            Process.Start("https://appstore.example/detail/minifly")
        Catch ex As Exception
        End Try
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Try
            Process.Start("https://appstore.example/detail/reminder")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The font size is saved on every close. Unless ReLoadData is True, closing is cancelled and
    ''' the form is hidden with its selections and path fields reset and its height collapsed, so
    ''' the same instance is shown again next time.
    ''' </summary>
    Private Sub SetFrm_Closing(sender As Object, e As ComponentModel.CancelEventArgs) Handles Me.Closing
        WriteINI("Set", "FontSize", Form3.ContextMenuStrip1.Font.Size, "data.w")
        If ReLoadData = False Then
            e.Cancel = True
            Me.Hide()
            ComboBox1.SelectedIndex = -1
            ComboBox2.Items.Clear()
            TextBox2.Text = ""
            TextBox3.Text = ""
            ' Button1_Click toggles, so it is called only when the form is expanded, which brings
            ' Tag back to "0".
            If Me.Height > 302 Then Button1_Click(Nothing, Nothing)

        End If
    End Sub

    Private Sub TextBox1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.DoubleClick
        TextBox1.SelectAll()
    End Sub

    Private Sub TextBox2_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.DoubleClick
        TextBox2.SelectAll()
    End Sub

    ''' <summary>
    ''' Takes the first two characters of the chosen entry, so "24X24" gives 24; this works because
    ''' every listed size has two digits. Both branches set the strip's image size, and only the
    ''' non-scaling mode also calls Form3.ADDIMG and ADDDropDownIMG.
    ''' </summary>
    Private Sub cmbimg_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbimg.SelectionChangeCommitted
        pixelSize = cmbimg.Text.Substring(0, 2)
        menuPngsize = pixelSize
        If zoomPng Then
            Form3.ContextMenuStrip1.ImageScalingSize = New Size(pixelSize, pixelSize)
        Else
            Form3.ContextMenuStrip1.ImageScalingSize = New Size(pixelSize, pixelSize)
            Form3.ADDIMG()
            Form3.ADDDropDownIMG()

        End If
        If cmbimg.SelectedIndex > -1 Then WriteINI("Set", "Pixel", pixelSize, "data.w")
    End Sub

    ''' <summary>
    ''' Adds or removes the start-up value named ProductName under the current user's Run key. auto
    ''' True writes ExecutablePath and replaces any existing value; False deletes it, and the False
    ''' argument to DeleteValue means a missing value raises no error. Any exception is swallowed.
    ''' </summary>
    Public Sub 开机启动(ProductName As String, ExecutablePath As String, auto As Boolean)
        Try
            '创建REGEDIT注册表自动开机启动项
            'auto参数表示true为添加，false为移除
            Dim regedit As RegistryKey
            '这里表示仅CURRENTUSER可以使用应用程序
            regedit = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", True)
            If auto Then '新建一个注册表项，如果该项已存在，那么将会替换
                regedit.SetValue(ProductName, ExecutablePath)
            Else '删除regedit的ProductName子项（开机启动项）
                regedit.DeleteValue(ProductName, False)
            End If
            regedit.Close()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' True when the Run key holds a non-empty value named ProductName. A missing value yields the
    ''' "" default and so False, and a key that cannot be opened ends in the Catch, which also
    ''' returns False.
    ''' </summary>
    Public Function 开机启动状态(ProductName As String) As Boolean
        Try
            Dim regedit2 As RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run", True)
            Dim Ret As String = regedit2.GetValue(ProductName, "")
            regedit2.Close()
            If Ret = "" Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Makes the same start-up change by writing a .reg file to a temp path and importing it
    ''' silently with regedit through a hidden command prompt. Backslashes are doubled for the .reg
    ''' format, so C:\App\w.exe gives the line "name"="\"C:\\App\\w.exe\"", and removal writes
    ''' "name"=-, which deletes the value on import.
    ''' </summary>
    Private Sub 开机启动1(runname As String, add As Boolean)
        Dim fname As String = IO.Path.GetTempFileName()
        Dim runLine As String
        Dim filepath As String = Application.ExecutablePath
        filepath = filepath.Replace("\", "\\")
        If add Then
            runLine = """" & runname & """=" & """\""" & filepath & "\"""""
            Using file As New StreamWriter(fname, False, Encoding.Default)
                file.WriteLine("Windows Registry Editor Version 5.00")
                file.WriteLine()
                file.WriteLine("[HKEY_CURRENT_USER\SOFTWARE\Microsoft\Windows\CurrentVersion\Run]")
                file.WriteLine(runLine)
            End Using
        Else
            runLine = """" & runname & """=-"
            Using file As New StreamWriter(fname, False, Encoding.Default)
                file.WriteLine("Windows Registry Editor Version 5.00")
                file.WriteLine()
                file.WriteLine("[HKEY_CURRENT_USER\SOFTWARE\Microsoft\Windows\CurrentVersion\Run]")
                file.WriteLine(runLine)
            End Using
        End If


        Dim SysPath As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.System), "cmd.exe")
        Dim RegPath As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Windows), "regedit.exe")


        Try
            Shell(SysPath & " /k regedit /s " & """" & fname & """", AppWinStyle.Hide)

        Catch
            MsgBox("操作失败")
        End Try
    End Sub
    ''' <summary>
    ''' Sorting needs at least one main; sortMenu is set to True before the sort form opens modally,
    ''' and this form stays hidden meanwhile.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If ComboBox1.Items.Count = 0 Then
            MessageBox.Show("当前菜单为空", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        sortMenu = True

        Me.Visible = False
        sortfrm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Creates the shell entry for all files under HKEY_CLASSES_ROOT, with a caption, an icon and a
    ''' command that starts this program with the clicked path quoted as %1, e.g. "C:\App\w.exe"
    ''' "D:\a b.txt". A failure, such as no write access, only sets failtoReg.
    ''' </summary>
    Private Sub ADDFileReg()
        Try
            Dim key As RegistryKey = Microsoft.Win32.Registry.ClassesRoot.CreateSubKey("*\shell\WMENU", RegistryKeyPermissionCheck.ReadWriteSubTree)
            key.SetValue("", "添加到 WMENU主菜单文件")
            key.SetValue("icon", Application.ExecutablePath)
            key.Close()
            Dim kmd As RegistryKey = Registry.ClassesRoot.CreateSubKey("*\shell\WMENU\command", RegistryKeyPermissionCheck.ReadWriteSubTree)
            kmd.SetValue("", """" & Application.ExecutablePath & """" & " " & """" & "%1" & """")
            kmd.Close()
        Catch ex As Exception
            failtoReg = True
        End Try
    End Sub

    ''' <summary>
    ''' Creates the same entry for folders, under Directory\shell, and likewise only sets failtoReg
    ''' on failure.
    ''' </summary>
    Private Sub ADDDirReg()
        Try
            Dim key As RegistryKey = Microsoft.Win32.Registry.ClassesRoot.CreateSubKey("Directory\shell\WMENU", RegistryKeyPermissionCheck.ReadWriteSubTree)
            key.SetValue("", "添加到 WMENU主菜单文件")
            key.SetValue("Icon", Application.ExecutablePath)
            key.Close()
            Dim kmd As RegistryKey =
                Registry.ClassesRoot.CreateSubKey("Directory\shell\WMENU\command", RegistryKeyPermissionCheck.ReadWriteSubTree)
            kmd.SetValue("", """" & Application.ExecutablePath & """" & " " & """" & "%1" & """")
            kmd.Close()
        Catch ex As Exception
            failtoReg = True
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the file and folder entries when present, closing the opened handle before
    ''' DeleteSubKeyTree. Any error sets failtoReg and tells the user to retry with administrator
    ''' rights.
    ''' </summary>
    Private Sub DelALLFile()
        Try
            Dim key As RegistryKey = My.Computer.Registry.ClassesRoot.CreateSubKey("*\shell")
            Dim hasKey As RegistryKey = key.OpenSubKey("WMENU")
            If Not IsNothing(hasKey) Then
                hasKey.Close()
                key.DeleteSubKeyTree("WMENU")
            End If

            key.Close()

            Dim key2 As RegistryKey = My.Computer.Registry.ClassesRoot.CreateSubKey("Directory\shell")
            Dim hasKey2 As RegistryKey = key2.OpenSubKey("WMENU")
            If Not IsNothing(hasKey2) Then
                hasKey2.Close()
                key2.DeleteSubKeyTree("WMENU")
            End If

            key2.Close()
        Catch ex As Exception
            failtoReg = True
            MessageBox.Show("对注册表项的访问被拒绝，该功能无法生效！" & vbCrLf & "请使用管理员帐户登陆系统或以管理员身份运行后再试！", "",
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    ''' <summary>
    ''' Replacing each typed character with the null character keeps keystrokes from changing
    ''' TextBox4.
    ''' </summary>
    Private Sub TextBox4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox4.KeyPress
        e.KeyChar = ChrW(0)
    End Sub

    ''' <summary>
    ''' Checking adds both shell entries and saves Regcheck 1 only if neither write failed;
    ''' otherwise the box is unchecked again. Unchecking removes the entries and saves 0, even when
    ''' the removal failed.
    ''' </summary>
    Private Sub CheckBox2_Click(sender As Object, e As EventArgs) Handles CheckBox2.Click
        failtoReg = False
        If CheckBox2.Checked Then
            ADDFileReg()
            ADDDirReg()

            If Not failtoReg Then
                WriteINI("Set", "Regcheck", "1", "data.w")
            Else
                CheckBox2.Checked = False
                MessageBox.Show("对注册表项的访问被拒绝，该功能无法生效！" & vbCrLf & "请使用管理员帐户登陆系统或以管理员身份运行后再试！", "",
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Else
            DelALLFile()
            WriteINI("Set", "Regcheck", "0", "data.w")
        End If


    End Sub
    ''' <summary>
    ''' Draws a one-pixel frame; the bottom and right edges use Height - 1 and Width - 1, because
    ''' coordinates equal to the size fall outside the control.
    ''' </summary>
    Private Sub LB_Paint(sender As Object, e As PaintEventArgs) Handles LB.Paint
        e.Graphics.DrawLine(pen1, 0, 0, LB.Width, 0)
        e.Graphics.DrawLine(pen1, 0, LB.Height - 1, LB.Width, LB.Height - 1)
        e.Graphics.DrawLine(pen1, 0, 0, 0, LB.Height)
        e.Graphics.DrawLine(pen1, LB.Width - 1, 0, LB.Width - 1, LB.Height)
    End Sub

    ''' <summary>
    ''' Hover highlight on the drop target; MouseLeave restores the system colours.
    ''' </summary>
    Private Sub LB_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LB.MouseEnter
        LB.ForeColor = Color.Green
        LB.BackColor = Color.FromArgb(230, 230, 230)
    End Sub

    Private Sub LB_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LB.MouseLeave
        LB.ForeColor = SystemColors.ControlDark
        LB.BackColor = SystemColors.Control
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Form4.Show()
    End Sub

    ''' <summary>
    ''' The choice takes effect in zoomPng at once and is saved as ZoomPicture 1, or as 0 by
    ''' RadioButton2.
    ''' </summary>
    Private Sub RadioButton1_Click(sender As Object, e As EventArgs) Handles RadioButton1.Click
        zoomPng = True

        WriteINI("Set", "ZoomPicture", "1", "data.w")
    End Sub

    Private Sub RadioButton2_Click(sender As Object, e As EventArgs) Handles RadioButton2.Click
        zoomPng = False
        WriteINI("Set", "ZoomPicture", "0", "data.w")
    End Sub
    ''' <summary>
    ''' The start-up value holds the executable path in quotes, so a path with spaces stays one
    ''' argument.
    ''' </summary>
    Private Sub CheckBox1_Click(sender As Object, e As EventArgs) Handles CheckBox1.Click
        If CheckBox1.Checked Then
            开机启动("WMENU", """" & Application.ExecutablePath & """", True)
        Else
            开机启动("WMENU", "", False)
        End If

    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        增大字号()
    End Sub
    ''' <summary>
    ''' Shrinks the strip's font by one unit and stops at 9; a failure to build the font is ignored.
    ''' The size reaches data.w only when the form closes.
    ''' </summary>
    Private Sub 缩小字号()
        Dim myfont As Font = Form3.ContextMenuStrip1.Font
        If myfont.Size <= 9 Then
            MsgBox("字体最小尺寸限制在 9 Unit，不能再缩小了！", MsgBoxStyle.Information)
            Exit Sub
        End If
        Try
            Dim myfont1 As New Font(myfont.FontFamily, myfont.Size - 1, myfont.Style)

            Form3.ContextMenuStrip1.Font = myfont1
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Enlarges the font by one unit up to 35, so from 34 one click reaches 35 and the next one is
    ''' refused.
    ''' </summary>
    Private Sub 增大字号()
        Dim myfont As Font = Form3.ContextMenuStrip1.Font
        If myfont.Size >= 35 Then
            MsgBox("字体最大尺寸限制在 35 Unit，不能再增大了！", MsgBoxStyle.Information)
            Exit Sub
        End If
        Try
            Dim myfont2 As New Font(myfont.FontFamily, myfont.Size + 1, myfont.Style)
            Form3.ContextMenuStrip1.Font = myfont2
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        缩小字号()
    End Sub

    Private Sub miniflyToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles miniflyToolStripMenuItem1.Click
        Try
            Process.Start("https://appstore.example/detail/minifly")
        Catch ex As Exception
        End Try
    End Sub
    Private Sub miniflyToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles miniflyToolStripMenuItem2.Click
        Try
            Process.Start("https://softpark.example/soft/minifly.htm")
        Catch ex As Exception
        End Try
    End Sub

    Private Sub 时间提醒ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles 时间提醒ToolStripMenuItem1.Click
        Try
            Process.Start("https://appstore.example/detail/reminder")
        Catch ex As Exception
        End Try
    End Sub
    Private Sub 时间提醒ToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles 时间提醒ToolStripMenuItem2.Click
        Try
            Process.Start("https://softpark.example/soft/reminder.htm")
        Catch ex As Exception

        End Try
    End Sub

    Private Sub WMENUToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles WMENUToolStripMenuItem1.Click
        Try
            Process.Start("https://appstore.example/detail/wmenu")
        Catch ex As Exception
        End Try
    End Sub

    Private Sub WMENUToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles WMENUToolStripMenuItem2.Click
        Try
            Process.Start("https://softpark.example/soft/wmenu.htm")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Opens this form's own context menu at the cursor on mouse down rather than on click.
    ''' </summary>
    Private Sub Button7_MouseDown(sender As Object, e As MouseEventArgs) Handles Button7.MouseDown
        ContextMenuStrip1.Show(Control.MousePosition.X, Control.MousePosition.Y)
    End Sub
End Class

' Builds a tray-icon context menu from ini files next to the executable and opens the file or link
' behind the item the user picks. On load, Root.ini supplies the top-level entries, Secondary.ini
' supplies '|'-separated sub-entries for them (kept in menuX), and link.ini supplies a target for
' each entry name (kept in menuLink). Items are found again by Name when a link is looked up and
' by Text when a picture is looked up, and sub-item text can be shorter than the name. Load runs
' the builders in a fixed order: top level, sub-menus, click handlers, settings/exit items, then
' pictures. It also writes Root.ini and Secondary.ini back.
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

Public Class Form3
    ''' <summary>
    ''' Every line read from Root.ini, separators included, in file order. Load walks it to pick the
    ''' Secondary.ini entries that belong to a top-level item.
    ''' </summary>
    Private main As List(Of String) = New List(Of String)()

    ''' <summary>
    ''' Returns Nothing instead of throwing when the file can't be opened or isn't an image GDI+ can
    ''' read.
    ''' </summary>
    Public Function SafeImageFromFile(path As String) As Image
        Try

            Using fs As FileStream = New FileStream(path, FileMode.Open, FileAccess.Read)
                ' GDI+ reads from the stream for the life of the image, so it gets a copy in memory
                ' that stays open, and the file is closed.
                Dim ms As New MemoryStream()
                fs.CopyTo(ms)
                ' CopyTo leaves the position at the end of the stream, so without this reset
                ' FromStream would find no data and fail.
                ms.Position = 0
                Return Image.FromStream(ms)
            End Using

        Catch
            ' Callers assign this straight to the item, so an existing but unreadable png leaves
            ' the item with no picture rather than the built-in default.
            Return Nothing
        End Try
    End Function

    '解释Root.ini
    Private Sub AddMainMenu()
        ' Adds one top-level item per Root.ini line, and Root.ini lines that repeat give items
        ' with the same Name.
        Dim ConMenu As ContextMenuStrip = Me.ContextMenuStrip1

        Dim ini As List(Of String) = ReadiniFile("Root.ini")
        ' With an empty Root.ini no item is added and main keeps whatever it held, so Load skips
        ' the sub-menu step because the menu has no items.
        If ini.Count = 0 Then
            Exit Sub
        End If
        main.Clear()
        main.AddRange(ini)

        For Each entry As String In ini
            ' A line that is just "-" becomes a separator; any other text is used as both the item
            ' text and its Name, which later selects the link.
            If entry <> "-" Then
                Dim entryItem As ToolStripMenuItem = New ToolStripMenuItem(entry)
                entryItem.Name = entry

                ConMenu.Items.Add(entryItem)
            Else
                Dim sep As ToolStripSeparator = New ToolStripSeparator()
                sep.Name = entry
                ConMenu.Items.Add(sep)
            End If
        Next

        ' Root.ini is written back unchanged with the system default encoding, overwriting the
        ' file.
        Using sw As StreamWriter = New StreamWriter(System.IO.Path.Combine(Application.StartupPath, "Root.ini"), False, Encoding.Default)
            For Each line As String In ini

                sw.WriteLine(line)

            Next


        End Using

    End Sub

    '添加3级菜单
    Private Sub AddThreeMenu()
        ' Runs after AddClickEvent, so these two items get only MenuItemClicked2 and never
        ' MenuItemClicked.
        Dim ConMenu As ContextMenuStrip = Me.ContextMenuStrip1
        Dim settingsItem As ToolStripMenuItem = New ToolStripMenuItem("设置")
        settingsItem.Name = "设置"
        ConMenu.Items.Add(settingsItem)
        AddHandler settingsItem.Click, AddressOf MenuItemClicked2

        Dim exitItem As ToolStripMenuItem = New ToolStripMenuItem("退出")
        exitItem.Name = "退出"
        ConMenu.Items.Add(exitItem)
        AddHandler exitItem.Click, AddressOf MenuItemClicked2
    End Sub

    '添加一级菜单单击事件
    Private Sub AddClickEvent()

        ' Only menu items get a handler, and only to one level. A top-level item with a drop-down
        ' gets no handler itself; each menu item in its drop-down does.
        For Each item As ToolStripItem In Me.ContextMenuStrip1.Items

            If TypeOf item Is ToolStripMenuItem Then
                Dim menuItem As ToolStripMenuItem = CType(item, ToolStripMenuItem)
                If Not menuItem.HasDropDownItems Then
                    AddHandler menuItem.Click, AddressOf MenuItemClicked

                Else
                    For Each subItem As ToolStripItem In menuItem.DropDownItems

                        If TypeOf subItem Is ToolStripMenuItem Then
                            AddHandler subItem.Click, AddressOf MenuItemClicked
                        End If
                    Next
                End If
            End If
        Next

    End Sub

    '添加2级菜单
    Private Sub AddSecondMenu()
        ' Gives each top-level item whose Name is a key in menuX a drop-down built from the
        ' '|'-separated list stored under that key.
        Dim ConMenu As ContextMenuStrip = Me.ContextMenuStrip1
        For Each item As ToolStripItem In ConMenu.Items

            If TypeOf item Is ToolStripMenuItem Then
                Dim menuItem As ToolStripMenuItem = CType(item, ToolStripMenuItem)
                Dim mkey = ""
                If menuX.ContainsKey(menuItem.Name) Then

                    mkey = menuX.Item(menuItem.Name)
                    ' One trailing bar is dropped before splitting, e.g. "a|b|" becomes "a|b", so
                    ' no empty sub-entry is produced at the end.
                    If Strings.Right(mkey, 1) = "|" Then

                        mkey = Mid(mkey, 1, mkey.Length - 1)
                    End If
                    Dim names = mkey.Split("|"c)
                    ' For example "a|-|a|-|b" becomes a, -, -, b after DistinctEntries.
                    Dim subNames As List(Of String) = DistinctEntries(names)
                    ' The cleaned but untruncated list is stored back into menuX. Only the menu
                    ' text below is cut to 20 characters; the item Name that later selects its link
                    ' keeps the whole name.
                    menuX.Item(menuItem.Name) = String.Join("|", subNames)

                    For i As Integer = 0 To subNames.Count - 1
                        If subNames.Item(i) = "-" Then
                            Dim sep As ToolStripSeparator = New ToolStripSeparator()
                            sep.Name = "-"

                            menuItem.DropDown.Items.Add(sep)
                        Else
                            Dim subText As String = subNames.Item(i)
                            ' A name of 25 characters shows as its first 20. The picture lookup
                            ' uses this shortened text, so its png must be named after those 20
                            ' characters.
                            If subText.Length > 20 Then
                                subText = subText.Substring(0, 20)
                            End If
                            Dim subMenuItem As ToolStripMenuItem = New ToolStripMenuItem(subText)
                            subMenuItem.Name = subNames.Item(i)
                            menuItem.DropDown.Items.Add(subMenuItem)


                        End If
                    Next
                End If
            End If
        Next

    End Sub

    '菜单去重
    Private Function DistinctEntries(lst As String()) As List(Of String)
        ' Keeps the first copy of each entry in input order and drops later copies. For "x|-|x|y"
        ' the result is x, -, y.
        Dim rtn As New List(Of String)
        For Each a As String In lst
            If a <> "-" Then
                ' Separators are always kept, even when repeated. Other entries are kept once, and
                ' only if they contain no character from InvalidChars.
                If Not rtn.Contains(a) AndAlso a.IndexOfAny(InvalidChars.ToArray()) = -1 Then
                    rtn.Add(a)
                End If
            Else
                rtn.Add(a)
            End If
        Next

        Return rtn
    End Function

    Public Sub ModifyLink()
        ' Rebuilds menuLink from the items now in the menu, one drop-down level deep.
        Dim lst As Dictionary(Of String, String) = New Dictionary(Of String, String)
        '修正Link.ini
        For Each item As ToolStripItem In Me.ContextMenuStrip1.Items
            If TypeOf item Is ToolStripMenuItem Then
                Dim menuItem As ToolStripMenuItem = CType(item, ToolStripMenuItem)
                If Not menuItem.HasDropDownItems Then
                    If menuLink.ContainsKey(menuItem.Name) Then
                        ' An entry that stands twice in the menu keeps its one link.
                        lst(menuItem.Name) = menuLink.Item(menuItem.Name)
                    End If

                Else
                    For Each subItem As ToolStripItem In menuItem.DropDownItems
                        If menuLink.ContainsKey(subItem.Name) Then
                            lst(subItem.Name) = menuLink.Item(subItem.Name)
                        End If
                    Next
                End If
            End If
        Next
        ' After this, menuLink holds only links whose key matches an item name now in the menu.
        menuLink = lst
    End Sub

    Public Sub ADDIMG()
        For Each item As ToolStripItem In Me.ContextMenuStrip1.Items
            If TypeOf item Is ToolStripMenuItem Then
                Dim menuItem As ToolStripMenuItem = CType(item, ToolStripMenuItem)
                'found items from text
                Dim pngFile As String = menuItem.Text & ".png"
                Dim fullPath As String
                If zoomPng Then
                    ' When zoomPng is set, all sizes share the "image" folder and the strip scales
                    ' the picture to ImageScalingSize.
                    fullPath = System.IO.Path.Combine(Application.StartupPath, "image\" & pngFile)
                Else
                    ' Otherwise the folder name carries the size, e.g. menuPngsize 24 gives
                    ' "image24\Notepad.png" under the program folder.
                    fullPath = System.IO.Path.Combine(Application.StartupPath, "image" & menuPngsize & "\" & pngFile)
                End If
                If File.Exists(fullPath) Then

                    menuItem.Image = SafeImageFromFile(fullPath)

                Else
                    ' The cases are 16 to 48 in steps of 4, the same values the Pixel check in
                    ' Load accepts; any other value leaves the item without a picture.
                    Select Case menuPngsize
                        Case 16
                            menuItem.Image = My.Resources.Resource._16
                        Case 20
                            menuItem.Image = My.Resources.Resource._20
                        Case 24
                            menuItem.Image = My.Resources.Resource._24
                        Case 28
                            menuItem.Image = My.Resources.Resource._28
                        Case 32
                            menuItem.Image = My.Resources.Resource._32
                        Case 36
                            menuItem.Image = My.Resources.Resource._36
                        Case 40
                            menuItem.Image = My.Resources.Resource._40
                        Case 44
                            menuItem.Image = My.Resources.Resource._44
                        Case 48
                            menuItem.Image = My.Resources.Resource._48

                    End Select
                End If

            End If
        Next

    End Sub

    '添加下级菜单图标
    Public Sub ADDDropDownIMG()

        For Each item As ToolStripItem In Me.ContextMenuStrip1.Items
            If TypeOf item Is ToolStripMenuItem Then
                Dim subMenuItem As ToolStripMenuItem = CType(item, ToolStripMenuItem)
                For Each subItem As ToolStripItem In subMenuItem.DropDownItems

                    ' Separators are also in DropDownItems and go through the same lookup by their
                    ' text.
                    Dim pngFile As String = subItem.Text & ".png"
                    Dim fullPath As String
                    If zoomPng Then
                        fullPath = System.IO.Path.Combine(Application.StartupPath, "image\" & pngFile)
                    Else
                        fullPath = System.IO.Path.Combine(Application.StartupPath, "image" & menuPngsize & "\" & pngFile)
                    End If
                    If File.Exists(fullPath) Then

                        subItem.Image = SafeImageFromFile(fullPath)

                    Else
                        Select Case menuPngsize
                            Case 16
                                subItem.Image = My.Resources.Resource._16
                            Case 20
                                subItem.Image = My.Resources.Resource._20
                            Case 24
                                subItem.Image = My.Resources.Resource._24
                            Case 28
                                subItem.Image = My.Resources.Resource._28
                            Case 32
                                subItem.Image = My.Resources.Resource._32
                            Case 36
                                subItem.Image = My.Resources.Resource._36
                            Case 40
                                subItem.Image = My.Resources.Resource._40
                            Case 44
                                subItem.Image = My.Resources.Resource._44
                            Case 48
                                subItem.Image = My.Resources.Resource._48

                        End Select
                    End If
                Next
            End If
        Next

    End Sub

    '菜单单击事件
    Public Sub MenuItemClicked(ByVal sender As Object, ByVal e As EventArgs)
        ' Used for top-level items without a drop-down and for sub-items, as wired by
        ' AddClickEvent.
        Dim menuItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)

        ' An item that has a drop-down opens it and starts nothing here.
        If Not menuItem.HasDropDownItems Then
            Dim link As String
            If menuLink.ContainsKey(menuItem.Name) Then

                link = menuLink.Item(menuItem.Name)
            Else
                link = ""
            End If
            ' A name missing from menuLink and a link stored as an empty value both end with this
            ' warning.
            If link.Length = 0 Then

                MessageBox.Show("路径不存在", "WMENU", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)

                Exit Sub
            End If

            ' A fully qualified link is started as it is. Any other link goes through the relative
            ' branch below.
            If PathEx.IsPathFullyQualified(link) Then

                StartFile(link)
                Exit Sub
            Else
                ' A relative link is resolved against the program folder.
                Dim linkPath As String = System.IO.Path.Combine(Application.StartupPath, link)
                StartFile(linkPath)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Process.Start can throw for a missing file or no associated program; any such failure is
    ''' ignored, and the user sees nothing.
    ''' </summary>
    Private Sub StartFile(upath As String)
        Try
            Dim proc As New Process()
            proc.StartInfo.FileName = upath
            proc.StartInfo.WindowStyle = ProcessWindowStyle.Normal
            proc.Start()
        Catch
            ' Some error occured
        End Try
    End Sub

    Public Shared Function IsUrl(ByVal strTmp As String) As Boolean
        On Error GoTo L0
        Dim simpleRegex As New Regex("https?(.*?)\?")
        Return simpleRegex.IsMatch(strTmp)
L0:
        On Error GoTo L1
        Dim fullRegex As New Regex("^(http|https)://[a-zA-Z0-9]+([\-\.]{1}[a-zA-Z0-9]+)*\.[a-zA-Z]{2,5}(:[0-9]{1,5})?(\/.*)?$")
        Return fullRegex.IsMatch(strTmp)
L1:
        ' If both attempts throw, this returns the function's own value, which is False because
        ' nothing assigned it.
        Return IsUrl
    End Function

    '添加系统菜单事件
    Public Sub MenuItemClicked2(ByVal sender As Object, ByVal e As EventArgs)
        ' Exit is matched by the item's Text and settings by its Name. Both are set to the same
        ' fixed strings in AddThreeMenu.
        Dim menuItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        '退出
        If menuItem.Text = "退出" Then
            ' The tray icon goes first, and SetFrm, if it was opened, closes instead of hiding
            ' (saving the font size) while Form3 is still alive.
            NotifyIcon1.Visible = False
            ReLoadData = True
            If Application.OpenForms("SetFrm") IsNot Nothing Then SetFrm.Close()
            Close()
            Application.Exit()
            Exit Sub
        End If

        '设置
        If menuItem.Name = "设置" Then

            ' While the sorting form is in use, settings only restores it from minimized, and
            ' SetFrm is not opened.
            If sortMenu Then

                If sortfrm.WindowState = FormWindowState.Minimized Then
                    sortfrm.WindowState = FormWindowState.Normal

                End If
                Exit Sub
            End If
            If Not SetFrm.Visible Then
                ' Centers SetFrm on the primary screen, e.g. a 1920-wide screen and a 400-wide
                ' form give x = 760.
                Dim ltx As Integer = CInt((Screen.PrimaryScreen.Bounds.Width - SetFrm.Width) / 2)
                Dim lty As Integer = CInt((Screen.PrimaryScreen.Bounds.Height - SetFrm.Height) / 2)
                SetFrm.Location = New Point(ltx, lty)
                SetFrm.Show()
                Exit Sub
            End If


            ' An already visible SetFrm is only restored if minimized; it is not moved.
            If SetFrm.WindowState = FormWindowState.Minimized Then
                SetFrm.WindowState = FormWindowState.Normal

            End If


        End If
    End Sub

    '加载
    Public Sub Form3_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The program quits at once unless its executable file is named WMENU, whatever the
        ' extension.
        If Not Path.GetFileNameWithoutExtension(Application.ExecutablePath).Equals("WMENU") Then
            Application.Exit()
            Exit Sub
        End If


        '第一次启动军拖动在主程序窗体上的快捷方式，VB特色
        If My.Application.CommandLineArgs.Count <> 0 Then

            ' The first argument is a shortcut dropped onto the program. Its file name is appended
            ' to Root.ini and its full path is stored under Links in link.ini. End then stops the
            ' process before any menu is built, so the entry only appears on the next start.
            Dim shortcut = My.Application.CommandLineArgs(0)
            If shortcut IsNot Nothing Then

                Dim shortcutName As String = Path.GetFileName(shortcut)

                Using sw As StreamWriter = New StreamWriter(System.IO.Path.Combine(Application.StartupPath, "Root.ini"), True, Encoding.Default)

                    sw.WriteLine(shortcutName)
                End Using
                WriteINI("Links", shortcutName, shortcut, "link.ini")
                MsgBox(shortcut & vbCrLf & "已添加到主菜单文件,重启程序生效！", , Nothing)
                End
            End If

        End If


        '将窗体移动到屏幕外
        Dim dataFile As String 'data.w
        ' The form is parked off-screen while the menu is built, so it does not flash into view
        ' before Hide.
        Me.Left = 10000
        dataFile = System.IO.Path.Combine(Application.StartupPath, "data.w")

        Try

            ' Pixel from data.w must be 16 to 48 and a multiple of 4, e.g. 28 is kept and 30 or 52
            ' become 16, so ADDIMG always has a matching default picture.
            pixelSize = ReadIntFromINI("Set", "Pixel", 16, dataFile)
            If pixelSize >= 16 And pixelSize <= 48 AndAlso pixelSize Mod 4 = 0 Then
                menuPngsize = pixelSize
                Me.ContextMenuStrip1.ImageScalingSize = New Size(pixelSize, pixelSize)
            Else
                pixelSize = 16
                menuPngsize = 16
                Me.ContextMenuStrip1.ImageScalingSize = New Size(16, 16)
            End If
        Catch
            pixelSize = 16
            menuPngsize = 16
            Me.ContextMenuStrip1.ImageScalingSize = New Size(16, 16)
        End Try


        ' ZoomPicture defaults to 1, so shared "image" folder pictures are used unless data.w sets
        ' another value.
        If ReadIntFromINI("Set", "ZoomPicture", 1, "data.w") = 1 Then
            zoomPng = True
        Else
            zoomPng = False
        End If

        '加载Root.ini 添加主菜单
        AddMainMenu()

        '加载下级菜单
        If Me.ContextMenuStrip1.Items.Count > 0 Then

            ' Only Secondary.ini keys that equal a non-separator Root.ini line are copied into
            ' menuX. Keys for entries no longer in Root.ini are left out and so vanish when the
            ' file is rewritten below.
            Dim secondary As Dictionary(Of String, String) = ReadiniX("Secondary.ini")
            For i As Integer = 0 To main.Count - 1
                If Not main(i) = "-" Then
                    If secondary.ContainsKey(main(i)) Then
                        menuX(main(i)) = secondary(main(i))
                    End If
                End If
            Next
            If menuX.Count > 0 Then
                AddSecondMenu()

            End If
            ' Must run after AddSecondMenu so sub-items exist and get handlers, and before
            ' AddThreeMenu so settings and exit don't also get MenuItemClicked.
            AddClickEvent()
            ' This rewrites Secondary.ini from menuX, so the file keeps only the entries that
            ' matched Root.ini and the lists that DistinctEntries cleaned.
            WriteSecondini()
        End If
        ' Links are read after the menu is built. MenuItemClicked reads menuLink only at click
        ' time, so this order is enough.
        menuLink = ReadiniX("link.ini")
        AddThreeMenu()
        ' Pictures come last because they are looked up by item text, which exists only once every
        ' item has been added.
        ADDIMG()
        ADDDropDownIMG()


        Try
            Dim fontSize As String = ReadStrFromINI("Set", "FontSize", "data.w")
            ' A FontSize of "12" gives 12 points. Values under 9 or over 35, or text that isn't
            ' numeric, keep the designer font.
            If fontSize.Length > 0 AndAlso IsNumeric(fontSize) Then
                Dim stripFont As Font = Me.ContextMenuStrip1.Font
                If CSng(fontSize) >= 9 AndAlso CSng(fontSize) <= 35 Then
                    Me.ContextMenuStrip1.Font = New Font(stripFont.FontFamily, CSng(fontSize), stripFont.Style)
                End If
            End If
        Catch ex As Exception
        End Try

        ' The strip is shown only through the tray icon; the form itself stays hidden.
        NotifyIcon1.ContextMenuStrip = Me.ContextMenuStrip1
        NotifyIcon1.Visible = True
        GetICONFile()
        '窗体左移要 此时Me.Left <> Screen.PrimaryScreen.Bounds.Width+Me.Width
        Me.Left = Screen.PrimaryScreen.Bounds.Width

        Me.Hide()
    End Sub

    ''' <summary>
    ''' Without wmenu.ico the tray keeps the icon set on NotifyIcon1 at design time. A file that
    ''' fails to load keeps it too and shows a message.
    ''' </summary>
    Private Sub GetICONFile()
        Dim icopath = System.IO.Path.Combine(Application.StartupPath, "wmenu.ico")
        If File.Exists(icopath) Then
            Try

                NotifyIcon1.Icon = New Icon(icopath)

            Catch
                MsgBox("wmenu.ico图标文件有问题!", vbSystemModal, "文件错误")
            End Try
        End If


    End Sub

    '写入Secondary.ini
    Friend Sub WriteSecondini()

        ' Overwrites Secondary.ini with one [Menu] section and one key=value line per menuX entry,
        ' in the dictionary's enumeration order, using the system default encoding.
        Using sw As StreamWriter = New StreamWriter(System.IO.Path.Combine(Application.StartupPath, "Secondary.ini"), False, Encoding.Default)

            sw.WriteLine("[Menu]")
            For Each kvp As KeyValuePair(Of String, String) In menuX
                sw.WriteLine(kvp.Key & "=" & kvp.Value)
            Next


        End Using

    End Sub


End Class

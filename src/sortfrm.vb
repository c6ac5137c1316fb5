Imports System.IO
Imports System.Text

''' <summary>
''' 排序与改名: moves and renames the entries of Form3's tray menu. ListBox1 mirrors the menu's
''' user entries one to one (without 设置 and 退出), ListBox2 the sub entries of the main picked
''' in ListBox1, so a list index is also the menu index of that entry.
''' </summary>
Public Class sortfrm
    ''' <summary>
    ''' A dialog that is closed is only hidden, and the next ShowDialog shows the same instance, so
    ''' the lists are filled each time it becomes visible.
    ''' </summary>
    Private Sub sortfrm_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Not Visible Then Exit Sub
        ListBox1.Items.Clear()
        ListBox2.Items.Clear()
        TextBox1.Text = ""
        For i As Integer = 0 To Form3.ContextMenuStrip1.Items.Count - 3
            ListBox1.Items.Add(Form3.ContextMenuStrip1.Items(i).Name)
        Next
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox1.SelectedIndexChanged
        ListBox2.Items.Clear()
        TextBox1.Text = ListBox1.Text
        If ListBox1.SelectedIndex = -1 Then Exit Sub
        Dim mnu As ToolStripMenuItem = TryCast(Form3.ContextMenuStrip1.Items(ListBox1.SelectedIndex), ToolStripMenuItem)
        If mnu Is Nothing Then Exit Sub
        For Each subItem As ToolStripItem In mnu.DropDownItems
            ListBox2.Items.Add(subItem.Name)
        Next
    End Sub

    Private Sub ListBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox2.SelectedIndexChanged
        If ListBox2.SelectedIndex > -1 Then TextBox1.Text = ListBox2.Text
    End Sub

    ''' <summary>The list of the picked entry: the sub list when a sub entry is picked.</summary>
    Private Function PickedList() As ListBox
        Return If(ListBox2.SelectedIndex > -1, ListBox2, ListBox1)
    End Function

    ''' <summary>The menu items that the list mirrors.</summary>
    Private Function MenuItems(lst As ListBox) As ToolStripItemCollection
        If lst Is ListBox2 Then Return CType(Form3.ContextMenuStrip1.Items(ListBox1.SelectedIndex), ToolStripMenuItem).DropDownItems
        Return Form3.ContextMenuStrip1.Items
    End Function

    Private Sub MoveItem(stepBy As Integer)
        Dim lst As ListBox = PickedList()
        Dim i As Integer = lst.SelectedIndex
        If i = -1 OrElse i + stepBy < 0 OrElse i + stepBy >= lst.Items.Count Then Exit Sub
        Dim items As ToolStripItemCollection = MenuItems(lst)
        Dim item As ToolStripItem = items(i)
        items.RemoveAt(i)
        items.Insert(i + stepBy, item)
        Dim name As Object = lst.Items(i)
        lst.Items.RemoveAt(i)
        lst.Items.Insert(i + stepBy, name)
        lst.SelectedIndex = i + stepBy
        SaveMenu()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        MoveItem(-1)
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        MoveItem(1)
    End Sub

    ''' <summary>
    ''' Renames the picked entry. Links are keyed by entry name, so a name must be unique across the
    ''' whole menu, as in SetFrm; "-" names a separator.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim newName As String = TextBox1.Text.Trim
        Dim lst As ListBox = PickedList()
        If lst.SelectedIndex = -1 OrElse lst.Text = "-" Then
            MsgBox("请在列表中选择需要改名的菜单，分隔线不能改名", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If newName.Length = 0 Then
            MsgBox("菜单名称不能为空！", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If newName.IndexOfAny(InvalidChars.ToArray()) > -1 Then
            MsgBox("菜单名称存在特殊符号，请重新命名！", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If newName = "-" OrElse SetFrm.haveMenu(newName) Then
            MsgBox("菜单名称已被占用，请重新命名！", MsgBoxStyle.Critical)
            Exit Sub
        End If

        Dim i As Integer = lst.SelectedIndex
        Dim oldName As String = lst.Text
        Dim renamed As ToolStripItem = MenuItems(lst)(i)
        renamed.Name = newName
        renamed.Text = newName
        If menuLink.ContainsKey(oldName) Then
            menuLink.Add(newName, menuLink(oldName))
            menuLink.Remove(oldName)
        End If
        lst.Items(i) = newName
        lst.SelectedIndex = i
        SaveMenu()
    End Sub

    ''' <summary>
    ''' Saves the menu as Form3_Load reads it: Root.ini, Secondary.ini from menuX (rebuilt from the
    ''' menu, so renamed mains and subs follow) and link.ini from the links still in the menu.
    ''' </summary>
    Private Sub SaveMenu()
        File.WriteAllLines(Path.Combine(Application.StartupPath, "Root.ini"), ListBox1.Items.Cast(Of String).ToArray, Encoding.Default)
        menuX.Clear()
        For Each item As ToolStripItem In Form3.ContextMenuStrip1.Items
            If TypeOf item Is ToolStripMenuItem AndAlso CType(item, ToolStripMenuItem).HasDropDownItems Then
                menuX.Add(item.Name, String.Join("|", CType(item, ToolStripMenuItem).DropDownItems.Cast(Of ToolStripItem).Select(Function(s) s.Name)))
            End If
        Next
        Form3.WriteSecondini()
        Form3.ModifyLink()
        Dim links As New List(Of String) From {"[Links]"}
        links.AddRange(menuLink.Select(Function(kvp) kvp.Key & "=" & kvp.Value))
        File.WriteAllLines(Path.Combine(Application.StartupPath, "link.ini"), links, Encoding.Default)
    End Sub

    ''' <summary>
    ''' Ends the sort mode and closes SetFrm, so that the next 设置 lists the new order and names.
    ''' SetFrm is closed once this dialog's modal loop is over, as a disabled form does not close.
    ''' </summary>
    Private Sub sortfrm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        sortMenu = False
        ReLoadData = True
        SetFrm.BeginInvoke(New MethodInvoker(AddressOf SetFrm.Close))
    End Sub
End Class

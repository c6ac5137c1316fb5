Imports System.IO
Imports System.Reflection

''' <summary>
''' Runs every Public Sub of the modules whose names end in "Tests", in turn, on this one STA
''' thread, and prints "N passed, N failed". A timer answers the message boxes that the program
''' shows and runs the steps that a test leaves for it while a dialog is modal.
''' </summary>
Public Module TestMain
    Public ReadOnly Folder As String = Application.StartupPath
    ''' <summary>The texts of the message boxes answered since the test began, in order.</summary>
    Public Messages As New List(Of String)
    ''' <summary>When set, message boxes are answered with Cancel instead of OK.</summary>
    Public AnswerCancel As Boolean
    ''' <summary>A step to run on the next tick, such as the work inside a modal dialog.</summary>
    Public Pending As Action
    ''' <summary>In a child process: "settings" opens 设置 and 增大字号 before 退出; any other mode clicks 退出 once the menu is built.</summary>
    Private ChildMode As String
    Private WithEvents Answerer As New Timer With {.Interval = 20}

    Private Sub Answerer_Tick(sender As Object, e As EventArgs) Handles Answerer.Tick
        For Each box As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso f.Visible).ToList()
            Messages.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
            If AnswerCancel Then box.CancelButton.PerformClick() Else box.AcceptButton.PerformClick()
            Return
        Next
        If Pending IsNot Nothing Then
            ' A timer of its own, so that this one still answers the message boxes that the step shows.
            Dim stepNow As Action = Pending
            Dim once As New Timer With {.Interval = 1}
            Pending = Nothing
            AddHandler once.Tick, Sub()
                                      once.Dispose()
                                      stepNow()
                                  End Sub
            once.Start()
        ElseIf ChildMode IsNot Nothing AndAlso Form3.ContextMenuStrip1.Items.ContainsKey("退出") Then
            If ChildMode = "settings" Then
                Form3.ContextMenuStrip1.Items("设置").PerformClick()
                SetFrm.Button5.PerformClick()
            End If
            ChildMode = Nothing
            Form3.ContextMenuStrip1.Items("退出").PerformClick()
        End If
    End Sub

    <STAThread>
    Public Function Main(args As String()) As Integer
        Answerer.Start()
        ChildMode = Environment.GetEnvironmentVariable("WMENU_TEST_CHILD")
        If ChildMode IsNot Nothing Then
            My.Application.Run(args)
            Return 0
        End If
        Dim passed, failed As Integer
        For Each test As MethodInfo In GetType(TestMain).Assembly.GetTypes().Where(Function(t) t.Name.EndsWith("Tests")).
                SelectMany(Function(t) t.GetMethods(BindingFlags.Public Or BindingFlags.Static).Where(Function(m) m.DeclaringType Is t))
            Reset()
            Try
                test.Invoke(Nothing, Nothing)
                passed += 1
                Console.WriteLine("ok   " & test.Name)
            Catch ex As TargetInvocationException
                failed += 1
                Console.WriteLine("FAIL " & test.Name & ": " & ex.InnerException.ToString())
            End Try
        Next
        Reset()
        Console.WriteLine(passed & " passed, " & failed & " failed")
        Return If(failed = 0, 0, 1)
    End Function

    ''' <summary>Disposes the forms, clears the program-wide state and deletes the data files.</summary>
    Public Sub Reset()
        CloseAll()
        For Each name As String In {"Root.ini", "Secondary.ini", "link.ini", "data.w"}
            File.Delete(Path.Combine(Folder, name))
        Next
        Messages.Clear()
        AnswerCancel = False
        Pending = Nothing
    End Sub

    ''' <summary>Starts the tray menu anew from the files, as a new start of the program does.</summary>
    Public Sub Restart()
        CloseAll()
        Form3.Show()
    End Sub

    Private Sub CloseAll()
        My.Forms.sortfrm = Nothing
        My.Forms.SetFrm = Nothing
        My.Forms.Form4 = Nothing
        For Each tray As Form3 In Application.OpenForms.OfType(Of Form3).ToList()
            tray.NotifyIcon1.Visible = False
        Next
        My.Forms.Form3 = Nothing
        menuX.Clear()
        menuLink.Clear()
        sortMenu = False
        ReLoadData = False
    End Sub

    Public Sub WriteFile(name As String, ParamArray lines As String())
        File.WriteAllLines(Path.Combine(Folder, name), lines)
    End Sub

    ''' <summary>The file's lines joined with ",", or "" when it is missing.</summary>
    Public Function ReadFile(name As String) As String
        Dim fullPath As String = Path.Combine(Folder, name)
        Return If(File.Exists(fullPath), String.Join(",", File.ReadAllLines(fullPath)), "")
    End Function

    ''' <summary>Writes Root.ini, Secondary.ini ([Menu]) and link.ini ([Links]), then shows Form3 as the program does.</summary>
    Public Sub StartMenu(root As String(), secondary As String(), links As String())
        WriteFile("Root.ini", root)
        WriteFile("Secondary.ini", {"[Menu]"}.Concat(secondary).ToArray())
        WriteFile("link.ini", {"[Links]"}.Concat(links).ToArray())
        Form3.Show()
    End Sub

    ''' <summary>The tray menu as one line: item names joined with "|", each main's sub names in brackets.</summary>
    Public Function Shape(Optional items As ToolStripItemCollection = Nothing) As String
        If items Is Nothing Then items = Form3.ContextMenuStrip1.Items
        Return String.Join("|", items.Cast(Of ToolStripItem).Select(Function(i) i.Name &
            If(TypeOf i Is ToolStripMenuItem AndAlso CType(i, ToolStripMenuItem).HasDropDownItems, "(" & Shape(CType(i, ToolStripMenuItem).DropDownItems) & ")", "")))
    End Function

    ''' <summary>Opens the settings window through the tray menu's 设置.</summary>
    Public Sub OpenSettings()
        Form3.ContextMenuStrip1.Items("设置").PerformClick()
    End Sub

    ''' <summary>Picks a main entry in SetFrm's list and, when given, one of its sub entries.</summary>
    Public Sub Pick(main As String, Optional subName As String = Nothing)
        SetFrm.ComboBox1.SelectedIndex = SetFrm.ComboBox1.Items.IndexOf(main)
        If subName IsNot Nothing Then SetFrm.ComboBox2.SelectedIndex = SetFrm.ComboBox2.Items.IndexOf(subName)
    End Sub

    ''' <summary>Types SetFrm's main name, sub name and path.</summary>
    Public Sub Fill(main As String, subName As String, linkPath As String)
        SetFrm.TextBox1.Text = main
        SetFrm.TextBox2.Text = subName
        SetFrm.TextBox3.Text = linkPath
    End Sub

    ''' <summary>Raises a control event that only a user's mouse or keyboard raises, through its On... method.</summary>
    Public Sub Raise(control As Control, onMethod As String, e As EventArgs)
        control.GetType().GetMethod(onMethod, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {e.GetType()}, Nothing).Invoke(control, {e})
    End Sub

    ''' <summary>
    ''' Starts this build as the program (My.Application, with Form3 as the main form) in a child
    ''' process, whose timer answers its message boxes and plays ChildMode; True when it ended in 20 s.
    ''' </summary>
    Public Function RunProgram(mode As String, ParamArray args As String()) As Boolean
        Dim psi As New ProcessStartInfo("mono", String.Join(" ", {Application.ExecutablePath}.Concat(args).Select(Function(a) """" & a & """"))) With {.UseShellExecute = False}
        psi.EnvironmentVariables("WMENU_TEST_CHILD") = mode
        Using p As Process = Process.Start(psi)
            If p.WaitForExit(20000) Then Return True
            p.Kill()
            Return False
        End Using
    End Function
End Module

Imports System.IO
Imports System.Text

''' <summary>
''' The program-wide menu state and the INI helpers. A file name is taken in the program folder,
''' a full path as it is; files are read and written in Encoding.Default.
''' </summary>
Public Module Module1
    ''' <summary>A main entry's name to its sub entries joined with "|" (Secondary.ini, [Menu]).</summary>
    Public menuX As New Dictionary(Of String, String)
    ''' <summary>An entry's name to its path (link.ini, [Links]).</summary>
    Public menuLink As New Dictionary(Of String, String)
    Public pixelSize As Integer
    Public menuPngsize As Integer
    Public zoomPng As Boolean
    Public sortMenu As Boolean
    Public ReLoadData As Boolean
    ''' <summary>
    ''' Refused in entry names: a name is a file name (its icon), an ini key and part of a
    ''' "|"-joined list.
    ''' </summary>
    Public InvalidChars As String = "\/:*?""<>|="

    Private Function IniPath(file As String) As String
        Return Path.Combine(Application.StartupPath, file)
    End Function

    Private Function ReadLines(file As String) As List(Of String)
        Dim fullPath As String = IniPath(file)
        If Not IO.File.Exists(fullPath) Then Return New List(Of String)
        Return IO.File.ReadAllLines(fullPath, Encoding.Default).ToList()
    End Function

    ''' <summary>The key of a key=value line, or Nothing for any other line.</summary>
    Private Function IniKey(line As String) As String
        Dim eq As Integer = line.IndexOf("="c)
        If eq < 0 OrElse line.TrimStart().StartsWith("[") Then Return Nothing
        Return line.Substring(0, eq).Trim()
    End Function

    ''' <summary>The key=value lines of one section, or of the whole file when section is Nothing.</summary>
    Private Function ReadSection(file As String, section As String) As Dictionary(Of String, String)
        Dim rtn As New Dictionary(Of String, String)
        Dim inSection As Boolean = section Is Nothing
        For Each line As String In ReadLines(file)
            If section IsNot Nothing AndAlso line.Trim().StartsWith("[") Then
                inSection = line.Trim() = "[" & section & "]"
            End If
            Dim key As String = IniKey(line)
            If inSection AndAlso key IsNot Nothing AndAlso Not rtn.ContainsKey(key) Then
                rtn.Add(key, line.Substring(line.IndexOf("="c) + 1).Trim())
            End If
        Next
        Return rtn
    End Function

    ''' <summary>The non-empty lines of the file; none when it is missing.</summary>
    Public Function ReadiniFile(file As String) As List(Of String)
        Return ReadLines(file).Where(Function(l) l.Trim().Length > 0).ToList()
    End Function

    ''' <summary>The key=value lines of a one-section ini file; empty when it is missing.</summary>
    Public Function ReadiniX(file As String) As Dictionary(Of String, String)
        Return ReadSection(file, Nothing)
    End Function

    Public Function ReadStrFromINI(section As String, key As String, file As String) As String
        Dim value As String = Nothing
        Return If(ReadSection(file, section).TryGetValue(key, value), value, "")
    End Function

    Public Function ReadIntFromINI(section As String, key As String, defaultValue As Integer, file As String) As Integer
        Dim value As Integer
        If Integer.TryParse(ReadStrFromINI(section, key, file), value) Then Return value
        Return defaultValue
    End Function

    ''' <summary>
    ''' Sets key=value in [section], making the file and the section when missing. A value of
    ''' Nothing removes the key.
    ''' </summary>
    Public Sub WriteINI(section As String, key As String, value As String, file As String)
        Dim lines As List(Of String) = ReadLines(file)
        Dim head As Integer = lines.FindIndex(Function(l) l.Trim() = "[" & section & "]")
        If head = -1 Then
            If value Is Nothing Then Exit Sub
            lines.Add("[" & section & "]")
            head = lines.Count - 1
        End If
        Dim tail As Integer = head + 1
        Do While tail < lines.Count AndAlso Not lines(tail).Trim().StartsWith("[")
            tail += 1
        Loop
        Dim at As Integer = lines.FindIndex(head + 1, tail - head - 1, Function(l) IniKey(l) = key)
        If value Is Nothing Then
            If at > -1 Then lines.RemoveAt(at)
        ElseIf at > -1 Then
            lines(at) = key & "=" & value
        Else
            lines.Insert(tail, key & "=" & value)
        End If
        IO.File.WriteAllLines(IniPath(file), lines, Encoding.Default)
    End Sub
End Module

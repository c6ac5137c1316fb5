''' <summary>
''' Path.IsPathFullyQualified, which the .NET Framework 4.8 lacks.
''' </summary>
Public Module PathEx
    ''' <summary>A drive path (C:\...), a UNC path (\\server\...), or "/..." where "/" is the separator.</summary>
    Public Function IsPathFullyQualified(path As String) As Boolean
        If path.Length >= 3 AndAlso Char.IsLetter(path(0)) AndAlso path(1) = ":"c AndAlso (path(2) = "\"c OrElse path(2) = "/"c) Then Return True
        If path.StartsWith("\\") OrElse path.StartsWith("//") Then Return True
        Return IO.Path.DirectorySeparatorChar = "/"c AndAlso path.StartsWith("/")
    End Function
End Module

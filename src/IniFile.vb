Imports System.IO

Public Class IniFile

    ''' <summary>
    ''' Reads one value from an INI file: [section] headers, key=value lines, and lines starting
    ''' with ";" as comments. Section and key match case-insensitively and the value is trimmed.
    ''' defaultValue is returned when the file, the section or the key is missing. With
    ''' expandVariables, environment variables in the value are expanded.
    ''' </summary>
    Public Shared Function ReadValue(ByVal path As String, ByVal section As String, ByVal key As String, ByVal defaultValue As String, ByVal expandVariables As Boolean) As String
        If Not File.Exists(path) Then Return defaultValue

        Dim inSection As Boolean = False
        For Each rawLine As String In File.ReadAllLines(path)
            Dim line As String = rawLine.Trim
            If line.StartsWith("[") AndAlso line.EndsWith("]") Then
                inSection = String.Equals(line.Substring(1, line.Length - 2).Trim, section, StringComparison.OrdinalIgnoreCase)
            ElseIf inSection AndAlso Not line.StartsWith(";") AndAlso line.Contains("=") Then
                Dim separator As Integer = line.IndexOf("="c)
                If String.Equals(line.Substring(0, separator).Trim, key, StringComparison.OrdinalIgnoreCase) Then
                    Dim value As String = line.Substring(separator + 1).Trim
                    If expandVariables Then value = Environment.ExpandEnvironmentVariables(value)
                    Return value
                End If
            End If
        Next
        Return defaultValue
    End Function

End Class

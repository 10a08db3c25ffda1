Imports System.IO

Namespace SqlFormatter
Public Module IniFile

    ''' <summary>
    ''' Returns the value of Key in [Section] of a plain INI file, or DefaultValue when the file, the section
    ''' or the key is not there. An empty sFile means the program's own INI file beside the executable.
    ''' </summary>
    Public Function ReadIni(ByVal Section As String, ByVal Key As String, ByVal DefaultValue As String, ByVal sFile As String) As String
        Dim Lines As List(Of String) = ReadIniLines(sFile)
        Dim KeyLine As Integer = FindIniKey(Lines, Section, Key)
        If KeyLine < 0 Then
            Return DefaultValue
        End If
        Return Lines(KeyLine).Substring(Lines(KeyLine).IndexOf("="c) + 1)
    End Function

    ''' <summary>
    ''' Sets Key in [Section] of a plain INI file to Value, adding the section or the key where it is missing.
    ''' An empty sFile means the program's own INI file beside the executable.
    ''' </summary>
    Public Sub WriteIni(ByVal Section As String, ByVal Key As String, ByVal Value As String, ByVal sFile As String)
        Dim Lines As List(Of String) = ReadIniLines(sFile)
        Dim KeyLine As Integer = FindIniKey(Lines, Section, Key)
        If KeyLine >= 0 Then
            Lines(KeyLine) = Key & "=" & Value
        Else
            Dim SectionLine As Integer = Lines.FindIndex(Function(Line) Line.Trim.Equals("[" & Section & "]", StringComparison.OrdinalIgnoreCase))
            If SectionLine < 0 Then
                Lines.Add("[" & Section & "]")
                SectionLine = Lines.Count - 1
            End If
            Lines.Insert(SectionLine + 1, Key & "=" & Value)
        End If
        File.WriteAllLines(IniPath(sFile), Lines)
    End Sub

    Private Function IniPath(ByVal sFile As String) As String
        If sFile <> "" Then
            Return sFile
        End If
        Return Path.Combine(My.Application.Info.DirectoryPath, My.Application.Info.AssemblyName & ".ini")
    End Function

    Private Function ReadIniLines(ByVal sFile As String) As List(Of String)
        If File.Exists(IniPath(sFile)) Then
            Return New List(Of String)(File.ReadAllLines(IniPath(sFile)))
        End If
        Return New List(Of String)
    End Function

    ''' <summary>
    ''' The index of the line that holds Key in [Section], or -1.
    ''' </summary>
    Private Function FindIniKey(ByVal Lines As List(Of String), ByVal Section As String, ByVal Key As String) As Integer
        Dim InSection As Boolean = False
        For i As Integer = 0 To Lines.Count - 1
            Dim Line As String = Lines(i).Trim
            If Line.StartsWith("[") Then
                InSection = Line.Equals("[" & Section & "]", StringComparison.OrdinalIgnoreCase)
            ElseIf InSection AndAlso Line.Contains("=") AndAlso Line.Substring(0, Line.IndexOf("="c)).Trim.Equals(Key, StringComparison.OrdinalIgnoreCase) Then
                Return i
            End If
        Next
        Return -1
    End Function

End Module
End Namespace

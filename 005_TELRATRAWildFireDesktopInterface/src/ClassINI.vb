Imports System.IO
Imports System.Globalization

''' <summary>
''' A settings file in INI form: "[section]" lines, each followed by "key=value" lines. It is read
''' and written with plain file I/O (UTF-8), numbers and dates in the invariant culture. A missing
''' file, section or key gives the caller's default; writing creates the file and its folder.
''' </summary>
Public Class ClassINI
    ''' <summary>
    ''' Only the path is kept; every read and write opens the whole file again, so nothing is cached
    ''' between calls.
    ''' </summary>
    Private ReadOnly sFile As String

    Public Sub New(ByVal fileName As String)
        sFile = fileName
    End Sub

    Public Function ReadStringKeyValue(ByVal section As String, ByVal key As String, ByVal def As String) As String
        Dim lines As List(Of String) = ReadLines()
        Dim i As Integer = FindKey(lines, section, key)
        If i < 0 Then Return def
        ' The value is all text after the first '=', untrimmed: "Key = 5" gives " 5".
        Return lines(i).Substring(lines(i).IndexOf("="c) + 1)
    End Function

    ''' <summary>
    ''' An existing key keeps its place, but its line is rewritten as key=value, so spacing around
    ''' '=' is lost; a missing section is appended at the end of the file.
    ''' </summary>
    Public Sub WriteStringKeyValue(ByVal section As String, ByVal key As String, ByVal value As String)
        Dim lines As List(Of String) = ReadLines()
        Dim line As String = key & "=" & value
        Dim i As Integer = FindKey(lines, section, key)
        If i >= 0 Then
            lines(i) = line
        Else
            Dim s As Integer = FindSection(lines, section)
            If s < 0 Then
                lines.Add("[" & section & "]")
                lines.Add(line)
            Else
                ' the new key goes after the last line of its section
                Dim e As Integer = s + 1
                Do While e < lines.Count AndAlso Not IsSection(lines(e))
                    e += 1
                Loop
                Do While e > s + 1 AndAlso lines(e - 1).Trim = ""
                    e -= 1
                Loop
                lines.Insert(e, line)
            End If
        End If
        ' A bare file name has an empty folder part, so no folder is made.
        Dim folder As String = Path.GetDirectoryName(sFile)
        If folder <> "" AndAlso Not Directory.Exists(folder) Then Directory.CreateDirectory(folder)
        ' The whole file is rewritten as UTF-8 without a byte order mark; ReadLines reads it back
        ' as UTF-8.
        File.WriteAllLines(sFile, lines.ToArray, New Text.UTF8Encoding(False))
    End Sub

    Public Function ReadNumberKeyValue(ByVal section As String, ByVal key As String, ByVal def As Double) As Double
        Dim v As Double
        ' Invariant culture: "1.5" parses on any system and "1,5" does not; a missing or
        ' unparsable value gives def.
        If Double.TryParse(ReadStringKeyValue(section, key, ""), NumberStyles.Float, CultureInfo.InvariantCulture, v) Then Return v
        Return def
    End Function

    Public Sub WriteNumberKeyValue(ByVal section As String, ByVal key As String, ByVal value As Double)
        ' "R" writes enough digits for ReadNumberKeyValue to get back the same Double.
        WriteStringKeyValue(section, key, value.ToString("R", CultureInfo.InvariantCulture))
    End Sub

    Public Function ReadBooleanKeyValue(ByVal section As String, ByVal key As String, ByVal def As Boolean) As Boolean
        Dim v As Boolean
        If Boolean.TryParse(ReadStringKeyValue(section, key, ""), v) Then Return v
        Return def
    End Function

    Public Sub WriteBooleanKeyValue(ByVal section As String, ByVal key As String, ByVal value As Boolean)
        WriteStringKeyValue(section, key, value.ToString(CultureInfo.InvariantCulture))
    End Sub

    Public Function ReadDateKeyValue(ByVal section As String, ByVal key As String, ByVal def As Date) As Date
        Dim v As Date
        ' Only the exact format that WriteDateKeyValue writes is accepted; milliseconds are not
        ' stored.
        If Date.TryParseExact(ReadStringKeyValue(section, key, ""), "yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture, DateTimeStyles.None, v) Then Return v
        Return def
    End Function

    Public Sub WriteDateKeyValue(ByVal section As String, ByVal key As String, ByVal value As Date)
        WriteStringKeyValue(section, key, value.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture))
    End Sub

    Private Function ReadLines() As List(Of String)
        ' No file reads as empty, so every read gives its default until the first write creates
        ' the file.
        If Not File.Exists(sFile) Then Return New List(Of String)
        Return New List(Of String)(File.ReadAllLines(sFile, Text.Encoding.UTF8))
    End Function

    Private Shared Function IsSection(ByVal line As String) As Boolean
        Dim t As String = line.Trim
        Return t.StartsWith("[") AndAlso t.EndsWith("]")
    End Function

    Private Shared Function FindSection(ByVal lines As List(Of String), ByVal section As String) As Integer
        For i As Integer = 0 To lines.Count - 1
            ' Section names match without case; the first matching header wins, so a repeated
            ' section later in the file is never searched.
            If IsSection(lines(i)) AndAlso String.Equals(lines(i).Trim.Trim("["c, "]"c), section, StringComparison.OrdinalIgnoreCase) Then Return i
        Next
        Return -1
    End Function

    Private Shared Function FindKey(ByVal lines As List(Of String), ByVal section As String, ByVal key As String) As Integer
        Dim s As Integer = FindSection(lines, section)
        If s < 0 Then Return -1
        ' The search ends at the next header, so a key of the same name in another section is not
        ' found.
        For i As Integer = s + 1 To lines.Count - 1
            If IsSection(lines(i)) Then Exit For
            Dim eq As Integer = lines(i).IndexOf("="c)
            ' eq > 0 skips lines without '=' or starting with it; the key part is trimmed and
            ' compared without case.
            If eq > 0 AndAlso String.Equals(lines(i).Substring(0, eq).Trim, key, StringComparison.OrdinalIgnoreCase) Then Return i
        Next
        Return -1
    End Function
End Class

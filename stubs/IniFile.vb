''' <summary>
''' スタンドイン: Windows の KERNEL32.DLL にある GetPrivateProfileString / WritePrivateProfileString の代わり。
''' Mono には KERNEL32.DLL が無いので、INI ファイルをここで直接読み書きする。
''' セクション名とキー名は大文字小文字を区別しない。ファイル名の "\" はフォルダーの区切り。
''' </summary>
Module IniFile

    'INI ファイルから値を読む。無ければ既定値。値の後ろに null 文字を付けて返す(API のバッファーと同じ)
    Public Function GetPrivateProfileString(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefValue As String, ByRef lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
        Dim Lines As List(Of String) = ReadLines(lpFileName)
        ' A Nothing section or key never matches here, so the default is returned; Windows instead
        ' lists every section or key name.
        Dim Index As Integer = FindKey(Lines, lpAppName, lpKeyName, Nothing)
        Dim Value As String = lpDefValue

        If Index >= 0 Then Value = Lines(Index).Substring(Lines(Index).IndexOf("="c) + 1).Trim()
        If Value.Length > nSize - 1 Then Value = Value.Substring(0, nSize - 1)
        lpReturnedString = Value & vbNullChar
        Return Value.Length
    End Function

    'INI ファイルに値を書く。キーがあれば置き換え、無ければ追加(セクションが無ければセクションも追加)
    Public Function WritePrivateProfileString(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
        Dim Lines As List(Of String) = ReadLines(lpFileName)
        Dim SectionEnd As Integer = -1
        Dim Index As Integer = FindKey(Lines, lpAppName, lpKeyName, SectionEnd)

        ' A Nothing key or value is still written as a line here; Windows instead deletes the
        ' section or the key.
        If Index >= 0 Then
            Lines(Index) = lpKeyName & "=" & lpString
        Else
            If SectionEnd < 0 Then
                Lines.Add("[" & lpAppName & "]")
                SectionEnd = Lines.Count
            End If
            Lines.Insert(SectionEnd, lpKeyName & "=" & lpString)
        End If
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(IO.Path.GetFullPath(FilePath(lpFileName))))
        IO.File.WriteAllLines(FilePath(lpFileName), Lines)
        Return 1
    End Function

    Private Function FilePath(ByVal lpFileName As String) As String
        Return lpFileName.Replace("\"c, IO.Path.DirectorySeparatorChar)
    End Function

    Private Function ReadLines(ByVal lpFileName As String) As List(Of String)
        If IO.File.Exists(FilePath(lpFileName)) Then Return New List(Of String)(IO.File.ReadAllLines(FilePath(lpFileName)))
        Return New List(Of String)
    End Function

    'キーの行番号を返す(無ければ -1)。SectionEnd にはセクションの最後の行の次の行番号(セクションが無ければ -1)
    Private Function FindKey(ByVal Lines As List(Of String), ByVal SecName As String, ByVal KeyName As String, ByRef SectionEnd As Integer) As Integer
        Dim InSection As Boolean = False
        Dim Line As String

        SectionEnd = -1
        For i As Integer = 0 To Lines.Count - 1
            Line = Lines(i).Trim()
            If Line.StartsWith("[") AndAlso Line.EndsWith("]") Then
                InSection = String.Equals(Line.Substring(1, Line.Length - 2).Trim(), SecName, StringComparison.OrdinalIgnoreCase)
                If InSection Then SectionEnd = i + 1
            ElseIf InSection AndAlso Line <> "" Then
                SectionEnd = i + 1
                If Line.Contains("=") AndAlso String.Equals(Line.Substring(0, Line.IndexOf("="c)).Trim(), KeyName, StringComparison.OrdinalIgnoreCase) Then Return i
            End If
        Next
        Return -1
    End Function
End Module

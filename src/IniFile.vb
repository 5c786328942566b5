Imports System.IO

''' <summary>
''' INIファイルの読み書き([セクション]行とキー=値行)
''' </summary>
Public Class IniFile

    '読み書きとも同じ文字コード
    Private Shared ReadOnly enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("shift_jis")

    ''' <summary>
    ''' セクションのキーの値を返す。ファイル、セクション、キーがない場合は既定値
    ''' </summary>
    Public Shared Function GetIni(section As String, key As String, defaultValue As String, ininame As String) As String
        ' A missing file gives the default without being read; PutIni instead creates the file on
        ' its first write.
        If Not File.Exists(ininame) Then
            Return defaultValue
        End If
        ' Holds the name of the section the loop is in; it is set by each header line and kept
        ' until the next one.
        Dim current As String = Nothing
        For Each line As String In File.ReadAllLines(ininame, enc)
            Dim s As String = line.Trim()
            Dim eq As Integer = s.IndexOf("=")
            ' A header is a trimmed line with brackets at both ends, and its trimmed inner text
            ' becomes the section, so "[ S ]" gives "S".
            If s.StartsWith("[") And s.EndsWith("]") Then
                current = s.Substring(1, s.Length - 2).Trim()
            ElseIf current = section And eq > 0 AndAlso s.Substring(0, eq).Trim() = key Then
                Return s.Substring(eq + 1).Trim()
            End If
        Next
        Return defaultValue
    End Function

    ''' <summary>
    ''' セクションのキーに値を書き込む。セクション、キー、ファイルがない場合は追加する
    ''' </summary>
    Public Shared Sub PutIni(section As String, key As String, value As String, ininame As String)
        ' The whole file is held in memory and written back whole, so every line except the one
        ' set or added stays as it was.
        Dim lines As New List(Of String)
        If File.Exists(ininame) Then
            lines.AddRange(File.ReadAllLines(ininame, enc))
        End If
        Dim current As String = Nothing
        Dim insertAt As Integer = -1    'セクション内の最後の行の次
        For i As Integer = 0 To lines.Count - 1
            Dim s As String = lines(i).Trim()
            Dim eq As Integer = s.IndexOf("=")
            If s.StartsWith("[") And s.EndsWith("]") Then
                current = s.Substring(1, s.Length - 2).Trim()
                ' A header of the target section puts the insert point just after it, so a section
                ' with no keys gets the new key there.
                If current = section Then insertAt = i + 1
            ElseIf current = section And eq > 0 AndAlso s.Substring(0, eq).Trim() = key Then
                lines(i) = key & "=" & value
                File.WriteAllLines(ininame, lines, enc)
                Return
            ElseIf current = section And s <> "" Then
                ' Each non-blank line in the section moves the insert point past it, so blank
                ' lines that end the section stay below the new key.
                insertAt = i + 1
            End If
        Next
        ' No header of the section was seen, so one is appended at the end and the key goes right
        ' after it.
        If insertAt = -1 Then
            lines.Add("[" & section & "]")
            insertAt = lines.Count
        End If
        lines.Insert(insertAt, key & "=" & value)
        File.WriteAllLines(ininame, lines, enc)
    End Sub

End Class

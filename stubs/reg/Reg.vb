' Stand-in for Windows' reg.exe, which this machine lacks. It does the two verbs that IEMenuMan calls,
' over the registry that Mono keeps, for the HKCU root:
'   reg.exe EXPORT "HKCU\<key>" "<file>" /y   writes the key, its subkeys and their values to a .reg file
'   reg.exe IMPORT "<file>"                   writes a .reg file's keys and values into the registry
' Values are strings and DWORDs, which is what MenuExt entries hold.
Imports Microsoft.Win32

Module Reg

    Function Main(args As String()) As Integer
        Try
            Select Case args(0).ToUpperInvariant()
                Case "EXPORT"
                    Dim lines As New List(Of String) From {"Windows Registry Editor Version 5.00", ""}
                    Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(SubPath(args(1)))
                        Export(key, "HKEY_CURRENT_USER\" & SubPath(args(1)), lines)
                    End Using
                    IO.File.WriteAllText(args(2), String.Join(vbCrLf, lines), Text.Encoding.Unicode)
                Case "IMPORT"
                    Import(args(1))
                Case Else
                    Throw New ArgumentException("Unknown operation: " & args(0))
            End Select
            Return 0
        Catch ex As Exception
            Console.Error.WriteLine("ERROR: " & ex.Message)
            Return 1
        End Try
    End Function

    ' "HKCU\Software\X" or "HKEY_CURRENT_USER\Software\X" gives "Software\X"; no other root is served.
    Private Function SubPath(name As String) As String
        Dim parts() As String = name.Split(New Char() {"\"c}, 2)
        Select Case parts(0).ToUpperInvariant()
            Case "HKCU", "HKEY_CURRENT_USER"
                Return parts(1)
        End Select
        Throw New ArgumentException("Only HKCU is served: " & name)
    End Function

    Private Sub Export(key As RegistryKey, name As String, lines As List(Of String))
        lines.Add("[" & name & "]")
        For Each valueName As String In key.GetValueNames()
            Dim data As Object = key.GetValue(valueName)
            lines.Add(If(valueName = "", "@", Quote(valueName)) & "=" &
                      If(key.GetValueKind(valueName) = RegistryValueKind.DWord, "dword:" & CInt(data).ToString("x8"), Quote(data.ToString())))
        Next
        lines.Add("")
        For Each subName As String In key.GetSubKeyNames()
            Using subKey As RegistryKey = key.OpenSubKey(subName)
                Export(subKey, name & "\" & subName, lines)
            End Using
        Next
    End Sub

    Private Function Quote(text As String) As String
        Return """" & text.Replace("\", "\\").Replace("""", "\""") & """"
    End Function

    ' Reads the quoted string that starts at pos, undoing \\ and \"; leaves pos after its closing quote.
    Private Function Unquote(text As String, ByRef pos As Integer) As String
        Dim result As New Text.StringBuilder
        pos += 1
        Do While text(pos) <> """"c
            If text(pos) = "\"c Then pos += 1
            result.Append(text(pos))
            pos += 1
        Loop
        pos += 1
        Return result.ToString()
    End Function

    ' Keeps what is in the registry already; the file's keys are made and its values set.
    ' ReadAllLines reads UTF-16 by its byte-order mark, as Windows writes it, and UTF-8.
    Private Sub Import(file As String)
        Dim key As RegistryKey = Nothing
        For Each line As String In IO.File.ReadAllLines(file)
            If line.StartsWith("[") Then
                If key IsNot Nothing Then key.Close()
                key = Registry.CurrentUser.CreateSubKey(SubPath(line.Substring(1, line.LastIndexOf("]"c) - 1)))
            ElseIf key IsNot Nothing AndAlso (line.StartsWith("@=") OrElse line.StartsWith("""")) Then
                Dim pos As Integer = 0
                Dim name As String = If(line.StartsWith("@"), "", Unquote(line, pos))
                Dim data As String = line.Substring(line.IndexOf("="c, pos) + 1)
                If data.StartsWith("dword:") Then
                    key.SetValue(name, Convert.ToInt32(data.Substring(6), 16), RegistryValueKind.DWord)
                ElseIf data.StartsWith("""") Then
                    key.SetValue(name, Unquote(data, 0))
                Else
                    Throw New NotSupportedException("Only strings and DWORDs are served: " & line)
                End If
            End If
        Next
        If key IsNot Nothing Then key.Close()
    End Sub
End Module

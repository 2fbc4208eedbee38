' Stand-in for the maker's LibLorbeto library: file helpers (cFile).
Imports System.Diagnostics
Imports System.IO
Imports LibLorbeto.SJFile

Namespace LibLorbeto

  ''' <summary>Writes UTF-8 (whatever encoding is asked for); reads UTF-8, BOM-marked Unicode or else Windows-1252. Failures are logged.</summary>
  Public Class clsFile

    Private Shared ReadOnly Utf8 As New Text.UTF8Encoding(False)

    Private Shared Sub LogError(ex As Exception, What As String)
      Globals.cLog.AddAction(What & ": " & ex.Message)
    End Sub

    Public Sub MkMissingDir(Folder As String)
      If Not String.IsNullOrEmpty(Folder) AndAlso Not Directory.Exists(Folder) Then Directory.CreateDirectory(Folder)
    End Sub

    ''' <summary>Adds the bare names of the files matching Pattern ("*.txt" or ".txt"), sorted by name.</summary>
    Public Sub FillFiles(Folder As String, Pattern As String, col As clsCollection(Of String))
      For Each n In MatchingFiles(Folder, Pattern)
        If col.Contains(n) Then col.Add(n) Else col.Add(n, n)
      Next
    End Sub

    ' Case-insensitive, since the program comes from Windows.
    Private Function MatchingFiles(Folder As String, Pattern As String) As List(Of String)
      If String.IsNullOrEmpty(Folder) OrElse Not Directory.Exists(Folder) Then Return New List(Of String)
      If Pattern.StartsWith(".") Then Pattern = "*" & Pattern
      Dim rx As New Text.RegularExpressions.Regex("^" & Text.RegularExpressions.Regex.Escape(Pattern).Replace("\*", ".*").Replace("\?", ".") & "$",
                            Text.RegularExpressions.RegexOptions.IgnoreCase)
      Return Directory.GetFiles(Folder).Select(Function(f) Path.GetFileName(f)).Where(Function(n) rx.IsMatch(n)).
        OrderBy(Function(n) n, StringComparer.OrdinalIgnoreCase).ToList()
    End Function

    Public Function FileOnly(FilePath As String) As String
      Return FilePath.Substring(FilePath.LastIndexOfAny({"\"c, "/"c}) + 1)
    End Function

    Public Function FileWithoutExt(FilePath As String) As String
      Dim dot As Integer = FilePath.LastIndexOf("."c)
      Return If(dot > FilePath.LastIndexOfAny({"\"c, "/"c}), FilePath.Substring(0, dot), FilePath)
    End Function

    Public Function FileExists(FilePath As String) As Boolean
      Return File.Exists(FilePath)
    End Function

    Public Function FolderExists(Folder As String) As Boolean
      Return Directory.Exists(Folder)
    End Function

    Public Function FileDate(FilePath As String) As Date
      Return If(File.Exists(FilePath), File.GetLastWriteTime(FilePath), Date.MinValue)
    End Function

    Public Function MoveFile(Source As String, Destination As String) As Boolean
      Try
        If String.Equals(Path.GetFullPath(Source), Path.GetFullPath(Destination), StringComparison.OrdinalIgnoreCase) Then Return True
        MkMissingDir(Path.GetDirectoryName(Path.GetFullPath(Destination)))
        If File.Exists(Destination) Then File.Delete(Destination)
        File.Move(Source, Destination)
        Return True
      Catch ex As Exception
        LogError(ex, "Moving " & Source)
        Return False
      End Try
    End Function

    Public Function EraseFile(FilePath As String) As Boolean
      Try
        If File.Exists(FilePath) Then File.Delete(FilePath)
        Return True
      Catch ex As Exception
        LogError(ex, "Erasing " & FilePath)
        Return False
      End Try
    End Function

    Public Sub EraseMultiFiles(Folder As String, Pattern As String)
      For Each n In MatchingFiles(Folder, Pattern)
        EraseFile(Path.Combine(Folder, n))
      Next
    End Sub

    ''' <summary>Reads a whole text file; False and "" when it is missing or unreadable.</summary>
    Public Function LoadTextFile(FilePath As String, ByRef Content As String) As Boolean
      Content = ""
      If Not File.Exists(FilePath) Then Return False
      Try
        Dim b As Byte() = File.ReadAllBytes(FilePath)
        Dim enc As Text.Encoding = New Text.UTF8Encoding(False, True)
        Try
          enc.GetString(b)
        Catch ex As Text.DecoderFallbackException
          enc = Text.Encoding.GetEncoding(1252)
        End Try
        Using r As New StreamReader(New MemoryStream(b), enc, True)
          Content = r.ReadToEnd()
        End Using
        Return True
      Catch ex As Exception
        LogError(ex, "Reading " & FilePath)
        Return False
      End Try
    End Function

    Public Function ReadTextAuto(FilePath As String, ByRef Content As String, Flag As Boolean) As Boolean
      Return LoadTextFile(FilePath, Content)
    End Function

    Public Function ReadAsciiForced(FilePath As String, ByRef Content As String) As Boolean
      Return LoadTextFile(FilePath, Content)
    End Function

    Public Function ReadAsciiForcedF(FilePath As String) As String
      Dim s As String = ""
      LoadTextFile(FilePath, s)
      Return s
    End Function

    Public Function ReadAsciiFileIntoArray(FilePath As String) As String()
      Dim lines As New List(Of String)
      Using r As New StringReader(ReadAsciiForcedF(FilePath))
        Dim line As String = r.ReadLine()
        Do While line IsNot Nothing
          lines.Add(line)
          line = r.ReadLine()
        Loop
      End Using
      Return lines.ToArray()
    End Function

    Public Function ReadUnicodeFileIntoArray(FilePath As String) As String()
      Return ReadAsciiFileIntoArray(FilePath)
    End Function

    Private Function WriteText(FilePath As String, Content As String, Optional Append As Boolean = False) As Boolean
      Try
        MkMissingDir(Path.GetDirectoryName(Path.GetFullPath(FilePath)))
        If Append Then File.AppendAllText(FilePath, Content, Utf8) Else File.WriteAllText(FilePath, Content, Utf8)
        Return True
      Catch ex As Exception
        LogError(ex, "Writing " & FilePath)
        Return False
      End Try
    End Function

    Public Function WriteTextFile(FilePath As String, Content As String, Unicode As Boolean) As Boolean
      Return WriteText(FilePath, Content)
    End Function

    Public Function WriteAsciiForced(FilePath As String, Content As String) As Boolean
      Return WriteText(FilePath, Content)
    End Function

    Public Function AppendToTextFile(FilePath As String, Content As String, Flag As Boolean) As Boolean
      Return WriteText(FilePath, Content & vbCrLf, True)
    End Function

    Public Function WriteArray(Lines As String(), FilePath As String, Flag As Boolean, Enc As FileEncoding) As Boolean
      Return WriteText(FilePath, String.Join(vbCrLf, Lines))
    End Function

    Public Sub RunFile(FilePath As String)
      Try
        If Environment.OSVersion.Platform = PlatformID.Unix OrElse Environment.OSVersion.Platform = PlatformID.MacOSX Then
          Process.Start(If(Directory.Exists("/System/Library"), "open", "xdg-open"), """" & FilePath.Replace("""", "\""") & """")
        Else
          Process.Start(New ProcessStartInfo(FilePath) With {.UseShellExecute = True})
        End If
      Catch ex As Exception
        LogError(ex, "Opening " & FilePath)
      End Try
    End Sub

  End Class

End Namespace

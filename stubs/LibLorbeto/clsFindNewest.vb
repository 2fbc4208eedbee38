' Stand-in for the maker's LibLorbeto library: newest-file search (clsFindNewest) and clsFileType.
Imports System.IO

Namespace LibLorbeto

  ''' <summary>Newest (last written) file named Prefix*Extension, case-insensitive; bare name or "".</summary>
  Public Class clsFindNewest

    Public ReadOnly AllFiles As New clsCollection(Of String)

    Public Sub Clear()
      AllFiles.Clear()
    End Sub

    Public Function FindNewestFile(Folder As String, Prefix As String, Extension As String, Force As Boolean) As String
      Return FindNewestContaining(Folder, Prefix, Extension, Force, "")
    End Function

    Public Function FindNewestContaining(Folder As String, Prefix As String, Extension As String, Force As Boolean, Containing As String) As String
      AllFiles.Clear()
      If String.IsNullOrEmpty(Folder) OrElse Not Directory.Exists(Folder) Then Return ""
      Dim ic = StringComparison.OrdinalIgnoreCase
      For Each n In Directory.GetFiles(Folder).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f, StringComparer.OrdinalIgnoreCase)
        If n.StartsWith(If(Prefix, ""), ic) AndAlso n.EndsWith(If(Extension, ""), ic) AndAlso n.IndexOf(If(Containing, ""), ic) >= 0 Then AllFiles.Add(n)
      Next
      Return MostRecentFile(AllFiles, Folder, Force)
    End Function

    ''' <summary>The newest of Files (bare names) found in Folder; on equal dates the later name wins.</summary>
    Public Function MostRecentFile(Files As clsCollection(Of String), Folder As String, Force As Boolean) As String
      Return If(Files.Where(Function(n) File.Exists(Path.Combine(Folder, n))).OrderBy(Function(n) File.GetLastWriteTime(Path.Combine(Folder, n))).LastOrDefault(), "")
    End Function

  End Class

  Public Class clsFileType
    Public sFileName As String = ""
    Public dFileModDate As Date

    Public Sub ReadFileDetails(FilePath As String)
      sFileName = FilePath
      dFileModDate = If(File.Exists(FilePath), File.GetLastWriteTime(FilePath), Date.MinValue)
    End Sub
  End Class

End Namespace

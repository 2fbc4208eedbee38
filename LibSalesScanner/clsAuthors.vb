' Keeps an ASIN-to-author-name lookup. Load fills it from a tab-separated file and remembers that
' path, and Save writes the entries back to the same path, one "ASIN<tab>name" line each. Author
' answers lookups, and Add inserts a name only for an ASIN not yet present.
Imports LibLorbeto
Imports LibLorbeto.Compat
Public Class clsAuthors
    Private strFilename As String
    Private colAuthors As New clsCollection(Of clsAuthor)

    Public Sub Load(Filename As String)
        Dim strContent As String = ""
        strFilename = Filename
        colAuthors.Clear()
        Globals.cFile.ReadTextAuto(Filename, strContent, True)

        For Each strLine In strContent.Split(vbCrLf)
            If strLine.Contains(vbTab) Then
                Dim aParts() As String = Split(strLine, vbTab)
                Dim c As New clsAuthor
                c.ASIN = aParts(0).Trim
                c.Name = aParts(1).Trim
                ' Lines with an empty ASIN are skipped. Lines without a tab never reach this
                ' point.
                If c.ASIN.Length > 0 Then
                    colAuthors.Add(c, c.ASIN, Nothing, Nothing)
                End If
            End If
        Next
    End Sub

    Public Sub Save()
        Dim sb As New Text.StringBuilder

        For Each A In colAuthors
            If A.ASIN.Length > 0 Then
                sb.AppendLine(A.ASIN.Trim & vbTab & A.Name.Trim)
            End If
        Next

        Globals.cFile.WriteTextFile(strFilename, sb.ToString, True)
    End Sub

    Public Function Author(ASIN As String) As String

        If ASIN Is Nothing Then
            Return ""
        End If

        ' TOTALS are defined where they occur as BGN or similar

        If ASIN.ToUpper.Contains("TOTALS") Then
            ' This check runs before the lookup, so any ASIN containing "totals" in any letter
            ' case returns this label even if it is stored.
            Return "TOTALS:"
        End If

        If colAuthors.Contains(ASIN) Then

            Return colAuthors.Item(ASIN).Name

        End If
        Return ""
    End Function


    Public Sub Add(ASIN As String, Author As String)
        If ASIN.Length = 0 Or Author.Length = 0 Then Exit Sub
        Try
            ' An existing ASIN keeps its first name; a later Add never overwrites it.
            If Not colAuthors.Contains(ASIN) Then
                Dim c As New clsAuthor
                c.ASIN = ASIN
                c.Name = Author
                colAuthors.Add(c, ASIN, Nothing, Nothing)
            End If
        Catch ex As Exception
            Globals.cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

End Class

''' <summary>
''' A named string list whose PrevItemASIN returns List(Index - 1), or an empty string when Index is
''' out of range.
''' </summary>
Public Class clsSet
    Public Property Name As String
    Public List() As String

    Public Function PrevItemASIN(Index As Integer) As String
        If Index <= 0 Or Index > List.Length Then
            Return ""
        Else
            Return List(Index - 1)
        End If

    End Function


End Class

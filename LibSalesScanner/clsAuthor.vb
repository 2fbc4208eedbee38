''' <summary>
''' Pairs an author name with the ASIN that clsAuthors keys it by.
''' </summary>
Public Class clsAuthor
    Public Name As String
    Public ASIN As String
End Class

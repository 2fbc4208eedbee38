' Stand-in for the maker's LibLorbeto library: Compat / CompatStd helpers and the SJFile encodings.

Namespace LibLorbeto

  ''' <summary>Now, Format and Split handed on to Microsoft.VisualBasic.</summary>
  Public Module Compat

    Public ReadOnly Property Now As Date
      Get
        Return Microsoft.VisualBasic.DateAndTime.Now
      End Get
    End Property

    Public Function Format(Expression As Object, Optional Style As String = "") As String
      Return Microsoft.VisualBasic.Strings.Format(Expression, Style)
    End Function

    Public Function Split(Expression As String, Optional Delimiter As String = " ", Optional Limit As Integer = -1) As String()
      Return Microsoft.VisualBasic.Strings.Split(Expression, Delimiter, Limit)
    End Function

    Public Class CompatStd
      Public Shared Function Split(text As String, delimiter As String, removeEmpty As Boolean) As String()
        Return If(text, "").Split({delimiter}, If(removeEmpty, StringSplitOptions.RemoveEmptyEntries, StringSplitOptions.None))
      End Function
    End Class

  End Module

End Namespace

Namespace LibLorbeto.SJFile

  Public Enum FileEncoding
    ANSI
    Unicode
    UTF8
  End Enum

End Namespace

' Stand-in for the maker's LibLorbeto library: cText helpers and the shared Globals objects.

Namespace LibLorbeto

  ''' <summary>Small text helpers (cText).</summary>
  Public Class clsText

    Public Function AddDoubleQuotes(Value As String) As String
      Return """" & If(Value, "").Replace("""", """""") & """"
    End Function

    Public Function RemoveAllPunctuationNEW(Value As String) As String
      Return New String(If(Value, "").Where(Function(c) Char.IsLetterOrDigit(c) OrElse c = " "c).ToArray())
    End Function

  End Class

End Namespace

Namespace LibLorbeto.Globals

  ''' <summary>The single shared helper objects used throughout the program.</summary>
  Public Module modGlobals
    Public ReadOnly cFile As New clsFile
    Public ReadOnly cLog As New clsLog
    Public ReadOnly cSettings As New clsSettings
    Public ReadOnly cText As New clsText
  End Module

End Namespace

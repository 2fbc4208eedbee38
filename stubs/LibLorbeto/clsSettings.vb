' Stand-in for the maker's LibLorbeto library: the ini-file settings store (cSettings).
Imports System.Globalization

Namespace LibLorbeto

  ''' <summary>Case-insensitive key=value ini settings; values kept as invariant-culture text.</summary>
  Public Class clsSettings

    Private ReadOnly colValues As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

    Public Sub LoadSettings(IniFile As String)
      colValues.Clear()
      For Each line In Globals.cFile.ReadAsciiFileIntoArray(IniFile)
        Dim p As Integer = line.IndexOf("="c)
        If p > 0 AndAlso ";#[".IndexOf(line.TrimStart()(0)) < 0 Then colValues(line.Substring(0, p).Trim()) = line.Substring(p + 1)
      Next
    End Sub

    Public Sub SaveSettings(IniFile As String)
      Dim sb As New Text.StringBuilder("[Settings]" & vbCrLf)
      For Each k In colValues.Keys.OrderBy(Function(x) x, StringComparer.OrdinalIgnoreCase)
        sb.Append(k & "=" & colValues(k).Replace(vbCr, " ").Replace(vbLf, " ") & vbCrLf)
      Next
      Globals.cFile.WriteAsciiForced(IniFile, sb.ToString)
    End Sub

    ''' <summary>The stored value converted to T; DefaultValue when missing or unconvertible.</summary>
    Public Function sGet(Of T)(Key As String, DefaultValue As T) As T
      Dim txt As String = Nothing, value As Object = Nothing
      If Key IsNot Nothing AndAlso colValues.TryGetValue(Key, txt) AndAlso FromText(txt, GetType(T), value) Then Return CType(value, T)
      Return DefaultValue
    End Function

    Public Sub sSet(Key As String, Value As Object)
      colValues(Key) = ToText(Value)
    End Sub

    Friend Shared Function ToText(Value As Object) As String
      If TypeOf Value Is Date Then Return CDate(Value).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
      If TypeOf Value Is Double OrElse TypeOf Value Is Single Then Return CType(Value, IFormattable).ToString("R", CultureInfo.InvariantCulture)
      Return If(Convert.ToString(Value, CultureInfo.InvariantCulture), "")
    End Function

    ''' <summary>Text to the given type (invariant culture; numbers also the current one); False when it cannot.</summary>
    Friend Shared Function FromText(Text As String, ToType As Type, ByRef Value As Object) As Boolean
      Dim inv As CultureInfo = CultureInfo.InvariantCulture, d As Double, b As Boolean
      Dim isFloat As Boolean = ToType Is GetType(Double) OrElse ToType Is GetType(Single) OrElse ToType Is GetType(Decimal)
      Try
        If ToType Is GetType(String) OrElse ToType Is GetType(Object) Then
          Value = Text
        ElseIf ToType.IsEnum Then
          Value = [Enum].Parse(ToType, Text.Trim(), True)
        ElseIf ToType Is GetType(Date) Then
          Value = Date.Parse(Text, inv)
        ElseIf ToType Is GetType(Boolean) AndAlso Boolean.TryParse(Text.Trim(), b) Then
          Value = b
        ElseIf Double.TryParse(Text, NumberStyles.Float, inv, d) OrElse Double.TryParse(Text, NumberStyles.Float, CultureInfo.CurrentCulture, d) Then
          Value = If(ToType Is GetType(Boolean), d <> 0, Convert.ChangeType(If(isFloat, d, CObj(Text.Trim())), ToType, inv))
        ElseIf isFloat Then
          Return False
        Else
          Value = Convert.ChangeType(Text, ToType, inv)
        End If
        Return True
      Catch ex As Exception
        Return False
      End Try
    End Function

  End Class

End Namespace

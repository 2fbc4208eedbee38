' Stand-in for the maker's LibLorbeto library (LibLorbetoWin part): cSubs, cDelay, App and clsListViewSort.
Imports System.Globalization
Imports System.Reflection

Namespace LibLorbetoWin

  Public NotInheritable Class cSubs
    Public Shared ReadOnly SepChar As String = IO.Path.DirectorySeparatorChar.ToString()

    ''' <summary>One line of OS, runtime and machine facts for the log.</summary>
    Public Shared ReadOnly SystemData As String = "System: " & Environment.OSVersion.VersionString & "; " &
      If(Type.GetType("Mono.Runtime") IsNot Nothing, "Mono", ".NET Framework") & " CLR " & Environment.Version.ToString() & "; " &
      If(Environment.Is64BitProcess, "64", "32") & "-bit; machine " & Environment.MachineName & "; " &
      Environment.ProcessorCount & " processors; culture " & CultureInfo.CurrentCulture.Name
  End Class

  Public NotInheritable Class cDelay
    Public Shared Sub DoEvents()
      Application.DoEvents()
    End Sub

    Public Shared Sub Delay(Seconds As Double)
      Dim until As Date = Date.Now.AddSeconds(Seconds)
      Do While Date.Now < until
        Application.DoEvents()
        Threading.Thread.Sleep(10)
      Loop
    End Sub
  End Class

  ''' <summary>Sorts on SortColumn: as numbers (ignoring $, % and thousands separators), dates, or text.</summary>
  Public Class clsListViewSort
    Implements IComparer

    Public SortColumn As Integer = 0
    Public Order As SortOrder = SortOrder.Ascending

    Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
      If Order = SortOrder.None Then Return 0
      Dim a As String = CellText(x), b As String = CellText(y), na, nb As Double, da, db As Date, r As Integer
      If ToNumber(a, na) AndAlso ToNumber(b, nb) Then
        r = na.CompareTo(nb)
      ElseIf Date.TryParse(a, da) AndAlso Date.TryParse(b, db) Then
        r = da.CompareTo(db)
      Else
        r = String.Compare(a, b, StringComparison.CurrentCultureIgnoreCase)
      End If
      Return If(Order = SortOrder.Descending, -r, r)
    End Function

    Private Function CellText(o As Object) As String
      Dim li As ListViewItem = TryCast(o, ListViewItem)
      If li Is Nothing OrElse SortColumn < 0 OrElse SortColumn >= li.SubItems.Count Then Return ""
      Return If(li.SubItems(SortColumn).Text, "")
    End Function

    Private Shared Function ToNumber(s As String, ByRef n As Double) As Boolean
      s = s.Replace("$", "").Replace("%", "").Replace(NumberFormatInfo.CurrentInfo.NumberGroupSeparator, "").Trim()
      Return s <> "" AndAlso Double.TryParse(s, NumberStyles.Float, CultureInfo.CurrentCulture, n)
    End Function
  End Class

End Namespace

Namespace LibLorbetoWin.App

  ''' <summary>Version and title of the running program (the entry assembly).</summary>
  Public NotInheritable Class App
    Private Shared ReadOnly Asm As Assembly = If(Assembly.GetEntryAssembly(), Assembly.GetExecutingAssembly())
    Public Shared ReadOnly Version As String = Asm.GetName().Version.ToString()
    Private Shared ReadOnly TitleAttr As String = If(Asm.GetCustomAttribute(Of AssemblyTitleAttribute)()?.Title, "")
    Public Shared ReadOnly Title As String = If(TitleAttr <> "", TitleAttr, Asm.GetName().Name)
  End Class

End Namespace

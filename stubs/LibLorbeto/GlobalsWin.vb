' Stand-in for the maker's LibLorbeto library (LibLorbetoWin part): the shared Globals objects and window/column settings (cSettingsW).
Imports System.IO
Imports System.Reflection
Imports LibLorbeto
Imports G = LibLorbeto.Globals.modGlobals

Namespace LibLorbetoWin.Globals

  ''' <summary>The same helper objects as LibLorbeto.Globals, plus the Windows-side ones.</summary>
  Public Module modGlobals
    Public ReadOnly Property cFile As clsFile = G.cFile
    Public ReadOnly Property cLog As clsLog = G.cLog
    Public ReadOnly Property cSettings As clsSettings = G.cSettings
    Public ReadOnly Property cText As clsText = G.cText
    Public ReadOnly Property cSettingsW As New clsSettingsW
    Public ReadOnly Property cWWW As New clsWww
  End Module

End Namespace

Namespace LibLorbetoWin

  ''' <summary>Data folder, window placement and list column widths, kept in cSettings.</summary>
  Public Class clsSettingsW

    ''' <summary>ApplicationData/&lt;entry assembly name&gt; (~/.config/... under Mono).</summary>
    Public Function AutoSettingsFolder(IniName As String) As String
      Dim asm As Assembly = Assembly.GetEntryAssembly()
      Dim name As String = If(asm IsNot Nothing, asm.GetName().Name, Path.GetFileNameWithoutExtension(If(IniName, "")))
      Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), name)
    End Function

    ''' <summary>Name.Left/Top/Width/Height/WindowState; Apply puts them on the form when they lie on a screen.</summary>
    Public Sub ReadWindowSettings(Name As String, Frm As Form, Apply As Boolean)
      Dim s = Globals.cSettings
      Dim w As Integer = s.sGet(Name & ".Width", 0), h As Integer = s.sGet(Name & ".Height", 0)
      If Not Apply OrElse w <= 0 OrElse h <= 0 Then Exit Sub
      Dim r As New Rectangle(s.sGet(Name & ".Left", Frm.Left), s.sGet(Name & ".Top", Frm.Top), w, h)
      If Screen.AllScreens.Any(Function(sc) sc.WorkingArea.IntersectsWith(r)) Then
        Frm.StartPosition = FormStartPosition.Manual
        Frm.Bounds = r
      End If
      If s.sGet(Name & ".WindowState", 0) = FormWindowState.Maximized Then Frm.WindowState = FormWindowState.Maximized
    End Sub

    Public Sub StoreWindowSettings(Name As String, Frm As Form)
      Dim s = Globals.cSettings
      Dim r As Rectangle = If(Frm.WindowState = FormWindowState.Normal, Frm.Bounds, Frm.RestoreBounds)
      s.sSet(Name & ".Left", r.Left)
      s.sSet(Name & ".Top", r.Top)
      s.sSet(Name & ".Width", r.Width)
      s.sSet(Name & ".Height", r.Height)
      s.sSet(Name & ".WindowState", If(Frm.WindowState = FormWindowState.Maximized, 2, 0))
    End Sub

    Public Sub ReadColumnSettings(Name As String, List As ListView)
      For i As Integer = 0 To List.Columns.Count - 1
        List.Columns(i).Width = Globals.cSettings.sGet(Name & ".Col" & i, List.Columns(i).Width)
      Next
    End Sub

    Public Sub StoreColumnSettings(Name As String, List As ListView)
      For i As Integer = 0 To List.Columns.Count - 1
        Globals.cSettings.sSet(Name & ".Col" & i, List.Columns(i).Width)
      Next
    End Sub

  End Class

End Namespace

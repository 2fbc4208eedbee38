' Stand-in for the maker's LibLorbeto library (LibLorbetoWin part): web links and the update check (clsWww, frmUpdater).
Imports System.IO
Imports System.Net

Namespace LibLorbetoWin

  ''' <summary>Update links come from setting UpdateBase (folder or URL), default DataFolder/Updates.</summary>
  Public Class clsWww

    Public Sub WebSiteVisit(Url As String)
      Globals.cFile.RunFile(Url)
    End Sub

    Public Function GenVersionLink(ProgName As String, Beta As Boolean) As String
      Return UpdateLink(ProgName, If(Beta, "Beta", "") & "Version.txt")
    End Function

    Public Function GenDetailsLink(ProgName As String, Beta As Boolean) As String
      Return UpdateLink(ProgName, If(Beta, "Beta", "") & "Details.txt")
    End Function

    Private Function UpdateLink(ProgName As String, Suffix As String) As String
      Dim base As String = Globals.cSettings.sGet("UpdateBase", Path.Combine(Globals.cSettingsW.AutoSettingsFolder(ProgName & ".ini"), "Updates"))
      If base.Contains("://") Then Return base.TrimEnd("/"c) & "/" & ProgName & Suffix
      Return Path.Combine(base, ProgName & Suffix)
    End Function

  End Class

  ''' <summary>On a newer version and the user's Yes, copies the update file beside the version file into SaveToFolder.</summary>
  Public Class frmUpdater

    Public Event NewVersionAvailable(VersionString As String)
    Public Event Finished()
    Public Event Status(Message As String)
    Public Event InstallFile(SaveToFolder As String, UpdateFilename As String)

    Public Sub New(SuppressForm As Boolean)
    End Sub

    Public ReadOnly Property NoAutoCheck As Boolean
      Get
        Return Globals.cSettings.sGet("NoAutoCheck", False)
      End Get
    End Property

    ''' <summary>True when LastUpdateCheck is not today, which it then stores.</summary>
    Public ReadOnly Property DoCheckNow As Boolean
      Get
        Dim today As String = Date.Today.ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture)
        If Globals.cSettings.sGet("LastUpdateCheck", "") = today Then Return False
        Globals.cSettings.sSet("LastUpdateCheck", today)
        Return True
      End Get
    End Property

    Public Sub CheckForUpdate(SuppressForm As Boolean, VersionLink As String, DetailsLink As String, UpdateFilename As String,
                              SaveToFolder As String, CurrentVersion As String, ProductName As String)
      Try
        RaiseEvent Status("Checking for a new version of " & ProductName & " ...")
        Dim latest As Version = Nothing, current As Version = Nothing
        If Not Version.TryParse(If(ReadLink(VersionLink), "").Trim().Split({vbCr, vbLf}, StringSplitOptions.None)(0), latest) Then
          RaiseEvent Status("No update information found at " & VersionLink)
          Exit Sub
        End If
        If Not Version.TryParse(CurrentVersion, current) Then current = New Version(0, 0)
        If latest <= current Then
          RaiseEvent Status(ProductName & " " & CurrentVersion & " is up to date.")
          Exit Sub
        End If
        Dim VersionString As String = ProductName & " " & latest.ToString()
        RaiseEvent NewVersionAvailable(VersionString)
        If SuppressForm Then Exit Sub
        Dim details As String = ""
        Try
          details = If(ReadLink(DetailsLink), "")
        Catch ex As Exception
        End Try
        If MsgBox(VersionString & " is available." & vbCrLf & vbCrLf & details & vbCrLf & vbCrLf &
                  "Fetch it now? It will be run when the program closes.", MsgBoxStyle.YesNo, "Update") <> MsgBoxResult.Yes Then Exit Sub
        Dim dest As String = Path.Combine(SaveToFolder, UpdateFilename)
        Globals.cFile.MkMissingDir(SaveToFolder)
        If IsWeb(VersionLink) Then
          Using wc As New WebClient
            wc.DownloadFile(VersionLink.Substring(0, VersionLink.LastIndexOf("/"c) + 1) & UpdateFilename, dest)
          End Using
        Else
          File.Copy(Path.Combine(Path.GetDirectoryName(LocalPath(VersionLink)), UpdateFilename), dest, True)
        End If
        RaiseEvent Status(VersionString & " will be installed when the program closes.")
        RaiseEvent InstallFile(SaveToFolder, UpdateFilename)
      Catch ex As Exception
        Globals.cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        RaiseEvent Status("Update check failed: " & ex.Message)
      Finally
        RaiseEvent Finished()
      End Try
    End Sub

    Private Shared Function IsWeb(Link As String) As Boolean
      Return Link.StartsWith("http://", StringComparison.OrdinalIgnoreCase) OrElse Link.StartsWith("https://", StringComparison.OrdinalIgnoreCase)
    End Function

    Private Shared Function LocalPath(Link As String) As String
      Return If(Link.StartsWith("file:", StringComparison.OrdinalIgnoreCase), New Uri(Link).LocalPath, Link)
    End Function

    Private Shared Function ReadLink(Link As String) As String
      If IsWeb(Link) Then
        Using wc As New WebClient
          Return wc.DownloadString(Link)
        End Using
      End If
      Return If(File.Exists(LocalPath(Link)), Globals.cFile.ReadAsciiForcedF(LocalPath(Link)), Nothing)
    End Function

  End Class

End Namespace

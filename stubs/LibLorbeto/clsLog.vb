' Stand-in for the maker's LibLorbeto library: the action log (cLog).
Imports System.IO
Imports System.Reflection

Namespace LibLorbeto

  ''' <summary>Time-stamped lines kept in memory until WriteActionsToLog appends them to the log file.</summary>
  Public Class clsLog

    Private ReadOnly colPending As New List(Of String)
    Public ReadOnly Property CurrentLogFilename As String = Path.Combine(Path.GetTempPath(), "log.txt")

    Public Sub OverrideLogFilename(LogFile As String)
      _CurrentLogFilename = LogFile
    End Sub

    Public Sub AddAction(Message As String)
      SyncLock colPending
        colPending.Add(Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "  " & Message)
      End SyncLock
    End Sub

    ''' <summary>WriteNow True also writes the pending lines to the log file at once.</summary>
    Public Sub AddAction(Message As String, WriteNow As Boolean)
      AddAction(Message)
      If WriteNow Then WriteActionsToLog(vbCrLf)
    End Sub

    Public Sub AddAction(Message As String, Method As MethodBase)
      AddAction(Message & "  [" & Method?.DeclaringType?.Name & "." & Method?.Name & "]")
    End Sub

    Public Sub AddAction(ex As Exception, Method As MethodBase)
      AddAction("Error " & ex.GetType().Name & ": " & ex.Message, Method)
    End Sub

    ''' <summary>Appends the pending lines, each ending in Separator (CRLF when empty), then clears them.</summary>
    Public Sub WriteActionsToLog(Separator As String)
      If String.IsNullOrEmpty(Separator) Then Separator = vbCrLf
      SyncLock colPending
        If colPending.Count = 0 Then Exit Sub
        Try
          Dim folder As String = Path.GetDirectoryName(Path.GetFullPath(CurrentLogFilename))
          If Not Directory.Exists(folder) Then Directory.CreateDirectory(folder)
          File.AppendAllText(CurrentLogFilename, String.Join(Separator, colPending) & Separator, New Text.UTF8Encoding(False))
          colPending.Clear()
        Catch ex As Exception
          Console.Error.WriteLine("Cannot write log " & CurrentLogFilename & ": " & ex.Message)
        End Try
      End SyncLock
    End Sub

  End Class

End Namespace

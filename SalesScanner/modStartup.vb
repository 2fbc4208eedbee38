''' <summary>
''' Entry point that sets up visual styles and text rendering, then runs frmMain, logging and
''' showing any exception that escapes the form.
''' </summary>
Public Module modStartup

    <STAThread>
    Public Sub Main()

        ' Styling failures are ignored so the main form still opens.
        Try
            Application.EnableVisualStyles()
            ' Must run before any window is created, otherwise it throws.
            Application.SetCompatibleTextRenderingDefault(False)
        Catch ex As Exception

        End Try

        Try
            Application.Run(New frmMain())
        Catch ex As Exception
            LibLorbetoWin.Globals.modGlobals.cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
            MsgBox(ex.Message)
        End Try


    End Sub

End Module

' Menu and list handlers for the main form. Two menu items create the KENPC and Smashwords price
' table files with comment headers when they are missing, then pass them to cFile.RunFile. Other
' items open the settings or import folder, clear cached files, or open the focused list row's
' store page on one of four Amazon sites. Every store item goes through OpenStorePage, which reads
' the row from the shared CurrentList field. Errors in the cache and store handlers are logged to
' cLog with the calling method.
Imports LibSalesScanner
Imports LibSalesScanner.modGlobalVar
Imports LibLorbetoWin.Globals.modGlobals

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    Private Sub EditKENPCTableToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditKENPCTableToolStripMenuItem.Click
        ' The header is written only when the file is missing, so an existing table the user has
        ' edited is never overwritten. The file is passed to RunFile in both cases.
        If Not cFile.FileExists(KENPC_TABLE_FILE) Then
            cFile.WriteTextFile(KENPC_TABLE_FILE, "# The format is Amazon ASIN, KENPC count" & vbCrLf &
                                "# (with a comma between each one and a return at the end of each line)" & vbCrLf, False)
        End If

        cFile.RunFile(KENPC_TABLE_FILE)
    End Sub

    Private Sub ListMonth_SelectedIndexChanged(sender As Object, e As EventArgs)
    End Sub

    Private Sub DeleteCacheToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteCacheToolStripMenuItem.Click
        Try
            ' Only files matching *.cache in CacheFolder are erased. Any exception is logged
            ' rather than shown, so the menu action fails without a message.
            cFile.EraseMultiFiles(CacheFolder, "*.cache")
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Private Sub OpenOnAmazoncomToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenOnAmazoncomToolStripMenuItem.Click
        OpenStorePage(sender, "www.amazon.com")
    End Sub

    Private Sub OpenStorePage(sender As Object, StoreURL As String)
        Try
            ' With no current list or no focused row there is nothing to open, so the method
            ' returns without visiting anything.
            If IsNothing(CurrentList) OrElse IsNothing(CurrentList.FocusedItem) Then
                Exit Sub
            End If

            Dim ASIN As String = CurrentList.FocusedItem.Text

            cWWW.WebSiteVisit("https://" & StoreURL & "/dp/" & ASIN)

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Private Sub ViewOnUKToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewOnUKToolStripMenuItem.Click
        OpenStorePage(sender, "www.amazon.co.uk")
    End Sub

    Private Sub ViewOnCAToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewOnCAToolStripMenuItem.Click
        OpenStorePage(sender, "www.amazon.ca")
    End Sub

    Private Sub ViewOnAUToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewOnAUToolStripMenuItem.Click
        OpenStorePage(sender, "www.amazon.com.au")
    End Sub

    Private Sub OpenSettingsFolderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenSettingsFolderToolStripMenuItem.Click
        cFile.RunFile(DATAPATH)
    End Sub

    Private Sub OpenDataFolderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenDataFolderToolStripMenuItem.Click
        ' An empty setting, which is the default when the key is absent, means no folder was ever
        ' chosen. That case gets a different message from a chosen folder that no longer exists.
        Dim sFolder As String = cSettings.sGet("ImportFolder", "")
        If sFolder.Length > 0 Then
            If cFile.FolderExists(sFolder) Then
                cFile.RunFile(sFolder)
            Else
                MsgBox("Import folder " & sFolder & " does not exist.")
            End If
        Else
            MsgBox("Import folder has not been defined.")
        End If
    End Sub

    Private Sub lstSeries_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstSeries.SelectedIndexChanged
        Dim clsSet As clsSet = lstSeries.SelectedItem
        ' Clearing first keeps books from the previously selected series from piling up in the
        ' list.
        lstBooksInSeries.Items.Clear()
        For Each sBook As String In clsSet.List
            lstBooksInSeries.Items.Add(sBook)
        Next
    End Sub

    Private Sub lstBoxSets_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstBoxSets.SelectedIndexChanged
        Dim clsSet As clsSet = lstBoxSets.SelectedItem
        ' This is the same rebuild as for the series list, applied to box sets.
        lstBooksInSet.Items.Clear()
        For Each sBook As String In clsSet.List
            lstBooksInSet.Items.Add(sBook)
        Next
    End Sub

    Private Sub cmbFromMonth_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbFromMonth.SelectedIndexChanged
    End Sub

    Private Sub EditPriceTableToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditPriceTableToolStripMenuItem.Click
        ' As with the KENPC table, the header lines are written only when the file does not yet
        ' exist.
        If Not cFile.FileExists(SW_OVERRIDE_FILE) Then
            cFile.WriteTextFile(SW_OVERRIDE_FILE, "# This file is used to define prices (if any) for the Smashwords 'last 30 days' report, which has no price data." & vbCrLf, False)
            cFile.AppendToTextFile(SW_OVERRIDE_FILE, "# The format is Smashwords ID Code, USD Price", False)
            cFile.AppendToTextFile(SW_OVERRIDE_FILE, "# (with a comma between each one and a return at the end of each line)", False)
            cFile.AppendToTextFile(SW_OVERRIDE_FILE, "# ", False)
        End If

        cFile.RunFile(SW_OVERRIDE_FILE)
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even if disposing the component
        ' container throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class

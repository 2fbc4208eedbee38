' Holds the main form's startup, shutdown, update handling and list filling. Load prepares the
' data folder and settings, forces a settings dialog on first run, restores window and column
' layouts, starts the one-shot update timer and scans the daily data. Closing saves the same
' layouts and settings, flushes the log and launches any update file that the Updater's
' InstallFile event recorded in RunOnExit. The Fill methods for each day or period set ListDate or
' the summary range, query cRestrict with the current store filter, keep the result in colASINs
' and show it in ListCommon. FillUnitMoves merges the 7, 30 and 90 day averages into one row per
' UniversalAsin.
Imports System.Runtime.InteropServices

Imports LibSalesScanner
Imports LibSalesScanner.modGlobalVar
Imports LibLorbeto.SJFile.modGlobals
Imports LibLorbetoWin
Imports LibLorbetoWin.Globals.modGlobals

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Created in Load with False, before TimerUpdate is enabled, because the tick handler reads
    ''' Updater's properties.
    ''' </summary>
    Private WithEvents Updater As LibLorbetoWin.frmUpdater
    ''' <summary>
    ''' Path of a downloaded update file, set by Updater_InstallFile and run by ExitProg; an empty
    ''' string means nothing runs on exit.
    ''' </summary>
    Private RunOnExit As String = ""
    ''' <summary>
    ''' One sorter shared by FillList and FillUnitMoves; each sets SortColumn and Order again before
    ''' sorting, so neither inherits the other's choice.
    ''' </summary>
    Private ListSort As New LibLorbetoWin.clsListViewSort
    ''' <summary>
    ''' User data folder resolved in Load; CheckForUpdate also passes it to the Updater.
    ''' </summary>
    Private DATAPATH As String = ""
    Private cChart As New clsChart
    Private ControlHeld As Boolean = False
    ''' <summary>
    ''' Last restriction result shown in ListCommon; each Fill method replaces it.
    ''' </summary>
    Private colASINs As New List(Of clsBook)
    Private GroupSeries As Boolean = False

    Public Sub New()

        InitializeComponent()

    End Sub

    Private Sub QuitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QuitToolStripMenuItem.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' ExitProg ends the process with End, so nothing after this handler in the close sequence
    ''' runs.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ExitProg()

    End Sub

    ''' <summary>
    ''' Acts only when DragOver granted Copy. Each dropped path that cFile.FileExists accepts goes
    ''' to cAds.ProcessFile, and a single ScanDaily refresh follows after all of them.
    ''' </summary>
    Private Sub frmMain_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop

        If e.Effect = DragDropEffects.Copy Then
            Dim files() As String = e.Data.GetData(DataFormats.FileDrop)
            For Each finfo In files
                If cFile.FileExists(finfo) Then cAds.ProcessFile(finfo)
            Next
            ScanDaily(True)
        End If

    End Sub

    Private Sub frmMain_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragOver

        ' Any payload without file-drop data leaves Effect unset, so DragDrop ignores it.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then e.Effect = DragDropEffects.Copy

    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Get User Data path from INI file
        DATAPATH = cSettingsW.AutoSettingsFolder("SalesScanner.ini")
        ' The folder is created before InitSalesScanner receives the path, so later file writes
        ' have somewhere to go.
        cFile.MkMissingDir(DATAPATH)
        InitSalesScanner(DATAPATH)
        cSettings.LoadSettings(modGlobalVar.SETTINGS_FILE)
        LoadCurrencies()

        'Is this the first time the program has been run?
        'If so, show the settings form
        If Not cSettings.sGet("Initialised", False) Then
            Dim f As New frmSettings
            If f.ShowDialog = Windows.Forms.DialogResult.OK Then
                cSettings.sSet("Initialised", True)
                cSettings.SaveSettings(modGlobalVar.SETTINGS_FILE)
            Else
                ' Cancelling ends the program at once and leaves Initialised False, so the dialog
                ' appears again on the next launch.
                MsgBox("You must save the settings before you can use this program.")
                End
            End If
        End If

        CheckReg()

        cLog.AddAction(LibLorbetoWin.cSubs.SystemData)

        ' Hooked before ScanDaily so status messages appear while the scan runs.
        AddHandler cBooks.Progress, AddressOf Progress

        cSettingsW.ReadWindowSettings("main", Me, True) ' Read & apply Settings
        cSettingsW.ReadColumnSettings("DailyList", ListCommon)
        cSettingsW.ReadColumnSettings("ListDailyAvg", ListDailyAverage)
        cSettingsW.ReadColumnSettings("AllData", ListAll)
        cSettingsW.ReadColumnSettings("ThirtyDayAvg", ListAvgUnits)
        cSettingsW.ReadColumnSettings("KENPMoves", ListKENPMoves)
        ' The designer caption carries an "@V" placeholder that is replaced by the running
        ' version.
        Me.Text = Replace(Me.Text, "@V", LibLorbetoWin.App.App.Version)

        LoadSeries()
        LoadBoxSets()

        Updater = New LibLorbetoWin.frmUpdater(False)

        TimerUpdate.Enabled = True

        ' Unregistered copies lose the sell-through and daily-average tabs.
        If Not Registered Then
            TabControl1.TabPages.Remove(tbSellThrough)
            TabControl1.TabPages.Remove(tpDailyAverage)
        End If

        SelectedTab = Tabs.Today

        CurrentList = ListCommon

        ' Runs before FillDatePickers, which reads cBooks.OldestDate to size the month lists.
        ScanDaily(True)

        'Add Years to Date picker
        Try
            FillDatePickers()

            ' Both months are always in the lists, since FillDatePickers starts at the current
            ' month, so these match its default indices.
            cmbToMonth.SelectedIndex = cmbToMonth.FindStringExact(Format(Now.Date, "yyyy-MM"))
            cmbFromMonth.SelectedIndex = cmbFromMonth.FindStringExact(Format(Now.Date.AddMonths(-1), "yyyy-MM"))
        Catch ex As Exception
        End Try
        ' Set only after every step above, including the scan and date pickers, has run.
        Initialised = True

    End Sub

    Private Sub Progress(ByVal strStatus As String)

        tsbStatus.Text = strStatus
        ' DoEvents lets the status strip repaint while long work holds the UI thread.
        LibLorbetoWin.cDelay.DoEvents()

    End Sub

    Private Sub FillDatePickers()

        Try
            cmbFromMonth.Items.Clear()
            cmbToMonth.Items.Clear()

            ' Approximates months of history as days divided by 30, rounded by CInt. Example: the
            ' oldest date 400 days ago gives 13.33, so 13, and the loop adds 14 entries from this
            ' month back.
            Dim Cnt As Integer = CInt(Now.Date.Subtract(cBooks.OldestDate).TotalDays / 30)

            ' At least 12, so the loop adds 13 months even when the data is new.
            If Cnt < 12 Then Cnt = 12

            For i As Integer = 0 To Cnt
                cmbFromMonth.Items.Add(Format(Now.Date.AddMonths(-i), "yyyy-MM"))
                cmbToMonth.Items.Add(Format(Now.Date.AddMonths(-i), "yyyy-MM"))
            Next
            ' Entries run newest first, so the defaults are From = last month and To = this month.
            cmbFromMonth.SelectedIndex = 1
            cmbToMonth.SelectedIndex = 0
        Catch ex As Exception
        End Try

    End Sub

    Private Sub ExitProg()

        ' Stopped first so no scan fires while layouts and settings are being saved.
        TimerScan.Stop()
        cSettingsW.StoreWindowSettings("main", Me)
        cSettingsW.StoreColumnSettings("DailyList", ListCommon)
        cSettingsW.StoreColumnSettings("AllData", ListAll)
        cSettingsW.StoreColumnSettings("ThirtyDayAvg", ListAvgUnits)
        cSettingsW.StoreColumnSettings("KenpMoves", ListKENPMoves)
        cSettingsW.StoreColumnSettings("ListDailyAvg", ListDailyAverage)

        cSettings.SaveSettings(SETTINGS_FILE)

        ' Logged before the write below so the entry lands in the log file.
        If RunOnExit <> "" Then cLog.AddAction("Running " & RunOnExit)
        cLog.WriteActionsToLog(vbCrLf)
        If RunOnExit <> "" Then
            cFile.RunFile(RunOnExit)
            ' Waits briefly after starting the update file, then the form hides and End terminates
            ' the process.
            LibLorbetoWin.cDelay.Delay(1)
        End If

        Me.Hide()
        End

    End Sub

    Private Sub TimerUpdate_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TimerUpdate.Tick

        Try
            ' Disabled on the first tick, so the automatic check runs at most once per session.
            TimerUpdate.Enabled = False

            ' NoAutoCheck skips the check entirely; otherwise DoCheckNow decides whether a silent
            ' check runs now.
            If Updater.NoAutoCheck Then Exit Sub

            If Updater.DoCheckNow Then CheckForUpdate(True, False)

        Catch ex As Exception
            ' Errors are only logged, so a failed check never interrupts startup.
            cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try

    End Sub

    ''' <summary>
    ''' Beta selects both the link pair and the update file name. The timer passes SuppressForm True
    ''' for a silent check; the menu items and balloon click pass False.
    ''' </summary>
    Private Sub CheckForUpdate(ByVal SuppressForm As Boolean, ByVal Beta As Boolean)

        Dim VersionLink As String = cWWW.GenVersionLink(ProgName, Beta)
        Dim DetailsLink As String = cWWW.GenDetailsLink(ProgName, Beta)
        Dim UpdFilename As String

        If Beta Then
            UpdFilename = "SalesScannerBetaUpd.exe"
        Else
            UpdFilename = "SalesScannerUpd.exe"
        End If

        Updater.CheckForUpdate(SuppressForm, VersionLink, DetailsLink, UpdFilename, DATAPATH, My.Application.Info.Version.ToString, My.Application.Info.ProductName)

    End Sub

    Private Sub Updater_NewVersionAvailable(ByVal VersionString As String) Handles Updater.NewVersionAvailable

        tsbStatus.Text = VersionString & " is available. Click here for details."
        ' The balloon shows for 10 seconds; clicking it runs a non-silent check through
        ' NotifyUpdate_BalloonTipClicked.
        NotifyUpdate.ShowBalloonTip(10000, "Update available", VersionString & " is available. Click here for details.", ToolTipIcon.Info)

    End Sub

    Public Sub Updater_Finished() Handles Updater.Finished

        cLog.AddAction("Updater has finished.")

    End Sub

    Public Sub Updater_Status(ByVal Message As String) Handles Updater.Status

        tsbStatus.Text = Message

    End Sub

    Public Sub Updater_InstallFile(ByVal SaveToFolder As String, ByVal UpdateFilename As String) Handles Updater.InstallFile

        ' Only records the path; ExitProg runs the file when the program closes.
        RunOnExit = IO.Path.Combine(SaveToFolder, UpdateFilename)

    End Sub

    Private Sub CheckForUpdateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckForUpdateToolStripMenuItem.Click

        CheckForUpdate(False, False)

    End Sub

    Private Sub CheckForBetaVersionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckForBetaVersionToolStripMenuItem.Click

        CheckForUpdate(False, True)

    End Sub

    Private Sub ViewLogFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewLogFileToolStripMenuItem.Click

        ' Pending actions are flushed first so the opened file is current.
        cLog.WriteActionsToLog(vbCrLf)
        cFile.RunFile(cLog.CurrentLogFilename)

    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click

        Dim f As New LibLorbetoWin.frmAbout
        f.ChangeDonateToRegister(Replace("http://www.software-maker.example/SalesScanner_Register.html", "PROG", ProgName), ProgName)
        f.ShowDialog()

    End Sub

    Private Sub NotifyUpdate_BalloonTipClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles NotifyUpdate.BalloonTipClicked

        ' Hides the tray icon before running a check that shows its form.
        NotifyUpdate.Visible = False
        CheckForUpdate(False, False)

    End Sub

    Private Sub FillList(ByRef List As ListView)

        ' The sorter is removed before clearing and adding so the ListView does not re-sort on
        ' each insert; it is reattached afterwards to sort once by column 1, ascending.
        List.ListViewItemSorter = Nothing
        List.Items.Clear()

        For Each Book As clsBook In cBooks.colBooks
            AddToList(List, Book)
        Next

        ListSort.SortColumn = 1
        ListSort.Order = SortOrder.Ascending
        List.ListViewItemSorter = ListSort
        List.Sort()

        SetAlternatingRows(List)

    End Sub

    Private Sub WhatsACSVFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        MsgBox("CSV stands for 'Comma-separated-values', and it's a plain text file with data in rows. The sales file you download from Amazon/Smashwords/Kobo is an XLS file. To convert this to CSV, load the XLS into Excel or OpenOffice, click Save As and choose the CSV file type.")

    End Sub

#Region "Restrictions"

    ''' <summary>
    ''' Each single-day method sets ListDate to today minus an offset, from 0 here to 6 in
    ''' Fill6Days, and shows that day's sales under the store filter.
    ''' </summary>
    Private Sub FillToday()

        ListDate = Now.Date
        colASINs = cRestrict.OnDay(ListDate, GetStoreFilter())
        FillListWithCollection(ListCommon, colASINs)

    End Sub

    Private Sub FillYesterday()

        ListDate = Now.Date.AddDays(-1)
        colASINs = cRestrict.OnDay(ListDate, GetStoreFilter())
        FillListWithCollection(ListCommon, colASINs)

    End Sub

    Private Sub Fill2Days()

        ListDate = Now.Date.AddDays(-2)
        colASINs = cRestrict.OnDay(ListDate, GetStoreFilter())
        FillListWithCollection(ListCommon, colASINs)

    End Sub

    Private Sub Fill3Days()

        ListDate = Now.Date.AddDays(-3)
        colASINs = cRestrict.OnDay(ListDate, GetStoreFilter())
        FillListWithCollection(ListCommon, colASINs)

    End Sub

    Private Sub Fill4Days()

        ListDate = Now.Date.AddDays(-4)
        colASINs = cRestrict.OnDay(ListDate, GetStoreFilter())
        FillListWithCollection(ListCommon, colASINs)

    End Sub

    Private Sub Fill5Days()

        ListDate = Now.Date.AddDays(-5)
        colASINs = cRestrict.OnDay(ListDate, GetStoreFilter())
        FillListWithCollection(ListCommon, colASINs)

    End Sub

    Private Sub Fill6Days()

        ListDate = Now.Date.AddDays(-6)
        colASINs = cRestrict.OnDay(ListDate, GetStoreFilter())
        FillListWithCollection(ListCommon, colASINs)

    End Sub

    ''' <summary>
    ''' The seven-day window ends yesterday. Example: on the 10th, SummaryStartDate is the 3rd and
    ''' SummaryEndDate is the 9th.
    ''' </summary>
    Private Sub FillAll7Days()

        SummaryEndDate = Now.Date.AddDays(-1)
        SummaryStartDate = Now.Date.AddDays(-7)
        colASINs = cRestrict.SevenDays(Now.Date.AddDays(-1), GetStoreFilter())
        FillListWithCollection(ListCommon, colASINs)

    End Sub

    ''' <summary>
    ''' Unlike the seven-day view, this window ends today and starts 30 days back.
    ''' </summary>
    Private Sub Fill30Days()

        SummaryEndDate = Now.Date
        SummaryStartDate = Now.Date.AddDays(-30)

        colASINs = cRestrict.ThirtyDays(Now.Date, GetStoreFilter())
        FillListWithCollection(ListCommon, colASINs)

    End Sub

    Private Sub Fill90Days()

        ' Sets no summary dates, so SummaryStartDate and SummaryEndDate keep whatever the last
        ' period view set.
        colASINs = cRestrict.NinetyDays(cBooks.CombinedBooks, Now.Date, GetStoreFilter())
        FillListWithCollection(ListCommon, colASINs)

    End Sub

    ''' <summary>
    ''' Builds one row per UniversalAsin across three passes. Columns 3/4 hold the 7-day, 5/6 the
    ''' 30-day and 7/8 the 90-day paid/free averages. Each pass creates a missing row with nine
    ''' columns and fills only its own pair.
    ''' </summary>
    Private Sub FillUnitMoves()

        Dim ThirtyDayAvg As List(Of clsBook) = cRestrict.ThirtyDayAvg(GetStoreFilter())
        Dim SevenDayAvg As List(Of clsBook) = cRestrict.SevenDayAvg(GetStoreFilter())
        Dim NinetyDayAvg As List(Of clsBook) = cRestrict.NinetyDayAvg(GetStoreFilter())

        Dim li As ListViewItem

        ListAvgUnits.Items.Clear()

        For Each Book As clsBook In SevenDayAvg
            ' Books averaging 0.1 or less for both paid and free in this period are skipped, so
            ' their cells stay blank.
            If Book.SevenDayUnitAvg > 0.1 Or Book.SevenDayFreeAvg > 0.1 Then
                If ListAvgUnits.Items.ContainsKey(Book.UniversalAsin) Then
                    li = ListAvgUnits.Items(Book.UniversalAsin)
                Else
                    li = ListAvgUnits.Items.Add(Book.UniversalAsin, Book.UniversalAsin, "")
                    li.SubItems.Add(Book.SeriesNameAndNum)
                    li.SubItems.Add(Book.Title)
                    li.SubItems.Add("")
                    li.SubItems.Add("")
                    li.SubItems.Add("")
                    li.SubItems.Add("")
                    li.SubItems.Add("")
                    li.SubItems.Add("")
                End If
                ' Math.Round returns a Double, which becomes the cell text. Example: 1.236 shows
                ' as "1.24".
                li.SubItems(3).Text = Math.Round(Book.SevenDayUnitAvg, 2)
                li.SubItems(4).Text = Math.Round(Book.SevenDayFreeAvg, 2)
            End If
        Next


        For Each Book As clsBook In ThirtyDayAvg
            If Book.ThirtyDayUnitAvg > 0.1 Or Book.ThirtyDayFreeAvg > 0.1 Then
                If ListAvgUnits.Items.ContainsKey(Book.UniversalAsin) Then
                    li = ListAvgUnits.Items(Book.UniversalAsin)
                Else
                    li = ListAvgUnits.Items.Add(Book.UniversalAsin, Book.UniversalAsin, "")
                    li.SubItems.Add(Book.SeriesNameAndNum)
                    li.SubItems.Add(Book.Title)
                    li.SubItems.Add("")
                    li.SubItems.Add("")
                    li.SubItems.Add("")
                    li.SubItems.Add("")
                    li.SubItems.Add("")
                    li.SubItems.Add("")
                End If
                li.SubItems(5).Text = Math.Round(Book.ThirtyDayUnitAvg, 2)
                li.SubItems(6).Text = Math.Round(Book.ThirtyDayFreeAvg, 2)
            End If
        Next

        For Each Book As clsBook In NinetyDayAvg
            If Book.NinetyDayUnitAvg > 0.1 Or Book.NinetyDayFreeAvg > 0.1 Then
                If ListAvgUnits.Items.ContainsKey(Book.UniversalAsin) Then
                    li = ListAvgUnits.Items(Book.UniversalAsin)
                Else
                    li = ListAvgUnits.Items.Add(Book.UniversalAsin, Book.UniversalAsin, "")
                    li.SubItems.Add(Book.SeriesNameAndNum)
                    li.SubItems.Add(Book.Title)
                    li.SubItems.Add("")
                    li.SubItems.Add("")
                    li.SubItems.Add("")
                    li.SubItems.Add("")
                    li.SubItems.Add("")
                    li.SubItems.Add("")
                End If
                li.SubItems(7).Text = Math.Round(Book.NinetyDayUnitAvg, 2)
                li.SubItems(8).Text = Math.Round(Book.NinetyDayFreeAvg, 2)
            End If
        Next

        Try
            For Each li In ListAvgUnits.Items
                ' Needed so the per-cell colours set below take effect instead of the row's style.
                li.UseItemStyleForSubItems = False
                For i As Integer = 3 To 8
                    ' A rounded zero, such as paid 0 next to free 0.5, displays as blank rather
                    ' than "0".
                    If li.SubItems(i).Text = "0" Then li.SubItems(i).Text = ""
                Next
                ' Each window is compared with the next longer one: 30 against 90 and 7 against
                ' 30, green when equal or higher. Example: 7-day 2.5 against 30-day 1.8 is green.
                If ToDbl(li.SubItems(5).Text) >= ToDbl(li.SubItems(7).Text) Then li.SubItems(5).ForeColor = Color.Green Else li.SubItems(5).ForeColor = Color.Red
                If ToDbl(li.SubItems(3).Text) >= ToDbl(li.SubItems(5).Text) Then li.SubItems(3).ForeColor = Color.Green Else li.SubItems(3).ForeColor = Color.Red

                If ToDbl(li.SubItems(6).Text) >= ToDbl(li.SubItems(8).Text) Then li.SubItems(6).ForeColor = Color.Green Else li.SubItems(6).ForeColor = Color.Red
                If ToDbl(li.SubItems(4).Text) >= ToDbl(li.SubItems(6).Text) Then li.SubItems(4).ForeColor = Color.Green Else li.SubItems(4).ForeColor = Color.Red
            Next
        Catch ex As Exception

        End Try

        ' Sorted by column 0, the ASIN, ascending.
        ListSort.SortColumn = 0
        ListSort.Order = SortOrder.Ascending
        ListAvgUnits.ListViewItemSorter = ListSort
        ListAvgUnits.Sort()

        SetAlternatingRows(ListAvgUnits)

    End Sub

#End Region

End Class

Imports System.Reflection
Imports LibLorbeto.Globals
Imports LibSalesScanner
Imports SalesScanner

''' <summary>
''' Starts the main window on a temp data folder (XDG_CONFIG_HOME) and import folder, with a fake
''' desktop opener on PATH, and drives it through its controls and events as a user would.
''' </summary>
Public Class MainFormTests
    Implements IDisposable

    ''' <summary>
    ''' Every file the tests create lives under this per-instance temp folder, so Dispose can remove
    ''' them all with one recursive delete.
    ''' </summary>
    Private ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "MainFormTests_" & Guid.NewGuid.ToString("N"))
    Private ReadOnly Import As String = Path.Combine(Root, "import")
    ''' <summary>
    ''' The fake xdg-open script appends its arguments to this file, and OpenedText reads them back
    ''' to see what the window tried to open.
    ''' </summary>
    Private ReadOnly Opened As String = Path.Combine(Root, "opened.txt")
    ''' <summary>
    ''' Dates are written as yyyy-MM-dd text in the CSV rows; Yesterday gives a second day, so the
    ''' day, seven-day and 30-day views differ.
    ''' </summary>
    Private ReadOnly Today As String = Date.Today.ToString("yyyy-MM-dd")
    Private ReadOnly Yesterday As String = Date.Today.AddDays(-1).ToString("yyyy-MM-dd")
    ''' <summary>
    ''' Found through the settings library after the environment is prepared in the constructor, and
    ''' reused to place ini, ad spend, series and update files.
    ''' </summary>
    Private ReadOnly DataPath As String
    Private F As frmMain

    ''' <summary>
    ''' The order matters: XDG_CONFIG_HOME and PATH are set before the settings folder is looked up
    ''' and before any form starts, so both the data folder and the desktop opener resolve under
    ''' Root.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(Import)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(Root, "config"))
        ' A shell script that echoes all its arguments onto a new line of the Opened file; the
        ' path is single-quoted in case the temp path has spaces.
        File.WriteAllText(Path.Combine(Root, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$@"" >> '" & Opened & "'" & vbLf)
        ' WaitForExit makes sure the script is executable before any test can cause the window to
        ' run it.
        Diagnostics.Process.Start("chmod", "+x """ & Path.Combine(Root, "xdg-open") & """").WaitForExit()
        ' Root is put first on PATH so this script is found before any system xdg-open.
        Environment.SetEnvironmentVariable("PATH", Root & ":" & Environment.GetEnvironmentVariable("PATH"))
        DataPath = LibLorbetoWin.Globals.cSettingsW.AutoSettingsFolder("SalesScanner.ini")
        Directory.CreateDirectory(DataPath)
        ' GBP=1.5 is the exchange rate behind every converted figure below, and NoAutoCheck=True
        ' keeps the update timer quiet until a test clears it.
        File.WriteAllText(Path.Combine(DataPath, "SalesScanner.ini"), "[Settings]" & vbLf & "Initialised=True" & vbLf & "ImportFolder=" & Import & vbLf &
                          "FilePrefix=KDP Sales Dashboard" & vbLf & "NoAutoCheck=True" & vbLf & "GBP=1.5" & vbLf)
        ' Worked figures: today Alpha earns 10.00 USD plus 2.00 GBP × 1.5 = $13.00, Beta earns
        ' 3.00 × 1.5 = $4.50, so today's total is $17.50; yesterday's row gives Alpha 12 US units.
        File.WriteAllText(Path.Combine(Import, "ManualSales_1.csv"), "Date,ASIN,Title,Store,Units,Royalty,Currency" & vbCrLf &
                          Today & ",B0TEST0001,Alpha Book,US,2,10.00,USD" & vbCrLf & Today & ",B0TEST0001,Alpha Book,UK,1,2.00,GBP" & vbCrLf &
                          Today & ",B0TEST0002,Beta Book,UK,1,3.00,GBP" & vbCrLf & Yesterday & ",B0TEST0001,Alpha Book,US,12,4.00,USD" & vbCrLf)
    End Sub

    ''' <summary>Fresh scan state, then the window opens and runs its first scan.</summary>
    Private Sub Start()
        ' Fresh global scan and book objects keep one test's data from leaking into the next,
        ' since they are shared module state.
        modGlobalVar.cScan = New clsReadData
        modGlobalVar.cBooks = New clsBooks
        ' Building and showing the form runs its first scan, so lists are filled as soon as Show
        ' returns.
        F = New frmMain
        F.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' F is still Nothing when a test fails before calling Start.
        If F IsNot Nothing Then F.Dispose()
        Directory.Delete(Root, True)
    End Sub

    ''' <summary>Calls an object's non-public On... method, raising its event as the user would.</summary>
    Private Shared Sub Raise(Target As Object, OnMethod As String, e As EventArgs)
        ' Looks up an instance non-public method by name and passes e as its only argument; an
        ' unknown name leaves GetMethod returning Nothing and Invoke fails.
        Target.GetType.GetMethod(OnMethod, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Target, {e})
    End Sub

    ''' <summary>
    ''' Finds the first row whose first-column text equals Key and returns the text of the given
    ''' sub-item; First throws if no row matches, which fails the test.
    ''' </summary>
    Private Shared Function Cell(List As ListView, Key As String, Column As Integer) As String
        Return List.Items.Cast(Of ListViewItem).First(Function(i) i.Text = Key).SubItems(Column).Text
    End Function

    ''' <summary>The opener runs in its own process, so its output is waited for.</summary>
    Private Function OpenedText() As String
        ' Polls up to 50 times at 100 ms, about five seconds, before giving up with an empty
        ' string.
        For i As Integer = 1 To 50
            ' The length check also waits past the moment the script has created the file but not
            ' yet written to it.
            If File.Exists(Opened) AndAlso File.ReadAllText(Opened).Length > 0 Then Return File.ReadAllText(Opened)
            Threading.Thread.Sleep(100)
        Next
        Return ""
    End Function

    ''' <summary>Runs Action on the newest dialog of type T once the next modal call has shown it.</summary>
    Private Shared Sub WhenShown(Of T As Form)(Action As Action(Of T))
        ' A forms timer ticks on the UI thread, and the modal loop of ShowDialog keeps pumping
        ' messages, so the tick runs while the dialog is open; callers must set this up before the
        ' click that blocks on the dialog.
        Dim tmr As New Timer With {.Interval = 100}
        AddHandler tmr.Tick, Sub()
                                 ' LastOrDefault picks the most recently opened form of type T,
                                 ' and the Visible check waits until it is actually on screen.
                                 Dim d As T = Application.OpenForms.OfType(Of T).LastOrDefault
                                 If d IsNot Nothing AndAlso d.Visible Then
                                     ' Stopped before Action runs, so an Action that opens another
                                     ' modal form cannot trigger this handler again.
                                     tmr.Stop()
                                     Action(d)
                                 End If
                             End Sub
        tmr.Start()
    End Sub

    ''' <summary>
    ''' Each row is "date,ASIN,spend"; e.g. Today &amp; ",B0TEST0001,2.00" becomes a line with
    ''' portfolio P1, the given currency, 100 impressions, 5 clicks, Spend 2.00 and zero sales. The
    ''' file is written in Root, outside the import folder, so only a drop brings it in.
    ''' </summary>
    Private Function AdReport(Name As String, Currency As String, ParamArray Rows As String()) As String
        Dim strFile As String = Path.Combine(Root, Name)
        Dim sb As New Text.StringBuilder("Date,Portfolio name,Currency,Campaign Name,Advertised ASIN,Impressions,Clicks,CTR,CPC,Spend,Sales,ACoS,RoAS,KENP,Orders,Units,Conversion" & vbCrLf)
        For Each r As String In Rows
            Dim f() As String = r.Split(","c)
            sb.Append(f(0) & ",P1," & Currency & ",Camp," & f(1) & ",100,5,0.05,0.4," & f(2) & ",0,0,0,0,0,0,0" & vbCrLf)
        Next
        File.WriteAllText(strFile, sb.ToString)
        Return strFile
    End Function

    <Fact>
    Public Sub Start_OpensUnregisteredWindowWithoutLicensedTabsAndListsToday()
        Start()
        ' Without a licence the title carries the unregistered suffix and the two licensed tabs
        ' are removed from the tab control.
        Assert.EndsWith("(Unregistered Version)", F.Text)
        Assert.False(F.TabControl1.TabPages.Contains(F.tbSellThrough))
        Assert.False(F.TabControl1.TabPages.Contains(F.tpDailyAverage))
        Assert.Equal("Scan complete", F.tsbStatus.Text)
        Assert.Equal("Earliest date: " & Date.Today.AddDays(-1), F.tssOldestDate.Text)
        ' $13.00 is Alpha's 10.00 USD plus 2.00 GBP at 1.5; column 8 lists the stores that sold,
        ' with the US count.
        Assert.Equal("$13.00", Cell(F.ListCommon, "B0TEST0001", 4))
        Assert.Equal("US 2,UK", Cell(F.ListCommon, "B0TEST0001", 8))
        Assert.Equal("$17.50", Cell(F.ListCommon, "TOTALS", 4))
    End Sub

    <Fact>
    Public Sub DroppedAdReports_ShowSpendAndNetPerDayRangeAndMarket()
        Start()
        Dim Files() As String = {AdReport("Sponsored Products Advertised product report US.csv", "USD", Today & ",B0TEST0001,2.00", Yesterday & ",B0TEST0001,3.00"),
                                 AdReport("Sponsored Products Advertised product report UK.csv", "GBP", Today & ",B0TEST0001,1.40"),
                                 AdReport("Search term report.csv", "USD", Today & ",B0TEST0001,9.00")}
        ' Raises the form's drop handler directly with a file-drop data object holding all three
        ' report paths.
        Raise(F, "OnDragDrop", New DragEventArgs(New DataObject(DataFormats.FileDrop, Files), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))

        ' Only two spend files appear, one per currency, so the search term report adds nothing to
        ' the data folder.
        Assert.Equal({"GBP_ADSPEND.csv", "USD_ADSPEND.csv"}, Directory.GetFiles(DataPath, "*_*.csv").Select(Function(s) Path.GetFileName(s)).OrderBy(Function(s) s))
        ' Today: 2 USD + 1.40 GBP at 1.5 = 4.1 against 13.00 royalty.
        Assert.Equal("$4.1", Cell(F.ListCommon, "B0TEST0001", 9))
        ' Net is royalty less spend: 13.00 − 4.1 = 8.9.
        Assert.Equal("$8.9", Cell(F.ListCommon, "B0TEST0001", 10))
        Dim Row As ListViewItem = F.ListCommon.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "B0TEST0001")
        ' Focusing and selecting the row makes the status strip show that book's spend by market.
        Row.Focused = True
        Row.Selected = True
        Assert.Equal(" Ads: US$2 £1.4", F.tssAdSpend.Text)

        ' The seven-day figures leave out today: only yesterday's $3 US spend counts.
        F.TabControl1.SelectedTab = F.tpSevenDays
        Assert.Equal("$3", Cell(F.ListCommon, "B0TEST0001", 9))
        ' Yesterday's 12 units, not today's 3.
        Assert.Equal("12", Cell(F.ListCommon, "B0TEST0001", 2))
        ' Over 30 days spend is 2 + 3 + 1.40 × 1.5 = $7.1.
        F.TabControl1.SelectedTab = F.tp30Days
        Assert.Equal("$7.1", Cell(F.ListCommon, "B0TEST0001", 9))
        ' Lowercase market text still narrows the rescan to UK, leaving 1.40 × 1.5 = $2.1.
        F.cmbMarket.Text = "uk"
        F.cmdScan.PerformClick()
        Assert.Equal("$2.1", Cell(F.ListCommon, "B0TEST0001", 9))
    End Sub

    <Fact>
    Public Sub TabsScanAndTimers_RefillAndRescan()
        ' The Smashwords report is tab-separated text under an .xls name that carries the current
        ' year.
        Dim Smashwords As String = Path.Combine(Import, "salesReport-" & Date.Today.Year & "-generated.xls")
        Dim SWHeader As String = String.Join(vbTab, "Date", "Title", "SW ID", "Retailer", "Units", "Net to Author", "Currency") & vbCrLf
        File.WriteAllText(Smashwords, SWHeader & String.Join(vbTab, Today, "Epsilon Book", "555555", "Apple", "3", "6.00", "USD") & vbCrLf)
        Start()
        F.TabControl1.SelectedTab = F.tpAllData
        ' Column 9 of the all-data list holds a date; for Alpha, which sold on both days, it is
        ' yesterday's.
        Assert.Equal(CStr(Date.Today.AddDays(-1)), Cell(F.ListAll, "B0TEST0001", 9))

        Dim Google As String = "Transaction Date,Title,Primary ISBN,Qty,Country of Sale,Payment Amount,Payment Currency" & vbCrLf
        ' The second row earns nothing, giving a book whose royalty is shown as "-".
        File.WriteAllText(Path.Combine(Import, "GoogleSalesTransactionReport_1.csv"), Google & Today & ",Gamma Book,9781000000001,1,US,4.00,USD" & vbCrLf &
                          Yesterday & ",Free Book,9780000000000,1,US,0.00,USD" & vbCrLf)
        F.cmdScan.PerformClick()
        Assert.Equal("Gamma Book", Cell(F.ListAll, "9781000000001", 1))
        ' Sorted after a book whose royalty reads "-".
        Assert.Equal(CStr(Date.Today), Cell(F.ListAll, "9781000000001", 9))

        File.WriteAllText(Path.Combine(Import, "GoogleSalesTransactionReport_2.csv"), Google & Today & ",Delta Book,9781000000002,1,US,4.00,USD" & vbCrLf)
        ' A write time one minute ahead makes this report newer than the first, so the timer takes
        ' it as new data, and Archive then moves the older report.
        File.SetLastWriteTime(Path.Combine(Import, "GoogleSalesTransactionReport_2.csv"), Date.Now.AddMinutes(1))
        cSettings.sSet("Archive", True)
        ' Raising the timer's tick runs the periodic rescan without waiting for its interval.
        Raise(F.TimerScan, "OnTick", EventArgs.Empty)
        Assert.Equal("Delta Book", Cell(F.ListAll, "9781000000002", 1))
        ' With no archive folder set, the older report goes to "Old Data" in the import folder.
        Assert.True(File.Exists(Path.Combine(Import, "Old Data", "GoogleSalesTransactionReport_1.csv")))
        Assert.Equal("3", Cell(F.ListAll, "555555", 2))
        File.WriteAllText(Smashwords, SWHeader & String.Join(vbTab, Today, "Epsilon Book", "555555", "Apple", "4", "8.00", "USD") & vbCrLf)
        ' Two minutes ahead keeps the Smashwords file newer than the Google report stamped one
        ' minute ahead.
        File.SetLastWriteTime(Smashwords, Date.Now.AddMinutes(2))
        ' A newer Smashwords report alone rebuilds the lists.
        Raise(F.TimerScan, "OnTick", EventArgs.Empty)
        Assert.Equal("4", Cell(F.ListAll, "555555", 2))

        ' Clearing NoAutoCheck lets the update timer read the version file in the data folder's
        ' Updates folder.
        cSettings.sSet("NoAutoCheck", False)
        Directory.CreateDirectory(Path.Combine(DataPath, "Updates"))
        File.WriteAllText(Path.Combine(DataPath, "Updates", "SalesScannerVersion.txt"), "99.0")
        Raise(F.TimerUpdate, "OnTick", EventArgs.Empty)
        Assert.EndsWith(" 99.0 is available. Click here for details.", F.tsbStatus.Text)
    End Sub

    <Fact>
    Public Sub MarketBox_NarrowsDayTab_EmptiedAgainShowsEveryStore()
        Start()
        F.cmbMarket.Text = "uk"
        F.TabControl1.SelectedTab = F.tpSevenDays
        F.TabControl1.SelectedTab = F.tpToday
        Assert.Equal("1", Cell(F.ListCommon, "B0TEST0001", 2))
        F.cmbMarket.Text = ""
        F.TabControl1.SelectedTab = F.tpSevenDays
        F.TabControl1.SelectedTab = F.tpToday
        Assert.Equal("3", Cell(F.ListCommon, "B0TEST0001", 2))
    End Sub

    <Fact>
    Public Sub ListEvents_SortByAmountShowBreakdownAndOpenStorePage()
        Start()
        ' Clicking the amount column sorts ascending, so Beta's $4.50 comes before Alpha's $13.00.
        Raise(F.ListCommon, "OnColumnClick", New ColumnClickEventArgs(4))
        Assert.Equal({"B0TEST0002", "B0TEST0001"}, F.ListCommon.Items.Cast(Of ListViewItem).Take(2).Select(Function(i) i.Text))

        Dim Row As ListViewItem = F.ListCommon.Items(1)
        Row.Focused = True
        Row.Selected = True
        ' The UK share is shown converted: 2.00 GBP × 1.5 = 3.
        Assert.Equal("Royalty: US: 10  UK: 3 ", F.tssBreakdown.Text)
        ' Double-clicking opens the book's amazon.com page through the fake opener.
        Raise(F.ListCommon, "OnDoubleClick", EventArgs.Empty)
        Assert.Contains("https://www.amazon.com/dp/B0TEST0001", OpenedText())
    End Sub

    <Fact>
    Public Sub Menus_OpenTheirDialogsAndActions()
        Start()
        ' The menu writes a two-line commented template for the ASIN table and then hands that
        ' file to the opener.
        F.EditASINTableToolStripMenuItem.PerformClick()
        Assert.Equal({"# The format is Amazon ASIN, Other Store ID", "# (with a comma between each one and a return at the end of each line)"}, File.ReadAllLines(ASIN_TABLE_FILE))
        Assert.Contains(ASIN_TABLE_FILE, OpenedText())

        F.ViewLogFileToolStripMenuItem.PerformClick()
        Assert.Contains("SalesScanner startup", File.ReadAllText(cLog.CurrentLogFilename))

        ' The status names the version file checked: the beta file from the menu, the regular one
        ' after the balloon tip is clicked.
        F.CheckForBetaVersionToolStripMenuItem.PerformClick()
        Assert.EndsWith("SalesScannerBetaVersion.txt", F.tsbStatus.Text)
        Raise(F.NotifyUpdate, "OnBalloonTipClicked", EventArgs.Empty)
        Assert.EndsWith("SalesScannerVersion.txt", F.tsbStatus.Text)

        ' The name and key entered here are not accepted, so the window stays unregistered.
        WhenShown(Of LibLorbetoWin.frmReg)(Sub(d)
                                               d.Controls.OfType(Of TextBox).First.Text = "A Reader"
                                               d.Controls.OfType(Of TextBox).Last.Text = "SSCAN-1234"
                                               d.AcceptButton.PerformClick()
                                           End Sub)
        F.RegisterToolStripMenuItem.PerformClick()
        Assert.False(modGlobalVar.Registered)
        Assert.EndsWith("(Unregistered Version)", F.Text)

        WhenShown(Of LibLorbetoWin.frmAbout)(Sub(d) d.Close())
        F.AboutToolStripMenuItem.PerformClick()
        ' Clearing the status lets the next assertion show that saving the settings rescanned.
        F.tsbStatus.Text = ""
        ' Update on a rate shown with a decimal comma keeps its fraction.
        Dim Culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' The rate is updated under a decimal-comma culture, and the culture is restored inside
        ' the dialog before Save.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        WhenShown(Of frmSettings)(Sub(d)
                                      d.TabControl1.SelectedTab = d.TabPage2
                                      Dim Row As ListViewItem = d.ListView1.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "GBP")
                                      Row.Focused = True
                                      Row.Selected = True
                                      d.cmdUpdateCurr.PerformClick()
                                      Threading.Thread.CurrentThread.CurrentCulture = Culture
                                      d.cmdSave.PerformClick()
                                  End Sub)
        F.SettingsToolStripMenuItem.PerformClick()
        Assert.Equal("Scan complete", F.tsbStatus.Text)
        ' GBP must still read exactly 1.5 after the round trip.
        Assert.Equal(1.5, modGlobalVar.CurrencyRates(modSubs.GetCurrencyIndex("GBP")))
    End Sub

    <Fact>
    Public Sub EditSeries_AddsEachBookOnceAndGroupsTheSeries()
        Start()
        ' Update with no series selected tells that there is nothing to rename.
        Dim Shown As String = ""
        ' The inner wait is set up from inside the series dialog, so its first tick comes while
        ' the message box from cmdUpdateSeries is the newest visible form.
        WhenShown(Of frmSeries)(Sub(d)
                                    WhenShown(Of Form)(Sub(m)
                                                           Shown = m.GetType.Name
                                                           m.Close()
                                                       End Sub)
                                    d.cmdUpdateSeries.PerformClick()
                                    d.cmdOK.PerformClick()
                                End Sub)
        F.EditSeriesToolStripMenuItem.PerformClick()
        Assert.Equal("MessageBoxForm", Shown)
        Dim Series As String = Path.Combine(DataPath, "Series", "Saga.txt")
        ' The series file already holds Alpha, so adding both books must write Alpha only once and
        ' add Beta.
        File.WriteAllText(Series, "B0TEST0001" & vbCrLf)
        WhenShown(Of frmSeries)(Sub(d)
                                    For Each strAsin As String In {"B0TEST0001", "B0TEST0002"}
                                        d.ListAll.SelectedItem = d.ListAll.Items.Cast(Of clsBook).First(Function(b) b.ASIN = strAsin)
                                        d.cmdAddToSeries.PerformClick()
                                    Next
                                    d.cmdOK.PerformClick()
                                End Sub)
        F.EditSeriesToolStripMenuItem.PerformClick()
        Assert.Equal({"B0TEST0001", "B0TEST0002"}, File.ReadAllLines(Series).Where(Function(l) l <> ""))
        ' The series row sums both books: 13.00 + 4.50 = $17.50.
        Assert.Equal("$17.50", Cell(F.ListCommon, "Saga", 4))
    End Sub

    ''' <summary>The Sell Through and Daily Avg tabs are hidden unregistered; their code is tried here.</summary>
    <Fact>
    Public Sub BehindTheLicenceCheck_SellThroughAndDailyAverageFill()
        ' Read-through and box set files are placed in the data folder before the window starts so
        ' the first scan finds them.
        Directory.CreateDirectory(Path.Combine(DataPath, "ReadThrough"))
        File.WriteAllText(Path.Combine(DataPath, "ReadThrough", "Saga.txt"), "B0TEST0001" & vbCrLf & "B0TEST0002" & vbCrLf)
        Directory.CreateDirectory(Path.Combine(DataPath, "BoxSets"))
        File.WriteAllText(Path.Combine(DataPath, "BoxSets", "B0BOXSET01.txt"), "B0TEST0002" & vbCrLf & "B0TEST0003" & vbCrLf)
        Start()
        ' Refill and the SelectedTab field are private; setting the field and calling Refill fills
        ' tabs that the licence check hides.
        Dim Refill As MethodInfo = GetType(frmMain).GetMethod("Refill", BindingFlags.Instance Or BindingFlags.NonPublic)
        Dim Tab As FieldInfo = GetType(frmMain).GetField("SelectedTab", BindingFlags.Instance Or BindingFlags.NonPublic)

        Tab.SetValue(F, frmMain.Tabs.SellThrough)
        Refill.Invoke(F, Nothing)
        ' Beta's 1 unit over Alpha's 15 in the last 30 days.
        Assert.Equal({"Saga", "1. Alpha Book", "2. Beta Book (6.67%)"}, F.lstSellThrough.Items.Cast(Of String))
        Assert.Equal({"B0TEST0001", "B0TEST0002"}, F.lstBooksInSeries.Items.Cast(Of String))
        Assert.Equal({"B0TEST0002", "B0TEST0003"}, F.lstBooksInSet.Items.Cast(Of String))

        Tab.SetValue(F, frmMain.Tabs.DailyAvg)
        Refill.Invoke(F, Nothing)
        ' Sorting puts the two dates before TOTALS, since digits order before letters.
        Assert.Equal({Yesterday, Today, "TOTALS"}, F.ListDailyAverage.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).OrderBy(Function(s) s))
        ' The daily average chart is drawn to exactly the picture box's size.
        Assert.Equal(F.pbDailyAvgRoyalty.Size, F.pbDailyAvgRoyalty.Image.Size)
    End Sub

End Class

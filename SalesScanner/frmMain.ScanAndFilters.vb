' Runs the sales-file scan and drives the main form's filter and display controls. ScanDaily sets
' up the shared scanner from settings the first time it is needed. It then scans, and when Scan
' returns True it reloads ad spend, rebuilds book data and redraws. Checkbox, tab, range and menu
' events all reach Refill through Redisplay. Redisplay does nothing while SuppressUpdate is set,
' and SetAll and the checkbox handler raise that flag so that bulk changes redraw only once.
' ControlHeld is kept by the form's key events and turns a checkbox click into showing that store
' alone, while CheckReg reads the registration from settings and UpdateWindowTitle shows it.
Imports System.IO
Imports LibSalesScanner
Imports LibLorbeto
Imports LibLorbetoWin
Imports LibLorbetoWin.Globals

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Force is passed to Scan, and it is also turned on here at the first run on a new day. Errors
    ''' are logged and shown rather than thrown, so the timer is restarted on every path.
    ''' </summary>
    Private Sub ScanDaily(ByVal Force As Boolean)

        ' Stopping the timer keeps a tick from starting a second scan while this one runs,
        ' including during the DoEvents call below.
        TimerScan.Stop()

        If Not modGlobalVar.cScan.Initialised Then

            ' Settings are read into the scanner only while it reports it is not initialised. The
            ' defaults given here apply when a key is absent from settings.
            Dim ImportFolder As String = modGlobals.cSettings.sGet("ImportFolder", "")
            Dim KDPPrefix As String = modGlobals.cSettings.sGet("FilePrefix", "")
            Dim SWPrefix As String = modGlobals.cSettings.sGet("SWPrefix", "salesReport-")
            Dim GooglePrefix As String = modGlobals.cSettings.sGet("GooglePrefix", "GoogleSalesTransactionReport")
            Dim CreatespacePrefix As String = modGlobals.cSettings.sGet("CreatespacePrefix", "royalty_details_")
            ' The Smashwords 30-day report prefix is fixed and not read from settings.
            Dim SW2Prefix As String = "report"

            modGlobalVar.cScan.Init(ImportFolder, KDPPrefix, SWPrefix, SW2Prefix, GooglePrefix, CreatespacePrefix)

        End If

        tsbStatus.Text = "Scanning ..."
        ' DoEvents lets the status text repaint before the scan, which can take some time and runs
        ' on the UI thread.
        Application.DoEvents()

        Try

            ' Each caption is the full weekday name in the current culture for that many days
            ' back. For example, on a Wednesday tab2DaysAgo reads Monday and tab3DaysAgo reads
            ' Sunday.
            tab2DaysAgo.Text = Format(Now.Date.AddDays(-2), "dddd")
            tab3DaysAgo.Text = Format(Now.Date.AddDays(-3), "dddd")
            tab4DaysAgo.Text = Format(Now.Date.AddDays(-4), "dddd")
            tab5DaysAgo.Text = Format(Now.Date.AddDays(-5), "dddd")
            tab6DaysAgo.Text = Format(Now.Date.AddDays(-6), "dddd")
            tpLastMonth.Text = Format(Now.Date.AddMonths(-1), "MMMM")

            If modGlobals.cSettings.sGet("Archive", False) Then

                ' With no ArchiveFolder setting, the archive goes to an "Old Data" subfolder of
                ' the import folder, so an import folder of Sales gives Sales\Old Data.
                modGlobalVar.cScan.TidyRequired(modGlobals.cSettings.sGet("ArchiveFolder", Path.Combine(modGlobals.cSettings.sGet("ImportFolder", ""), "Old Data")))

            End If

            ' Only the day of the month is compared. A last scan on the 14th and a call on the
            ' 15th force a full scan, and resetting LastScanDate means later calls that day are
            ' forced only if the caller asks.
            If LastScanDate.Day <> Now.Day Then

                Force = True
                LastScanDate = Now

            End If


            ' The order matters here: ad spend and book data must be rebuilt before Redisplay
            ' reads them. When Scan returns False, nothing is reloaded, but the labels below are
            ' still refreshed.
            If modGlobalVar.cScan.Scan(Force, DATAPATH) Then

                modGlobalVar.cAds.LoadAdSpend(DATAPATH)

                modGlobalVar.cBooks.BuildData()

                Redisplay()

            End If

            lblLastScan.Text = modGlobalVar.cScan.LastScan.ToLongTimeString

            tsbStatus.Text = "Scan complete"

            tssOldestDate.Text = "Earliest date: " & modGlobalVar.cBooks.OldestDate

        Catch ex As Exception

            modGlobals.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)

            MsgBox(ex.Message)

        End Try

        TimerScan.Start()

    End Sub

    ''' <summary>
    ''' A manual scan is always forced, whatever the date of the last scan.
    ''' </summary>
    Private Sub cmdScan_Click(sender As Object, e As EventArgs) Handles cmdScan.Click

        ScanDaily(True)

    End Sub

    Private Sub SettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SettingsToolStripMenuItem.Click

        Dim frmSet As New frmSettings

        ' Settings are saved and rescanned only when the dialog returns OK, so that new folders or
        ' prefixes take effect. The dialog is disposed in both cases.
        If frmSet.ShowDialog() = Windows.Forms.DialogResult.OK Then

            modGlobals.cSettings.SaveSettings(SETTINGS_FILE)

            ScanDaily(True)

        End If
        frmSet.Dispose()

    End Sub

    ''' <summary>
    ''' Clears the registration state first, so that any failure below leaves the program
    ''' unregistered. Decryption and the check are in separate Try blocks, so a failed decrypt still
    ''' runs PassedReg, using whatever values were set before the error.
    ''' </summary>
    Private Sub CheckReg()

        modGlobalVar.RegName = ""
        modGlobalVar.RegSerial = ""
        modGlobalVar.Registered = False

        Dim encString As New clsDecrypt
        Dim rName As New clsReg

        Try

            modGlobalVar.RegName = encString.DecryptWithUnwrapW(modGlobals.cSettings.sGet("RegName", ""))
            modGlobalVar.RegSerial = encString.DecryptWithUnwrapW(modGlobals.cSettings.sGet("RegSer", ""))

        Catch ex As Exception

            modGlobals.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)

        End Try

        Try

            ' Registered becomes True only when PassedReg returns True. If PassedReg throws, the
            ' program stays unregistered.
            If rName.PassedReg(strProgramPrefix, modGlobalVar.RegName, modGlobalVar.RegSerial) Then modGlobalVar.Registered = True

        Catch ex As Exception

            modGlobals.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)

        End Try

        UpdateWindowTitle()

    End Sub

    Private Sub UpdateWindowTitle()

        ' The title is rebuilt from the application title on each call, so repeated calls never
        ' stack the suffixes.
        Me.Text = LibLorbetoWin.App.App.Title & " (c) Lorbeto Software"

        If modGlobalVar.Registered Then

            Me.Text = Me.Text & " (Registered Version)"

        Else

            Me.Text = Me.Text & " (Unregistered Version)"

        End If

    End Sub

    Private Sub RegisterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RegisterToolStripMenuItem.Click

        ' The state is captured before the dialog so that the restart message appears only when
        ' the program goes from unregistered to registered. The log entry is written on every
        ' successful check.
        Dim wasReg As Boolean = modGlobalVar.Registered

        With New LibLorbetoWin.frmReg(strProgramPrefix, ProgName)
            .ShowDialog()
        End With

        CheckReg()

        If modGlobalVar.Registered Then

            modGlobals.cLog.AddAction("Registered to " & modGlobalVar.RegName)
            If Not wasReg Then MsgBox("Thanks! You should now restart the program to activate the extra reports.")

        End If

    End Sub

    Private Sub ListCommon_DoubleClick(sender As Object, e As EventArgs) Handles ListCommon.DoubleClick

        ' Opens the focused row's store page, as View on US does.
        OpenStorePage(OpenOnAmazoncomToolStripMenuItem, "www.amazon.com")

    End Sub

    ''' <summary>
    ''' Fills the series and box-set lists from the global collections and selects the first entry
    ''' of each. It then builds the sell-through list: a series name line is followed by each of
    ''' that series' books that appear in colFiltered.
    ''' </summary>
    Private Sub FillSellThrough(ByVal colFiltered As clsCollection(Of LibSalesScanner.clsBook))

        Try

            lstBooksInSeries.Items.Clear()
            lstBooksInSet.Items.Clear()
            lstBoxSets.Items.Clear()

            lstSellThrough.Items.Clear()

            lstSeries.Items.Clear()
            ' DisplayMember makes the list show each clsSet's Name property, while the item itself
            ' stays the clsSet object.
            lstSeries.DisplayMember = "Name"

            For Each xSet As LibSalesScanner.clsSet In modGlobalVar.colReadthrough
                lstSeries.Items.Add(xSet)
            Next

            If lstSeries.Items.Count > 0 Then lstSeries.SelectedIndex = 0

            lstBoxSets.DisplayMember = "Name"


            For Each xSet As LibSalesScanner.clsSet In modGlobalVar.colBoxSets
                lstBoxSets.Items.Add(xSet)
            Next

            If lstBoxSets.Items.Count > 0 Then lstBoxSets.SelectedIndex = 0

            For Each srs As LibSalesScanner.clsSet In modGlobalVar.colReadthrough

                lstSellThrough.Items.Add(srs.Name)

                ' Numbers come from the book's position in the series, not from a running count.
                ' If only the first and third books pass the filter, the lines read "1." and "3.",
                ' with a gap.
                For i = 0 To srs.List.Length - 1

                    ' The same list value is used both to test membership and as the key for the
                    ' lookup, so the indexer is reached only for books known to be present.
                    If colFiltered.Contains(srs.List(i)) Then

                        Dim book As LibSalesScanner.clsBook = colFiltered(srs.List(i))

                        If i = 0 Then
                            ' The first book gets no percentage. Later books show
                            ' SellThroughPercent with the "0.00%" format, which multiplies by 100,
                            ' so 0.4512 appears as 45.12%.
                            lstSellThrough.Items.Add(i + 1 & ". " & book.Title)
                        Else
                            lstSellThrough.Items.Add(i + 1 & ". " & book.Title & " (" & Format(book.SellThroughPercent, "0.00%") & ")")
                        End If

                    End If

                Next

            Next

        Catch ex As Exception

            modGlobals.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)

        End Try

    End Sub

    ''' <summary>
    ''' One handler serves all nine store checkboxes. Nothing happens while updates are suppressed
    ''' or before the form is initialised.
    ''' </summary>
    Private Sub chkKDP_CheckedChanged(sender As Object, e As EventArgs) Handles chkGoogle.CheckedChanged, chkKDP.CheckedChanged, chkSW.CheckedChanged, chkCS.CheckedChanged, chkKobo.CheckedChanged, chkKDPHist.CheckedChanged, chkManualEntry.CheckedChanged, chkAudio.CheckedChanged, chkHardbacks.CheckedChanged

        If SuppressUpdate = False AndAlso Initialised Then

            Try

                If ControlHeld Then

                    ' With Ctrl held, the click shows only this store. SetAll(False) clears every
                    ' box, and it redraws once itself.
                    Call SetAll(False)
                    SuppressUpdate = True
                    ' Setting Checked raises CheckedChanged for this same handler again.
                    ' SuppressUpdate makes that nested call skip its work.
                    DirectCast(sender, CheckBox).Checked = True
                    SuppressUpdate = False

                End If

            Catch ex As Exception

            End Try

            Call Redisplay()

        End If

    End Sub

    Private Sub Redisplay()

        ' Every path that redraws comes through here, so SuppressUpdate is the single switch for
        ' holding off Refill.
        If SuppressUpdate = False Then

            Call Refill()

        End If
    End Sub

    Private Sub ListPerMonth_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListPerMonth.SelectedIndexChanged


    End Sub

    Private Function GetStoreFilter() As clsStoreFilter

        ' The nine checkbox states are passed in the constructor's parameter order. Swapping
        ' arguments would swap which store each box controls.
        Dim filter As New clsStoreFilter(chkKDP.Checked, chkGoogle.Checked, chkSW.Checked, chkCS.Checked, chkKobo.Checked, chkKDPHist.Checked, chkManualEntry.Checked, chkAudio.Checked, chkHardbacks.Checked)

        With filter

            ' The restrictions are reset first, so that a field left empty turns its filter off
            ' instead of keeping an earlier value.
            .RestrictASIN = False
            .UseMarketFilter = False
            .BookFilter = ""
            .MarketFilter = ""

            If tssRestrictBooks.Text.Length > 0 Then

                .BookFilter = tssRestrictBooks.Text.Trim
                .RestrictASIN = True

            End If

            If cmbMarket.Text.Length > 0 Then

                ' The market code is trimmed and upper-cased, and written back to the combo box,
                ' so " us " both shows and filters as "US".
                Dim mkt As String = cmbMarket.Text.Trim.ToUpper

                cmbMarket.Text = mkt
                .MarketFilter = mkt
                .UseMarketFilter = True

            End If

            .GroupSeries = GroupSeries

        End With

        Return filter

    End Function

    Public Sub SetAlternatingRows(ByVal List As ListView)

    End Sub


    Private Sub ListCommon_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListCommon.SelectedIndexChanged


        ' When no row has focus, the ad-spend text is cleared. Otherwise it shows the ad spend for
        ' the focused row's value on ListDate, together with that book's royalty breakdown.
        If ListCommon.FocusedItem Is Nothing Then

            tssAdSpend.Text = ""

        Else

            Try

                Dim Row As ListViewItem = ListCommon.FocusedItem

                ' The spend key joins the row's first-column text with ListDate formatted as
                ' four-digit year, month and day separated by dashes.
                Dim SpendKey As String = modGlobalVar.cAds.MakeSpendKeyASINDATE(Row.Text, Format(ListDate, "yyyy-MM-dd"))
                Dim SpendSite As String = ""

                If modGlobalVar.cAds.SpendOnDayForASIN(SpendSite, SpendKey) > 0 Then

                    tssAdSpend.Text = " Ads: " & modGlobalVar.cAds.SpendOnDayForASINBreakdown(SpendKey)

                Else

                    tssAdSpend.Text = ""

                End If

                Dim book1 As New LibSalesScanner.clsBook

                ' This is a linear search for the first book whose ASIN matches the row. If none
                ' matches, book1 stays a new clsBook, and the breakdown is shown only if its
                ' totals are above zero.
                For i As Integer = 0 To colASINs.Count - 1

                    If colASINs(i).ASIN = Row.Text Then

                        book1 = colASINs(i)
                        Exit For

                    End If

                Next

                tssBreakdown.Text = ""

                ' Semicolons in the royalty string are replaced with spaces so that the breakdown
                ' fits on the single status-strip line.
                If book1.TotalRoyaltyUSD + book1.TotalKENPRoyalty > 0 Then tssBreakdown.Text = "Royalty: " & Replace(book1.RoyaltyString, ";", " ")

            Catch ex As Exception

                modGlobals.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)

            End Try

        End If

    End Sub

    Private Sub cmdAll_Click(sender As Object, e As EventArgs) Handles cmdAll.Click

        Call SetAll(True)

    End Sub

    ''' <summary>
    ''' Only CheckBox children of PanelCheckBoxes are changed. SuppressUpdate is held for the whole
    ''' loop, so the many CheckedChanged events do not each redraw, and a single Redisplay follows.
    ''' </summary>
    Private Sub SetAll(ByVal Checked As Boolean)

        SuppressUpdate = True

        For Each chk As Control In PanelCheckBoxes.Controls

            If TypeOf chk Is CheckBox Then

                DirectCast(chk, CheckBox).Checked = Checked

            End If

        Next chk

        SuppressUpdate = False

        Call Redisplay()

    End Sub

    Private Sub cmdNone_Click(sender As Object, e As EventArgs) Handles cmdNone.Click

        Call SetAll(False)

    End Sub

    Private Sub cmdApplyRange_Click(sender As Object, e As EventArgs) Handles cmdApplyRange.Click

        Try
            ' A From index below the To index is raised to match. With From at 2 and To at 5, From
            ' becomes 5 before the redraw.
            If cmbFromMonth.SelectedIndex < cmbToMonth.SelectedIndex Then cmbFromMonth.SelectedIndex = cmbToMonth.SelectedIndex
            Call Redisplay()

        Catch ex As Exception
            modGlobals.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)

        End Try

    End Sub

    Private Sub cmdCopyDate_Click(sender As Object, e As EventArgs) Handles cmdCopyDate.Click

        Try
            cmbToMonth.SelectedIndex = cmbFromMonth.SelectedIndex

        Catch ex As Exception
            modGlobals.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)

        End Try

    End Sub

    Private Sub listCustom_SelectedIndexChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub CopyASINToClipboardToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopyASINToClipboardToolStripMenuItem.Click

        Try

            ' Copies the first-column text of the focused row. It does nothing when there is no
            ' current list or no focused row.
            If IsNothing(CurrentList) OrElse IsNothing(CurrentList.FocusedItem) Then

            Else
                Clipboard.SetText(CurrentList.FocusedItem.Text)
            End If

        Catch ex As Exception

            modGlobals.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)

        End Try

    End Sub

    Private Sub EditSeriesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditSeriesToolStripMenuItem.Click

        With New frmSeries(DATAPATH)
            .ShowDialog()
            .Dispose()
        End With

        ' After the series editor closes, series, box sets and sell-through are reloaded, and then
        ' a forced scan applies the new groupings.
        LoadSeries()
        LoadBoxSets()
        LoadSellThrough()

        ScanDaily(True)
    End Sub


    Private Sub CmdCopyToClipboard_Click(sender As Object, e As EventArgs) Handles cmdCopyToClipboard.Click

        Dim txt As New Text.StringBuilder
        Dim list As ListView = Nothing
        ' The selected tab is mapped to the ListView it shows. Most period tabs share ListCommon
        ' because that control is moved between pages. Tabs not listed here leave the clipboard
        ' untouched.
        Dim page As TabPage = TabControl1.SelectedTab
        If page Is tab2DaysAgo Then
            list = ListCommon
        ElseIf page Is tab3DaysAgo Then
            list = ListCommon
        ElseIf page Is tab4DaysAgo Then
            list = ListCommon
        ElseIf page Is tab5DaysAgo Then
            list = ListCommon
        ElseIf page Is tab6DaysAgo Then
            list = ListCommon
        ElseIf page Is Tab90Days Then
            list = ListCommon
        ElseIf page Is tp30DayAvg Then
            list = ListAvgUnits
        ElseIf page Is tp30Days Then
            list = ListCommon
        ElseIf page Is tpAllData Then
            list = ListAll
        ElseIf page Is tpCustom Then
            list = ListCommon
        ElseIf page Is tpDailyAverage Then
            list = ListDailyAverage
        ElseIf page Is tpLastMonth Then
            list = ListCommon
        ElseIf page Is tpMonth Then
            list = ListCommon
        ElseIf page Is tpPerMonth Then
            list = ListPerMonth
        ElseIf page Is tpSevenDays Then
            list = ListCommon
        ElseIf page Is tpToday Then
            list = ListCommon
        ElseIf page Is tpYesterday Then
            list = ListCommon
        ElseIf page Is tpKENPMoves Then
            list = ListKENPMoves
        Else
            Exit Sub
        End If
        Dim strLine As String = ""
        ' The output is tab-separated: first a header line, then one line per row, each ending
        ' with a tab. SubItems includes the item's own text, so the columns line up with the
        ' headers.
        Clipboard.Clear()
        If list IsNot Nothing Then
            strLine = ""
            For Each col As ColumnHeader In list.Columns
                strLine = strLine & col.Text & vbTab
            Next
            txt.AppendLine(strLine)
            For Each itm As ListViewItem In list.Items
                strLine = ""
                For Each sub1 As ListViewItem.ListViewSubItem In itm.SubItems
                    strLine = strLine & sub1.Text & vbTab
                Next
                txt.AppendLine(strLine)
            Next
            Clipboard.SetText(txt.ToString)
        End If
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged

        ' Today is the fallback value when the page's Tag matches no case.
        tssBreakdown.Text = ""

        SelectedTab = Tabs.Today

        Dim page As TabPage = TabControl1.SelectedTab

        ' Layout is suspended while ListCommon may be reparented and refilled, then resumed, so
        ' the page lays out once.
        page.SuspendLayout()

        Select Case page.Tag.ToString.ToLower
            Case "today"
                SelectedTab = Tabs.Today
                ' A single ListView instance is moved into whichever page is selected. Only cases
                ' that set Parent show ListCommon, and the other tabs use their own controls.
                ListCommon.Parent = TabControl1.SelectedTab
            Case "summary"
                SelectedTab = Tabs.Summary
            Case "yesterday"
                SelectedTab = Tabs.Yesterday
                ListCommon.Parent = TabControl1.SelectedTab
            Case "2daysago"
                SelectedTab = Tabs.TwoDaysAgo
                ListCommon.Parent = TabControl1.SelectedTab
            Case "3daysago"
                SelectedTab = Tabs.ThreeDaysAgo
                ListCommon.Parent = TabControl1.SelectedTab
            Case "4daysago"
                SelectedTab = Tabs.FourDaysAgo
                ListCommon.Parent = TabControl1.SelectedTab
            Case "5daysago"
                SelectedTab = Tabs.FiveDaysAgo
                ListCommon.Parent = TabControl1.SelectedTab
            Case "6daysago"
                SelectedTab = Tabs.SixDaysAgo
                ListCommon.Parent = TabControl1.SelectedTab
            Case "thismonth"
                SelectedTab = Tabs.ThisMonth
                ListCommon.Parent = TabControl1.SelectedTab
            Case "last7days"
                SelectedTab = Tabs.Last7Days
                ListCommon.Parent = TabControl1.SelectedTab
            Case "30days"
                SelectedTab = Tabs.ThirtyDays
                ListCommon.Parent = TabControl1.SelectedTab
            Case "90days"
                SelectedTab = Tabs.NinetyDays
                ListCommon.Parent = TabControl1.SelectedTab
            Case "lastmonth"
                SelectedTab = Tabs.PrevMonth
                ListCommon.Parent = TabControl1.SelectedTab
            Case "alldata"
                SelectedTab = Tabs.AllData
            Case "sellthrough"
                SelectedTab = Tabs.SellThrough
            Case "dailyavg"
                SelectedTab = Tabs.DailyAvg
            Case "kenpmoves"
                SelectedTab = Tabs.KENPMoves
            Case "permonth"
                SelectedTab = Tabs.PerMonth
            Case "30dayavg"
                SelectedTab = Tabs.AvgUnits
                ListCommon.Parent = TabControl1.SelectedTab
            Case "customrange"
                SelectedTab = Tabs.CustomRange
                ListCommon.Parent = TabControl1.SelectedTab
            Case "adspend"
                SelectedTab = Tabs.AdSpend

        End Select

        Call Redisplay()

        page.ResumeLayout()

    End Sub

    Private Sub frmMain_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Control Then
            ' ControlHeld is set when Ctrl is down, and it is cleared on any key release. The
            ' checkbox handler reads it.
            ControlHeld = True
        End If
    End Sub

    Private Sub frmMain_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        ControlHeld = False
    End Sub


    Private Sub ToolStripLabel3_Click(sender As Object, e As EventArgs) Handles ToolStripLabel3.Click

    End Sub

    Private Sub tssClear_Click(sender As Object, e As EventArgs) Handles tssClear.Click

        Try

            ' Clearing the book and market text removes both filters. The forced scan then redraws
            ' without them.
            tssRestrictBooks.Text = ""
            cmbMarket.Text = ""

            cmdScan.PerformClick()

        Catch ex As Exception

            modGlobals.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)

        End Try

    End Sub


    Private Sub ListDailyAverage_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListDailyAverage.SelectedIndexChanged

    End Sub
End Class

' Fills the main form's ListView tabs with sales, page-read and ad-spend figures. Refill picks a
' fill routine for the selected tab and first sets the isDailyList, isDailyAvgList and
' isSummaryList flags, which FillListWithCollection and AddToList read to decide grouping,
' ad-spend lookup and trailing columns. FillListWithCollection groups books by series through
' GetGroup, sums per-group and grand totals into extra clsBook rows, and adds every row through
' AddToList. Every fill then sorts through the shared ListSort comparer, which the column-click
' handler later flips, and recolours rows with SetAlternatingRows.
Imports System.Reflection
Imports LibLorbeto.SJFile
Imports LibLorbeto
Imports LibSalesScanner
Imports LibLorbetoWin
Imports LibLorbetoWin.Globals
Imports System.Collections.Generic
Imports LibLorbetoWin.clsLog
Imports System.Linq

Partial Public Class frmMain
    Inherits Form

#Region "For ListView sorting of children"
#End Region

#Region "Lists"
#End Region

#Region "Lists setup"

    ''' <summary>
    ''' Merges the 7-, 30- and 90-day KENP averages into one row per ASIN: columns 3, 4 and 5 hold
    ''' the three averages and are filled by three passes over separate result sets.
    ''' </summary>
    Private Sub FillKENPMoves()
        Dim KENPMoves30Day = cRestrict.ThirtyDayAvg(GetStoreFilter)
        Dim KENPMoves7Day = cRestrict.SevenDayAvg(GetStoreFilter)
        Dim KENPMoves90Day = cRestrict.NinetyDayAvg(GetStoreFilter)
        Dim ASIN, Series As String
        Dim TitleItem As ListViewItem

        ListKENPMoves.Items.Clear()

        For Each m In KENPMoves7Day
            If m.SevenDayKENPAvg > 0 Then
                ASIN = m.UniversalAsin
                If ListKENPMoves.Items.ContainsKey(ASIN) Then
                    TitleItem = ListKENPMoves.Items.Item(ASIN)
                Else
                    ' The ASIN is also the item key, so ContainsKey finds the row when a later
                    ' pass reaches the same title.
                    TitleItem = ListKENPMoves.Items.Add(ASIN, ASIN, "")
                    Series = m.SeriesNameAndNum()
                    TitleItem.SubItems.Add(Series)
                    TitleItem.SubItems.Add(m.Title)
                    ' Six blank sub-items reserve columns 3 to 8, so the Item(3), Item(4) and
                    ' Item(5) writes below never run past the end, whichever pass creates the row.
                    TitleItem.SubItems.Add("")
                    TitleItem.SubItems.Add("")
                    TitleItem.SubItems.Add("")
                    TitleItem.SubItems.Add("")
                    TitleItem.SubItems.Add("")
                    TitleItem.SubItems.Add("")
                    TitleItem.Group = GetGroup(ListKENPMoves, m)
                End If
                ' Only averages above zero are written, so a title missing from a period keeps a
                ' blank cell there.
                TitleItem.SubItems.Item(3).Text = m.SevenDayKENPAvg.ToString
            End If
        Next

        For Each m In KENPMoves30Day
            If m.ThirtyDayKENPAvg > 0 Then
                ASIN = m.UniversalAsin
                If ListKENPMoves.Items.ContainsKey(ASIN) Then
                    TitleItem = ListKENPMoves.Items.Item(ASIN)
                Else
                    TitleItem = ListKENPMoves.Items.Add(ASIN, ASIN, "")
                    Series = m.SeriesNameAndNum()
                    TitleItem.SubItems.Add(Series)
                    TitleItem.SubItems.Add(m.Title)
                    TitleItem.SubItems.Add("")
                    TitleItem.SubItems.Add("")
                    TitleItem.SubItems.Add("")
                    TitleItem.SubItems.Add("")
                    TitleItem.SubItems.Add("")
                    TitleItem.SubItems.Add("")
                    TitleItem.Group = GetGroup(ListKENPMoves, m)
                End If
                TitleItem.SubItems.Item(4).Text = m.ThirtyDayKENPAvg.ToString
            End If
        Next

        For Each m In KENPMoves90Day
            If m.NinetyDayKENPAvg > 0 Then
                ASIN = m.UniversalAsin
                If ListKENPMoves.Items.ContainsKey(ASIN) Then
                    TitleItem = ListKENPMoves.Items.Item(ASIN)
                Else
                    TitleItem = ListKENPMoves.Items.Add(ASIN, ASIN, "")
                    Series = m.SeriesNameAndNum()
                    TitleItem.SubItems.Add(Series)
                    TitleItem.SubItems.Add(m.Title)
                    TitleItem.SubItems.Add("")
                    TitleItem.SubItems.Add("")
                    TitleItem.SubItems.Add("")
                    TitleItem.SubItems.Add("")
                    TitleItem.SubItems.Add("")
                    TitleItem.SubItems.Add("")
                    TitleItem.Group = GetGroup(ListKENPMoves, m)
                End If
                TitleItem.SubItems.Item(5).Text = m.NinetyDayKENPAvg.ToString
            End If
        Next

        'Raise a flag on where increases are <0
        Try

            ' Per-cell colours only show once UseItemStyleForSubItems is off. Blank cells count as
            ' 0 through ToDbl, so a 7-day value of 12 against a blank 30-day cell turns green,
            ' while 7-day 10 against 30-day 15 turns red.
            For Each itemY As ListViewItem In ListKENPMoves.Items
                itemY.UseItemStyleForSubItems = False
                For i As Integer = 3 To 5
                    ' Cells 3 to 5 are cleared before comparing when they read "0".
                    If itemY.SubItems.Item(i).Text = "0" Then
                        itemY.SubItems.Item(i).Text = ""
                    End If
                Next
                If ToDbl(itemY.SubItems.Item(4).Text) >= ToDbl(itemY.SubItems.Item(5).Text) Then
                    itemY.SubItems.Item(4).ForeColor = Color.Green
                Else
                    itemY.SubItems.Item(4).ForeColor = Color.Red
                End If
                If ToDbl(itemY.SubItems.Item(3).Text) >= ToDbl(itemY.SubItems.Item(4).Text) Then
                    itemY.SubItems.Item(3).ForeColor = Color.Green
                Else
                    itemY.SubItems.Item(3).ForeColor = Color.Red
                End If
            Next
        Catch ex As Exception
        End Try

        ' ListSort is shared by all lists, so it is reset to column 0 ascending before being
        ' attached here.
        ListSort.SortColumn = 0
        ListSort.Order = SortOrder.Ascending
        ListKENPMoves.ListViewItemSorter = ListSort
        ListKENPMoves.Sort()
        SetAlternatingRows(ListKENPMoves)

    End Sub

    ''' <summary>
    ''' Parses a cell for numeric comparison: empty text, Nothing (the NullReferenceException is
    ''' caught) or any text CDbl rejects all give 0.
    ''' </summary>
    Private Function ToDbl(strText As String) As Double
        Try
            If strText.Length = 0 Then Return 0
            Return CDbl(strText)
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Builds one row per month; the "yyyy-MM" key sorts correctly as plain text, so the ascending
    ''' column 0 sort is also chronological.
    ''' </summary>
    Private Sub FillPerMonth()
        Dim colPerMonth As clsCollection(Of clsPerMonth) = cRestrict.PerMonth(GetStoreFilter)
        Dim lvItem As ListViewItem
        Dim dTotMonth, dTotDay As Double
        Dim iDays As Integer

        ListPerMonth.Items.Clear()

        For Each m As clsPerMonth In colPerMonth
            lvItem = ListPerMonth.Items.Add(Format(m.dDate, "yyyy-MM"))
            ' The month total is sales royalty plus KENP royalty and drives both averages.
            dTotMonth = m.dKENPRoyalty + m.dRoyalty
            If m.dDate.Year = Now.Year And m.dDate.Month = Now.Month Then
                ' For the current month only finished days count: on the 11th, $200 so far gives
                ' 200 / 10 = $20 a day.
                iDays = Now.Day - 1
                ' On the 1st no day has finished, so iDays is 0 and the averages show $0.
                If iDays >= 1 Then
                    dTotDay = dTotMonth / iDays
                Else
                    dTotDay = 0
                End If
            Else
                ' Past months divide by their full length: $310 in a 31-day month gives $10 a day
                ' and $70 a week.
                dTotDay = dTotMonth / Date.DaysInMonth(m.dDate.Year, m.dDate.Month)
            End If
            'USD
            If m.iUnits > 0 Then
                ' Zero counts and amounts show as blank cells rather than 0.
                lvItem.SubItems.Add(CStr(m.iUnits))
            Else
                lvItem.SubItems.Add("")
            End If
            If m.iFreebies > 0 Then
                lvItem.SubItems.Add(CStr(m.iFreebies))
            Else
                lvItem.SubItems.Add("")
            End If
            If m.dRoyalty > 0 Then
                lvItem.SubItems.Add(Format(m.dRoyalty, "$0"))
            Else
                lvItem.SubItems.Add("")
            End If
            If m.iKENP > 0 Then
                lvItem.SubItems.Add(CStr(m.iKENP))
            Else
                lvItem.SubItems.Add("")
            End If
            If m.dKENPRoyalty > 0 Then
                lvItem.SubItems.Add(Format(m.dKENPRoyalty, "$0"))
            Else
                lvItem.SubItems.Add("")
            End If
            If dTotMonth > 0 Then
                lvItem.SubItems.Add(Format(dTotMonth, "$0"))
            Else
                lvItem.SubItems.Add("")
            End If
            ' The last two columns are always filled, even with $0. Math.Round defaults to
            ' rounding halves to even, so 2.5 shows as $2.
            lvItem.SubItems.Add("$" & CStr((Math.Round(dTotDay, 0))))
            lvItem.SubItems.Add("$" & CStr((Math.Round(dTotDay * 7, 0))))
        Next

        ListSort.SortColumn = 0
        ListSort.Order = SortOrder.Ascending
        ListPerMonth.ListViewItemSorter = ListSort
        ListPerMonth.Sort()
        SetAlternatingRows(ListPerMonth)

    End Sub

    ''' <summary>
    ''' Sets SummaryStartDate and SummaryEndDate before filling, because FillListWithCollection uses
    ''' them for the summary ad-spend lookup of each ASIN.
    ''' </summary>
    Private Sub FillMonth()
        SummaryEndDate = Now.Date
        SummaryStartDate = New Date(Now.Year, Now.Month, 1)
        colASINs = cRestrict.Month(Now.Date, GetStoreFilter)
        FillListWithCollection(ListCommon, colASINs)
    End Sub

    ''' <summary>
    ''' Leaves SummaryStartDate and SummaryEndDate as they were.
    ''' </summary>
    Private Sub FillPrevMonth()
        colASINs = cRestrict.PrevMonth(Now.Date, GetStoreFilter)
        FillListWithCollection(ListCommon, colASINs)
    End Sub

    ''' <summary>
    ''' Fills the all-time list, then appends each row's first-sale date and a weekly sales rate
    ''' when its Tag (the ASIN that AddToList stored) is found in cBooks.colOldest.
    ''' </summary>
    Private Sub FillAllTime()
        colASINs = cRestrict.AllTime(GetStoreFilter)
        FillListWithCollection(ListAll, colASINs)

        Try
            Dim dtFirstSale As Date
            Dim tsSinceFirstSale As TimeSpan
            For Each itemX As ListViewItem In ListAll.Items
                ' Group and grand total rows carry a group name or TOTAL_TITLE as Tag and get no
                ' date unless that key happens to be present.
                If cBooks.colOldest.Contains(itemX.Tag.ToString) Then
                    dtFirstSale = cBooks.colOldest(itemX.Tag.ToString)
                    itemX.SubItems.Add(CStr(dtFirstSale))
                    'Add /7wk sales rate
                    tsSinceFirstSale = Now.Date - dtFirstSale
                    ' A first sale today gives zero days and is skipped, avoiding a division by
                    ' zero.
                    If tsSinceFirstSale.Days >= 1 Then
                        ' Sub-item 4, the royalty, per day since the first sale, times 7: $700 over
                        ' 70 days gives 70 a week.
                        Dim sngAvgWeekly As Single = CSng(ToDbl(Replace(itemX.SubItems(4).Text, "$", "")) / tsSinceFirstSale.Days) * 7
                        ' Rates of 1 or less add no cell, so the column stays short for slow
                        ' sellers.
                        If sngAvgWeekly > 1 Then
                            itemX.SubItems.Add(CStr(Math.Round(sngAvgWeekly, 2)))
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            'fail silent
        End Try

    End Sub

    ''' <summary>
    ''' Reads the date range from its arguments; the summary dates are not touched, and Refill sets
    ''' no flag for this tab, so no ad spend is looked up.
    ''' </summary>
    Private Sub FillCustom(FromDate As Date, ToDate As Date)
        colASINs = cRestrict.Custom(GetStoreFilter, FromDate, ToDate)
        FillListWithCollection(ListCommon, colASINs)
    End Sub

    ''' <summary>
    ''' Refill sets isDailyAvgList first, so these rows are ungrouped and each gets that day's total
    ''' ad spend.
    ''' </summary>
    Private Sub FillDailyAverage()
        colASINs = cRestrict.DailySum(GetStoreFilter)
        FillListWithCollection(ListDailyAverage, colASINs)
    End Sub

    ''' <summary>
    ''' Every listed ListView shares ListSort, so clicking a column index that another list sorted
    ''' last reverses the direction instead of starting ascending. Sort only uses ListSort because
    ''' the fill routines attached it as ListViewItemSorter.
    ''' </summary>
    Private Sub ListBooks_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListAvgUnits.ColumnClick, ListKENPMoves.ColumnClick, ListCommon.ColumnClick, ListDailyAverage.ColumnClick
        Dim lstCurrent As ListView
        lstCurrent = CType(sender, ListView)

        'Determine if clicked column is already the column that is being sorted.
        If (e.Column = ListSort.SortColumn) Then
            'Reverse the current sort direction for this column.
            If (ListSort.Order = SortOrder.Ascending) Then
                ListSort.Order = SortOrder.Descending
            Else
                ListSort.Order = SortOrder.Ascending
            End If
        Else
            'Set the column number that is to be sorted; default to ascending.
            ListSort.SortColumn = e.Column
            ListSort.Order = SortOrder.Ascending
        End If

        'Perform the sort with these new sort options.
        lstCurrent.Sort()

    End Sub

    ''' <summary>
    ''' Resets all three list-mode flags before every fill, because AddToList and
    ''' FillListWithCollection read them while rows are built; a tab sets at most one flag, and only
    ''' before calling its fill routine.
    ''' </summary>
    Private Sub Refill()
        Dim Collection As clsCollection(Of clsBook)

        'Updated every tab refresh
        isDailyList = False
        isDailyAvgList = False
        isSummaryList = False
        tssAdSpend.Text = ""
        tssBreakdown.Text = ""

        Select Case SelectedTab
            Case Tabs.AllData
                FillAllTime()
                CurrentList = ListAll
            Case Tabs.AvgUnits
                FillUnitMoves()
                CurrentList = ListAvgUnits
            Case Tabs.KENPMoves
                FillKENPMoves()
                CurrentList = ListKENPMoves
            Case Tabs.CustomRange
                ' Both combo texts are turned into dates by GetDateFromYYYYMMString, the first
                ' call passing True and the second False.
                FillCustom(GetDateFromYYYYMMString(cmbFromMonth.Text, True), GetDateFromYYYYMMString(cmbToMonth.Text, False))
                CurrentList = ListCommon
            Case Tabs.DailyAvg
                isDailyAvgList = True
                FillDailyAverage()
                CurrentList = ListDailyAverage
                ' The charts are drawn only after the list is filled because they are passed
                ' CurrentList.
                cChart.DrawDailyAvgCharts(CurrentList, pbDailyAvgRoyalty, pbDailyAvgKENP)
            Case Tabs.SixDaysAgo
                isDailyList = True
                Fill6Days()
                CurrentList = ListCommon
            Case Tabs.FiveDaysAgo
                isDailyList = True
                Fill5Days()
                CurrentList = ListCommon
            Case Tabs.FourDaysAgo
                isDailyList = True
                Fill4Days()
                CurrentList = ListCommon
            Case Tabs.ThreeDaysAgo
                isDailyList = True
                Fill3Days()
                CurrentList = ListCommon
            Case Tabs.TwoDaysAgo
                isDailyList = True
                Fill2Days()
                CurrentList = ListCommon
            Case Tabs.Yesterday
                isDailyList = True
                FillYesterday()
                CurrentList = ListCommon
            Case Tabs.Today
                isDailyList = True
                FillToday()
                CurrentList = ListCommon
            Case Tabs.Last7Days
                isSummaryList = True
                FillAll7Days()
                CurrentList = ListCommon
            Case Tabs.NinetyDays
                Fill90Days()
                CurrentList = ListCommon
            Case Tabs.PerMonth
                FillPerMonth()
                CurrentList = ListPerMonth
                cChart.DrawMonthlyAvgCharts(CurrentList, pbMonthlyAvgRoyalty, pbMonthlyAvgKENP)
            Case Tabs.SellThrough
                LoadSeries()
                LoadSellThrough()
                LoadBoxSets()
                CurrentList = ListCommon
                ' The sell-through list is filled only after the series, sell-through and box-set
                ' data have been loaded.
                Collection = cBooks.GetReadthrough(KENPRate, GetStoreFilter)
                FillSellThrough(Collection)
            Case Tabs.PrevMonth
                FillPrevMonth()
                CurrentList = ListCommon
            Case Tabs.ThirtyDays
                isSummaryList = True
                Fill30Days()
                CurrentList = ListCommon
            Case Tabs.ThisMonth
                isSummaryList = True
                FillMonth()
                CurrentList = ListCommon
            ' The Summary tab runs no fill and leaves CurrentList unchanged.
            Case Tabs.Summary
        End Select

    End Sub

    ''' <summary>
    ''' Shows fixed help text for the paste tab.
    ''' </summary>
    Private Sub CurrentToolStripMenuItem_Click(sender As Object, e As EventArgs)
        MsgBox("To use this tab, visit your KDP sales page and select all text. Then copy/paste it into the text box. Total sales will show bottom-right. You can also append data from different Amazon stores (US/UK/etc) to get the overall total.")
    End Sub

    Private Sub ViewingTheEbookToolStripMenuItem_Click(sender As Object, e As EventArgs)
        MsgBox("You can double-click an ebook in the list (KDP only) To open the store page. Disclaimer: I've attached my affiliate code to the link. Any funds raised are often used to buy ebooks and programming manuals.")
    End Sub

    ''' <summary>
    ''' When the ASIN table file is absent, it is created holding only two '#' header lines that
    ''' describe the comma-separated format, then opened with cFile.RunFile.
    ''' </summary>
    Private Sub EditASINTableToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditASINTableToolStripMenuItem.Click
        If cFile.FileExists(ASIN_TABLE_FILE) = False Then
            cFile.WriteTextFile(ASIN_TABLE_FILE, "# The format is Amazon ASIN, Other Store ID" & vbCrLf & "# (with a comma between each one and a return at the end of each line)", False)
        End If
        cFile.RunFile(ASIN_TABLE_FILE)
    End Sub
#End Region

#Region "ListView fills"

    ''' <summary>
    ''' Shortcut that adds a row in normal weight.
    ''' </summary>
    Private Function AddToList(ByRef List As ListView, ByRef b As clsBook) As ListViewItem
        Return AddToList(List, b, False)
    End Function

    ''' <summary>
    ''' Adds one row and returns it. Columns: 0 ASIN ("All" when empty), 1 title, 2 units, 3 free
    ''' units, 4 gross, 5 page reads, 6 KENP royalty, 7 read-throughs (not on "Day" lists), then
    ''' optional 7-day averages, SoldAt, and in daily, daily-average and summary modes the ad spend
    ''' and net as the last two columns.
    ''' </summary>
    Private Function AddToList(ByRef List As ListView, b As clsBook, Bold As Boolean) As ListViewItem
        Dim itemX As New ListViewItem
        Dim dblGross As Double
        Dim pc As Integer

        'In case it was updated
        KENPRate = cSettings.sGet("KENPUSD", 0.0045)

        dblGross = 0
        pc = 0
        Try
            If b.ASIN = "" Then
                itemX = List.Items.Add("All")
            Else
                itemX = List.Items.Add(b.ASIN)
            End If
            itemX.SubItems.Add(b.Title)
            If b.TotalUnitsSold > 0 Then
                itemX.SubItems.Add(b.TotalUnitsSold.ToString)
            Else
                itemX.SubItems.Add("")
            End If
            If b.TotalFreeUnits > 0 Then
                itemX.SubItems.Add(b.TotalFreeUnits.ToString)
            Else
                itemX.SubItems.Add("")
            End If
            ' Gross combines sales and KENP royalty; zero or less shows "-", which later readers
            ' treat as 0 through ToDbl.
            dblGross = b.TotalRoyaltyUSD + b.TotalKENPRoyalty
            If dblGross <= 0 Then
                itemX.SubItems.Add("-")
            Else
                itemX.SubItems.Add(Format(dblGross, "$0.00"))
            End If
            ' Lists whose second column header is "Day" always get the page-read columns, even
            ' when there are none, and never get the read-through column.
            If b.TotalPagereads > 0 Or List.Columns(1).Text = "Day" Then
                itemX.SubItems.Add(b.TotalPagereads.ToString)
                If b.TotalKENPRoyalty > 0 Then
                    itemX.SubItems.Add(Format(b.TotalKENPRoyalty, "$0.00"))
                Else
                    itemX.SubItems.Add("-")
                End If
                If List.Columns(1).Text <> "Day" Then
                    pc = cRestrict.GetKENPC(b.ASIN)
                    If pc > 0 Then
                        ' Read-throughs are page reads divided by the page count from
                        ' cRestrict.GetKENPC: 3000 reads over 300 pages gives 10.0.
                        itemX.SubItems.Add(Math.Round(b.TotalPagereads / pc, 1).ToString)
                    Else
                        itemX.SubItems.Add("-")
                    End If
                End If
            Else
                itemX.SubItems.Add("")
                itemX.SubItems.Add("-")
                If List.Columns(1).Text <> "Day" Then
                    itemX.SubItems.Add("-")
                End If
            End If
            ' Both 7-day cells are added only when the 7-day average is above zero, so later cells
            ' shift left by two otherwise.
            If b.SevenDayAvg > 0 Then
                itemX.SubItems.Add(Format(b.SevenDayAvg, "$0"))
                itemX.SubItems.Add(b.SevenDayKENPAvg.ToString)
            End If
            itemX.Tag = b.ASIN
            If Bold Then
                itemX.Font = New Font(itemX.Font, FontStyle.Bold)
            End If
        Catch ex As Exception
            ' Errors here are logged and the partly built row is still returned.
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try

        Try
            If isDailyAvgList = False Then
                ' Any failure while adding SoldAt is ignored.
                itemX.SubItems.Add(b.SoldAt)
            End If
        Catch ex As Exception
        End Try

        Try
            If isDailyAvgList = True Or isDailyList = True Or isSummaryList = True Then
                ' Padding to two short of the column count puts ad spend and net in the last two
                ' columns: with 10 columns and 6 cells, two blanks come first, then spend at index
                ' 8 and net at index 9.
                Do While itemX.SubItems.Count < (List.Columns.Count - 2)
                    itemX.SubItems.Add("")
                Loop

                If b.AdSpendUSD > 0 Then
                    itemX.SubItems.Add("$" & Math.Round(b.AdSpendUSD, 1))
                Else
                    itemX.SubItems.Add("")
                End If
                ' Net is royalty plus KENP royalty minus ad spend: 10 + 5 - 3 shows "$12"; a net
                ' of exactly zero shows blank, while a loss shows with its minus sign.
                If b.TotalRoyaltyUSD + b.TotalKENPRoyalty - b.AdSpendUSD <> 0 Then
                    itemX.SubItems.Add("$" & Math.Round(b.TotalRoyaltyUSD + b.TotalKENPRoyalty - b.AdSpendUSD, 1))
                Else
                    itemX.SubItems.Add("")
                End If
            End If


        Catch ex As Exception
            ' Rethrows unchanged, so any failure here reaches the fill routine.
            Throw
        End Try

        Return itemX
    End Function

    ''' <summary>
    ''' Rebuilds a list from books, adding per-series subtotal rows and one grand total row, all
    ''' bold, unless the daily-average flag turns grouping off.
    ''' </summary>
    Private Sub FillListWithCollection(List As ListView, listBooks As List(Of clsBook))
        Dim colGroupTotals As clsCollection(Of clsBook) = New clsCollection(Of clsBook)
        Dim listItem As ListViewItem
        Dim group As ListViewGroup
        Dim Grand As clsBook = New clsBook
        Dim bg As clsBook = New clsBook 'Series group subtotal
        Dim SpendKey As String
        Dim strStore As String = ""

        ' Updates are suspended so the many row additions repaint once, at EndUpdate.
        List.SuspendLayout()
        List.BeginUpdate()
        List.BringToFront()

        ' The sorter is detached before clearing so rows are sorted once, at the end.
        List.ListViewItemSorter = Nothing
        List.Items.Clear()
        List.Groups.Clear()

        ' The grand total row shows TOTAL_TITLE in column 0.
        Grand.ASIN = TOTAL_TITLE

        For Each b As clsBook In listBooks
            If isDailyAvgList = False Then
                ' group is only assigned when grouping is on, and it is only used under the same
                ' condition further down.
                group = GetGroup(List, b)
                If colGroupTotals.Contains(group.Name) Then
                    bg = colGroupTotals(group.Name)
                Else
                    bg = New clsBook
                    ' A group's subtotal row is created at its first member and reused for the
                    ' rest, keyed by the group name, which also becomes its column 0 text.
                    colGroupTotals.Add(bg, group.Name, Nothing, Nothing)
                    bg.ASIN = group.Name
                    bg.GroupName = group.Name
                End If
                bg.AddSalesDataFrom(b)
            End If
            Grand.AddSalesDataFrom(b)

            'pick up updated ad spends
            If GetStoreFilter.UseMarketFilter Then
                ' strStore stays empty unless a market filter is active, and is passed to every
                ' ad-spend lookup.
                strStore = GetStoreFilter.MarketFilter
            End If


            If isDailyList Then
                ' Daily lists look up one ASIN's spend on ListDate; daily averages take the total
                ' spend on each row's SaleDate; summary lists sum an ASIN's spend between
                ' SummaryStartDate and SummaryEndDate. Each book's spend is added to the grand
                ' total and its group subtotal.
                SpendKey = cAds.MakeSpendKeyASINDATE(b.ASIN, Format(ListDate, "yyyy-MM-dd"))
                b.AdSpendUSD = cAds.SpendOnDayForASIN(strStore, SpendKey)
                Grand.AdSpendUSD += b.AdSpendUSD
                If isDailyAvgList = False Then
                    bg.AdSpendUSD += b.AdSpendUSD
                End If
            ElseIf isDailyAvgList Then
                SpendKey = cAds.MakeSpendKeyDATE(b.SaleDate)
                b.AdSpendUSD = cAds.SpendOnDayTOTAL(strStore, SpendKey)
                Grand.AdSpendUSD += b.AdSpendUSD
                If isDailyAvgList = False Then
                    bg.AdSpendUSD += b.AdSpendUSD
                End If
            ElseIf isSummaryList Then
                b.AdSpendUSD = cAds.SpendForASINTOTAL(strStore, b.ASIN, SummaryStartDate, SummaryEndDate)
                Grand.AdSpendUSD += b.AdSpendUSD
                If isDailyAvgList = False Then
                    bg.AdSpendUSD += b.AdSpendUSD
                End If
            End If

            ' AddToList sees the spend just stored on b, so the spend and net cells reflect this
            ' lookup.
            listItem = AddToList(List, b)
            If isDailyAvgList = False Then
                listItem.Group = group
            End If
        Next

        ' Subtotals are added after all books and placed in the group named by their GroupName.
        For Each t As clsBook In colGroupTotals
            listItem = AddToList(List, t, True)
            If isDailyAvgList = False Then
                listItem.Group = List.Groups(t.GroupName)
            End If
        Next

        ' The grand total goes into its own TOTAL_TITLE group via TotalsGroup.
        listItem = AddToList(List, Grand, True)
        If isDailyAvgList = False Then
            listItem.Group = TotalsGroup(List)
        End If

        'Default order by Order first titles read first.
        ListSort.SortColumn = 0
        ListSort.Order = SortOrder.Ascending

        List.ListViewItemSorter = ListSort
        List.Sort()
        List.EndUpdate()
        List.ResumeLayout()

        'ADD COLOURING
        SetAlternatingRows(List)
    End Sub
#End Region

#Region "Helpers"
    ''' <summary>
    ''' Returns the ListView group for a book, creating it on first use: untitled books (such as
    ''' totals) go to TOTAL_TITLE, books with no series to "Not in series", others to their series
    ''' name.
    ''' </summary>
    Private Function GetGroup(List As ListView, B As clsBook) As ListViewGroup
        Dim s As String

        s = B.SeriesName
        If B.Title.Length = 0 Then
            s = TOTAL_TITLE
        ElseIf s = "" Then
            s = "Not in series"
        End If
        ' The string indexer gives Nothing for an unknown name, which is what triggers creation.
        If List.Groups(s) Is Nothing Then
            Return List.Groups.Add(s, s)
        Else
            Return List.Groups(s)
        End If
    End Function

    ''' <summary>
    ''' Same get-or-create pattern for the TOTAL_TITLE group alone.
    ''' </summary>
    Private Function TotalsGroup(List As ListView) As ListViewGroup
        Dim g As ListViewGroup
        g = List.Groups(TOTAL_TITLE)
        If g Is Nothing Then
            Return List.Groups.Add(TOTAL_TITLE, TOTAL_TITLE)
        Else
            Return g
        End If
    End Function

    ''' <summary>
    ''' Each tick of TimerScan calls ScanDaily, always with False.
    ''' </summary>
    Private Sub TimerScan_Tick(sender As Object, e As EventArgs) Handles TimerScan.Tick
        ScanDaily(False)
    End Sub
#End Region

End Class

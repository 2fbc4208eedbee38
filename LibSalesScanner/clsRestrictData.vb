' Builds per-book sales summaries for chosen date ranges and filters from cBooks.colBooks or
' cBooks.CombinedBooks. Every range method follows the same path: PassesFilters checks each row,
' TranslateToAsin maps its code, and rows that map to the same ASIN are merged by AddSecondToFirst
' into one new clsBook. When the filter sets GroupSeries, those merged books are then folded again
' by series. ReloadASINtable must fill the code table before summing, or codes pass through
' unchanged apart from trimming.
Imports LibLorbeto.Globals
Imports LibLorbeto
Imports LibLorbeto.Compat


Public Class clsRestrictData
    ''' <summary>
    ''' Maps a sales code, used as the key, to an ASIN; ReloadASINtable fills it and TranslateToAsin
    ''' reads it.
    ''' </summary>
    Public colASINTable As New clsCollection(Of String)
    ''' <summary>
    ''' An integer per ASIN; ReloadKENPCtable fills it and GetKENPC reads it.
    ''' </summary>
    Public colKENPCTable As New clsCollection(Of Integer)

    Private Sub Clear()

    End Sub

    ''' <summary>
    ''' SalesDate is compared with the midnight-truncated sale date, so it must carry no time part
    ''' to match any row.
    ''' </summary>
    Public Function OnDay(SalesDate As Date, cFilters As clsStoreFilter) As List(Of clsBook)
        Dim colRestricted As New clsCollection(Of clsBook)
        Dim cb As clsBook
        Dim strASIN As String
        For Each B As clsBook In cBooks.colBooks
            If Me.PassesFilters(B, cFilters) = True Then
                If (B.SaleDate.Date = SalesDate) Then
                    strASIN = TranslateToAsin(B.ASIN)
                    ' Keyed by translated ASIN, so rows whose codes map to the same ASIN in
                    ' colASINTable merge into one total.
                    If colRestricted.Contains(strASIN) Then
                        cb = colRestricted.Item(strASIN)
                    Else
                        cb = New clsBook
                        cb.ASIN = strASIN
                        cb.Title = B.Title
                        colRestricted.Add(cb, strASIN)
                    End If
                    Me.AddSecondToFirst(cb, B)
                    ' The day's total, not the shared record B, is trimmed to the chosen market,
                    ' so only that market's figures are kept and B keeps every store.
                    If cFilters.UseMarketFilter = True Then
                        cb.RemoveCodesExcept(cFilters.MarketFilter)
                    End If
                End If
            End If
        Next
        If cFilters.GroupSeries = True Then
            Return GroupSeries(colRestricted)
        Else
            Return ColToList(colRestricted)
        End If


    End Function

    ''' <summary>
    ''' Folds per-ASIN totals into one row per series. A series row uses the series name as its ASIN
    ''' and the name plus " Series" as its title, so two books of series X become one row titled "X
    ''' Series". Books with an empty SeriesName are kept as they are, keyed by their ASIN.
    ''' </summary>
    Public Function GroupSeries(L As clsCollection(Of clsBook)) As List(Of clsBook)
        Dim cBooks As New clsCollection(Of clsBook)
        Dim tB As clsBook
        For Each B As clsBook In L
            'Major WTF. 4/10/17. If B does not get added to something, it goes away. Not even showing up in the menu. PITA to track it down.
            If B.SeriesName.Length = 0 Then
                cBooks.Add(B, B.ASIN)
                ' The ASIN changes after the book is keyed, so the collection key still holds the
                ' original ASIN.
                B.ASIN = "N/A"
            Else
                If Not cBooks.Contains(B.SeriesName) Then
                    tB = New clsBook
                    cBooks.Add(tB, B.SeriesName)
                Else
                    tB = cBooks.Item(B.SeriesName)
                End If
                AddSecondToFirst(tB, B)
                tB.Title = B.SeriesName & " Series"
                tB.ASIN = B.SeriesName
            End If
        Next
        Return ColToList(cBooks)
    End Function


    ''' <summary>
    ''' Counts the seven days that end on SalesDate: SalesDate minus 6 to SalesDate, both
    ''' included.
    ''' </summary>
    Public Function SevenDays(SalesDate As Date, cFilters As clsStoreFilter) As List(Of clsBook)
        Return SumBetween(cBooks.colBooks, SalesDate.AddDays(-6), SalesDate, cFilters)
    End Function

    ''' <summary>
    ''' Sums from the 1st of SalesDate's month onward; a SalesDate on the 20th starts the range on
    ''' the 1st. SumSince has no upper bound, so rows dated after SalesDate count too.
    ''' </summary>
    Public Function Month(SalesDate As Date, cFilters As clsStoreFilter) As List(Of clsBook)
        SalesDate = New Date(SalesDate.Year, SalesDate.Month, 1)
        Return SumSince(cBooks.colBooks, SalesDate, cFilters)
    End Function

    Public Function PrevMonth(SalesDate As Date, cFilters As clsStoreFilter) As List(Of clsBook)
        ' The day before the 1st of this month is the last day of the previous month.
        Dim MonthEnd As Date = New Date(SalesDate.Year, SalesDate.Month, 1).AddDays(-1)
        Dim LastMonth As Date = SalesDate.AddMonths(-1)
        ' Rebuilding from Year and Month gives the 1st, whatever day AddMonths returned for a
        ' short month.
        LastMonth = New Date(LastMonth.Year, LastMonth.Month, 1)
        ' Reads CombinedBooks rather than colBooks, as AllTime, Custom and PerMonth also do.
        Return SumBetween(cBooks.CombinedBooks, LastMonth, MonthEnd, cFilters)
    End Function

    Public Function ThirtyDays(SalesDate As Date, cFilters As clsStoreFilter) As List(Of clsBook)
        ' The start is 30 days back and SumSince keeps everything on or after it, so SalesDate
        ' itself makes 31 days.
        Return SumSince(cBooks.colBooks, SalesDate.AddDays(-30), cFilters)
    End Function

    ''' <summary>
    ''' Unlike the other ranges, the caller passes in the source collection; NinetyDayAvg passes
    ''' CombinedBooks.
    ''' </summary>
    Public Function NinetyDays(Col As clsCollection(Of clsBook), SalesDate As Date, cFilters As clsStoreFilter) As List(Of clsBook)
        Return SumSince(Col, SalesDate.AddDays(-90), cFilters)
    End Function


    Public Function AllTime(cFilters As clsStoreFilter) As List(Of clsBook)
        ' The fixed early start works as a floor, so every row dated on or after it is counted.
        Return SumSince(cBooks.CombinedBooks, New Date(1980, 1, 1), cFilters)
    End Function

    Public Function Custom(cFilters As clsStoreFilter, FromDate As Date, ToDate As Date) As List(Of clsBook)
        Return SumBetween(cBooks.CombinedBooks, FromDate, ToDate, cFilters)
    End Function

    ''' <summary>
    ''' Totals royalty, KENP royalty, free units, units and page reads per calendar month across
    ''' CombinedBooks, keyed by the month's first day as a string. If an exception occurs, it is
    ''' logged and the months totalled so far are returned.
    ''' </summary>
    Public Function PerMonth(cFilters As clsStoreFilter) As clsCollection(Of clsPerMonth)
        Dim colPM As New clsCollection(Of clsPerMonth)
        Dim strMonth As String
        Dim cpm As clsPerMonth
        Dim col As clsCollection(Of clsBook) = cBooks.CombinedBooks
        Try
            For Each B As clsBook In col
                If Me.PassesFilters(B, cFilters) = True Then
                    strMonth = modSubs.FirstOfMonthAsString(B.SaleDate)
                    'Exclude today, as it's not yet complete.
                    If B.SaleDate <> Compat.Now.Date Then
                        If colPM.Contains(strMonth) Then
                            cpm = colPM.Item(strMonth)
                        Else
                            cpm = New clsPerMonth
                            cpm.dDate = modSubs.FirstOfMonthAsDate(B.SaleDate)
                            colPM.Add(cpm, strMonth)
                        End If
                        cpm.dRoyalty += B.TotalRoyaltyUSD
                        cpm.dKENPRoyalty += B.TotalKENPRoyalty
                        cpm.iFreebies += B.TotalFreeUnits
                        cpm.iUnits += B.TotalUnitsSold
                        cpm.iKENP += B.TotalPagereads
                    End If
                End If
            Next
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
        Return colPM
    End Function

    ''' <summary>
    ''' Merges rows dated on or after EarlyDate per translated ASIN, with no upper bound. The full
    ''' SaleDate is compared, so an EarlyDate at midnight takes in that whole day. If an exception
    ''' is logged partway through, the rows merged so far are still returned.
    ''' </summary>
    Private Function SumSince(Col As clsCollection(Of clsBook), EarlyDate As Date, cFilters As clsStoreFilter) As List(Of clsBook)
        Dim colRestricted As New clsCollection(Of clsBook)
        Dim cb As clsBook
        Try
            For Each B As clsBook In Col
                If B.SaleDate >= EarlyDate Then
                    If Me.PassesFilters(B, cFilters) = True Then
                        Dim strASIN As String = TranslateToAsin(B.ASIN)
                        If colRestricted.Contains(strASIN) Then
                            cb = colRestricted.Item(strASIN)
                        Else
                            cb = New clsBook
                            cb.ASIN = strASIN
                            cb.Title = B.Title
                            ' AddSecondToFirst then overwrites SaleDate with each merged row's
                            ' date, so the total ends with the date of the last row seen.
                            cb.SaleDate = B.SaleDate
                            colRestricted.Add(cb, strASIN)
                        End If
                        Me.AddSecondToFirst(cb, B)
                    End If
                End If
            Next
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
        If cFilters.GroupSeries = True Then
            Return GroupSeries(colRestricted)
        Else
            Return ColToList(colRestricted)
        End If

    End Function
    ''' <summary>
    ''' Works like SumSince but is bounded on both sides and compares only the date part of each
    ''' sale, so both StartDate and EndDate are whole days included.
    ''' </summary>
    Private Function SumBetween(Col As clsCollection(Of clsBook), StartDate As Date, EndDate As Date, cFilters As clsStoreFilter) As List(Of clsBook)
        Dim colRestricted As New clsCollection(Of clsBook)
        Dim cb As clsBook
        Try
            For Each B As clsBook In Col
                If Me.PassesFilters(B, cFilters) = True Then
                    If (B.SaleDate.Date >= StartDate) And (B.SaleDate.Date <= EndDate) Then
                        Dim strASIN As String = TranslateToAsin(B.ASIN)
                        If colRestricted.Contains(strASIN) Then
                            cb = colRestricted.Item(strASIN)
                        Else
                            cb = New clsBook
                            cb.ASIN = strASIN
                            cb.Title = B.Title
                            colRestricted.Add(cb, strASIN)
                        End If
                        Me.AddSecondToFirst(cb, B)
                    End If
                End If
            Next
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
        If cFilters.GroupSeries = True Then
            Return GroupSeries(colRestricted)
        Else
            Return ColToList(colRestricted)
        End If
    End Function

    ''' <summary>
    ''' Builds one row per sale day from 30 days before today onward, each summed over all books
    ''' that pass the filters. It then attaches a forward-looking average to each row.
    ''' </summary>
    Public Function DailySum(cFilters As clsStoreFilter) As List(Of clsBook)
        Dim colReturn As New List(Of clsBook)
        ' Distinct sale days, keyed yyyy-MM-dd so that rows with different times on one day count
        ' once; their order is the order in which days first appear in colBooks.
        Dim colDates As New clsCollection(Of Date)
        Dim strKey As String
        Dim dEarlyDate As Date = Compat.Now.Date.AddDays(-30)
        Dim colBooks As clsCollection(Of clsBook) = cBooks.colBooks
        For Each B As clsBook In colBooks
            If Me.PassesFilters(B, cFilters) = True Then
                If B.SaleDate >= dEarlyDate Then
                    strKey = Compat.Format(B.SaleDate, "yyyy-MM-dd")
                    If colDates.Contains(strKey) = False Then
                        colDates.Add(B.SaleDate, strKey)
                    End If
                End If
            End If
        Next
        Dim B2 As clsBook
        Dim colT As List(Of clsBook)
        For Each dDate As Date In colDates
            ' SumBetween returns one row per translated ASIN or per series; the inner loop adds
            ' these into a single day row whose ASIN holds the date and whose Title holds the
            ' weekday name.
            colT = Me.SumBetween(colBooks, dDate, dDate, cFilters)
            B2 = New clsBook
            For Each B As clsBook In colT
                B2.SaleDate = B.SaleDate
                Me.AddSecondToFirst(B2, B)
                B2.ASIN = Compat.Format(B.SaleDate, "yyyy-MM-dd")
                B2.Title = Compat.Format(B.SaleDate, "dddd")
            Next
            colReturn.Add(B2)
        Next
        ' Each row's average covers itself and the next six rows in colReturn order, summing
        ' royalty plus KENP royalty, and separately page reads. For example, seven rows with
        ' totals 5,10,5,10,5,10,5 give 50/7, about 7.14.
        Dim iAverageDays As Integer = 7
        Dim dAverage As Double = 0.0
        Dim dPageReads As Double = 0.0
        For n As Integer = 0 To colReturn.Count - 1
            dAverage = 0.0
            dPageReads = 0.0
            For x As Integer = 0 To iAverageDays - 1
                If n + x < colReturn.Count Then
                    B2 = colReturn.Item(n + x)
                    dAverage += B2.TotalRoyaltyUSD + B2.TotalKENPRoyalty
                    dPageReads += B2.TotalPagereads
                Else
                    ' Each slot that falls past the end of the list lowers the divisor instead of
                    ' adding a row.
                    iAverageDays -= 1
                End If
            Next
            ' Guards against dividing by zero once the divisor reaches 0.
            If iAverageDays > 0 Then
                dAverage /= iAverageDays
                dPageReads /= iAverageDays
            End If
            B2 = colReturn.Item(n)
            B2.SevenDayAvg = dAverage
            B2.SevenDayKENPAvg = CInt(dPageReads)
        Next
        Return colReturn
    End Function

    ''' <summary>
    ''' Divides each book's seven-day totals by 7, whatever number of days had sales: 10 units gives
    ''' about 1.43, and 100 page reads gives CInt(14.29) = 14. A zero total leaves that average as
    ''' the new merged book holds it.
    ''' </summary>
    Public Function SevenDayAvg(cFilters As clsStoreFilter) As List(Of clsBook)
        Dim L As List(Of clsBook) = Me.SevenDays(Now.Date, cFilters)
        For Each B As clsBook In L
            If B.TotalUnitsSold > 0 Then
                B.SevenDayUnitAvg = B.TotalUnitsSold / 7
            End If
            If B.TotalFreeUnits > 0 Then
                B.SevenDayFreeAvg = B.TotalFreeUnits / 7
            End If
            If B.TotalPagereads > 0 Then
                B.SevenDayKENPAvg = CInt(B.TotalPagereads / 7)
            End If
        Next
        Return L
    End Function
    ''' <summary>
    ''' Follows the SevenDayAvg pattern over ThirtyDays, with totals divided by 30.
    ''' </summary>
    Public Function ThirtyDayAvg(cFilters As clsStoreFilter) As List(Of clsBook)
        Dim L As List(Of clsBook) = Me.ThirtyDays(Now.Date, cFilters)
        For Each B As clsBook In L
            If B.TotalUnitsSold > 0 Then
                B.ThirtyDayUnitAvg = B.TotalUnitsSold / 30
            End If
            If B.TotalFreeUnits > 0 Then
                B.ThirtyDayFreeAvg = B.TotalFreeUnits / 30
            End If
            If B.TotalPagereads > 0 Then
                B.ThirtyDayKENPAvg = CInt(B.TotalPagereads / 30)
            End If
        Next
        Return L
    End Function
    ''' <summary>
    ''' Follows the same pattern over 90 days of CombinedBooks, with totals divided by 90.
    ''' </summary>
    Public Function NinetyDayAvg(cFilters As clsStoreFilter) As List(Of clsBook)
        Dim L As List(Of clsBook) = Me.NinetyDays(cBooks.CombinedBooks, Now.Date, cFilters)
        For Each B As clsBook In L
            If B.TotalUnitsSold > 0 Then
                B.NinetyDayUnitAvg = B.TotalUnitsSold / 90
            End If
            If B.TotalFreeUnits > 0 Then
                B.NinetyDayFreeAvg = B.TotalFreeUnits / 90
            End If
            If B.TotalPagereads > 0 Then
                B.NinetyDayKENPAvg = CInt(B.TotalPagereads / 90)
            End If
        Next
        Return L
    End Function


    ''' <summary>
    ''' Moves TB's date to B's, then merges B's sales into the total TB. A failure is logged rather
    ''' than thrown, so callers carry on.
    ''' </summary>
    Private Sub AddSecondToFirst(TB As clsBook, B As clsBook)
        Try
            If TB.SaleDate <> B.SaleDate Then
                TB.SaleDate = B.SaleDate
            End If
            TB.AddSalesDataFrom(B)

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub


    ''' <summary>
    ''' The lookup uses SWCode untrimmed, while the table's keys were trimmed on load, so a padded
    ''' code misses the table and comes back trimmed.
    ''' </summary>
    Public Function TranslateToAsin(SWCode As String) As String
        If colASINTable.Contains(SWCode) Then
            Return colASINTable.Item(SWCode).Trim
        Else
            Return SWCode.Trim
        End If
    End Function

    ''' <summary>
    ''' Returns 0 when the ASIN is not in the table.
    ''' </summary>
    Public Function GetKENPC(ASIN As String) As Integer
        If colKENPCTable.Contains(ASIN) Then
            Return colKENPCTable.Item(ASIN)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Reads the file as CRLF-separated lines and skips lines that start with # or lack exactly two
    ''' comma-separated fields. A line "X,Y" makes TranslateToAsin("Y") return "X". The table is
    ''' cleared before the Try, so a failed read leaves it empty or partly filled.
    ''' </summary>
    Public Sub ReloadASINtable()
        colASINTable.Clear()
        Try
            Dim strContents As String = ""
            cFile.LoadTextFile(ASIN_TABLE_FILE, strContents)
            Dim sArray() As String
            For Each strLine As String In Compat.Split(strContents, vbCrLf)
                If strLine Is Nothing Then Continue For
                If strLine.StartsWith("#") Then Continue For
                sArray = Compat.Split(strLine, ",")
                If sArray.Length = 2 Then
                    ' A repeated code keeps its first mapping.
                    If colASINTable.Contains(sArray(1).Trim) = False Then
                        colASINTable.Add(sArray(0).Trim, sArray(1).Trim)
                    End If
                End If
            Next
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
    ''' <summary>
    ''' Uses the same file format, but the first field is the key and CInt parses the second. A
    ''' non-numeric value throws, which ends the loop and keeps only the lines read so far.
    ''' </summary>
    Public Sub ReloadKENPCtable()
        colKENPCTable.Clear()
        Try
            Dim strContents As String = ""
            cFile.LoadTextFile(KENPC_TABLE_FILE, strContents)
            Dim sArray() As String
            For Each strLine As String In Compat.Split(strContents, vbCrLf)
                If strLine Is Nothing Then Continue For
                If strLine.StartsWith("#") Then Continue For
                sArray = Compat.Split(strLine, ",")
                If sArray.Length = 2 Then
                    ' A repeated ASIN keeps its first value.
                    If colKENPCTable.Contains(sArray(0).Trim) = False Then
                        colKENPCTable.Add(CInt(sArray(1).Trim), sArray(0).Trim)
                    End If
                End If
            Next
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Public Function ColToList(colBooks As clsCollection(Of clsBook)) As List(Of clsBook)
        Dim lReturn As New List(Of clsBook)
        Try
            For Each B As clsBook In colBooks
                lReturn.Add(B)
            Next
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        Return lReturn
    End Function
    ''' <summary>
    ''' Keys each book by its current ASIN; if an exception occurs, it is logged and the books added
    ''' so far are returned.
    ''' </summary>
    Public Function ListToCol(listBooks As List(Of clsBook)) As clsCollection(Of clsBook)
        Dim colReturn As New clsCollection(Of clsBook)
        Try
            For Each B As clsBook In listBooks
                colReturn.Add(B, B.ASIN)
            Next
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
        Return colReturn
    End Function
    ''' <summary>
    ''' Checks run in order. The market filter needs the book's colSales to hold MarketFilter. The
    ''' text filter needs BookFilter as a case-insensitive substring of the translated ASIN or the
    ''' title. Finally, at least one enabled store must match a store flag on the book, so with only
    ''' KDP enabled a paperback row fails even after passing the text check.
    ''' </summary>
    Public Function PassesFilters(B As clsBook, cFilters As clsStoreFilter) As Boolean

        If cFilters.UseMarketFilter = True Then
            If B.colSales.Contains(cFilters.MarketFilter) = False Then
                Return False
            End If
        End If


        If cFilters.RestrictASIN = True Then
            Dim bAllow As Boolean = False
            If cRestrict.TranslateToAsin(B.ASIN).ToLower.Contains(cFilters.BookFilter.ToLower) = True Then
                bAllow = True
            ElseIf B.Title.ToLower.Contains(cFilters.BookFilter.ToLower) = True Then
                bAllow = True
            End If
            If bAllow = False Then
                Return False
            End If
        End If
        Try

            ' The Smashwords choice accepts both confirmed and guessed Smashwords rows.
            If cFilters.Smashwords = True And B.SmashWords = True Then
                Return True
            End If

            If cFilters.Smashwords = True And B.SmashwordsGuess = True Then
                Return True
            End If

            If cFilters.KDP = True And B.Kindle = True Then
                Return True
            End If

            If cFilters.KDPHist = True And B.KindleHistorical = True Then
                Return True
            End If

            If cFilters.CreateSpace = True And B.Paperback = True Then
                Return True
            End If

            If cFilters.Google = True And B.Google = True Then
                Return True
            End If

            If cFilters.Kobo = True And B.Kobo = True Then
                Return True
            End If

            If cFilters.Hardbacks = True And B.Hardback = True Then
                Return True
            End If

            If cFilters.Custom = True And B.ManualEntry = True Then
                Return True
            End If
            If cFilters.AuthorsRepublic = True And B.AuthorsRepublic = True Then
                Return True
            End If

            ' No enabled store matched this book.
            Return False
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            Return False
        End Try


    End Function

End Class

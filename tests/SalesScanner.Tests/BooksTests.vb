Imports DocumentFormat.OpenXml
Imports DocumentFormat.OpenXml.Packaging
Imports DocumentFormat.OpenXml.Spreadsheet
Imports LibLorbeto.Globals
Imports LibSalesScanner

''' <summary>
''' Report files go into a temp import folder and run through cScan.Scan, cBooks.BuildData and the
''' cRestrict views, as ScanDaily and Refill join them.
''' </summary>
Public Class BooksTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own folder from a fresh GUID, so one test's files never reach
    ''' another's scan; Dispose deletes the folder with everything in it.
    ''' </summary>
    Private ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "BooksTests_" & Guid.NewGuid.ToString("N"))
    ''' <summary>
    ''' Yesterday and the day before, as yyyy-MM-dd text, so the daily rows are always recent
    ''' whenever the tests run; the tests also turn them back into dates with CDate.
    ''' </summary>
    Private ReadOnly D1 As String = Date.Today.AddDays(-1).ToString("yyyy-MM-dd")
    Private ReadOnly D2 As String = Date.Today.AddDays(-2).ToString("yyyy-MM-dd")

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Root, True)
    End Sub

    ''' <summary>Writes a file under Root, e.g. "import/x.csv"; "|" becomes a comma.</summary>
    Private Sub Put(RelPath As String, Text As String)
        ' Any missing folders are created on the way, so a path such as data/Series/Saga.txt needs
        ' no setup; since every "|" becomes a comma, a quoted CSV field that must hold a comma
        ' spells it out directly, as in ""Alpha, Book One"".
        Dim strFile As String = Path.Combine(Root, RelPath)
        Directory.CreateDirectory(Path.GetDirectoryName(strFile))
        File.WriteAllText(strFile, Text.Replace("|", ","))
    End Sub

    ''' <summary>
    ''' Sheets alternate name and rows ("|" between cells, LF between rows); "#" marks a number, "="
    ''' a number with no type (as spreadsheet programs write it), "£" and "€" a number in that
    ''' currency's format.
    ''' </summary>
    Private Sub PutXlsx(Name As String, ParamArray Sheets As String())
        Directory.CreateDirectory(Path.Combine(Root, "import"))
        Using doc = SpreadsheetDocument.Create(Path.Combine(Root, "import", Name), SpreadsheetDocumentType.Workbook)
            Dim wb = doc.AddWorkbookPart()
            wb.Workbook = New Workbook(New Sheets())
            ' The three CellFormats are indexes 0, 1 and 2, the positions of "#", "£" and "€" in
            ' "#£€", which the cell loop uses as StyleIndex; the custom numbering formats take ids
            ' 164 and 165 because ids below 164 are built in.
            wb.AddNewPart(Of WorkbookStylesPart)().Stylesheet = New Stylesheet(
                New NumberingFormats(New NumberingFormat With {.NumberFormatId = 164UI, .FormatCode = "[$£-809]#,##0.00"}, New NumberingFormat With {.NumberFormatId = 165UI, .FormatCode = "[$€-1809]#,##0.00"}),
                New Fonts(New Font()), New Fills(New Fill()), New Borders(New Border()),
                New CellFormats(New CellFormat(), New CellFormat With {.NumberFormatId = 164UI, .ApplyNumberFormat = True}, New CellFormat With {.NumberFormatId = 165UI, .ApplyNumberFormat = True}))
            ' Sheets holds name, rows pairs, so s lands on the names at even indexes and s + 1 is
            ' that sheet's rows; SheetId runs 1, 2, 3 as s is 0, 2, 4.
            For s As Integer = 0 To Sheets.Length - 1 Step 2
                Dim data As New SheetData()
                For Each strRow As String In Sheets(s + 1).Split(ChrW(10))
                    Dim r As New Row()
                    For Each v As String In strRow.Split("|"c)
                        ' For "=3" the cell holds "3" and has no DataType at all.
                        If v.StartsWith("=") Then
                            r.Append(New Cell(New CellValue(v.Substring(1))))
                        ElseIf "#£€".Contains(v.FirstOrDefault) Then
                            r.Append(New Cell(New CellValue(v.Substring(1))) With {.DataType = CellValues.Number, .StyleIndex = CUInt("#£€".IndexOf(v(0)))})
                        Else
                            r.Append(New Cell(New InlineString(New DocumentFormat.OpenXml.Spreadsheet.Text(v))) With {.DataType = CellValues.InlineString})
                        End If
                    Next
                    data.Append(r)
                Next
                Dim ws = wb.AddNewPart(Of WorksheetPart)()
                ws.Worksheet = New Worksheet(data)
                wb.Workbook.Sheets.Append(New Sheet With {.Name = Sheets(s), .SheetId = CUInt(s \ 2 + 1), .Id = wb.GetIdOfPart(ws)})
            Next
        End Using
    End Sub

    ''' <summary>The data folder under Root, with its settings and currency rates loaded.</summary>
    Private Function InitDataFolder() As String
        Dim strData As String = Path.Combine(Root, "data")
        modInit.InitSalesScanner(strData)
        cSettings.LoadSettings(SETTINGS_FILE)
        modInit.LoadCurrencies()
        Return strData
    End Function

    Private Sub ScanAndBuild()
        Dim strData As String = InitDataFolder()
        ' The import folder and five file-name starts, which the test files match, e.g.
        ' "GoogleSalesTransactionReport_1.csv" and "report_30days.csv"; as the assertions show,
        ' files named otherwise, such as ManualSales_1.csv or sales_invoice_PUB_, still load.
        cScan.Init(Path.Combine(Root, "import"), "KDP Sales Dashboard", "salesReport-", "report", "GoogleSalesTransactionReport", "royalty_details_")
        cScan.Scan(True, strData)
        cBooks.BuildData()
    End Sub

    Private Shared Function Stores(List As String) As clsStoreFilter
        ' Names are matched exactly, case included, and names outside the nine are ignored, so
        ' "KDP,Google" sets only the first two flags; each Contains fills one constructor argument
        ' in turn, so a new store needs a new call in the matching place.
        Dim s() As String = List.Split(","c)
        Return New clsStoreFilter(s.Contains("KDP"), s.Contains("Google"), s.Contains("SW"), s.Contains("CS"), s.Contains("Kobo"), s.Contains("KDPHist"), s.Contains("Custom"), s.Contains("AR"), s.Contains("HB"))
    End Function

    ''' <summary>"royalty/units/free/page reads" over a view's books.</summary>
    Private Shared Function Totals(L As List(Of clsBook)) As String
        ' Invariant culture keeps "." as the decimal point whatever the machine's culture, so
        ' royalty 13.6 prints as "13.60" and the expected strings compare exactly.
        Return String.Format(Globalization.CultureInfo.InvariantCulture, "{0:0.00}/{1}/{2}/{3}", L.Sum(Function(b) b.TotalRoyaltyUSD), L.Sum(Function(b) b.TotalUnitsSold), L.Sum(Function(b) b.TotalFreeUnits), L.Sum(Function(b) b.TotalPagereads))
    End Function

    <Fact>
    Public Sub DailySources_EachStoreFilterShowsItsReport()
        ' The ASIN table pairs the Kindle ASIN with the ISBN used in the Google report, so Google
        ' rows for 9781111111111 are counted under B0AAAAAAA1.
        Put("data/ASINTable.txt", "B0AAAAAAA1|9781111111111" & vbCrLf)
        ' A "#" header line, then a USD price of 1.99 for SW ID 222222; report_30days has units
        ' but no royalty, and its 3 units of 222222 add 3 × 1.99 = 5.97 to the SW total.
        Put("data/SWOverrides.txt", "# SW ID,USD price" & vbLf & "222222|1.99")
        PutXlsx("KDP Sales Dashboard 1.xlsx",
            "eBook Royalty", "Royalty Date|Title|ASIN|Marketplace|Royalty Type|Net Units Sold|Royalty|Currency" & vbLf &
                D1 & "|Alpha, Book One|B0AAAAAAA1|Amazon.com|70%|#2|#5.6|USD" & vbLf &
                D1 & "|Alpha, Book One|B0AAAAAAA1|Amazon.co.uk|70%|#1|#2|USD" & vbLf &
                D2 & "|Beta|B0BBBBBBB2|Amazon.de|35%|=3|=6|USD",
            "Paperback Royalty", "Royalty Date|Title|ASIN|Marketplace|Net Units Sold|Royalty|Currency" & vbLf & D1 & "|Alpha PB|9780000000011|Amazon.com|#1|#3.5|USD",
            "Hardback Royalty", "Royalty Date|Title|ASIN|Marketplace|Net Units Sold|Royalty|Currency" & vbLf & D2 & "|Alpha HB|9780000000028|Amazon.com|#1|#4.25|USD",
            "KENP Read", "Date|Title|ASIN|Marketplace|Kindle Edition Normalized Pages (KENP) Read" & vbLf & "#" & CDate(D1).ToOADate & "|Alpha, Book One|B0AAAAAAA1|Amazon.com|#300",
            "Orders", "Date|Title|ASIN|Marketplace|Paid Units|Free Units" & vbLf & D2 & "|Beta|B0BBBBBBB2|Amazon.com|#0|#4")
        ' The first title is quoted because it holds a comma, and the A.Title assertion expects it
        ' to be read whole.
        Put("import/GoogleSalesTransactionReport_1.csv", "Transaction Date|Title|Primary ISBN|Qty|Country of Sale|Payment Amount|Payment Currency" & vbCrLf &
            D1 & "|""Alpha, Book One""|9781111111111|1|US|4.00|USD" & vbCrLf & D2 & "|Alpha|9781111111111|2|GB|3.00|USD")
        ' Tab-separated text, even though the name ends in .xls; the file name carries the current
        ' year.
        Put("import/salesReport-" & Date.Today.Year & "-generated.xls", String.Join(vbTab, "Date", "Title", "SW ID", "Retailer", "Units", "Net to Author", "Currency") & vbCrLf &
            String.Join(vbTab, D1, "Alpha", "111111", "Apple", "1", "2.50", "USD") & vbCrLf & String.Join(vbTab, D2, "Beta", "222222", "Smashwords", "2", "5.00", "USD"))
        Put("import/report_30days.csv", "Date|Title|SW ID|Units" & vbCrLf & D1 & "|Beta|222222|3" & vbCrLf & D1 & "|Alpha|111111|1")
        Put("import/Advanced Sales Data 1.csv", "Date|Title|ISBN|Store|Units|Royalty|Currency" & vbLf & D1 & "|Alpha|9782222222222|Scribd|2|3.00|USD" & vbLf)
        Put("import/ManualSales_1.csv", "Date|ASIN|Title|Store|Units|Royalty|Currency" & vbCrLf & D2 & "|B0AAAAAAA1|Alpha|US|1|2.00|USD")
        Dim Msgs As New List(Of String)
        Dim h As clsBooks.ProgressEventHandler = Sub(s) Msgs.Add(s)
        AddHandler cBooks.Progress, h
        ScanAndBuild()
        ' A second build runs on the same scanned data, so the counts below check that it replaced
        ' the records rather than adding to them.
        cBooks.BuildData()
        RemoveHandler cBooks.Progress, h

        ' One record per source, code and day, however often BuildData runs.
        Assert.Equal(12, cBooks.colBooks.Count)
        Assert.Equal(12, cBooks.CombinedBooks.Count)
        ' KDP: eBook royalty 5.6 + 2 + 6 = 13.60 and units 2 + 1 + 3 = 6, with the 4 free units
        ' from Orders and the 300 KENP reads; paperback and hardback rows are counted under CS and
        ' HB instead.
        Assert.Equal("13.60/6/4/300", Totals(cRestrict.AllTime(Stores("KDP"))))
        Assert.Equal("3.50/1/0/0", Totals(cRestrict.AllTime(Stores("CS"))))
        Assert.Equal("4.25/1/0/0", Totals(cRestrict.AllTime(Stores("HB"))))
        ' Google: 4.00 + 3.00 from 1 + 2 units.
        Assert.Equal("7.00/3/0/0", Totals(cRestrict.AllTime(Stores("Google"))))
        ' SW: the sales report gives 2.50 + 5.00 from 3 units, and report_30days adds 4 units of
        ' which only SW ID 222222's 3 carry a price, 5.97; 7.50 + 5.97 = 13.47.
        Assert.Equal("13.47/7/0/0", Totals(cRestrict.AllTime(Stores("SW"))))
        Assert.Equal("3.00/2/0/0", Totals(cRestrict.AllTime(Stores("AR"))))
        Assert.Equal("2.00/1/0/0", Totals(cRestrict.AllTime(Stores("Custom"))))

        ' Kindle and Google (through the ASIN table) meet under the ASIN, per store and day.
        Dim A As clsBook = cRestrict.OnDay(CDate(D1), Stores("KDP,Google")).Single(Function(b) b.ASIN = "B0AAAAAAA1")
        ' US royalty is KDP Amazon.com 5.6 plus Google US 4.00 = 9.6; UK is only the Amazon.co.uk
        ' 2, since the Google GB row is dated D2.
        Assert.Equal("Alpha, Book One", A.Title)
        Assert.Equal(9.6, A.RoyaltyUSD("US"), 6)
        Assert.Equal(2.0, A.RoyaltyUSD("UK"), 6)
        ' The KENP row's date was written as an OLE Automation serial number, yet its 300 reads
        ' still land on D1.
        Assert.Equal(300, A.PageReads("US"))
        ' Country GB is counted under the key "UK".
        Assert.Equal(2, cRestrict.OnDay(CDate(D2), Stores("Google")).Single.UnitsSold("UK"))
        ' For this ASIN, D2 comes from the D2 Google row (through the ASIN table) and the
        ' ManualSales row, since every Kindle row for it is dated D1.
        Assert.Equal(CDate(D2), cBooks.colOldest("B0AAAAAAA1"))
        Assert.Equal(CDate(D2), cBooks.OldestDate)
        ' The handler was attached before ScanAndBuild, so messages from the scan and from both
        ' builds are collected.
        Assert.Contains(Msgs, Function(m) m.Contains("Google Play"))
    End Sub

    <Fact>
    Public Sub MonthlySources_OnlyInCombinedBooks_DatedFirstOfMonth()
        ' Month1 is the first of last month and Month2 the first of the month before, so PrevMonth
        ' covers Month1 and the Kobo invoice falls a month earlier.
        Dim LastMonth As Date = Date.Today.AddMonths(-1)
        Dim Month1 As New Date(LastMonth.Year, LastMonth.Month, 1)
        Dim Month2 As Date = Month1.AddMonths(-1)
        PutXlsx("KDP Prior Month Royalties-" & Month1.ToString("yyyy-MM") & ".xlsx",
            "eBook Royalty", "Royalty Date|Title|ASIN|Marketplace|Net Units Sold|Royalty|Currency" & vbLf & Month1.AddDays(9).ToString("yyyy-MM-dd") & "|Alpha|B0AAAAAAA1|Amazon.ca|#2|#4|USD",
            "Hardback Royalty", "Royalty Date|Title|ASIN|Marketplace|Net Units Sold|Royalty|Currency" & vbLf & Month1.AddDays(5).ToString("yyyy-MM-dd") & "|Alpha HB|9780000000028|Amazon.com|#3|#9|USD",
            "KENP Read", "Date|Title|ASIN|Marketplace|Kindle Edition Normalized Pages (KENP) Read" & vbLf & Month1.AddDays(3).ToString("yyyy-MM-dd") & "|Alpha|B0AAAAAAA1|Amazon.ca|#500")
        Put("import/sales_invoice_PUB_" & Month2.ToString("yyyy-MM") & "_1.csv", "Period|eISBN|Title|Country|Units|Net Due|Currency" & vbCrLf &
            "x|9783333333333|Alpha|CA|2|3.00|USD" & vbCrLf & "x|9784444444444|Beta|GB|1|1.50|USD")
        ScanAndBuild()

        ' No record here is daily: the prior-month eBook with its reads, the hardback, and one
        ' record per Kobo ISBN make the 4 combined records.
        Assert.Equal(0, cBooks.colBooks.Count)
        Assert.Equal(4, cBooks.CombinedBooks.Count)
        Assert.Empty(cRestrict.ThirtyDays(Date.Today, Stores("KDPHist,Kobo")))
        Assert.Equal(3, cRestrict.PrevMonth(Date.Today, Stores("KDPHist")).Single(Function(b) b.ASIN = "9780000000028").UnitsSold("US"))
        ' The eBook row on day 10 and the KENP row on day 4 meet in one record because both are
        ' dated Month1: royalty 4 and 500 reads under CA.
        Dim Hist As clsBook = cRestrict.PrevMonth(Date.Today, Stores("KDPHist")).Single(Function(b) b.ASIN = "B0AAAAAAA1")
        Assert.Equal(4.0, Hist.RoyaltyUSD("CA"), 6)
        Assert.Equal(500, Hist.PageReads("CA"))
        ' Kobo over Month2 alone: 3.00 + 1.50 = 4.50 from 2 + 1 units; Period holds only x, so
        ' Month2 can come only from the file name.
        Assert.Equal("4.50/3/0/0", Totals(cRestrict.Custom(Stores("Kobo"), Month2, Month2)))
        Assert.Equal(1, cRestrict.AllTime(Stores("Kobo")).Single(Function(b) b.ASIN = "9784444444444").UnitsSold("UK"))
        ' Month2 is older than every KDP row, so it becomes the oldest date.
        Assert.Equal(Month2, cBooks.OldestDate)
    End Sub

    <Fact>
    Public Sub XlsConvertToCSV_WritesEachSheet_PoundAndEuroCellsInUSD()
        ' Rates of 1.5 USD per pound and 1.25 USD per euro.
        Put("data/SalesScanner.ini", "[Settings]" & vbCrLf & "GBP=1.5" & vbCrLf & "EUR=1.25" & vbCrLf)
        PutXlsx("Workbook.xlsx", "Royalty Sheet", "Pounds|Euros|Plain" & vbLf & "£10|€4|#7")
        InitDataFolder()

        Assert.True(New clsXLS().ConvertToCSV(Root, Path.Combine(Root, "import", "Workbook.xlsx")))
        ' £10 × 1.5 = 15 and €4 × 1.25 = 5, while the plain 7 stays unchanged; the EXP_ file,
        ' named from the sheet name without its space, goes to Root, the first argument, and each
        ' cell ends in ";".
        Assert.Equal({"Pounds;Euros;Plain;", "15;5;7;"}, File.ReadAllLines(Path.Combine(Root, "EXP_RoyaltySheet.csv")))
    End Sub

    <Fact>
    Public Sub BadDateAndUnknownCurrencyRows_AreLoggedAndSkipped_RestLoads()
        ' Only the first and last rows load: 31/13/2024 has no month 13 and XYZ has no rate,
        ' giving 2.00 + 3.00 = 5.00 from 1 + 1 units.
        Put("import/ManualSales_1.csv", "Date|ASIN|Title|Store|Units|Royalty|Currency" & vbCrLf &
            D1 & "|B0AAAAAAA1|Alpha|US|1|2.00|USD" & vbCrLf & "31/13/2024|B0AAAAAAA1|Alpha|US|5|9.00|USD" & vbCrLf &
            D1 & "|B0AAAAAAA1|Alpha|UK|7|9.00|XYZ" & vbCrLf & D2 & "|B0BBBBBBB2|Beta|UK|1|3.00|USD")
        ScanAndBuild()

        Assert.Equal("5.00/2/0/0", Totals(cRestrict.AllTime(Stores("Custom"))))
        ' Log lines wait in memory until written, so they are flushed before the test reads the
        ' log, which it expects under the data folder.
        cLog.WriteActionsToLog(vbCrLf)
        Dim strLog As String = File.ReadAllText(Path.Combine(Root, "data", "log.txt"))
        Assert.Contains("31/13/2024", strLog)
        Assert.Contains("XYZ", strLog)
    End Sub

    <Fact>
    Public Sub Royalties_BecomeUSD_AtTheSettingsRates()
        Put("data/SalesScanner.ini", "[Settings]" & vbCrLf & "GBP=1.5" & vbCrLf & "EUR=1.25" & vbCrLf)
        ' All three rows share a day and an ISBN, so one record holds them by country: GB 2.00 ×
        ' 1.5 = 3.0 under UK, DE 4.00 × 1.25 = 5.0 even though the code is lower-case eur, and US
        ' 1.00 unchanged.
        Put("import/GoogleSalesTransactionReport_1.csv", "Transaction Date|Title|Primary ISBN|Qty|Country of Sale|Payment Amount|Payment Currency" & vbCrLf &
            D1 & "|Alpha|9781111111111|1|GB|2.00|GBP" & vbCrLf & D1 & "|Alpha|9781111111111|1|DE|4.00|eur" & vbCrLf & D1 & "|Alpha|9781111111111|1|US|1.00|USD")
        ScanAndBuild()

        Dim A As clsBook = cRestrict.OnDay(CDate(D1), Stores("Google")).Single
        Assert.Equal(3.0, A.RoyaltyUSD("UK"), 6)
        Assert.Equal(5.0, A.RoyaltyUSD("DE"), 6)
        Assert.Equal(1.0, A.RoyaltyUSD("US"), 6)
    End Sub

    <Fact>
    Public Sub SellThrough_SharesBoxSet_CountsReadsThroughKENPC()
        ' KENPC 300 is given for S3 only, so S3's 600 reads count as 2 units while the reads of S1
        ' and BOX1 add nothing.
        Put("data/PageCounts.txt", "S3|300" & vbCrLf)
        Put("data/Series/Saga.txt", "S1" & vbCrLf & "S2" & vbCrLf & "S3" & vbCrLf)
        Put("data/ReadThrough/Saga.txt", "S1" & vbCrLf & "S2" & vbCrLf & "S3" & vbCrLf)
        ' BOX1 holds S1 and S2, so its 6 units are shared out as 3 each.
        Put("data/BoxSets/BOX1.txt", "S1" & vbCrLf & "S2" & vbCrLf)
        PutXlsx("KDP Sales Dashboard 1.xlsx",
            "eBook Royalty", "Royalty Date|Title|ASIN|Marketplace|Net Units Sold|Royalty|Currency" & vbLf &
                D1 & "|One|S1|Amazon.com|#10|#20|USD" & vbLf & D1 & "|Two|S2|Amazon.com|#4|#8|USD" & vbLf &
                D2 & "|Three|S3|Amazon.com|#2|#4|USD" & vbLf & D1 & "|Box|BOX1|Amazon.com|#6|#12|USD" & vbLf & D1 & "|Other|X9|Amazon.com|#1|#2|USD",
            "KENP Read", "Date|Title|ASIN|Marketplace|Kindle Edition Normalized Pages (KENP) Read" & vbLf &
                D1 & "|One|S1|Amazon.com|#900" & vbLf & D1 & "|Three|S3|Amazon.com|#600" & vbLf & D1 & "|Box|BOX1|Amazon.com|#1000")
        ScanAndBuild()
        ' The series, read-through and box-set lists load only after ScanAndBuild has set up the
        ' data folder they sit in.
        LoadSeries()
        LoadSellThrough()
        LoadBoxSets()
        Dim Filter As clsStoreFilter = Stores("KDP")
        Filter.GroupSeries = True

        Dim col = cBooks.GetReadthrough(0.01, Filter)

        ' S1: 10 + 3 from the box (no KENPC, so its reads don't count) = 13; S2: 4 + 3 = 7;
        ' S3: 2 + 600 / 300 = 4.
        Assert.Equal(3, col("S2").BoxSetUnitsSold)
        Assert.Equal(11.0, col("S2").BoxSalesValue, 6)
        ' Each percentage is a book's total over the total of the book before it in the
        ' read-through list: S2 is 7 / 13 against S1, and S3 is 4 / 7 against S2.
        Assert.Equal(7 / 13, col("S2").SellThroughPercent, 6)
        Assert.Equal(4 / 7, col("S3").SellThroughPercent, 6)
        ' X9 sold but is in no list, and it still gets an entry.
        Assert.True(col.Contains("X9"))
        ' GetReadthrough must leave the caller's GroupSeries setting as it found it.
        Assert.True(Filter.GroupSeries)
    End Sub

    <Fact>
    Public Sub SellThrough_BookWithoutSales_LeavesGap()
        Put("data/ReadThrough/Gap.txt", "G1" & vbCrLf & "G2" & vbCrLf & "G3" & vbCrLf)
        ' G2 has no sales; G1 sells 5 units and G3 sells 2.
        Put("import/ManualSales_1.csv", "Date|ASIN|Title|Store|Units|Royalty|Currency" & vbCrLf & D1 & "|G1|One|US|5|5|USD" & vbCrLf & D1 & "|G3|Three|US|2|2|USD")
        ScanAndBuild()
        LoadSellThrough()
        LoadBoxSets()

        Dim col = cBooks.GetReadthrough(0.0045, Stores("Custom"))

        Assert.True(col.Contains("G1"))
        Assert.False(col.Contains("G2"))
        ' G3 follows the missing G2, so its percentage is 0 rather than 2 / 5 against G1.
        Assert.Equal(0.0, col("G3").SellThroughPercent)
    End Sub

End Class

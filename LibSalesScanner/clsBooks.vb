Imports LibLorbeto
Imports LibLorbeto.Globals

''' <summary>
''' Turns the report texts that cScan holds into clsBook records: one record per source, book code
''' and day, with the stores in its colSales. Layouts and rules are in report-formats.md.
''' </summary>
Public Class clsBooks

    ''' <summary>
    ''' Records with a day of their own, keyed "source|code|yyyy-MM-dd".
    ''' </summary>
    Public colBooks As New clsCollection(Of clsBook)
    ''' <summary>
    ''' colBooks plus the monthly reports (KDP prior-month royalties, Kobo invoices), dated the 1st.
    ''' </summary>
    Public CombinedBooks As New clsCollection(Of clsBook)
    ''' <summary>
    ''' Earliest sale day over CombinedBooks, keyed by translated ASIN.
    ''' </summary>
    Public colOldest As New clsCollection(Of Date)
    Public OldestDate As Date = Compat.Now.Date

    Public Event Progress(strStatus As String)

    Private Enum Qty
        Sold
        Free
        Reads
    End Enum

    Private ReadOnly Markets() As String = {"amazon.com", "amazon.co.uk", "amazon.de", "amazon.fr", "amazon.es", "amazon.it", "amazon.nl", "amazon.co.jp", "amazon.in", "amazon.ca", "amazon.com.br", "amazon.com.mx", "amazon.com.au", "gb"}
    Private ReadOnly MarketCodes() As String = {"US", "UK", "DE", "FR", "ES", "IT", "NL", "JP", "IN", "CA", "BR", "MX", "AU", "UK"}

    ' Column lists name the headers for Date|Title|Code|Market|Units|Royalty|Currency; an empty
    ' name means the report has no such column.
    Private Const KDP_ROYALTY As String = "Royalty Date|Title|ASIN|Marketplace|Net Units Sold|Royalty|Currency"
    Private Const KDP_KENP As String = "Date|Title|ASIN|Marketplace|Kindle Edition Normalized Pages (KENP) Read||"

    ''' <summary>
    ''' Clears everything and reads every report cScan holds. A bad row is logged and skipped; the
    ''' rest of its report still loads.
    ''' </summary>
    Public Sub BuildData()
        colBooks.Clear()
        CombinedBooks.Clear()
        colOldest.Clear()
        Try
            ReadReport("KDP eBook royalties", cScan.LatestEbookRoyalty, KDP_ROYALTY, "Kindle", Qty.Sold)
            ReadReport("KDP paperback royalties", cScan.LatestPaperbackRoyalty, KDP_ROYALTY, "Paperback", Qty.Sold)
            ReadReport("KDP hardback royalties", cScan.LatestHardbackRoyalty, KDP_ROYALTY, "Hardback", Qty.Sold)
            ReadReport("KDP page reads", cScan.LatestKENP, KDP_KENP, "Kindle", Qty.Reads)
            ReadReport("KDP free orders", cScan.LatestOrders, "Date|Title|ASIN|Marketplace|Free Units||", "Kindle", Qty.Free)

            ReadAll("KDP prior-month eBook royalties", cScan.colHistoricalEbook, KDP_ROYALTY, "KindleHistorical", Qty.Sold, True)
            ReadAll("KDP prior-month paperback royalties", cScan.colHistoricalPaperback, KDP_ROYALTY, "KindleHistorical", Qty.Sold, True)
            ReadAll("KDP prior-month hardback royalties", cScan.colHistoricalHardback, KDP_ROYALTY, "KindleHistorical", Qty.Sold, True)
            ReadAll("KDP prior-month page reads", cScan.colHistoricalKENP, KDP_KENP, "KindleHistorical", Qty.Reads, True)

            ReadAll("Google Play", cScan.colGoogleReports, "Transaction Date|Title|Primary ISBN|Country of Sale|Qty|Payment Amount|Payment Currency", "Google", Qty.Sold, False)
            ReadAll("Smashwords", cScan.colSmashwordsReports, "Date|Title|SW ID|Retailer|Units|Net to Author|Currency", "SmashWords", Qty.Sold, False)
            ReadReport("Smashwords 30-day report", cScan.LatestSmashwordsGuessReport, "Date|Title|SW ID||Units||", "SmashwordsGuess", Qty.Sold, "", LoadPrices())
            ReadAll("Kobo", cScan.colKoboInvoices, "|Title|eISBN|Country|Units|Net Due|Currency", "Kobo", Qty.Sold, True)
            ReadAll("Authors Republic", cScan.colAuthorsRepublicReports, "Date|Title|ISBN||Units|Royalty|Currency", "AuthorsRepublic", Qty.Sold, False)
            ReadReport("manual sales", cScan.LatestManualReport, "Date|Title|ASIN|Store|Units|Royalty|Currency", "ManualEntry", Qty.Sold)
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

        OldestDate = If(CombinedBooks.Count = 0, Compat.Now.Date, Date.MaxValue)
        For Each B As clsBook In CombinedBooks
            Dim strAsin As String = cRestrict.TranslateToAsin(B.ASIN)
            If colOldest.Contains(strAsin) Then
                If B.SaleDate < colOldest(strAsin) Then
                    colOldest.Remove(strAsin)
                    colOldest.Add(B.SaleDate, strAsin)
                End If
            Else
                colOldest.Add(B.SaleDate, strAsin)
            End If
            If B.SaleDate < OldestDate Then OldestDate = B.SaleDate
        Next
        RaiseEvent Progress("Read " & CombinedBooks.Count & " sales records")
    End Sub

    ''' <summary>
    ''' Reads every report in col; monthly collections are keyed yyyy-MM, which dates their rows.
    ''' </summary>
    Private Sub ReadAll(strName As String, col As clsCollection(Of String), strCols As String, Flag As String, QtyKind As Qty, Monthly As Boolean)
        For i As Integer = 1 To col.Count
            ReadReport(strName, col.ByIndex(i), strCols, Flag, QtyKind, If(Monthly, col.KeyFromIndex(i), ""))
        Next
    End Sub

    ''' <summary>
    ''' The one row reader for every source. Columns are found by header; a MonthKey dates every row
    ''' the 1st of that month and keeps the records out of colBooks. With Prices, the royalty is
    ''' units times the USD price for the code.
    ''' </summary>
    Private Sub ReadReport(strName As String, strText As String, strCols As String, Flag As String, QtyKind As Qty,
                           Optional MonthKey As String = "", Optional Prices As clsCollection(Of Double) = Nothing)
        Dim Rows As List(Of String()) = ReadLines(strText)
        If Rows.Count = 0 Then Exit Sub
        RaiseEvent Progress("Reading " & strName & If(MonthKey = "", "", " " & MonthKey) & " ...")

        Dim Names() As String = strCols.Split("|"c)
        Dim Idx(Names.Length - 1) As Integer
        Dim MaxIdx As Integer = 0
        Dim MonthDate As Date
        If MonthKey <> "" Then
            Names(0) = ""
            MonthDate = GetDateFromYYYYMMString(MonthKey, True)
            If MonthDate = Nothing Then Exit Sub
        End If
        For i As Integer = 0 To Names.Length - 1
            Dim strCol As String = Names(i)
            Idx(i) = If(strCol = "", -1, Array.FindIndex(Rows(0), Function(h) String.Equals(h, strCol, StringComparison.OrdinalIgnoreCase)))
            If strCol <> "" And Idx(i) < 0 Then
                cLog.AddAction(strName & ": no column '" & strCol & "', report skipped", Reflection.MethodBase.GetCurrentMethod)
                Exit Sub
            End If
            MaxIdx = Math.Max(MaxIdx, Idx(i))
        Next

        For r As Integer = 1 To Rows.Count - 1
            Dim f() As String = Rows(r)
            If f.Length <= MaxIdx OrElse f(Idx(2)) = "" Then Continue For
            Try
                Dim dtSale As Date = If(MonthKey = "", ReadDate(f(Idx(0))), MonthDate)
                Dim dblUnits As Double = Num(Field(f, Idx(4)))
                Dim dblRoyalty As Double = Num(Field(f, Idx(5)))
                If Prices IsNot Nothing AndAlso Prices.Contains(f(Idx(2))) Then
                    dblRoyalty = dblUnits * Prices(f(Idx(2)))
                ElseIf Idx(6) >= 0 Then
                    If Not CurrencyStrings.Contains(f(Idx(6)), StringComparer.OrdinalIgnoreCase) Then
                        Throw New ArgumentException("unknown currency '" & f(Idx(6)) & "'")
                    End If
                    dblRoyalty = RoyaltyInUSD(f(Idx(6)).ToUpper, dblRoyalty)
                End If
                AddSale(Flag, f(Idx(2)), f(Idx(1)), StoreCode(Field(f, Idx(3)), Flag), dtSale, MonthKey <> "", QtyKind, CInt(dblUnits), dblRoyalty)
            Catch ex As Exception
                cLog.AddAction(strName & ": row skipped, " & ex.Message & ": " & String.Join(",", f), Reflection.MethodBase.GetCurrentMethod)
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Adds one row's figures to the record for its source, code and day, making it if needed.
    ''' </summary>
    Private Sub AddSale(Flag As String, Code As String, Title As String, Store As String, SaleDate As Date, Monthly As Boolean, QtyKind As Qty, Units As Integer, RoyaltyUSD As Double)
        Dim strKey As String = Flag & "|" & Code & "|" & SaleDate.ToString("yyyy-MM-dd")
        Dim B As clsBook
        If CombinedBooks.Contains(strKey) Then
            B = CombinedBooks(strKey)
            If B.Title = "" Then B.Title = Title
        Else
            B = New clsBook With {.ASIN = Code, .Title = Title, .SaleDate = SaleDate, .Marketplace = Store}
            Select Case Flag
                Case "Kindle" : B.Kindle = True
                Case "Paperback" : B.Paperback = True
                Case "Hardback" : B.Hardback = True
                Case "KindleHistorical" : B.KindleHistorical = True
                Case "Google" : B.Google = True
                Case "SmashWords" : B.SmashWords = True
                Case "SmashwordsGuess" : B.SmashwordsGuess = True
                Case "Kobo" : B.Kobo = True
                Case "AuthorsRepublic" : B.AuthorsRepublic = True
                Case "ManualEntry" : B.ManualEntry = True
            End Select
            CombinedBooks.Add(B, strKey)
            If Not Monthly Then colBooks.Add(B, strKey)
        End If
        Select Case QtyKind
            Case Qty.Sold : B.UnitsSold(Store) += Units
            Case Qty.Free : B.FreeUnits(Store) += Units
            Case Qty.Reads : B.PageReads(Store) += Units
        End Select
        B(Store) += RoyaltyUSD
    End Sub

    ''' <summary>
    ''' Splits text into rows of trimmed, unquoted fields, dropping blank and # lines. The first row
    ''' left is the header; a tab in it makes the report tab-separated.
    ''' </summary>
    Private Function ReadLines(strText As String) As List(Of String())
        Dim Rows As New List(Of String())
        Dim Sep As Char = ","c
        If strText Is Nothing Then Return Rows
        For Each strLine As String In strText.Replace(ChrW(&HFEFF), "").Split(ChrW(10))
            strLine = strLine.TrimEnd(ChrW(13))
            If strLine.Trim = "" OrElse strLine.TrimStart.StartsWith("#") Then Continue For
            If Rows.Count = 0 AndAlso strLine.Contains(vbTab) Then Sep = ControlChars.Tab

            Dim Fields As New List(Of String)
            Dim sb As New System.Text.StringBuilder
            Dim blnQuoted As Boolean = False
            For i As Integer = 0 To strLine.Length - 1
                Dim c As Char = strLine(i)
                If c = """"c Then
                    ' A doubled quote inside quotes is a literal quote.
                    If blnQuoted AndAlso i + 1 < strLine.Length AndAlso strLine(i + 1) = """"c Then
                        sb.Append(c)
                        i += 1
                    Else
                        blnQuoted = Not blnQuoted
                    End If
                ElseIf c = Sep AndAlso Not blnQuoted Then
                    Fields.Add(sb.ToString.Trim)
                    sb.Clear()
                Else
                    sb.Append(c)
                End If
            Next
            Fields.Add(sb.ToString.Trim)
            Rows.Add(Fields.ToArray)
        Next
        Return Rows
    End Function

    ''' <summary>
    ''' SW_OVERRIDE_FILE lines read "SW ID,price" in US dollars; the first line is a row too.
    ''' </summary>
    Private Function LoadPrices() As clsCollection(Of Double)
        Dim colPrices As New clsCollection(Of Double)
        Dim strText As String = ""
        Try
            If cFile.FileExists(SW_OVERRIDE_FILE) AndAlso cFile.LoadTextFile(SW_OVERRIDE_FILE, strText) Then
                For Each f() As String In ReadLines(strText)
                    If f.Length >= 2 AndAlso f(0) <> "" AndAlso Not colPrices.Contains(f(0)) Then
                        colPrices.Add(Num(f(1)), f(0))
                    End If
                Next
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
        Return colPrices
    End Function

    Private Function Field(f() As String, Index As Integer) As String
        Return If(Index < 0, "", f(Index))
    End Function

    Private Function Num(strValue As String) As Double
        If strValue = "" Then Return 0
        Return Double.Parse(strValue, Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' An OLE serial number, or yyyy-MM-dd and other text through the invariant culture. Throws
    ''' for anything else, so the row is skipped.
    ''' </summary>
    Private Function ReadDate(strValue As String) As Date
        Dim dbl As Double
        Dim dt As Date
        Dim Inv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
        If Double.TryParse(strValue, Globalization.NumberStyles.Float, Inv, dbl) Then Return Date.FromOADate(dbl).Date
        If Date.TryParse(strValue, Inv, Globalization.DateTimeStyles.None, dt) Then Return dt.Date
        Throw New FormatException("bad date '" & strValue & "'")
    End Function

    ''' <summary>
    ''' Amazon domains and GB become store codes; other text is kept, and none gives the source.
    ''' </summary>
    Private Function StoreCode(strMarket As String, Flag As String) As String
        If strMarket = "" Then Return Flag
        Dim i As Integer = Array.IndexOf(Markets, strMarket.ToLower)
        Return If(i < 0, strMarket, MarketCodes(i))
    End Function

    ''' <summary>
    ''' The last 30 days per ASIN, keyed by ASIN, with box set shares, sell-through against the book
    ''' before in each read-through series, and page reads counted as reads via the KENPC table.
    ''' </summary>
    Public Function GetReadthrough(KENPRate As Double, cFilters As clsStoreFilter) As clsCollection(Of clsBook)
        Dim colResult As New clsCollection(Of clsBook)
        Dim blnGroup As Boolean = cFilters.GroupSeries
        Try
            ' Grouped totals are keyed by series name, so they are turned off here.
            cFilters.GroupSeries = False
            colResult = cRestrict.ListToCol(cRestrict.ThirtyDays(Compat.Now.Date, cFilters))

            For Each BoxSet As clsSet In colBoxSets
                If BoxSet.List.Length = 0 OrElse Not colResult.Contains(BoxSet.Name) Then Continue For
                Dim Box As clsBook = colResult(BoxSet.Name)
                For Each strEntry As String In BoxSet.List
                    Dim strAsin As String = strEntry.Trim
                    If Not colResult.Contains(strAsin) Then
                        colResult.Add(New clsBook With {.ASIN = strAsin, .Title = TitleOf(strAsin)}, strAsin)
                    End If
                    Dim B As clsBook = colResult(strAsin)
                    B.AddToBoxSet(BoxSet.Name, BoxSet.List.Length)
                    B.BoxSetUnitsSold += CInt(Box.TotalUnitsSold * B.BoxSetPercent)
                    B.BoxSalesValue += (Box.TotalRoyaltyUSD + Box.TotalPagereads * KENPRate) * B.BoxSetPercent
                Next
            Next

            For Each Series As clsSet In colReadthrough
                For i As Integer = 0 To Series.List.Length - 1
                    Dim strAsin As String = Series.List(i).Trim
                    If Not colResult.Contains(strAsin) Then Continue For
                    Dim B As clsBook = colResult(strAsin)
                    B.AddToSeries(Series, i)
                    If i > 0 Then
                        Dim strPrev As String = Series.PrevItemASIN(i).Trim
                        Dim dblPrev As Double = If(strPrev <> "" AndAlso colResult.Contains(strPrev), SalesAndReads(colResult(strPrev)), 0)
                        B.SellThroughPercent = If(dblPrev > 0, SalesAndReads(B) / dblPrev, 0)
                    End If
                Next
            Next
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        Finally
            cFilters.GroupSeries = blnGroup
        End Try
        Return colResult
    End Function

    ''' <summary>
    ''' Sales with box set and free units, plus page reads over the book's KENPC where the table
    ''' holds it.
    ''' </summary>
    Private Function SalesAndReads(B As clsBook) As Double
        Dim iPages As Integer = cRestrict.GetKENPC(B.ASIN)
        Return B.SalesWithBoxSet + If(iPages > 0, B.TotalPagereads / iPages, 0)
    End Function

    Private Function TitleOf(strAsin As String) As String
        For Each B As clsBook In CombinedBooks
            If cRestrict.TranslateToAsin(B.ASIN) = strAsin Then Return B.Title
        Next
        Return strAsin
    End Function

End Class

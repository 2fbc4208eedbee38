' Turns advertising report exports into ad spend summed per ASIN and date, and answers spend
' queries from those sums. ProcessFile reads an .xlsx (converted to CSV first) or a .csv report
' and sums rows into colData, then ExportData writes them as <currency>_ADSPEND.csv or
' <currency>_BRAND.csv in the folder given to Init. LoadAdSpend later reads those files back into
' two clsAdSpend collections, one keyed by ASIN and date and one by date alone. The SpendOnDay
' functions read those collections and convert amounts to USD. Init must run before ProcessFile,
' because both the conversion and the export use ExportFolder.
Imports LibLorbeto
Imports LibLorbeto.Compat
Public Class clsAds

    ''' <summary>
    ''' Keyed "ASIN_date" as built by MakeSpendKeyASINDATE and filled only by LoadAdSpend, so the
    ''' SpendOnDay lookups return 0 until LoadAdSpend has run.
    ''' </summary>
    Private colAdspendPerDateAndASIN As New clsCollection(Of clsAdSpend)
    ''' <summary>
    ''' Keyed by date text alone, so each entry sums the spend of every ASIN on that date, per
    ''' currency, from both ADSPEND and BRAND files.
    ''' </summary>
    Private colAdspendPerDay As New clsCollection(Of clsAdSpend)

    Private UKHeader As String = "Date,Portfolio name,Currency,Campaign Name,Advertised ASIN,Impressions,Clicks,Click-Thru Rate (CTR),Cost Per Click (CPC),Spend,14 Day Total Sales (£),Total Advertising Cost of Sales (ACoS),Total Return on Advertising Spend (RoAS),14 Day Total KENP Read (#),14 Day Total Orders (#),14 Day Total Units (#),14 Day Conversion Rate"
    Private USHeader As String = "Date,Portfolio name,Currency,Campaign Name,Advertised ASIN,Impressions,Clicks,Click-Thru Rate (CTR),Cost Per Click (CPC),Spend,14 Day Total Sales ,Total Advertising Cost of Sales (ACoS) ,Total Return on Advertising Spend (RoAS),14 Day Total KENP Read (#),14 Day Total Orders (#),14 Day Total Units (#),14 Day Conversion Rate"
    Private aContent() As String
    Private strContent As String = ""
    ''' <summary>
    ''' Read from the Currency column of the first data row and used as the export file's prefix, so
    ''' each report is treated as a single currency.
    ''' </summary>
    Private ReportCurrency As String = ""
    Private ExportFolder As String
    ''' <summary>
    ''' Per-report running totals keyed "ASIN_date". They are emptied at the start of each
    ''' ProcessFile and written out by ExportData.
    ''' </summary>
    Private colData As New clsCollection(Of clsResult)

    ''' <summary>
    ''' Running totals for one ASIN on one reported date, summed over all of that day's report rows.
    ''' </summary>
    Private Class clsResult
        Public ASIN As String
        Public Impress As Integer
        Public Clicks As Integer
        Public Spend As Double
        Public ReportedDate As String
    End Class

    Public Sub Init(strExportFolder As String)
        ExportFolder = strExportFolder
    End Sub

    Private Sub Clear()
        colData.Clear()
    End Sub

    Public Sub ProcessFile(Filename As String)
        Dim bAllBrands As Boolean
        Const XLSX As String = ".xlsx"
        Dim aLine() As String
        Dim aFirstRow() As String
        Dim i As Integer

        ' Clearing first means each report is exported on its own, never merged with the previous
        ' file's totals.
        Clear()


        If Filename.ToLower.EndsWith(XLSX) Then
            Dim conv As New clsXLSX
            ' The converted CSVs land in ExportFolder. Only the first one is processed, because
            ' the loop exits after its recursive call. That call re-enters the .csv branch, so the
            ' converted name must also contain "Brands" or "Advertised".
            If conv.ConvertToCSV(Me.ExportFolder, Filename) Then
                For Each Convfilename In conv.colExportedCSVs
                    ProcessFile(Convfilename)
                    Exit Sub
                Next
            End If

        ElseIf Filename.EndsWith(".csv") Then

            ' The file name picks the column layout, and "Brands" is tested first. A name with
            ' neither word is ignored and nothing is exported.
            If Filename.Contains("Brands") Then
                bAllBrands = True
            ElseIf Filename.Contains("Advertised") Then
                bAllBrands = False
            Else
                Exit Sub
            End If

            strContent = Globals.cFile.ReadAsciiForcedF(Filename)
            ' Dropping ", " before splitting on commas keeps text such as a campaign named "A, B"
            ' in one field ("A B"), so the later column indexes stay aligned.
            strContent = Replace(strContent, ", ", " ")
            aContent = Split(strContent, vbCrLf)

            ' Row 0 is the header and row 1 the first data row. The file needs at least one line
            ' after the header for this lookup.
            aFirstRow = Split(aContent(1), ",")
            ReportCurrency = Replace(aFirstRow(2), Chr(34), "")

            ' Starts at 1 to skip the header. Rows with 14 or fewer fields, such as blank or
            ' trailing lines, are passed over.
            For i = 1 To aContent.Length - 1
                aLine = Split(aContent(i), ",")
                If aLine.Length > 14 Then


                    If bAllBrands Then
                        SummariseBrand(aLine)
                    Else
                        Summarise(aLine)
                    End If

                End If
            Next
            If bAllBrands Then
                ExportData("_BRAND.csv")
            Else
                ExportData("_ADSPEND.csv")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads the advertised-product layout: column 0 is the date, 4 the ASIN, 5 impressions, 6
    ''' clicks and 9 spend. Quotes are stripped from the date and the ASIN.
    ''' </summary>
    Private Sub Summarise(Currentline() As String)

        Dim strReportedDate As String

        Dim strImpressions As String
        Dim strClicks As String
        Dim strSpend As String
        Dim strASIN As String
        Dim strKey As String
        Dim intImpress As Integer
        Dim intClicks As Integer
        Dim dblSpend As Double
        Dim cD As clsResult


        If Currentline.Length > 13 Then

            strReportedDate = Replace(Currentline(0), Chr(34), "")

            ' A numeric date is treated as an OLE Automation serial and rewritten as yyyy-MM-dd,
            ' the same form MakeSpendKeyDATE(Date) produces for later lookups.
            If IsNumeric(strReportedDate) Then
                strReportedDate = Format(Date.FromOADate(strReportedDate), "yyyy-MM-dd")
            End If

            strASIN = Replace(Currentline(4), Chr(34), "")

            strKey = strASIN & "_" & strReportedDate

            strImpressions = Currentline(5)
            strClicks = Currentline(6)
            strSpend = Currentline(9)

            intImpress = CInt(strImpressions)
            intClicks = CInt(strClicks)
            ' Val reads only a leading number, so spend text that does not start with a digit
            ' becomes 0 and the next check drops the row.
            dblSpend = Val(strSpend)

            ' Rows with zero spend add nothing, so an ASIN and date with impressions but no spend
            ' never reaches the export.
            If dblSpend > 0 Then
                ' Rows sharing an ASIN and date, such as two campaigns spending 1.20 and 0.80,
                ' accumulate into one result with Spend 2.00.
                If colData.Contains(strKey) Then
                    cD = colData.Item(strKey)
                Else
                    cD = New clsResult
                    cD.ReportedDate = strReportedDate
                    cD.ASIN = strASIN
                    cD.Impress = 0
                    cD.Spend = 0
                    cD.Clicks = 0
                    colData.Add(cD, strKey, Nothing, Nothing)
                End If

                cD.Impress += intImpress
                cD.Clicks += intClicks
                cD.Spend += dblSpend
            End If

        End If
    End Sub


    ''' <summary>
    ''' Reads the brand layout, which has no ASIN column: column 3 is the campaign, then 4
    ''' impressions, 5 clicks and 8 spend. The ASIN is inferred from the campaign name, and the rows
    ''' are summed the same way Summarise does.
    ''' </summary>
    Private Sub SummariseBrand(Currentline() As String)

        Dim strReportedDate As String

        Dim strImpressions As String
        Dim strClicks As String
        Dim strSpend As String
        Dim strASIN As String
        Dim strKey As String
        Dim intImpress As Integer
        Dim intClicks As Integer
        Dim dblSpend As Double
        Dim cD As clsResult


        If Currentline.Length > 13 Then

            strReportedDate = Replace(Currentline(0), Chr(34), "")

            If IsNumeric(strReportedDate) Then
                strReportedDate = Format(Date.FromOADate(strReportedDate), "yyyy-MM-dd")
            End If
            Dim strCampaign As String = Currentline(3)
            strASIN = AsinFromCampaign(strCampaign)

            strKey = strASIN & "_" & strReportedDate

            strImpressions = Currentline(4)
            strClicks = Currentline(5)
            strSpend = Currentline(8)

            intImpress = CInt(strImpressions)
            intClicks = CInt(strClicks)
            dblSpend = Val(strSpend)

            If dblSpend > 0 Then
                If colData.Contains(strKey) Then
                    cD = colData.Item(strKey)
                Else
                    cD = New clsResult
                    cD.ReportedDate = strReportedDate
                    cD.ASIN = strASIN
                    cD.Impress = 0
                    cD.Spend = 0
                    cD.Clicks = 0
                    colData.Add(cD, strKey, Nothing, Nothing)
                End If

                cD.Impress += intImpress
                cD.Clicks += intClicks
                cD.Spend += dblSpend
            End If

        End If
    End Sub

    ''' <summary>
    ''' The first matching substring wins, so the longer pattern is tested before a shorter one it
    ''' contains. Every unmatched campaign becomes "UNKNOWN" and is summed under that single key.
    ''' </summary>
    Private Function AsinFromCampaign(C As String) As String
        If C.Contains("Hal Omni") Then Return "B008MIM91A"
        If C.Contains("Hal") Then Return "B005HGAJV2"
        If C.Contains("Jnr") Then Return "B005L632RG"
        If C.Contains("MIM") Then Return "B081922LSN"
        If C.Contains("Peace") Or C.Contains("PF") Then Return "B07BGJKYRW"
        If C.Contains("TSW") Then Return "B07S2ZMS3H"
        If C.Contains("RVD") Then Return "B07DMQ8BSQ"
        Return "UNKNOWN"
    End Function

    ''' <summary>
    ''' Writes one "date,ASIN,spend" line per result with no header, to a file such as
    ''' "GBP_ADSPEND.csv". This matches the three-field lines and currency prefix that LoadAdSpend
    ''' expects.
    ''' </summary>
    Private Sub ExportData(FileSuffix As String)

        Dim strFile As String = IO.Path.Combine(ExportFolder, ReportCurrency & FileSuffix)
        Dim sb As New Text.StringBuilder
        Dim spend As String


        For Each CD In colData
            ' Rounds to two places before conversion to text, so 3.456 is written as "3.46".
            spend = Math.Round(CD.Spend, 2)
            sb.AppendLine(CD.ReportedDate & "," & CD.ASIN & "," & spend)
        Next

        Globals.cFile.WriteAsciiForced(strFile, sb.ToString)
    End Sub


    ''' <summary>
    ''' Key must be built with MakeSpendKeyASINDATE so it matches the keys LoadAdSpend stored.
    ''' </summary>
    Public Function SpendOnDayForASIN(Store As String, Key As String) As Double

        If colAdspendPerDateAndASIN.Contains(Key) Then
            Dim dbl As Double
            Dim Curr As String
            Curr = TranslateStoreToCurrency(Store)
            ' An empty Store sums every currency converted to USD. A store with no mapped currency
            ' gives 0. Otherwise only that currency's amount is converted.
            If Store.Length = 0 Then
                dbl = colAdspendPerDateAndASIN.Item(Key).TotalSpendUSD
            Else
                If Curr.Length = 0 Then
                    dbl = 0
                Else
                    dbl = RoyaltyInUSD(Curr, colAdspendPerDateAndASIN.Item(Key).Spend(Curr))
                End If
            End If

            ' Rounded to one decimal, so 2.46 is returned as 2.5.
            Return Math.Round(dbl, 1)
        Else
            Return 0
        End If
    End Function


    ''' <summary>
    ''' Same store and currency rules as SpendOnDayForASIN, applied to the day's total across all
    ''' ASINs.
    ''' </summary>
    Public Function SpendOnDayTOTAL(Store As String, strDate As String) As Double

        If colAdspendPerDay.Contains(strDate) Then
            Dim dbl As Double
            Dim Curr As String
            Curr = TranslateStoreToCurrency(Store)
            If Store.Length = 0 Then
                dbl = colAdspendPerDay.Item(strDate).TotalSpendUSD
            Else
                If Curr.Length = 0 Then
                    dbl = 0
                Else
                    dbl = RoyaltyInUSD(Curr, colAdspendPerDay.Item(strDate).Spend(Curr))
                End If
            End If

            Return Math.Round(dbl, 1)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Reads the per-day collection, which holds ADSPEND and BRAND lines together.
    ''' </summary>
    Public Function SpendOnDayBrandTotal(Store As String, strDate As String) As Double

        If colAdspendPerDay.Contains(strDate) Then
            Dim dbl As Double
            Dim Curr As String
            Curr = TranslateStoreToCurrency(Store)
            If Store.Length = 0 Then
                dbl = colAdspendPerDay.Item(strDate).TotalSpendUSD
            Else
                If Curr.Length = 0 Then
                    dbl = 0
                Else
                    dbl = RoyaltyInUSD(Curr, colAdspendPerDay.Item(strDate).Spend(Curr))
                End If
            End If

            Return Math.Round(dbl, 1)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Lists the nonzero native amounts in the four currencies shown, rounded to one decimal and
    ''' separated by spaces. For example, GBP 3.46 plus CAD 2 gives "£3.5 C$2". A key that is not
    ''' found gives "".
    ''' </summary>
    Public Function SpendOnDayForASINBreakdown(Key As String) As String

        If colAdspendPerDateAndASIN.Contains(Key) Then
            Dim curr() As String = {"USD", "GBP", "CAD", "AUD"}
            Dim sym() As String = {"US$", "£", "C$", "A$"}
            Dim i As Integer

            Dim str As String = ""
            Dim dbl As Double

            For i = 0 To curr.Length - 1
                dbl = colAdspendPerDateAndASIN.Item(Key).Spend(curr(i))
                If dbl > 0 Then
                    str = str & sym(i) & Math.Round(dbl, 1) & " "
                End If
            Next

            str = str.Trim

            Return str
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Both parts are trimmed, so stray spaces around the fields of a loaded line still produce the
    ''' same key as a clean lookup.
    ''' </summary>
    Public Function MakeSpendKeyASINDATE(ASIN As String, AdDate As String) As String
        Return ASIN.Trim & "_" & AdDate.Trim
    End Function
    ''' <summary>
    ''' yyyy-MM-dd matches the dates ProcessFile writes for numeric report dates. Text dates are
    ''' stored as they appeared, so they only match when they already use this form.
    ''' </summary>
    Public Function MakeSpendKeyDATE(AdDate As Date) As String
        Return Format(AdDate, "yyyy-MM-dd")
    End Function
    Public Function MakeSpendKeyDATE(AdDate As String) As String
        Return AdDate.Trim
    End Function

    ''' <summary>
    ''' Reads every &lt;currency&gt;_ADSPEND.csv and &lt;currency&gt;_BRAND.csv that ExportData wrote
    ''' into Folder, whose lines end in the platform's newline. Each line adds its spend, in the
    ''' file's currency, to the ASIN and date entry and to the day's entry. A file that can't be
    ''' read is logged and skipped.
    ''' </summary>
    Public Sub LoadAdSpend(Folder As String)
        ' Both collections are cleared first, so a reload replaces earlier totals instead of
        ' adding to them.
        Dim colFiles As New clsCollection(Of String)
        Dim aLine() As String

        colAdspendPerDateAndASIN.Clear()
        colAdspendPerDay.Clear()
        Globals.cFile.FillFiles(Folder, "*.csv", colFiles)
        For Each fl As String In colFiles
            If fl.EndsWith("_ADSPEND.csv") Or fl.EndsWith("_BRAND.csv") Then
                Try
                    ' The currency is the file name up to its first underscore, for example "GBP"
                    ' from "GBP_ADSPEND.csv".
                    Dim Curr As String = fl.Substring(0, fl.IndexOf("_"))
                    GetCurrencyIndex(Curr)
                    For Each strLine In Split(Replace(Globals.cFile.ReadAsciiForcedF(IO.Path.Combine(Folder, fl)), vbCr, ""), vbLf)
                        aLine = Split(strLine, ",")
                        ' Only three-field lines count, which skips blank lines such as the empty
                        ' piece after the final newline.
                        If aLine.Length = 3 Then
                            Dim dblSpend As Double = CDbl(aLine(2))
                            ' Each line goes to both collections, so the per-day entry sums every
                            ' ASIN and both report kinds for that date.
                            AddSpend(colAdspendPerDateAndASIN, MakeSpendKeyASINDATE(aLine(1), aLine(0)), aLine(1), aLine(0), Curr, dblSpend)
                            AddSpend(colAdspendPerDay, MakeSpendKeyDATE(aLine(0)), "", aLine(0), Curr, dblSpend)
                        End If
                    Next
                Catch ex As Exception
                    Globals.cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
                End Try
            End If
        Next
    End Sub

    ''' <summary>
    ''' Creates the entry on first use of a key, then adds to its currency slot. Two lines of GBP
    ''' 2.5 and 1.0 for one key leave Spend("GBP") at 3.5.
    ''' </summary>
    Private Sub AddSpend(col As clsCollection(Of clsAdSpend), Key As String, ASIN As String, AdDate As String, Curr As String, Spend As Double)
        If Not col.Contains(Key) Then
            Dim cS As New clsAdSpend
            cS.ASIN = ASIN.Trim
            cS.AdDate = AdDate.Trim
            col.Add(cS, Key, Nothing, Nothing)
        End If
        col.Item(Key).Spend(Curr) += Spend
    End Sub

    ''' <summary>
    ''' Adds SpendOnDayForASIN for every day from FromDate to ToDate, both ends included.
    ''' </summary>
    Public Function SpendForASINTOTAL(Store As String, ASIN As String, FromDate As Date, ToDate As Date) As Double
        ' Each day's figure is already rounded to one decimal before it is added. FromDate later
        ' than ToDate gives 0, and times of day are dropped by .Date.
        Dim dbl As Double = 0
        Dim dDay As Date = FromDate.Date
        While dDay <= ToDate.Date
            dbl += SpendOnDayForASIN(Store, MakeSpendKeyASINDATE(ASIN, MakeSpendKeyDATE(dDay)))
            dDay = dDay.AddDays(1)
        End While
        Return dbl
    End Function

End Class

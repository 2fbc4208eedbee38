' Shared helpers for currency lookup and conversion, year-month dates, and loading set files. The
' currency code-to-index map is built lazily on first use from CurrencyStrings. The load routines
' fill the collections in modGlobalVar. Option Compare Text makes the string comparisons here
' case-insensitive.
Option Compare Text

Imports LibLorbeto
Imports LibLorbeto.Compat.CompatStd
Imports LibLorbeto.Globals


Public Module modSubs
    Private CurrInitialised As Boolean
    Private colCurrIndex As New clsCollection(Of Integer)
    ''' <summary>
    ''' On first call this maps each code to its array position, so "EUR" gives 2. An unknown code
    ''' makes the lookup throw, and the exception is passed on to the caller.
    ''' </summary>
    Public Function GetCurrencyIndex(Curr As String) As Integer
        If Not CurrInitialised Then
            Dim i = 0
            For Each CurrStr In CurrencyStrings
                colCurrIndex.Add(i, CurrStr)
                i += 1
            Next
            CurrInitialised = True
        End If

        Try
            Return colCurrIndex(Curr)
        Catch ex As Exception
            Throw
        End Try

    End Function
    Public Function FirstOfMonthAsString(ADate As Date) As String
        Return Format(New Date(ADate.Year, ADate.Month, 1), "yyyy-MM")
    End Function

    Public Function FirstOfMonthAsDate(ADate As Date) As Date
        Return New Date(ADate.Year, ADate.Month, 1)
    End Function
    ''' <summary>
    ''' Date arrives as yyyy-mm
    ''' </summary>
    Public Function GetDateFromYYYYMMString(strDate As String, SetToFirstDay As Boolean) As Date
        Try
            Dim Dt = System.DateTime.ParseExact(strDate, "yyyy-MM",
                        System.Globalization.CultureInfo.InvariantCulture).Date
            If SetToFirstDay Then
                Return New Date(Dt.Year, Dt.Month, 1)
            Else
                Return New Date(Dt.Year, Dt.Month, DateTime.DaysInMonth(Dt.Year, Dt.Month))

            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Function

    Public Sub LoadSeries()

        LoadData(SeriesFolder, colSeries)
        ' The index is rebuilt from colSeries, so it has to follow the load.
        CreateSeriesIndex()
    End Sub

    Public Sub LoadSellThrough()
        LoadData(ReadThroughFolder, colReadthrough)
    End Sub

    Private Sub CreateSeriesIndex()
        colSeriesNames.Clear()
        Try

            For Each Series As clsSet In colSeries
                For i = 0 To Series.List.Length - 1
                    If Series.List(i).Length > 0 Then
                        ' The key is the set name plus its one-based position, so the first entry
                        ' of "Saga" becomes "Saga01". Any exception, such as a duplicate key,
                        ' silently ends the indexing.
                        colSeriesNames.Add(Series.Name & Format(i + 1, "00"), Series.List(i))
                    End If
                Next
            Next
        Catch ex As Exception


        End Try

    End Sub

    Public Sub LoadBoxSets()

        LoadData(BoxSetFolder, colBoxSets)

    End Sub

    ''' <summary>
    ''' Each .txt file in the folder becomes one clsSet, named after the file without its extension.
    ''' Its List holds the non-empty lines that do not start with "#", in file order. A file with no
    ''' such lines gets an empty List. An exception stops the loading, and the sets already added
    ''' are kept.
    ''' </summary>
    Public Sub LoadData(Folder As String, ByRef col As clsCollection(Of clsSet))

        col.Clear()
        Try
            Dim colFiles As New clsCollection(Of String)
            Dim NewSet As clsSet
            Call cFile.FillFiles(Folder, ".txt", colFiles)

            Dim colLines As New clsCollection(Of String)


            For Each SetFile As String In colFiles
                SetFile = IO.Path.Combine(Folder, SetFile)

                NewSet = New clsSet
                NewSet.Name = cFile.FileOnly(cFile.FileWithoutExt(SetFile))
                Dim Datain As String() = cFile.ReadUnicodeFileIntoArray(SetFile)
                colLines.Clear()
                For Each line In Datain
                    If line.Length > 0 And Not line.StartsWith("#") Then
                        Call colLines.Add(line)
                    End If
                Next

                ReDim NewSet.List(colLines.Count - 1)
                For i = 0 To colLines.Count - 1
                    ' ByIndex is called with one-based positions.
                    NewSet.List(i) = colLines.ByIndex(i + 1)
                Next
                Call col.Add(NewSet)

            Next
        Catch ex As Exception
            Call cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)

        End Try


    End Sub


    Public Function RoyaltyInUSD(CurrencyCode As String, NonUSDRoyalty As Double) As Double
        Try
            ' A zero amount returns before any lookup, so it converts even with an unknown code.
            If NonUSDRoyalty = 0 Then Return 0
            If CurrencyCode = "USD" Then Return NonUSDRoyalty
            ' With the default EUR rate, 10 becomes about 11.7. An unknown code is logged and then
            ' rethrown.
            Return (NonUSDRoyalty * CurrencyRates(GetCurrencyIndex(CurrencyCode)))

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
            Throw
        End Try

    End Function


    ''' <summary>
    ''' Translates an amazon store code to a currency abbrevation
    ''' </summary>
    ''' <param name="StoreCode">amazon code for amazon store</param>
    ''' <returns>Returns GBP, EUR, USD etc for any store. If store is not known, an empty string is returned</returns>
    Public Function TranslateStoreToCurrency(StoreCode As String) As String
        ' Because of Option Compare Text, "uk" also matches. JP, MX, BR and NZ appear in
        ' StoreCodeStrings but still fall to the empty result.
        Select Case StoreCode
            Case "US"
                Return "USD"
            Case "UK"
                Return "GBP"
            Case "AU"
                Return "AUD"
            Case "CA"
                Return "CAD"
            Case "IN"
                Return "INR"
            Case "DE", "FR", "ES", "IT"
                Return "EUR"
            Case Else
                Return ""
        End Select

    End Function

End Module

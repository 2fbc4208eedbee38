' Holds one book's identifiers, format flags, averages fields, series and box-set membership, and
' its sales split by store in colSales. The indexed properties and SetActualKENPRoyaltyUSD go
' through ExistingOrAdd, so touching any store code creates a zeroed clsStoreSales for it. The
' Total functions sum across stores, AddSalesDataFrom merges another book's figures into this one,
' and the series lookups use the ASIN returned by UniversalAsin.
Imports LibLorbeto
Imports LibLorbeto.Compat
Public Class clsBook

    Public AddedToProject As Boolean
    Public ASIN As String = ""
    Private _Title As String = ""

    Public SWID As String = ""
    Public KDPAsin As String = ""
    Public KoboISBN As String = ""
    Public PBAsin As String = ""
    Public OtherAsin As String = ""
    Public GoogleKey As String = ""
    Public PPCode As String = ""
    Public AudioISBN As String = ""
    Public SaleDate As Date
    Public Marketplace As String = ""
    Public AdSpendUSD As Double
    Public GroupName As String = ""

    Public SevenDayAvg As Double = 0
    Public SevenDayUnitAvg As Double = 0
    Public SevenDayFreeAvg As Double = 0
    Public ThirtyDayUnitAvg As Double = 0
    Public ThirtyDayFreeAvg As Double = 0
    Public NinetyDayUnitAvg As Double = 0
    Public NinetyDayFreeAvg As Double = 0
    Public SevenDayKENPAvg As Integer = 0
    Public ThirtyDayKENPAvg As Integer = 0
    Public NinetyDayKENPAvg As Integer = 0
    ''' <summary>
    ''' Keyed by store code. Entries are created lazily by ExistingOrAdd, so even a read through a
    ''' property adds a store.
    ''' </summary>
    Public colSales As New clsCollection(Of clsStoreSales)
    Public InSeries As Boolean = False
    Public SeriesNum As Integer = 0
    Public SellThroughPercent As Double = 0
    Public InBoxSet As Boolean = False
    Public BoxSetASIN As String = ""
    Public BoxSetPercent As Double = 0
    Public BoxSetUnitsSold As Integer = 0
    Public BoxSalesValue As Double = 0

    Public Kindle As Boolean = False
    Public Google As Boolean = False
    Public SmashWords As Boolean = False
    Public Kobo As Boolean = False
    Public AuthorsRepublic As Boolean = False
    Public Paperback As Boolean = False
    Public Hardback As Boolean = False

    Public ManualEntry As Boolean = False
    Public KindleHistorical As Boolean = False
    Public SmashwordsGuess As Boolean = False

    Public Property Title As String
        Get
            Return _Title
        End Get
        Set(value As String)
            _Title = value
        End Set
    End Property

    ''' <summary>
    ''' SeriesNameAndNum and SeriesName look up colSeriesNames by this value, not by ASIN.
    ''' </summary>
    Public Function UniversalAsin() As String
        Return cRestrict.TranslateToAsin(ASIN)
    End Function

    Public ReadOnly Property AsinPlusTitle As String
        Get
            Return ASIN & " - " & Title
        End Get
    End Property

    ''' <summary>
    ''' Each store adds its royalty to two places and its page reads when positive, then a ";" even
    ''' when nothing was shown. US at 4.567 with 120 reads gives "US: 4.57 (US PR: 120) ;".
    ''' </summary>
    Public Function RoyaltyString() As String
        Dim str As String = ""

        For Each s In colSales
            If s.CombinedRoyaltyUSD > 0 Then
                str = str & " " & s.StoreCode & ": " & Math.Round(s.CombinedRoyaltyUSD, 2)
            End If
            If s.PageReads > 0 Then
                str = str & " (" & s.StoreCode & " PR: " & s.PageReads & ") "
            End If

            str = str & ";"
        Next

        Return str.Trim
    End Function

    Function TotalKENPRoyalty() As Double
        Dim dbl As Double = 0
        For Each CBR In colSales
            dbl += CBR.KURoyaltyUSD
        Next
        Return dbl
    End Function

    ''' <summary>
    ''' Clearing UseEstimatedKENP marks the store's KU royalty as a supplied figure. A store that
    ''' does not exist yet is created first.
    ''' </summary>
    Sub SetActualKENPRoyaltyUSD(StoreCode As String, KENP As Double)
        Dim Store As clsStoreSales = ExistingOrAdd(StoreCode)
        Store.UseEstimatedKENP = False
        Store.KURoyaltyUSD = KENP
    End Sub

    ''' <summary>
    ''' Sums each store's RoyaltyUSD only; KURoyaltyUSD is summed separately by TotalKENPRoyalty.
    ''' </summary>
    Function TotalRoyaltyUSD() As Double
        Dim dbl As Double = 0
        For Each CBR In colSales
            dbl += CBR.RoyaltyUSD
        Next
        Return dbl
    End Function

    Public Function TotalUnitsSold() As Integer
        Dim iRv As Integer = 0
        For Each CBR In colSales
            iRv += CBR.Sold
        Next
        Return iRv
    End Function

    Public Function TotalPagereads() As Integer
        Dim iRv As Integer = 0
        For Each CBR In colSales
            iRv += CBR.PageReads
        Next
        Return iRv
    End Function

    Public Function TotalFreeUnits() As Integer
        Dim iRv As Integer = 0
        For Each CBR In colSales
            iRv += CBR.Free
        Next
        Return iRv
    End Function

    ''' <summary>
    ''' The getter also goes through ExistingOrAdd, so reading an unknown store leaves a zero entry
    ''' that later shows up in SoldAt and colSales.Count.
    ''' </summary>
    Default Property RoyaltyUSD(StoreCode As String) As Double
        Get
            Dim cBR As clsStoreSales = ExistingOrAdd(StoreCode)
            Return cBR.RoyaltyUSD
        End Get
        Set(value As Double)
            Dim cBR As clsStoreSales = ExistingOrAdd(StoreCode)
            cBR.RoyaltyUSD = value
        End Set
    End Property

    Property PageReads(StoreCode As String) As Integer
        Get
            Dim cBR As clsStoreSales = ExistingOrAdd(StoreCode)
            Return cBR.PageReads
        End Get
        Set(value As Integer)
            Dim cBR As clsStoreSales = ExistingOrAdd(StoreCode)
            cBR.PageReads = value
        End Set
    End Property

    Property FreeUnits(StoreCode As String) As Integer
        Get
            Dim cBR As clsStoreSales = ExistingOrAdd(StoreCode)
            Return cBR.Free
        End Get
        Set(value As Integer)
            Dim cBR As clsStoreSales = ExistingOrAdd(StoreCode)
            cBR.Free = value
        End Set
    End Property

    Property UnitsSold(strStoreCode As String) As Integer
        Get
            Dim cBR As clsStoreSales = ExistingOrAdd(strStoreCode)
            Return cBR.Sold
        End Get
        Set(value As Integer)
            Dim cBR As clsStoreSales = ExistingOrAdd(strStoreCode)
            cBR.Sold = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the store's entry, adding an empty one under that code when absent. This is the
    ''' single place new stores enter colSales.
    ''' </summary>
    Private Function ExistingOrAdd(Store As String) As clsStoreSales
        Dim cBR As clsStoreSales

        If Not colSales.Contains(Store) Then
            cBR = New clsStoreSales
            cBR.StoreCode = Store
            colSales.Add(cBR, Store, Nothing, Nothing)
        Else
            cBR = colSales.Item(Store)
        End If
        Return cBR
    End Function
    ''' <summary>
    ''' Adds all five counters for every store in B, creating stores this book lacks.
    ''' </summary>
    Public Sub AddSalesDataFrom(B As clsBook)
        Dim cBRsrc As clsStoreSales
        Dim cBRdest As clsStoreSales

        For Each cBRsrc In B.colSales
            cBRdest = ExistingOrAdd(cBRsrc.StoreCode)
            cBRdest.KURoyaltyUSD += cBRsrc.KURoyaltyUSD
            cBRdest.PageReads += cBRsrc.PageReads
            cBRdest.RoyaltyUSD += cBRsrc.RoyaltyUSD
            cBRdest.Sold += cBRsrc.Sold
            cBRdest.Free += cBRsrc.Free
        Next
    End Sub
    ''' <summary>
    ''' Adds Sold, page reads and both royalties for one store only; Free is not copied here.
    ''' </summary>
    Public Sub AddSalesDataFrom(B As clsBook, StoreCode As String)
        Dim cBRsrc As clsStoreSales
        Dim cBRdest As clsStoreSales

        ' If B has no entry for that store, nothing changes and no empty entry is created here.
        If B.colSales.Contains(StoreCode) Then
            cBRsrc = B.colSales.Item(StoreCode)
            cBRdest = ExistingOrAdd(StoreCode)
            cBRdest.KURoyaltyUSD += cBRsrc.KURoyaltyUSD
            cBRdest.PageReads += cBRsrc.PageReads
            cBRdest.RoyaltyUSD += cBRsrc.RoyaltyUSD
            cBRdest.Sold += cBRsrc.Sold
        End If

    End Sub

    ''' <summary>
    ''' Units, box-set units and free units together. For example, 3 sold, 2 box set and 5 free give
    ''' 10.
    ''' </summary>
    Public ReadOnly Property SalesWithBoxSet() As Double
        Get
            Return TotalUnitsSold() + BoxSetUnitsSold + TotalFreeUnits()
        End Get
    End Property

    Public Sub AddToBoxSet(ASINOfBoxSet As String, BooksInBoxSet As Integer)
        Try
            InBoxSet = True
            BoxSetASIN = ASINOfBoxSet
            ' Each book gets an equal share, so 4 books give 0.25. A count of zero or less keeps
            ' the share at 0 instead of dividing by zero.
            If BooksInBoxSet > 0 Then
                BoxSetPercent = 1 / BooksInBoxSet
            Else
                BoxSetPercent = 0
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' SeriesNum is one past the index given, so index 0 makes the book number 1.
    ''' </summary>
    Public Sub AddToSeries(cSet As clsSet, PrevItemIndex As Integer)
        Try
            InSeries = True

            SeriesNum = PrevItemIndex + 1

        Catch ex As Exception

        End Try
    End Sub

    Public Function SoldAt() As String
        Dim cBR As clsStoreSales
        Dim sb As System.Text.StringBuilder
        Dim intSold As Integer

        If colSales.Count = 0 Then
            SoldAt = ""
            Exit Function
        End If

        ' A single store is named without its count, whatever it sold.
        If colSales.Count = 1 Then
            SoldAt = colSales.Item(1).StoreCode
            Exit Function
        End If

        ' With several stores, each is listed with its count when it sold more than one. US with 3
        ' and UK with 1 gives "US 3,UK".
        If colSales.Count > 1 Then
            sb = New System.Text.StringBuilder
            intSold = 0
            For Each cBR In colSales
                If sb.Length > 0 Then sb.Append(",")
                intSold = cBR.Sold
                If intSold > 1 Then
                    sb.Append(cBR.StoreCode & " " & intSold)
                Else
                    sb.Append(cBR.StoreCode)
                End If
            Next
            SoldAt = sb.ToString
            Exit Function
        End If

    End Function


    ''' <summary>
    ''' Returns the stored series text as it is, or "" when the translated ASIN has no entry.
    ''' </summary>
    Public Function SeriesNameAndNum() As String
        Dim strASIN As String = UniversalAsin()

        Try
            If colSeriesNames.Contains(strASIN) Then
                SeriesNameAndNum = colSeriesNames.Item(UniversalAsin)
            Else
                SeriesNameAndNum = ""
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function SeriesName() As String
        Dim strASIN As String = UniversalAsin()
        Dim str As String = ""

        Try
            If colSeriesNames.Contains(strASIN) Then
                str = colSeriesNames.Item(UniversalAsin)
                ' Trailing digits are stripped one at a time, but not the space before them. "Saga
                ' 12" becomes "Saga ".
                While str.Length > 0 AndAlso IsNumeric(str.Substring(str.Length - 1, 1))
                    str = str.Substring(0, str.Length - 1)
                End While
                Return str
            Else
                Return ""
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Keeps only the named store's entry. If that store is absent, every entry is removed.
    ''' </summary>
    Public Sub RemoveCodesExcept(KeepCode As String)
        If colSales.Contains(KeepCode) Then
            Dim BR As clsStoreSales = colSales.Item(KeepCode)
            colSales.Clear()
            colSales.Add(BR, KeepCode, Nothing, Nothing)
        Else
            colSales.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Returns units from every store, but only when the Paperback flag is set; otherwise 0.
    ''' </summary>
    Function TotalPBSold() As Integer
        If Not Paperback Then
            Return 0
        Else
            Return TotalUnitsSold()
        End If
    End Function


End Class

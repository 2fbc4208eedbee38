''' <summary>
''' Holds one entry's ad spend as one amount per currency slot, indexed through GetCurrencyIndex.
''' TotalSpendUSD takes the "USD" amount unconverted and adds slots 1 onward, each converted by
''' RoyaltyInUSD.
''' </summary>
Public Class clsAdSpend
    Public ASIN As String
    Public AdDate As String
    Private AdSpend(CurrencyRates.Length - 1) As Double

    Public Function TotalSpendUSD() As Double
        Dim dbl As Double = Spend("USD")
        For i = 1 To AdSpend.Length - 1
            dbl += RoyaltyInUSD(CurrencyStrings(i), AdSpend(i))
        Next
        Return dbl
    End Function

    Default Property Spend(Currency As String) As Double
        Get
            Dim idx As Integer = GetCurrencyIndex(Currency)
            Return AdSpend(idx)
        End Get
        Set(value As Double)
            Dim idx As Integer = GetCurrencyIndex(Currency)
            AdSpend(idx) = value
        End Set
    End Property


End Class

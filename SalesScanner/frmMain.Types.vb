' Declares form-level types: a Tabs enumeration numbering twenty-one views from zero, and a
' private per-series, per-store record that keeps ad spend and sales for three periods in parallel
' arrays indexed by AdSummaryType.
Imports LibLorbetoWin.LorbetoDialogs
Imports System.Threading
Imports LibSalesScanner
Imports SalesScanner.RoyaltyCalculator
Imports SalesScanner.BookType
Imports System.Windows

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Public Enum Tabs As Integer
        Summary
        Today
        Yesterday
        TwoDaysAgo
        ThreeDaysAgo
        FourDaysAgo
        FiveDaysAgo
        SixDaysAgo
        ThisMonth
        Last7Days
        ThirtyDays
        NinetyDays
        PrevMonth
        AllData
        SellThrough
        DailyAvg
        PerMonth
        AvgUnits
        KENPMoves
        CustomRange
        AdSpend
    End Enum

    Private Class clsSeriesEntry
        Public Series As String
        Public Store As String
        Private mvarAds() As Double
        Private mvarSales() As Double

        Sub New()
            ' Upper bound 2 gives three slots, 0 to 2, one per AdSummaryType value.
            ReDim mvarAds(2)
            ReDim mvarSales(2)
        End Sub

        ''' <summary>
        ''' Adds ad spend over all three periods, e.g. 5 + 4 + 12 gives 21.
        ''' </summary>
        Public Function TotalAds() As Double
            Return mvarAds(AdSummaryType.SevenDay) + mvarAds(AdSummaryType.PrevSeven) + mvarAds(AdSummaryType.ThirtyDay)
        End Function

        ''' <summary>
        ''' Default property, so entry(AdSummaryType.SevenDay) reads or writes ad spend directly.
        ''' </summary>
        Default Public Property Ads(ByVal Type As AdSummaryType) As Double
            Get
                Return mvarAds(Type)
            End Get
            Set(ByVal value As Double)
                mvarAds(Type) = value
            End Set
        End Property

        Public Property Sales(ByVal Type As AdSummaryType) As Double
            Get
                Return mvarSales(Type)
            End Get
            Set(ByVal value As Double)
                mvarSales(Type) = value
            End Set
        End Property

        ''' <summary>
        ''' Sales minus ads for one period, e.g. 50 - 20 gives 30; negative when spend exceeds
        ''' sales.
        ''' </summary>
        Public Function Net(ByVal Type As AdSummaryType) As Double
            Return Sales(Type) - Ads(Type)
        End Function

    End Class

    ''' <summary>
    ''' Explicit values 0 to 2 serve as indices into both arrays.
    ''' </summary>
    Private Enum AdSummaryType As Integer
        SevenDay = 0
        PrevSeven = 1
        ThirtyDay = 2
    End Enum

End Class

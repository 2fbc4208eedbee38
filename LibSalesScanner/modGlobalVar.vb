' Holds the application-wide state: file and folder paths filled in by InitSalesScanner, currency
' tables, shared service objects, and the set collections that LoadData fills.
Imports LibLorbeto

Public Module modGlobalVar
    Public PermanentDataFolder As String               ' Where the permanent data for this application is stored
    Public CacheFolder As String                       ' Folder for temporary content
    Public SETTINGS_FILE As String
    Public ASIN_TABLE_FILE As String
    Public KENPC_TABLE_FILE As String
    Public SW_OVERRIDE_FILE As String
    Public BoxSetFolder As String
    Public SeriesFolder As String
    Public ReadThroughFolder As String
    Public cBooks As New clsBooks

    ''' <summary>
    ''' The currency arrays below are indexed by these values in the same order, so GBP (1) pairs
    ''' with "GBP", store "UK" and rate 1.33.
    ''' </summary>
    Public Enum CurrencyIDX
        USD
        GBP
        EUR
        INR
        CAD
        AUD
        JPY
        MXN
        BRL
        NZD

    End Enum


    Public CurrencyStrings() As String = {"USD", "GBP", "EUR", "INR", "CAD", "AUD", "JPY", "MXN", "BRL", "NZD"}


    Public StoreCodeStrings() As String = {"US", "UK", "EU", "IN", "CA", "AU", "JP", "MX", "BR", "NZ"}


    ''' <summary>
    ''' Rates are USD per unit of each currency, since RoyaltyInUSD multiplies by them. The F suffix
    ''' makes these Single literals, which are widened to Double.
    ''' </summary>
    Public DefaultCurrencyRates() As Double = {1, 1.33F, 1.17F, 0.015F, 0.77F, 0.7F, 0.0091F, 0.051F, 0.27F, 0.65F}
    ''' <summary>
    ''' Sized to match the defaults and all zeros until LoadCurrencies fills it.
    ''' </summary>
    Public CurrencyRates(DefaultCurrencyRates.Length - 1) As Double


    Public cAuthors As New clsAuthors
    Public cScan As New clsReadData

    Public cRestrict As New clsRestrictData
    Public cAds As New clsAds

    Public RegName As String = ""
    Public RegSerial As String = ""
    Public Registered As Boolean = False
    Public KENPRate As Double = 0.0045


    Public colBoxSets As New clsCollection(Of clsSet)
    Public colSeries As New clsCollection(Of clsSet)
    Public colReadthrough As New clsCollection(Of clsSet)
    ''' <summary>
    ''' Filled by CreateSeriesIndex, which keys each entry by series name plus its two-digit
    ''' position.
    ''' </summary>
    Public colSeriesNames As New clsCollection(Of String)

End Module

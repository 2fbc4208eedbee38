''' <summary>
''' Holds the choices that PassesFilters and the range sums read: one flag per store, set through
''' the constructor, plus BookFilter and MarketFilter, which apply only when RestrictASIN or
''' UseMarketFilter is set, and GroupSeries, which folds results by series name.
''' </summary>
Public Class clsStoreFilter
    Public KDP As Boolean
    Public KDPHist As Boolean
    Public Google As Boolean
    Public Smashwords As Boolean
    Public CreateSpace As Boolean
    Public Kobo As Boolean
    Public Custom As Boolean
    Public AuthorsRepublic As Boolean
    Public Hardbacks As Boolean
    Public BookFilter As String = ""
    Public RestrictASIN As Boolean = False
    Public MarketFilter As String = ""
    Public UseMarketFilter As Boolean = False
    Public GroupSeries As Boolean
    Public Sub New(ShowKDP As Boolean, ShowGoogle As Boolean, ShowSW As Boolean, ShowCS As Boolean, ShowKobo As Boolean, ShowKDPHist As Boolean, ShowCustom As Boolean, ShowAR As Boolean, ShowHB As Boolean)
        Me.KDP = ShowKDP
        Me.KDPHist = ShowKDPHist
        Me.Google = ShowGoogle
        Me.Smashwords = ShowSW
        Me.CreateSpace = ShowCS
        Me.Kobo = ShowKobo
        Me.Custom = ShowCustom
        Me.AuthorsRepublic = ShowAR
        Me.Hardbacks = ShowHB
    End Sub
End Class

''' <summary>
''' Holds one store code's sales figures. While UseEstimatedKENP is True, its default, KURoyaltyUSD
''' returns PageReads times KENPRate, so an assigned value is stored but read only once that flag is
''' cleared; CombinedRoyaltyUSD adds it to RoyaltyUSD.
''' </summary>
Public Class clsStoreSales
    Public StoreCode As String
    Public RoyaltyUSD As Double
    Private mvarKURoyaltyUSD As Double
    Public PageReads As Integer
    Public Sold As Integer
    Public Free As Integer
    Public Function CombinedRoyaltyUSD() As Double
        Return RoyaltyUSD + KURoyaltyUSD
    End Function

    Public UseEstimatedKENP As Boolean = True


    Public Property KURoyaltyUSD As Double

        Get
            If UseEstimatedKENP = True Then
                Return PageReads * KENPRate
            Else
                Return mvarKURoyaltyUSD
            End If
        End Get
        Set(value As Double)
            mvarKURoyaltyUSD = value
        End Set
    End Property

    Public Sub New()

    End Sub
    Public Sub New(strStoreCode As String)
        Me.StoreCode = strStoreCode
    End Sub


End Class

''' <summary>
''' Holds one dated record of integer counts plus two royalty totals that start at zero.
''' </summary>
Public Class clsPerMonth
    Public dDate As Date
    Public iUnits As Integer
    Public iFreebies As Integer
    Public iKENP As Integer
    Public dRoyalty As Double = 0.0#
    Public dKENPRoyalty As Double = 0.0#
End Class

Imports LibLorbetoWin.LorbetoDialogs
Imports System.Threading
Imports LibSalesScanner
Imports SalesScanner.RoyaltyCalculator
Imports SalesScanner.BookType
Imports System.Windows

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


End Class

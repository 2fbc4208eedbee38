Imports SalesScanner

''' <summary>
''' The charts are read back from the bitmaps: each run of bar-coloured pixel columns is one bar,
''' and its height is the number of bar-coloured pixels in its tallest column.
''' </summary>
Public Class ChartTests

    Private Shared ReadOnly DailyHeaders As String() = {"Date", "Day", "Sales", "Freebies", "Royalty USD", "KENP", "KENP $", "7 Day Average", "Avg KENP", "Ad Spend", "Net"}
    Private Shared ReadOnly MonthHeaders As String() = {"Month", "Units Sold", "Free Units", "Royalty", "KENP", "KENP $", "Total", "Avg/Day", "Avg/Week"}

    ''' <summary>
    ''' Headers become the columns, and each row's first cell becomes the item text with the rest as
    ''' subitems; with no rows, the list has only columns.
    ''' </summary>
    Private Shared Function NewList(Headers As String(), ParamArray Rows As String()()) As ListView
        Dim lv As New ListView
        For Each h As String In Headers
            lv.Columns.Add(h)
        Next
        For Each r As String() In Rows
            Dim itemX As ListViewItem = lv.Items.Add(r(0))
            For i As Integer = 1 To r.Length - 1
                itemX.SubItems.Add(r(i))
            Next
        Next
        Return lv
    End Function

    ''' <summary>
    ''' The scan goes column by column: a column with any pixel exactly Colour (full ARGB) starts a
    ''' new bar if the column before had none, or else extends the current bar, which keeps its
    ''' tallest count; counts 0, 5, 7, 0, 3 give [7, 3]. Bars drawn with no gap between them would
    ''' read as one bar, and blended edge pixels are not counted.
    ''' </summary>
    Private Shared Function BarHeights(pb As PictureBox, Colour As Color) As List(Of Integer)
        Dim bmp As Bitmap = CType(pb.Image, Bitmap)
        Dim Heights As New List(Of Integer)
        Dim bInBar As Boolean = False
        ' The chart must draw an image of exactly the box's size.
        Assert.Equal(pb.Size, bmp.Size)
        For x As Integer = 0 To bmp.Width - 1
            Dim iCount As Integer = 0
            For y As Integer = 0 To bmp.Height - 1
                If bmp.GetPixel(x, y).ToArgb = Colour.ToArgb Then iCount += 1
            Next
            If iCount > 0 AndAlso Not bInBar Then Heights.Add(0)
            If iCount > 0 Then Heights(Heights.Count - 1) = Math.Max(Heights(Heights.Count - 1), iCount)
            bInBar = iCount > 0
        Next
        Return Heights
    End Function

    <Fact>
    Public Sub MonthlyCharts_BarsFollowListOldestFirst_TotalsLeftOut()
        ' Rows as FillPerMonth writes them, not in date order, plus a totals row that must not
        ' be drawn.
        Dim lv = NewList(MonthHeaders,
            {"2024-03", "5", "", "$50", "1000", "$5", "$55", "$10", "$70"},
            {"2024-01", "9", "1", "$150", "3000", "$14", "$164", "$30", "$210"},
            {"2024-02", "7", "", "$100", "2000", "$9", "$109", "$20", "$140"},
            {"TOTALS", "21", "1", "$300", "60000", "$28", "$328", "$999", "$999"})
        ' The two boxes differ in size, so each image is checked against its own box.
        Dim pbRoyalty As New PictureBox With {.Size = New Size(300, 120)}
        Dim pbKENP As New PictureBox With {.Size = New Size(320, 110)}

        Call New clsChart().DrawMonthlyAvgCharts(lv, pbRoyalty, pbKENP)

        Dim hR = BarHeights(pbRoyalty, clsChart.RoyaltyColour)
        Dim hK = BarHeights(pbKENP, clsChart.KENPColour)
        ' Three bars, because the TOTALS row, whose 60000 KENP would tower over the rest, is not
        ' drawn; every value column falls from 2024-01 to 2024-03, so this checks the oldest-first
        ' order, not which column is plotted.
        Assert.Equal(3, hR.Count)
        Assert.True(hR(0) > hR(1) AndAlso hR(1) > hR(2), String.Join(",", hR))
        Assert.Equal(3, hK.Count)
        Assert.True(hK(0) > hK(1) AndAlso hK(1) > hK(2), String.Join(",", hK))
    End Sub

    <Fact>
    Public Sub DailyAvgCharts_UseSevenDayAverageAndKENP_OldestFirst()
        ' As AddToList writes them: a day with no 7-day average is padded with blanks, and a day
        ' without reads shows "0" and "-".
        Dim lv = NewList(DailyHeaders,
            {"2025-05-02", "Friday", "2", "", "$9.50", "350", "$1.58", "$12", "300", "$2", "$7.5"},
            {"2025-05-03", "Saturday", "1", "", "$3.00", "0", "-", "$4", "250", "", "$3"},
            {"2025-05-01", "Thursday", "1", "", "$2.45", "100", "$0.45", "", "", "", "$2.5"},
            {"TOTALS", "", "4", "", "$14.95", "9999", "$2.03", "$99", "999", "$2", "$12.9"})
        Dim pbRoyalty As New PictureBox With {.Size = New Size(400, 140)}
        Dim pbKENP As New PictureBox With {.Size = New Size(420, 130)}

        Call New clsChart().DrawDailyAvgCharts(lv, pbRoyalty, pbKENP)

        Dim hR = BarHeights(pbRoyalty, clsChart.RoyaltyColour)
        Dim hK = BarHeights(pbKENP, clsChart.KENPColour)
        ' Two royalty bars, $12 then $4: the chart follows "7 Day Average", which is blank on the
        ' 1st, and not "Royalty USD", which would give three bars.
        Assert.Equal(2, hR.Count)
        Assert.True(hR(0) > hR(1), String.Join(",", hR))
        ' Oldest first: 100 pages on the 1st, then 350 on the 2nd, nothing on the 3rd.
        Assert.Equal(2, hK.Count)
        Assert.True(hK(0) < hK(1), String.Join(",", hK))
    End Sub

    <Fact>
    Public Sub EmptyList_GivesBlankChartsWithoutError()
        ' pbRoyalty starts with a 5 × 5 image, so the size check shows it is replaced by one the
        ' size of the box; pbKENP starts with no image.
        Dim pbRoyalty As New PictureBox With {.Size = New Size(200, 100), .Image = New Bitmap(5, 5)}
        Dim pbKENP As New PictureBox With {.Size = New Size(150, 90)}

        Call New clsChart().DrawMonthlyAvgCharts(NewList(MonthHeaders), pbRoyalty, pbKENP)

        For Each pb As PictureBox In {pbRoyalty, pbKENP}
            Dim bmp As Bitmap = CType(pb.Image, Bitmap)
            Assert.Equal(pb.Size, bmp.Size)
            For x As Integer = 0 To bmp.Width - 1
                For y As Integer = 0 To bmp.Height - 1
                    ' Every pixel must be the background colour, so an empty list draws no axes,
                    ' labels or bars.
                    Assert.Equal(clsChart.BackColour.ToArgb, bmp.GetPixel(x, y).ToArgb)
                Next
            Next
        Next
    End Sub

End Class

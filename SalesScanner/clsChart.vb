Imports System.Globalization

''' <summary>
''' Draws the bar charts under the Daily Avg and Per Month lists. The figures are read back from
''' the list rows as filled, so the bars always match what the list shows.
''' </summary>
Public Class clsChart
    Public Shared ReadOnly BackColour As Color = Color.White
    Public Shared ReadOnly RoyaltyColour As Color = Color.SteelBlue
    Public Shared ReadOnly KENPColour As Color = Color.SeaGreen

    Private Const TOTAL_TITLE As String = "TOTALS"

    Public Sub DrawDailyAvgCharts(List As ListView, pbRoyalty As PictureBox, pbKENP As PictureBox)
        DrawChart(List, "7 Day Average", "7 Day Average Royalty (USD)", "$", RoyaltyColour, pbRoyalty)
        DrawChart(List, "KENP", "KENP Page Reads per Day", "", KENPColour, pbKENP)
    End Sub

    Public Sub DrawMonthlyAvgCharts(List As ListView, pbRoyalty As PictureBox, pbKENP As PictureBox)
        DrawChart(List, "Avg/Day", "Average Royalty per Day (USD)", "$", RoyaltyColour, pbRoyalty)
        DrawChart(List, "KENP", "KENP Page Reads per Month", "", KENPColour, pbKENP)
    End Sub

    ''' <summary>
    ''' Draws one bar per list row (the totals row left out), oldest on the left, taking the value
    ''' from the column whose header is Header. An empty list or a missing column gives a blank
    ''' chart.
    ''' </summary>
    Private Sub DrawChart(List As ListView, Header As String, Title As String, Prefix As String, BarColour As Color, pb As PictureBox)
        Dim bmp As New Bitmap(Math.Max(1, pb.Width), Math.Max(1, pb.Height))
        Dim Labels As New List(Of String)
        Dim Values As New List(Of Double)
        Dim iCol As Integer = -1

        For i As Integer = 0 To List.Columns.Count - 1
            If List.Columns(i).Text = Header Then iCol = i : Exit For
        Next
        If iCol >= 0 Then
            ' The list may be sorted on any column; the first column is yyyy-MM-dd or yyyy-MM, so
            ' an ordinal sort of its text puts the oldest first.
            For Each itemX As ListViewItem In List.Items.Cast(Of ListViewItem).Where(Function(r) r.Text <> TOTAL_TITLE).OrderBy(Function(r) r.Text, StringComparer.Ordinal)
                Labels.Add(itemX.Text)
                ' Rows without the 7-day average are shorter or padded with blanks; both count as 0.
                Values.Add(If(iCol < itemX.SubItems.Count, ToValue(itemX.SubItems(iCol).Text), 0))
            Next
        End If

        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(BackColour)
            If Labels.Count > 0 Then
                Using f As New Font(pb.Font.FontFamily, 7.5F), fTitle As New Font(pb.Font.FontFamily, 8.5F, FontStyle.Bold)
                    Plot(g, bmp.Size, Title, Prefix, Labels, Values, BarColour, f, fTitle)
                End Using
            End If
        End Using

        ' The new image is set before the old one is disposed, so the box never paints a
        ' disposed image.
        Dim Old As Image = pb.Image
        pb.Image = bmp
        If Old IsNot Nothing Then Old.Dispose()
    End Sub

    Private Sub Plot(g As Graphics, sz As Size, Title As String, Prefix As String, Labels As List(Of String), Values As List(Of Double), BarColour As Color, f As Font, fTitle As Font)
        Dim n As Integer = Labels.Count
        ' About four gridlines: the step is 1, 2, 2.5 or 5 times a power of ten.
        Dim dMax As Double = Math.Max(Values.Max, 0)
        If dMax <= 0 Then dMax = 1
        Dim dMag As Double = Math.Pow(10, Math.Floor(Math.Log10(dMax / 4)))
        Dim dStep As Double = dMag * 10
        For Each m As Double In {1, 2, 2.5, 5}
            If dMag * m >= dMax / 4 Then dStep = dMag * m : Exit For
        Next
        Dim iTicks As Integer = CInt(Math.Ceiling(dMax / dStep - 0.000001))
        Dim dTop As Double = iTicks * dStep

        Dim YLabel As Func(Of Integer, String) = Function(t) Prefix & (t * dStep).ToString("#,0.##")
        ' The margins leave room for the y values and for half a date label at either end.
        Dim fLabelW As Single = Labels.Max(Function(s) g.MeasureString(s, f).Width) + 6
        Dim iLeft As Integer = CInt(Math.Max(g.MeasureString(YLabel(iTicks), f).Width + 6, fLabelW / 2))
        Dim iTop As Integer = fTitle.Height + 4
        Dim iBottom As Integer = f.Height + 4
        Dim rc As New Rectangle(iLeft, iTop, sz.Width - iLeft - CInt(fLabelW / 2), sz.Height - iTop - iBottom)

        g.DrawString(Title, fTitle, Brushes.Black, Math.Max(0, (sz.Width - g.MeasureString(Title, fTitle).Width) / 2), 2)
        If rc.Width < n OrElse rc.Height < 10 Then Exit Sub

        Using pGrid As New Pen(Color.Gainsboro), bBar As New SolidBrush(BarColour),
            sfRight As New StringFormat With {.Alignment = StringAlignment.Far, .LineAlignment = StringAlignment.Center}
            For t As Integer = 0 To iTicks
                Dim y As Integer = rc.Bottom - CInt(t * rc.Height / iTicks)
                g.DrawLine(pGrid, rc.Left, y, rc.Right, y)
                ' The 0 value sits just above the axis so it cannot run into the date labels.
                g.DrawString(YLabel(t), f, Brushes.DimGray, New RectangleF(0, y - f.Height, iLeft - 3, If(t = 0, f.Height, f.Height * 2)), sfRight)
            Next

            Dim dSlot As Double = rc.Width / n
            Dim iBarW As Integer = Math.Max(1, Math.Min(48, CInt(dSlot * 0.7)))
            ' Labels are thinned so they do not overlap, counting back from the newest so the
            ' latest date or month always has one.
            Dim iEvery As Integer = Math.Max(1, CInt(Math.Ceiling(fLabelW / dSlot)))
            For i As Integer = 0 To n - 1
                Dim dMid As Double = rc.Left + (i + 0.5) * dSlot
                Dim iH As Integer = CInt(Math.Max(Values(i), 0) / dTop * rc.Height)
                If iH > 0 Then g.FillRectangle(bBar, CInt(dMid - iBarW / 2), rc.Bottom - iH, iBarW, iH)
                If (n - 1 - i) Mod iEvery = 0 Then
                    Dim w As Single = g.MeasureString(Labels(i), f).Width
                    g.DrawString(Labels(i), f, Brushes.DimGray, CSng(dMid - w / 2), rc.Bottom + 2)
                End If
            Next
            g.DrawLine(Pens.Gray, rc.Left, rc.Top, rc.Left, rc.Bottom)
            g.DrawLine(Pens.Gray, rc.Left, rc.Bottom, rc.Right, rc.Bottom)
        End Using
    End Sub

    ''' <summary>
    ''' Reads a list cell such as "$12", "$1,234.50" or "350"; blank, "-" and unreadable text give
    ''' 0.
    ''' </summary>
    Private Function ToValue(strText As String) As Double
        Dim d As Double
        If Double.TryParse(strText.Replace("$", "").Trim, NumberStyles.Number, CultureInfo.CurrentCulture, d) Then Return d
        Return 0
    End Function

End Class

' Reads a legacy Excel workbook with ExcelDataReader and turns each worksheet into a
' semicolon-delimited CSV file in an export folder. ConvertToCSV first loads every sheet into
' private clsSheet, clsRow and clsCell objects, keeping each cell's number format string next to
' its value. Only after the whole workbook is read does SheetsToCSV write the files. It converts
' cells whose format shows a pound or euro sign to USD through RoyaltyInUSD. colSheetnames is
' cleared on each conversion and then lists the space-stripped title of each sheet as it is
' written.
Imports ExcelDataReader
Imports LibLorbeto
Imports LibLorbeto.Compat.CompatStd
Imports LibLorbeto.Globals

Public Class clsXLS

    ''' <summary>
    ''' Each value is followed by this separator, including the last one in a row, so a three-cell
    ''' row is written as "a;b;c;".
    ''' </summary>
    Private Delimiter As String = ";"
    Public colSheetnames As New clsCollection(Of String)


    Public Function ConvertToCSV(strExportFolder As String, XLFile As String) As Boolean
        ' Clearing first means a failed or repeated call leaves only the names from this run.
        Call colSheetnames.Clear()


        Try
            If Not cFile.FileExists(XLFile) Then
                cLog.AddAction("File not found", Reflection.MethodBase.GetCurrentMethod)
                Return False
            End If


            ' The reader yields one result set per worksheet. Read advances through its rows and
            ' NextResult moves on to the next sheet.
            Using reader As IExcelDataReader = ExcelDataReader.ExcelReaderFactory.CreateReader(IO.File.Open(XLFile, IO.FileMode.Open, IO.FileAccess.Read))
                Dim Cell As New clsCell
                Dim Row As clsRow
                Dim Sheet As clsSheet

                Dim AllSheets As New clsCollection(Of clsSheet)

                ' The Do...Loop While form handles the current sheet before NextResult is called,
                ' so the first sheet is never skipped.
                Do
                    Sheet = New clsSheet
                    Sheet.Title = reader.Name

                    While reader.Read()
                        Row = New clsRow
                        For i = 0 To reader.FieldCount - 1
                            Cell = New clsCell()
                            ' The format string is kept so that SheetsToCSV can spot currency
                            ' symbols; the raw value alone carries no currency.
                            Cell.Format = reader.GetNumberFormatString(i)
                            Cell.Value = reader.GetValue(i)
                            Call Row.Add(Cell)
                        Next
                        Call Sheet.Add(Row)
                    End While
                    Call AllSheets.Add(Sheet)
                Loop While reader.NextResult()
                If SheetsToCSV(strExportFolder, AllSheets) Then
                    Return True
                Else
                    Return False
                End If
            End Using
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
            Return False
        End Try
    End Function

    Private Function SheetsToCSV(strExportFolder As String, colSheets As clsCollection(Of clsSheet)) As Boolean
        Dim strCSV As String
        Dim sData = New Text.StringBuilder
        Dim strFormat As String
        Dim vValue As Object

        Try
            For Each Sheet As clsSheet In colSheets
                ' Spaces are removed from the title, so a sheet titled "Sales Report" is written
                ' to EXP_SalesReport.csv.
                strCSV = IO.Path.Combine(strExportFolder, "EXP_" & Replace(Sheet.Title, " ", "") & ".csv")
                colSheetnames.Add(Replace(Sheet.Title, " ", ""))
                For Each row As clsRow In Sheet.colRows
                    For Each Cell As clsCell In row.Cells
                        strFormat = Cell.Format
                        vValue = Cell.Value
                        ' An empty cell still writes its separator, which keeps later columns in
                        ' place.
                        If vValue Is Nothing Then
                            sData.Append(Delimiter)
                        Else
                            ' RoyaltyInUSD multiplies by CurrencyRates, so 10 with the default GBP
                            ' rate becomes about 13.3; if LoadCurrencies has not run, every rate
                            ' is 0. A failed conversion ends the loop, and sheets already written
                            ' stay on disk.
                            If strFormat.Contains("£") Then
                                vValue = RoyaltyInUSD("GBP", vValue)
                            ElseIf strFormat.Contains("€") Then
                                vValue = RoyaltyInUSD("EUR", vValue)
                            End If
                            sData.Append(vValue.ToString & Delimiter)


                        End If

                    Next

                    sData.AppendLine()
                Next
                Call cFile.WriteAsciiForced(strCSV, sData.ToString)
                ' The builder is reused, so it is emptied after each file to stop one sheet's rows
                ' from leaking into the next.
                sData.Clear()


            Next

            Return True

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
            Return False
        End Try

    End Function

    Private Class clsSheet
        Public colRows As New clsCollection(Of clsRow)
        Public Title As String = ""

        Public Sub Add(ByRef colRow As clsRow)
            Call colRows.Add(colRow)
        End Sub
    End Class

    Private Class clsRow
        Public Cells As New clsCollection(Of clsCell)
        Public Sub Add(ByRef cCell As clsCell)
            Call Cells.Add(cCell)

        End Sub
    End Class

    Private Class clsCell
        ''' <summary>
        ''' Holds the reader's number format string, which may be empty for plain cells.
        ''' </summary>
        Public Format As String = ""
        Public Value As Object
    End Class

End Class

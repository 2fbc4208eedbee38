' Converts an .xlsx workbook into comma-delimited CSV files, one per worksheet, using the Open XML
' SDK. ConvertToCSV walks the workbook's sheet list in order and hands each sheet to SheetToCSV,
' which reads its rows and resolves every cell's text through GetCellValue. colSheetnames lists
' every sheet it reaches, but colExportedCSVs holds only the files that were written. Option
' Compare Text makes the "=" string tests in this file case-insensitive.
Option Compare Text

Imports System.IO

Imports DocumentFormat.OpenXml
Imports DocumentFormat.OpenXml.Packaging
Imports DocumentFormat.OpenXml.Spreadsheet
Imports LibLorbeto
Imports LibLorbeto.Compat.CompatStd
Imports LibLorbeto.Globals

Public Class clsXLSX
    ''' <summary>
    ''' Every value gets a trailing comma, the last one in a row included.
    ''' </summary>
    Private Delimiter As String = ","
    Public colSheetnames As New clsCollection(Of String)
    Public colExportedCSVs As New clsCollection(Of String)
    Public Function ConvertToCSV(strExportFolder As String, strXLFile As String) As Boolean
        Dim ExportedCSVfile As String

        colSheetnames.Clear()
        colExportedCSVs.Clear()
        Try
            ' An empty name is rejected before the file-existence check so that the log shows
            ' which of the two went wrong.
            If strXLFile.Length = 0 Then
                cLog.AddAction("No XLSX filename specified", Reflection.MethodBase.GetCurrentMethod)
                Return False
            End If
            If Not cFile.FileExists(strXLFile) Then
                cLog.AddAction("File not found", Reflection.MethodBase.GetCurrentMethod)
                Return False
            End If

            ' The False argument opens the package read-only.
            Using SS As SpreadsheetDocument = SpreadsheetDocument.Open(strXLFile, False)
                For Each Sheet As Sheet In SS.WorkbookPart.Workbook.Sheets
                    colSheetnames.Add(Sheet.Name.ToString)
                    ExportedCSVfile = IO.Path.Combine(strExportFolder, "EXP_" & Replace(Sheet.Name, " ", "") & ".csv")
                    ' A sheet that fails is logged and skipped, and the loop moves on to the
                    ' remaining sheets.
                    If Not SheetToCSV(SS, Sheet, ExportedCSVfile) Then
                        cLog.AddAction("Unable to export " & Sheet.Name.ToString, Reflection.MethodBase.GetCurrentMethod)

                    Else
                        colExportedCSVs.Add(ExportedCSVfile)
                    End If
                Next
            End Using
            ' True means the workbook could be opened, not that every sheet was exported; callers
            ' should check colExportedCSVs.
            Return True
        Catch ex As Exception
            cLog.AddAction("Error reading " & strXLFile, Reflection.MethodBase.GetCurrentMethod)
            Return False
        End Try


    End Function

    Private Function SheetToCSV(SS As SpreadsheetDocument, sheet As Sheet, CSVFile As String) As Boolean

        Dim sData As New System.Text.StringBuilder
        ' The sheet's relationship Id leads to its WorksheetPart, and from there to every Row
        ' under SheetData. Only cells present in the XML are visited, so a column the file leaves
        ' out produces no separator.
        Dim rows As IEnumerable(Of Row) = DirectCast(SS.WorkbookPart.GetPartById(sheet.Id.Value), WorksheetPart).Worksheet.GetFirstChild(Of SheetData)().Descendants(Of Row)()
        Dim strCellValue As String
        Try
            For Each row In rows
                For Each cell As Cell In row
                    ' If one cell fails, that failure is swallowed and the cell adds neither a
                    ' value nor a separator.
                    Try
                        If cell IsNot Nothing Then

                            ' Every branch calls GetCellValue; only the number branch
                            ' post-processes the text.
                            If cell.DataType Is Nothing Then
                                strCellValue = GetCellValue(SS, cell)
                            ElseIf cell.DataType.ToString = "s" Or cell.DataType.ToString = "inlineStr" Then
                                strCellValue = GetCellValue(SS, cell)
                            ElseIf cell.DataType.ToString = "n" Then
                                strCellValue = GetCellValue(SS, cell)
                                ' A whole number stored as "5.0" is written as "5".
                                If strCellValue.EndsWith(".0") Then
                                    strCellValue = Left(strCellValue, Len(strCellValue) - 2)
                                End If
                            Else
                                strCellValue = GetCellValue(SS, cell)
                            End If
                            ' A value such as 1,234 is passed to cText.AddDoubleQuotes so that its
                            ' comma is not read as a column break.
                            If strCellValue.Contains(",") Then
                                strCellValue = cText.AddDoubleQuotes(strCellValue)
                            End If
                            sData.Append(strCellValue & Delimiter)


                        Else
                            sData.Append(Delimiter)
                        End If
                    Catch ex As Exception
                    End Try

                Next
                ' Each row ends with a trailing delimiter and CRLF on every platform, since readers
                ' such as clsAds.ProcessFile split on CRLF.
                sData.Append(vbCrLf)
            Next row
            ' The whole sheet is built in memory and written in one call.
            cFile.WriteAsciiForced(CSVFile, sData.ToString)
            Return True
        Catch ex As Exception
            cLog.AddAction("Error reading sheet", Reflection.MethodBase.GetCurrentMethod)
            Return False
        End Try
    End Function

    Private Function GetCellValue(SS As SpreadsheetDocument, cell As Cell) As String
        ' A cell with no value element, such as an inline string, falls back to the text of all
        ' its children.
        If cell.CellValue Is Nothing Then
            Return cell.InnerText
        End If
        Dim value As String = cell.CellValue.InnerText

        Try
            If (cell.DataType Is Nothing) Then
                Return value

            ElseIf cell.DataType.Value = CellValues.SharedString Then
                ' The stored value is an index into the shared string table, so "3" returns the
                ' text of the fourth shared item.
                Return SS.WorkbookPart.SharedStringTablePart.SharedStringTable.ChildElements.GetItem(value).InnerText
            ElseIf cell.DataType.Value = CellValues.InlineString Then
                Return SS.WorkbookPart.SharedStringTablePart.SharedStringTable.ChildElements.GetItem(value).InnerText
            ElseIf cell.DataType.Value = CellValues.Number Then
                Return value
            ElseIf cell.DataType.Value = CellValues.[Boolean] Then
                ' Booleans come back as their stored "1" or "0".
                Return value
            Else
                Return value

            End If
        Catch ex As Exception
            ' A missing table or an index out of range yields "0".
            Return "0"
        End Try
    End Function


End Class

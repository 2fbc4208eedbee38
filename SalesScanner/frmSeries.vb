' Maintains book series, each stored as a .txt file in a Series folder whose non-blank lines are
' ASINs in series order. On load the form fills ListAll with one entry per distinct translated
' ASIN from cBooks.colBooks and lists the series files in lstSeries; selecting a series reads its
' file and shows the matching books in lstAsins. Each edit handler reads the selected series file
' into an array, changes it, then rewrites or appends to the file, and finally calls
' FillSeriesList. That call clears and re-selects lstSeries, which raises SelectedIndexChanged and
' reloads the series from disk.
Imports LibLorbeto
Imports LibLorbeto.Compat
Imports LibLorbeto.SJFile
Imports LibLorbetoWin.Globals
Imports LibSalesScanner

Public Class frmSeries
    Dim Datapath As String = ""
    ''' <summary>
    ''' Folder holding the series files, set once in the constructor. The new-series and rename
    ''' handlers build their paths from SeriesFolder instead.
    ''' </summary>
    Dim SeriesPath As String = ""
    Public Sub New(strDataPath As String)

        ' This call is required by the designer.
        InitializeComponent()

        Datapath = strDataPath
        SeriesPath = IO.Path.Combine(Datapath, "Series")
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub frmSeries_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call Me.FillAllBooks()
        Call Me.FillSeriesList(-1)
    End Sub
    ''' <summary>
    ''' Rebuilds lstSeries from the .txt files in SeriesPath. The items are the names returned by
    ''' cFile.FileOnly, which callers later join back onto SeriesPath to get the file path. Passing
    ''' -1 selects the first series.
    ''' </summary>
    Private Sub FillSeriesList(SelectedIndex As Integer)
        Call lstSeries.Items.Clear()
        Dim colFiles As New clsCollection(Of String)
        cFile.FillFiles(SeriesPath, "*.txt", colFiles)
        For Each strPath As String In colFiles
            lstSeries.Items.Add(cFile.FileOnly(strPath))
        Next
        ' With no series files, nothing is selected and lstAsins keeps whatever it showed before.
        ' An index that is out of range falls back to 0, so after a delete the first series is
        ' selected.
        If lstSeries.Items.Count > 0 Then
            If SelectedIndex >= 0 AndAlso SelectedIndex < lstSeries.Items.Count Then
                lstSeries.SelectedIndex = SelectedIndex
            Else
                lstSeries.SelectedIndex = 0
            End If

        End If

    End Sub
    ''' <summary>
    ''' Splits the series file on CRLF and, for each non-blank line, adds the first book in
    ''' cBooks.colBooks whose translated ASIN equals the line exactly (case-sensitive). Lines that
    ''' match no book stay in the file but are not shown.
    ''' </summary>
    Private Sub DisplaySeries(SeriesName As String)
        Dim strSeriesPath As String = IO.Path.Combine(SeriesPath, SeriesName)
        Dim strContent As String = ""
        cFile.ReadAsciiForced(strSeriesPath,
        strContent)
        Call lstAsins.Items.Clear()
        lstAsins.DisplayMember = "AsinPlusTitle"
        Dim arr() As String


        arr = CompatStd.Split(strContent, vbCrLf, False)
        For i As Integer = 0 To arr.Length - 1
            ' Blank lines are skipped here, which is why cmdRemove_Click can blank out entries
            ' instead of deleting them.
            If arr(i).Trim.Length > 0 Then
                For Each b As clsBook In cBooks.colBooks

                    If cRestrict.TranslateToAsin(b.ASIN) = arr(i) Then
                        lstAsins.Items.Add(b)
                        Exit For
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Fills ListAll with books, skipping any whose translated ASIN is already listed, so each ASIN
    ''' appears once. Any exception is swallowed, leaving whatever was added before it.
    ''' </summary>
    Private Sub FillAllBooks()
        Try
            Call ListAll.Items.Clear()
            ListAll.ValueMember = "AsinPlusTitle"
            Dim colAsins As New clsCollection(Of String)
            Dim strAsin As String = ""
            ' An empty clsBook always sits first in the list, ahead of the real books.
            Call ListAll.Items.Add(New clsBook)
            For Each b As clsBook In cBooks.colBooks
                strAsin = cRestrict.TranslateToAsin(b.ASIN)
                If Not colAsins.Contains(strAsin) Then
                    Call colAsins.Add(strAsin, strAsin, Nothing, Nothing)
                    Call ListAll.Items.Add(b)
                End If
            Next
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Appends each book selected in ListAll to the one selected series unless its UniversalAsin is
    ''' already in the file. The check is case-insensitive and is made against the file as read
    ''' before any appends.
    ''' </summary>
    Private Sub cmdAddToSeries_Click(sender As Object, e As EventArgs) Handles cmdAddToSeries.Click
        'Series selected (must be only one)
        If lstSeries.SelectedItems.Count <> 1 Then
            MsgBox("Please select one series from the list")
            Exit Sub
        End If
        'asins selected (can be many)
        'For each book selected check if it already exists in the series
        Dim strPath As String = lstSeries.SelectedItem.ToString
        strPath = IO.Path.Combine(SeriesPath, strPath)
        Dim arr() As String
        arr = cFile.ReadAsciiFileIntoArray(strPath)
        Dim blnExists As Boolean
        For Each b As clsBook In ListAll.SelectedItems
            blnExists = False
            For Each c In arr
                If c.ToLower = b.UniversalAsin.ToLower Then
                    blnExists = True
                End If
            Next
            'If not append to file
            If Not blnExists Then
                ' The leading CRLF puts the new ASIN on its own line after whatever the file
                ' already ends with.
                Call cFile.AppendToTextFile(strPath, vbCrLf & b.UniversalAsin, False)
            End If
        Next

        Call FillSeriesList(lstSeries.SelectedIndex)
    End Sub

    Private Sub LstSeries_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstSeries.SelectedIndexChanged
        Try
            ' When nothing is selected, SelectedItem is Nothing and this throws; the Try swallows
            ' that and any file-read failure.
            Call Me.DisplaySeries(lstSeries.SelectedItem.ToString)
            txtSeriesTitle.Text = cFile.FileWithoutExt(lstSeries.SelectedItem.ToString)
            ' The Tag keeps the title as it was when the series was selected, so
            ' cmdUpdateSeries_Click can find the old file after the user edits the text box.
            txtSeriesTitle.Tag = txtSeriesTitle.Text

        Catch ex As Exception

        End Try

    End Sub

    Private Sub cmdDeleteSeries_Click(sender As Object, e As EventArgs) Handles cmdDeleteSeries.Click
        If MsgBox("Delete the selected series?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Dim strFilePath As String
            ' Every selected series file is erased, not just one.
            For Each item As String In lstSeries.SelectedItems
                strFilePath = IO.Path.Combine(SeriesPath, item)
                cFile.EraseFile(strFilePath)
            Next
        End If

        ' This refresh runs even when the user answers No.
        Call FillSeriesList(lstSeries.SelectedIndex)

    End Sub

    Private Sub cmdMoveUp_Click(sender As Object, e As EventArgs) Handles cmdMoveUp.Click
        If lstAsins.SelectedItems.Count <> 1 Then
            MsgBox("Please select one item in the series book list.")
            Exit Sub
        End If
        If lstSeries.SelectedItems.Count <> 1 Then
            MsgBox("Please select only one series")
            Exit Sub
        End If
        Dim strPath As String = lstSeries.SelectedItem.ToString
        strPath = IO.Path.Combine(SeriesPath, strPath)
        Dim b As clsBook = lstAsins.SelectedItem
        Dim arr() As String
        arr = cFile.ReadAsciiFileIntoArray(strPath)
        Dim strTemp As String
        ' The loop starts at 1, so the first entry cannot move up. For example, moving C in
        ' [A,B,C] matches at i=2 and swaps it to give [A,C,B]. The swapped item lands at an index
        ' the loop has already passed, so it is not matched again.
        For i As Integer = 1 To arr.Length - 1
            If arr(i).ToLower = b.UniversalAsin.ToLower Then
                strTemp = arr(i - 1)
                arr(i - 1) = b.UniversalAsin
                arr(i) = strTemp
            End If
        Next
        cFile.WriteArray(arr,
            strPath, True,
            FileEncoding.ANSI)
        Call FillSeriesList(lstSeries.SelectedIndex)


    End Sub

    Private Sub cmdMoveDown_Click(sender As Object, e As EventArgs) Handles cmdMoveDown.Click
        If lstAsins.SelectedItems.Count <> 1 Then
            MsgBox("Please select one item in the series book list.")
            Exit Sub
        End If
        If lstSeries.SelectedItems.Count <> 1 Then
            MsgBox("Please select only one series")
            Exit Sub
        End If
        Dim strPath As String = lstSeries.SelectedItem.ToString
        strPath = IO.Path.Combine(SeriesPath, strPath)
        Dim b As clsBook = lstAsins.SelectedItem
        Dim arr() As String
        arr = cFile.ReadAsciiFileIntoArray(strPath)
        Dim strTemp As String
        ' Exit For is required here. Without it, moving A in [A,B,C] would give [B,A,C] at i=0,
        ' then match A again at i=1 and push it on to the end.
        For i As Integer = 0 To arr.Length - 2
            If arr(i).ToLower = b.UniversalAsin.ToLower Then
                strTemp = arr(i + 1)
                arr(i + 1) = b.UniversalAsin
                arr(i) = strTemp
                Exit For
            End If
        Next
        cFile.WriteArray(arr,
            strPath, True,
            FileEncoding.ANSI)
        Call FillSeriesList(lstSeries.SelectedIndex)
    End Sub

    Private Sub cmdRemove_Click(sender As Object, e As EventArgs) Handles cmdRemove.Click
        If lstAsins.SelectedItems.Count <> 1 Then
            MsgBox("Please select one item in the series book list.")
            Exit Sub
        End If
        If lstSeries.SelectedItems.Count <> 1 Then
            MsgBox("Please select only one series")
            Exit Sub
        End If
        Dim strPath As String = lstSeries.SelectedItem.ToString
        strPath = IO.Path.Combine(SeriesPath, strPath)
        Dim arr() As String
        arr = cFile.ReadAsciiFileIntoArray(strPath)
        Dim blnChanged As Boolean = False
        ' The guard above allows only one selected book, so this loop runs once. Every line
        ' matching it, ignoring case, is blanked.
        For Each b As clsBook In lstAsins.SelectedItems
            For i As Integer = 0 To arr.Length - 1
                If arr(i).ToLower = b.UniversalAsin.ToLower Then
                    ' The entry is blanked rather than removed, so the array length stays the
                    ' same. DisplaySeries skips the blank line.
                    arr(i) = ""
                    blnChanged = True
                End If
            Next
        Next
        If blnChanged Then
            cFile.WriteArray(arr,
            strPath, True,
            FileEncoding.ANSI)
            Call FillSeriesList(lstSeries.SelectedIndex)
        End If

    End Sub

    Private Sub cmdNewSeries_Click(sender As Object, e As EventArgs) Handles cmdNewSeries.Click
        MsgBox("You'll need to enter a series name using plain characters/numbers only. No punctuation.")
        Dim strTitle As String = InputBox("Plain characters/numbers only",
            "Enter new series name")
        ' InputBox returns an empty string when cancelled, so Cancel exits here.
        If strTitle.Length = 0 Then Exit Sub
        ' Punctuation is stripped before the name becomes a file name. The file is created empty
        ' under SeriesFolder.
        strTitle = cText.RemoveAllPunctuationNEW(strTitle)
        Dim strFilename As String = IO.Path.Combine(SeriesFolder, strTitle & ".txt")
        If cFile.FileExists(strFilename) Then
            MsgBox("That series name already exists")
        Else
            cFile.WriteAsciiForced(strFilename,
                "")
        End If


        Call FillSeriesList(lstSeries.SelectedIndex)
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        ' Hide keeps this form instance alive rather than disposing it. The result ends the modal
        ' loop first, as frmSettings does, so the main window is enabled again under Mono too.
        Me.DialogResult = DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub cmdUpdateSeries_Click(sender As Object, e As EventArgs) Handles cmdUpdateSeries.Click
        'Update text file with new title
        Dim strSeriesTitle As String = cText.RemoveAllPunctuationNEW(txtSeriesTitle.Text)
        Dim strSeriesOldTitle As String = CStr(txtSeriesTitle.Tag)
        Dim strNewPath As String = IO.Path.Combine(SeriesFolder, strSeriesTitle & ".txt")
        Dim strOldPath As String = IO.Path.Combine(SeriesFolder, strSeriesOldTitle & ".txt")
        ' This also cancels when the title is unchanged, because the old file is the new path.
        If cFile.FileExists(strNewPath) Then
            MsgBox("That series already exists. Cancelled.")
        Else

            Try
                ' RenameFile takes only the new file name, not a full path, so the directory part
                ' is stripped.
                My.Computer.FileSystem.RenameFile(strOldPath, cFile.FileOnly(strNewPath))
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

        End If
        Call FillSeriesList(lstSeries.SelectedIndex)

    End Sub

    Private Sub cmdManualAdd_Click(sender As Object, e As EventArgs) Handles cmdManualAdd.Click
        If lstSeries.SelectedItems.Count <> 1 Then
            MsgBox("Please select one series from the list")
            Exit Sub
        End If
        'Check if the typed ASIN already exists in the series
        Dim strNewAsin As String = txtNewAsin.Text.Trim.ToUpper
        If strNewAsin.Length = 0 Then
            MsgBox("Specify an ASIN first")
            Exit Sub
        End If
        Dim strPath As String = lstSeries.SelectedItem.ToString
        strPath = IO.Path.Combine(SeriesPath, strPath)
        Dim arr() As String
        arr = cFile.ReadAsciiFileIntoArray(strPath)
        Dim blnExists As Boolean = False
        For Each c In arr
            If c.ToLower = strNewAsin.ToLower Then
                blnExists = True
            End If
        Next
        'If not append to file
        If Not blnExists Then
            Call cFile.AppendToTextFile(strPath, vbCrLf & strNewAsin, False)
        End If
        Call FillSeriesList(lstSeries.SelectedIndex)
    End Sub

End Class

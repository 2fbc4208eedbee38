' Lets the user edit the import folder, archive folder, per-store file prefixes, the KENP rate and
' currency-to-USD rates, all kept in cSettings. On load, each text box's designer text is copied
' to its Tag as the default, then replaced by any stored value, and everything is written back at
' once. Save runs AllOk before StoreSettings; a failed check shows a message, may restore the Tag
' default, and keeps the dialog open. Currency rates live in the shared CurrencyRates array, are
' listed in ListView1 from index 1, are edited through lblCurr and txtCurr, and are stored by
' SetCurrencies under the matching CurrencyStrings name.
Option Strict On
Imports System.Reflection
Imports LibLorbetoWin.Globals
Imports LibLorbetoWin
Imports Microsoft.VisualBasic
Imports LibSalesScanner
Imports LibSalesScanner.modGlobalVar

Public Class frmSettings
  Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
    ' Hiding instead of closing leaves the form and its controls in place, and nothing is written
    ' to cSettings here.
    Me.DialogResult = DialogResult.Cancel
    Me.Hide()
  End Sub

  Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSave.Click
    ' Nothing is stored unless every check passes; otherwise the dialog stays open for another
    ' try.
    If AllOk() Then
      StoreSettings()
      Me.DialogResult = DialogResult.OK
      Me.Hide()
    End If
  End Sub
  ''' <summary>
  ''' Checks run in a fixed order and stop at the first failure, so one Save click shows at most one
  ''' message. The folder check asks before resetting, while the prefix and KENP checks put back the
  ''' Tag default without asking.
  ''' </summary>
  Private Function AllOk() As Boolean
    If Not cFile.FolderExists(txtImportFolder.Text) Then
      If MsgBox("Please enter a valid folder. Reset to default?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
        txtImportFolder.Text = CStr(txtImportFolder.Tag)
      End If
      Return False
    End If
    ' Only an empty prefix is rejected; a prefix of spaces has a nonzero length and passes.
    If txtFilePrefix.Text.Length = 0 Then
      MsgBox("Please specify a valid kdp file prefix")
      txtFilePrefix.Text = CStr(txtFilePrefix.Tag)
      Return False
    End If
    If txtSWPrefix.Text.Length = 0 Then
      MsgBox("Please specify a valid smashwords file prefix")
      txtSWPrefix.Text = CStr(txtSWPrefix.Tag)
      Return False
    End If
    If txtGooglePrefix.Text.Length = 0 Then
      MsgBox("Please specify a valid google file prefix")
      txtGooglePrefix.Text = CStr(txtGooglePrefix.Tag)
      Return False
    End If

    Try
      ' CDbl reads the text in the current culture and throws on text that is not a number, which
      ' lands in the Catch below. The accepted range is open at 0 and closed at 0.1: 0.0045
      ' passes, while 0 and 0.2 fail.
      Dim d As Double = CDbl(txtKENPUSD.Text)
      If (d <= 0 Or d > 0.1) Then
        MsgBox("KENP value is usually between 0 and 0.1")
        txtKENPUSD.Text = CStr(txtKENPUSD.Tag)
        Return False
      End If

    Catch ex As Exception
      MsgBox("KENP value must be a number between 0 and 0.1")
      txtKENPUSD.Text = CStr(txtKENPUSD.Tag)
      Return False
    End Try

    Return True
  End Function
  Private Sub frmSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    ' Derives the default import folder from the My Music path by replacing the
    ' separator-plus-Music part, so ...\Music becomes ...\Downloads.
    txtImportFolder.Text = Replace(My.Computer.FileSystem.SpecialDirectories.MyMusic, cSubs.SepChar & "Music", cSubs.SepChar & "Downloads")
    txtFolderOldstuff.Text = IO.Path.Combine(txtImportFolder.Text, "Old Data")
    ' Tags must be captured here, after the default folders are set but before the stored values
    ' below overwrite the Text, because Reset and AllOk restore from them.
    txtFilePrefix.Tag = txtFilePrefix.Text
    txtImportFolder.Tag = txtImportFolder.Text
    txtFolderOldstuff.Tag = txtFolderOldstuff.Text
    txtKENPUSD.Tag = txtKENPUSD.Text
    txtSWPrefix.Tag = txtSWPrefix.Text
    txtGooglePrefix.Tag = txtGooglePrefix.Text
    txtCSPrefix.Tag = txtCSPrefix.Text

    txtFilePrefix.Text = cSettings.sGet("FilePrefix", txtFilePrefix.Tag.ToString)
    txtImportFolder.Text = cSettings.sGet("ImportFolder", txtImportFolder.Tag.ToString)
    txtFolderOldstuff.Text = cSettings.sGet("ArchiveFolder", txtFolderOldstuff.Tag.ToString)
    txtKENPUSD.Text = cSettings.sGet("KENPUSD", txtKENPUSD.Tag.ToString)
    txtSWPrefix.Text = cSettings.sGet("SWPrefix", txtSWPrefix.Tag.ToString)
    txtGooglePrefix.Text = cSettings.sGet("GooglePrefix", txtGooglePrefix.Tag.ToString)
    txtCSPrefix.Text = cSettings.sGet("CreatespacePrefix", txtCSPrefix.Tag.ToString)
    chkArchiveOld.Checked = cSettings.sGet("Archive", False)
    RefillCurrList()
    ' Writes the loaded values straight back, so defaults for missing keys and the current rates
    ' are stored even if the user then cancels.
    StoreSettings()
  End Sub
  ''' <summary>
  ''' Restores only the fields listed here from their Tags; currency rates are left unchanged.
  ''' </summary>
  Private Sub Reset()
    txtFilePrefix.Text = CStr(txtFilePrefix.Tag)
    txtImportFolder.Text = CStr(txtImportFolder.Tag)
    txtFolderOldstuff.Text = CStr(txtFolderOldstuff.Tag)
    txtKENPUSD.Text = CStr(txtKENPUSD.Tag)
    chkArchiveOld.Checked = False
  End Sub
  Private Sub cmdDefaults_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDefaults.Click
    Reset()
  End Sub
  ''' <summary>
  ''' An exception from any write is logged, and the writes after it are skipped.
  ''' </summary>
  Private Sub StoreSettings()
    Try

      cSettings.sSet("FilePrefix", txtFilePrefix.Text)
      cSettings.sSet("SWPrefix", txtSWPrefix.Text)
      cSettings.sSet("GooglePrefix", txtGooglePrefix.Text)
      cSettings.sSet("CreatespacePrefix", txtCSPrefix.Text)
      cSettings.sSet("ImportFolder", txtImportFolder.Text)
      cSettings.sSet("ArchiveFolder", txtFolderOldstuff.Text)
      cSettings.sSet("KENPUSD", txtKENPUSD.Text)
      cSettings.sSet("Archive", chkArchiveOld.Checked)
      SetCurrencies()
    Catch ex As Exception
      cLog.AddAction(ex, MethodBase.GetCurrentMethod)
    End Try
  End Sub
  Private Sub txtFilePrefix_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtFilePrefix.TextChanged, txtSWPrefix.TextChanged, txtGooglePrefix.TextChanged, txtCSPrefix.TextChanged
  End Sub



  Private Sub GroupBox2_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles GroupBox2.Enter

  End Sub

  Private Sub lblCurr_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblCurr.Click
    ' The label holds the currency code put there by DisplayCurr.
    OpenCurrSearch(CType(sender, Label).Text)
  End Sub

  Private Sub cmdReset_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdReset.Click
    RestoreCurrencies()
  End Sub

  ''' <summary>
  ''' Writes every entry from index 0, including the one the list never shows, each under its
  ''' CurrencyStrings name.
  ''' </summary>
  Private Sub SetCurrencies()
    For i As Integer = 0 To CurrencyRates.Length - 1
      cSettings.sSet(CurrencyStrings(i), CurrencyRates(i))
    Next
  End Sub

  Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ListView1.SelectedIndexChanged
    ' FocusedItem can be Nothing when the list has no focused row.
    If Not ListView1.FocusedItem Is Nothing Then
      DisplayCurr(ListView1.FocusedItem)
    End If
  End Sub
  Private Sub DisplayCurr(ByVal LI As ListViewItem)
    lblCurr.Text = LI.Text
    ' SubItems(1) holds the rate as RefillCurrList formatted it, with four decimals.
    txtCurr.Text = LI.SubItems(1).Text
  End Sub

  Private Sub cmdUpdateCurr_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdUpdateCurr.Click
    ' Read in the current culture, as RefillCurrList shows it; text that is not a number gives 0.
    ' The change takes effect in memory at once, and Cancel does not undo it.
    Double.TryParse(txtCurr.Text, CurrencyRates(GetCurrencyIndex(lblCurr.Text)))
    RefillCurrList()
  End Sub

  Private Sub RestoreCurrencies()
    ' Starts at 1 like RefillCurrList, so index 0 keeps its value; the defaults stay in memory
    ' until Save writes them.
    For i As Integer = 1 To CurrencyRates.Length - 1
      CurrencyRates(i) = DefaultCurrencyRates(i)
    Next
    RefillCurrList()
  End Sub
  Private Sub RefillCurrList()
    ' Clearing first keeps rows from doubling; each row is the code plus its rate, so 0.85 shows
    ' as 0.8500.
    ListView1.Items.Clear()
    For i As Integer = 1 To CurrencyRates.Length - 1
      ListView1.Items.Add(CurrencyStrings(i)).SubItems.Add(Format(CurrencyRates(i), "0.0000"))
    Next
  End Sub

  Private Sub ListView1_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles ListView1.MouseDoubleClick
    If Not ListView1.FocusedItem Is Nothing Then
      OpenCurrSearch(ListView1.FocusedItem.Text)
    End If
  End Sub

  Private Sub OpenCurrSearch(ByVal CurrString As String)
    Dim w As New clsWww
    ' Builds a web search for one unit of the lower-cased currency in USD, with + standing for
    ' spaces.
    w.WebSiteVisit("https://www.google.com/search?q=1+" & CurrString.ToLower & "+in+usd")
  End Sub

  Private Sub cmdHelp_Click(sender As Object, e As EventArgs) Handles cmdHelp.Click
    MsgBox("SalesScanner shows all prices in US dollars. Using the list on this page, you can define how much other currencies are worth in USD." & vbNewLine & _
           "Note that the same currency valuation is used for all historical data, which means that changing a currency value will also change historical prices.")
    MsgBox("The only way to avoid this would be to specify different currency rates on different dates, which would increase the complexity of the software tremendously.")
  End Sub


End Class

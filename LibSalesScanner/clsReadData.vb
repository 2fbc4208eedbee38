' Collects sales report files from one import folder and keeps their text in memory: some sources
' hold one latest report, others hold one report per year, month or file. Init stores the folder
' and file prefixes, clears every source and sets the initialised flag. Scan then calls each
' loader in a fixed order, and each loader decides from file dates, its own cache files and the
' Force flag whether to read again. The clsFindNewest instances kept in fields remember the files
' found in the last search, which TidyFiles uses to move the older files to the archive folder
' after TidyRequired has been called. Callers read the results from the public collections and the
' Latest* properties.
Option Compare Text
Option Strict Off
Option Explicit On
Imports LibLorbeto
Imports LibLorbeto.Compat
Imports LibLorbeto.Globals
Imports LibLorbeto.Globals.modGlobals
Imports System.IO
Imports VB = Microsoft.VisualBasic


Public Class clsReadData


    ''' <summary>
    ''' Each clsFindNewest field serves one source, and its AllFiles list from the last search is
    ''' what TidyFiles archives from; LoadAuthorsRepublicData and LoadKoboData replace theirs with
    ''' new instances on each call.
    ''' </summary>
    Private cKDPFiles As New clsFindNewest
    ''' <summary>
    ''' Holds the file details last seen for each Google report file name, so LoadGoogleDataNew can
    ''' spot a file whose modification date has changed and read it again.
    ''' </summary>
    Private cGoogleFiles As New clsCollection(Of clsFileType)
    Private cPaypalFiles As New clsFindNewest
    Private cSWFiles As New clsFindNewest
    Private cSW2Files As New clsFindNewest
    Private cCSFiles As New clsFindNewest
    Private cKDPHist As New clsFindNewest
    Private cKoboFiles As New clsFindNewest
    Private cARFiles As New clsFindNewest

    ''' <summary>
    ''' Stays False until TidyRequired is called; Init sets it back to False, so TidyRequired has to
    ''' be called after Init.
    ''' </summary>
    Private DoTidy As Boolean = False
    Private strArchiveFolder As String = ""
    Private strImportFolder As String
    Private strExportFolder As String
    Private strKDPFilePrefix As String
    Private strGoogleFilePrefix As String = "GoogleSalesTransactionReport"
    Private strPaypalFilePrefix As String = "Paypal "
    Private strPlayAppsFilePrefix As String = "PlayApps_"
    Private strSWFilePrefix As String
    Private strSW2FilePrefix As String
    Private strCSFilePrefix As String
    ''' <summary>
    ''' Set only when Init gets through every clear and both table reloads; Scan throws while it is
    ''' False.
    ''' </summary>
    Private mvarInitialised As Boolean

    Private AlreadyWarned As Boolean
    ''' <summary>
    ''' Updated by LoadKDPData when it converts a workbook, and by the Smashwords, Smashwords guess
    ''' and manual loaders when they read a file.
    ''' </summary>
    Private _LastScan As Date

    ''' <summary>
    ''' The four historical collections hold one CSV text per KDP reporting month, keyed by the
    ''' FirstOfMonthAsString result for that month.
    ''' </summary>
    Public colHistoricalEbook As New clsCollection(Of String)
    Public colHistoricalPaperback As New clsCollection(Of String)
    Public colHistoricalHardback As New clsCollection(Of String)
    Public colHistoricalKENP As New clsCollection(Of String)
    Public colKoboInvoices As New clsCollection(Of String)
    Public colPaypalReports As New clsCollection(Of String)
    Public colPlayAppsReports As New clsCollection(Of String)
    Public colAppStoreReports As New clsCollection(Of String)
    Public colSmashwordsReports As New clsCollection(Of String)
    Public colAuthorsRepublicReports As New clsCollection(Of String)
    Public colGoogleReports As New clsCollection(Of String)

    Private _LatestCombinedSales As String
    Private _LatestEbookRoyalty As String
    Private _LatestPaperbackRoyalty As String
    Private _LatestHardbackRoyalty As String
    Private _LatestOrders As String
    Private _LatestKENP As String
    Private _LatestSmashwordsGuessReport As String
    Private _LatestCreateSpaceReport As String
    Private _LatestManualReport As String

    ''' <summary>
    ''' These dates start at the Date default, so a loader's first comparison against a real file
    ''' date succeeds and the file gets read.
    ''' </summary>
    Private LatestKDPFileDate As Date
    Private LatestGoogleFileDate As Date
    Private LatestPaypalFileDate As Date
    Private LatestPlayAppsFileDate As Date
    Private LatestAppStoreFileDate As Date
    ''' <summary>
    ''' One file date per year, keyed by the year as a string, so each year's Smashwords report is
    ''' judged on its own.
    ''' </summary>
    Private colLatestSWFileDate As New clsCollection(Of Date)
    Private LatestSWGuessFileDate As Date
    Private LatestManualFileDate As Date
    Private LatestCSFileDate As Date
    Private LatestARFileDate As Date

    Public ReadOnly Property LastScan As Date
        Get
            LastScan = _LastScan
        End Get
    End Property

    ''' <summary>
    ''' Empty after ClearKDP until LoadKDPData reads the cached CSV sheets; the other KDP Latest*
    ''' properties work the same way.
    ''' </summary>
    Public ReadOnly Property LatestCombinedSales As String
        Get
            LatestCombinedSales = _LatestCombinedSales
        End Get
    End Property

    Public ReadOnly Property LatestEbookRoyalty As String
        Get
            LatestEbookRoyalty = _LatestEbookRoyalty
        End Get
    End Property

    Public ReadOnly Property LatestPaperbackRoyalty As String
        Get
            LatestPaperbackRoyalty = _LatestPaperbackRoyalty
        End Get
    End Property

    Public ReadOnly Property LatestHardbackRoyalty As String
        Get
            LatestHardbackRoyalty = _LatestHardbackRoyalty
        End Get
    End Property

    Public ReadOnly Property LatestOrders As String
        Get
            LatestOrders = _LatestOrders
        End Get
    End Property

    Public ReadOnly Property LatestKENP As String
        Get
            LatestKENP = _LatestKENP
        End Get
    End Property

    Public ReadOnly Property LatestSmashwordsGuessReport As String
        Get
            LatestSmashwordsGuessReport = _LatestSmashwordsGuessReport
        End Get
    End Property

    Public ReadOnly Property LatestCreateSpaceReport As String
        Get
            LatestCreateSpaceReport = _LatestCreateSpaceReport
        End Get
    End Property

    Public ReadOnly Property LatestManualReport As String
        Get
            LatestManualReport = _LatestManualReport
        End Get
    End Property

    Public ReadOnly Property Initialised As Boolean
        Get
            Initialised = mvarInitialised
        End Get
    End Property

    ''' <summary>
    ''' Must run before Scan. Clearing every source first means that a second Init drops all the
    ''' reports already read, even if the folder or prefixes have not changed.
    ''' </summary>
    Public Sub Init(
                   ImportFolder As String,
                   KDPPrefix As String, SWprefix As String, SW2prefix As String, GooglePrefix As String, CreateSpacePrefix As String)
        DoTidy = False
        strArchiveFolder = ""
        strImportFolder = ImportFolder
        strKDPFilePrefix = KDPPrefix
        strGoogleFilePrefix = GooglePrefix
        strSWFilePrefix = SWprefix
        strSW2FilePrefix = SW2prefix
        strCSFilePrefix = CreateSpacePrefix
        ' mvarInitialised is set only on the last line of the Try, so any exception leaves the
        ' object uninitialised and is thrown on to the caller.
        Try
            ClearKDP()
            ClearGoogle()
            ClearSmashwords()
            ClearCreatespace()
            ClearAuthorsRepublic()
            ClearKobo()
            ClearManual()

            modGlobalVar.cRestrict.ReloadASINtable()
            modGlobalVar.cRestrict.ReloadKENPCtable()
            mvarInitialised = True
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Empties the KDP collections and strings but leaves LatestKDPFileDate as it is, so after a
    ''' clear an unforced LoadKDPData reads again only once the source file is newer.
    ''' </summary>
    Public Sub ClearKDP()
        colHistoricalEbook.Clear()
        colHistoricalPaperback.Clear()
        colHistoricalHardback.Clear()
        colHistoricalKENP.Clear()
        _LatestCombinedSales = ""
        _LatestEbookRoyalty = ""
        _LatestPaperbackRoyalty = ""
        _LatestHardbackRoyalty = ""
        _LatestOrders = ""
        _LatestKENP = ""
    End Sub

    ''' <summary>
    ''' Moves every file in AllFiles except FileToKeep from the import folder to the archive folder;
    ''' the names are taken as relative to strImportFolder.
    ''' </summary>
    Private Sub TidyFiles(AllFiles As clsCollection(Of String), FileToKeep As String)
        Dim fl As String

        ' With no archive folder set, the method returns at once, so tidying does nothing even
        ' when DoTidy is True.
        If strArchiveFolder.Length = 0 Then Exit Sub
        cFile.MkMissingDir(strArchiveFolder)
        For Each fl In AllFiles
            ' Under Option Compare Text this comparison ignores case, so a name that differs from
            ' FileToKeep only in case is not moved.
            If fl <> FileToKeep Then
                cFile.MoveFile(Path.Combine(strImportFolder, fl), Path.Combine(strArchiveFolder, fl))
            End If
        Next

    End Sub

    Public Sub ClearGoogle()
        colGoogleReports.Clear()
    End Sub

    ''' <summary>
    ''' Also drops the per-year file dates, so the next call reads every year again even without
    ''' Force.
    ''' </summary>
    Public Sub ClearSmashwords()
        colSmashwordsReports.Clear()
        _LatestSmashwordsGuessReport = ""
        colLatestSWFileDate.Clear()
    End Sub

    Public Sub ClearCreatespace()
        _LatestCreateSpaceReport = ""
    End Sub

    Public Sub ClearKobo()
        colKoboInvoices.Clear()
    End Sub

    Public Sub ClearAuthorsRepublic()
        colAuthorsRepublicReports.Clear()
    End Sub

    Public Sub ClearManual()
        _LatestManualReport = ""
    End Sub

    ''' <summary>
    ''' Turns on archiving for later loads; each loader that checks DoTidy passes its own file list
    ''' and the file it keeps.
    ''' </summary>
    Public Sub TidyRequired(ArchiveFolder As String)
        strArchiveFolder = ArchiveFolder
        DoTidy = True
    End Sub

    ''' <summary>
    ''' Returns True only when at least one tracked loader reports new data. Most loaders catch and
    ''' log their own exceptions and return False, so mainly the initialisation check and the
    ''' reloads at the end throw from here.
    ''' </summary>
    Public Function Scan(Force As Boolean, strDataPath As String) As Boolean
        Dim Reloaded As Boolean = False

        Scan = False
        Try
            If Not Initialised Then
                Throw New Exception("Please configure the settings before using this program")
            End If

            Reloaded = False
            ' The KDP history, Authors Republic, Kobo and manual sources are read only on a forced
            ' scan; KDP, Google and both Smashwords loaders run on every scan.
            If Force Then
                If LoadKDPHistorical(Force, strDataPath) Then
                    Reloaded = True
                End If
            End If
            If LoadKDPData(Force, strDataPath) Then
                Reloaded = True
            End If
            If LoadGoogleDataNew(Force, strDataPath) Then
                Reloaded = True
            End If
            ' LoadSmashwordsData returns True when a year's report was read anew.
            If LoadSmashwordsData(Force) Then
                Reloaded = True
            End If
            If LoadSmashwordsGuessData(Force) Then
                Reloaded = True
            End If
            If Force Then
                If LoadAuthorsRepublicData(Force, strDataPath) Then
                    Reloaded = True
                End If
            End If
            If Force Then
                If LoadKoboData(Force, strDataPath) Then
                    Reloaded = True
                End If
            End If
            If Force Then
                ' The result of LoadManualData is not used, so a new manual file alone does not
                ' make Scan return True or trigger the reloads below.
                LoadManualData(Force, strDataPath)
            End If
            ' The authors list and both tables are reloaded only after new data has come in, and
            ' only once per scan, however many loaders reported new data.
            If Reloaded Then
                modGlobalVar.cAuthors.Load(Path.Combine(strDataPath, "Authors.txt"))
                modGlobalVar.cRestrict.ReloadASINtable()
                modGlobalVar.cRestrict.ReloadKENPCtable()
                Scan = True
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
            Throw ex
        End Try


    End Function


    ''' <summary>
    ''' Walks back month by month from the month before today. Each month's workbook is converted
    ''' once into per-sheet cache files named after the workbook, then read into the historical
    ''' collections under that month's key. Returns True unless an exception is caught, even when no
    ''' month is found.
    ''' </summary>
    Public Function LoadKDPHistorical(Force As Boolean, strExportFolder As String) As Boolean
        Dim DateTracker As Date
        Dim blnFound As Boolean
        Dim strReporting As String
        Dim strFileToSearch As String
        Dim strFileLoaded As String
        Dim strFileToLoad As String
        Dim RetStr As String
        Dim NewImport As Boolean

        LoadKDPHistorical = False

        ' Starting one month back skips the current month. For example, a run in month M first
        ' looks for the M-1 file.
        DateTracker = Now.Date
        DateTracker = DateTracker.AddMonths(-1)
        blnFound = False
        strReporting = ""
        strFileToSearch = ""
        strFileLoaded = ""
        strFileToLoad = ""
        RetStr = ""

        ' Cleared on every call, so the collections hold only the months found in this pass.
        colHistoricalEbook.Clear()
        colHistoricalPaperback.Clear()
        colHistoricalHardback.Clear()
        colHistoricalKENP.Clear()

        Try
            ' Each pass allows one missing month. If month X is missing, X-1 is tried in the same
            ' pass; if X-1 is found, it is loaded and the search goes on at X-2. If both are
            ' missing, blnFound stays False and the loop ends.
            Do
                strReporting = FirstOfMonthAsString(DateTracker)
                strFileToSearch = "KDP Prior Month Royalties-" & strReporting
                cKDPHist.Clear()
                strFileLoaded = cKDPHist.FindNewestFile(strImportFolder, strFileToSearch, ".xlsx", Force)
                ' The StartsWith check rejects a result that does not match the month being
                ' searched for, including an empty one.
                If Not strFileLoaded.StartsWith(strFileToSearch) Then
                    blnFound = False
                Else
                    strFileLoaded = Path.Combine(strImportFolder, strFileLoaded)
                    blnFound = cFile.FileExists(strFileLoaded)
                End If
                If Not blnFound Then
                    DateTracker = DateTracker.AddMonths(-1)
                    strReporting = FirstOfMonthAsString(DateTracker)
                    strFileToSearch = "KDP Prior Month Royalties-" & strReporting
                    cKDPHist.Clear()
                    strFileLoaded = cKDPHist.FindNewestFile(strImportFolder, strFileToSearch, ".xlsx", Force)
                    If Not strFileLoaded.StartsWith(strFileToSearch) Then
                        blnFound = False
                    Else
                        strFileLoaded = Path.Combine(strImportFolder, strFileLoaded)
                        blnFound = cFile.FileExists(strFileLoaded)
                    End If
                End If
                If blnFound Then
                    Dim objXLSX As New clsXLSX
                    Console.WriteLine("Loading from " & strFileLoaded)

                    ' The ".cache" file works as a marker: it is written empty after a conversion,
                    ' so its date records when the workbook was last converted.
                    strFileToLoad = Path.Combine(CacheFolder, cFile.FileOnly(strFileLoaded) & ".cache")
                    If Not cFile.FileExists(strFileToLoad) Then
                        NewImport = True
                    ElseIf cFile.FileDate(strFileToLoad) < cFile.FileDate(strFileLoaded) Then
                        NewImport = True
                    End If

                    ' A missing marker, or a marker older than the workbook, means the workbook is
                    ' converted again; otherwise the per-sheet cache files from the earlier
                    ' conversion are used as they are.
                    If NewImport Then
                        'excel 2007
                        If objXLSX.ConvertToCSV(strExportFolder, strFileLoaded) Then
                            ' The marker is written before the sheets are copied, so the marker's
                            ' date always comes before the dates of those cache files.
                            cFile.WriteTextFile(strFileToLoad, "", False)
                            'create strings of file data from the files above
                            If cFile.LoadTextFile(System.IO.Path.Combine(strExportFolder, "EXP_eBookRoyalty.csv"), RetStr) Then
                                strFileToLoad = Path.Combine(CacheFolder, cFile.FileOnly(strFileLoaded) & ".ebk.cache")
                                cFile.WriteTextFile(strFileToLoad, RetStr, False)
                            End If
                            If cFile.LoadTextFile(System.IO.Path.Combine(strExportFolder, "EXP_KENPRead.csv"), RetStr) Then
                                strFileToLoad = Path.Combine(CacheFolder, cFile.FileOnly(strFileLoaded) & ".kenp.cache")
                                cFile.WriteTextFile(strFileToLoad, RetStr, False)
                            End If
                            If cFile.LoadTextFile(System.IO.Path.Combine(strExportFolder, "EXP_PaperbackRoyalty.csv"), RetStr) Then
                                strFileToLoad = Path.Combine(CacheFolder, cFile.FileOnly(strFileLoaded) & ".pbk.cache")
                                cFile.WriteTextFile(strFileToLoad, RetStr, False)
                            End If
                            If cFile.LoadTextFile(System.IO.Path.Combine(strExportFolder, "EXP_HardbackRoyalty.csv"), RetStr) Then
                                strFileToLoad = Path.Combine(CacheFolder, cFile.FileOnly(strFileLoaded) & ".hbk.cache")
                                cFile.WriteTextFile(strFileToLoad, RetStr, False)
                            End If

                        End If
                    End If

                    ' Cached sheets that are missing are skipped without error. Ebook, KENP,
                    ' paperback and hardback data are added to the history here.
                    strFileToLoad = Path.Combine(CacheFolder, cFile.FileOnly(strFileLoaded) & ".ebk.cache")
                    If cFile.LoadTextFile(strFileToLoad, RetStr) Then
                        colHistoricalEbook.Add(RetStr, strReporting)
                    End If
                    strFileToLoad = Path.Combine(CacheFolder, cFile.FileOnly(strFileLoaded) & ".kenp.cache")
                    If cFile.LoadTextFile(Path.Combine(strExportFolder, strFileToLoad), RetStr) Then
                        colHistoricalKENP.Add(RetStr, strReporting)
                    End If
                    strFileToLoad = Path.Combine(CacheFolder, cFile.FileOnly(strFileLoaded) & ".pbk.cache")
                    If cFile.LoadTextFile(Path.Combine(strExportFolder, strFileToLoad), RetStr) Then
                        colHistoricalPaperback.Add(RetStr, strReporting)
                    End If
                    strFileToLoad = Path.Combine(CacheFolder, cFile.FileOnly(strFileLoaded) & ".hbk.cache")
                    If cFile.LoadTextFile(Path.Combine(strExportFolder, strFileToLoad), RetStr) Then
                        colHistoricalHardback.Add(RetStr, strReporting)
                    End If

                    ' Stepping back only after a month has been found moves the next pass to the
                    ' month before the one just loaded.
                    DateTracker = DateTracker.AddMonths(-1)
                End If
            Loop Until Not blnFound

            LoadKDPHistorical = True
        Catch ex As Exception
            LoadKDPHistorical = False
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Function

    ''' <summary>
    ''' Converts the newest KDP workbook with the given prefix into six fixed-name cache files and
    ''' loads them into the Latest* strings. Returns True only when the workbook is newer than the
    ''' last one loaded, or when Force is set; otherwise it returns False and the strings keep their
    ''' values.
    ''' </summary>
    Public Function LoadKDPData(Force As Boolean, strExportFolder As String) As Boolean
        Dim strFileLoaded As String
        Dim NewImport As Boolean
        Dim strFileToLoad As String
        Dim strFileData As String

        Try
            strFileLoaded = cKDPFiles.FindNewestFile(strImportFolder, strKDPFilePrefix, ".xlsx", Force)
            If strFileLoaded <> "" Then
                Console.WriteLine("Loading from " & strFileLoaded)

                ' Tidying happens before the date check, so older workbooks are archived even when
                ' the newest one is not read again.
                If DoTidy Then
                    TidyFiles(cKDPFiles.AllFiles, strFileLoaded)
                End If
                Dim strT As String = Path.Combine(strImportFolder, strFileLoaded)
                ' Both operands are evaluated here, and Force alone is enough to reload an
                ' unchanged workbook.
                If cFile.FileDate(strT) > LatestKDPFileDate Or Force Then
                    ' The date is recorded before conversion. If the conversion fails, a later
                    ' unforced call still sees the file as already loaded.
                    LatestKDPFileDate = cFile.FileDate(strT)
                    Console.WriteLine("Loading from " & strFileLoaded)
                    strFileToLoad = Path.Combine(CacheFolder, cFile.FileOnly(strFileLoaded) & ".cache")
                    If Not cFile.FileExists(strFileToLoad) Then
                        NewImport = True
                    ElseIf cFile.FileDate(strFileToLoad) < cFile.FileDate(strT) Then
                        NewImport = True
                    End If
                    If NewImport Then
                        Dim objXLSX As New clsXLSX
                        'excel 2007
                        If objXLSX.ConvertToCSV(strExportFolder, strT) Then
                            cFile.WriteTextFile(strFileToLoad, "", False)

                            ' LastScan moves only when a conversion succeeds. Loading from the
                            ' existing cache files leaves it unchanged.
                            _LastScan = Date.Now
                            strFileData = cFile.ReadAsciiForcedF(System.IO.Path.Combine(strExportFolder, "EXP_CombinedSales.csv"))
                            ' These cache names are fixed and do not depend on the workbook, so
                            ' each conversion overwrites the previous one's sheets.
                            strFileToLoad = Path.Combine(CacheFolder, "EXP_CombinedSales.csv.combsales.cache")
                            cFile.WriteTextFile(strFileToLoad, strFileData, False)

                            strFileData = cFile.ReadAsciiForcedF(System.IO.Path.Combine(strExportFolder, "EXP_eBookRoyalty.csv"))
                            strFileToLoad = Path.Combine(CacheFolder, "EXP_CombinedSales.csv.ebkroy.cache")
                            cFile.WriteTextFile(strFileToLoad, strFileData, False)

                            strFileData = cFile.ReadAsciiForcedF(System.IO.Path.Combine(strExportFolder, "EXP_PaperbackRoyalty.csv"))
                            strFileToLoad = Path.Combine(CacheFolder, "EXP_CombinedSales.csv.pbkroy.cache")
                            cFile.WriteTextFile(strFileToLoad, strFileData, False)

                            strFileData = cFile.ReadAsciiForcedF(System.IO.Path.Combine(strExportFolder, "EXP_HardbackRoyalty.csv"))
                            strFileToLoad = Path.Combine(CacheFolder, "EXP_CombinedSales.csv.hbkroy.cache")
                            cFile.WriteTextFile(strFileToLoad, strFileData, False)

                            strFileData = cFile.ReadAsciiForcedF(System.IO.Path.Combine(strExportFolder, "EXP_Orders.csv"))
                            strFileToLoad = Path.Combine(CacheFolder, "EXP_CombinedSales.csv.orders.cache")
                            cFile.WriteTextFile(strFileToLoad, strFileData, False)

                            strFileData = cFile.ReadAsciiForcedF(System.IO.Path.Combine(strExportFolder, "EXP_KENPRead.csv"))
                            strFileToLoad = Path.Combine(CacheFolder, "EXP_CombinedSales.csv.kenp.cache")
                            cFile.WriteTextFile(strFileToLoad, strFileData, False)

                        End If

                    End If
                    ' The strings are read from the cache files, not from the export folder, so a
                    ' load without conversion still fills all six of them.
                    strFileToLoad = Path.Combine(CacheFolder, "EXP_CombinedSales.csv.combsales.cache")
                    _LatestCombinedSales = cFile.ReadAsciiForcedF(strFileToLoad)

                    strFileToLoad = Path.Combine(CacheFolder, "EXP_CombinedSales.csv.ebkroy.cache")
                    _LatestEbookRoyalty = cFile.ReadAsciiForcedF(strFileToLoad)

                    strFileToLoad = Path.Combine(CacheFolder, "EXP_CombinedSales.csv.pbkroy.cache")
                    _LatestPaperbackRoyalty = cFile.ReadAsciiForcedF(strFileToLoad)

                    strFileToLoad = Path.Combine(CacheFolder, "EXP_CombinedSales.csv.hbkroy.cache")
                    _LatestHardbackRoyalty = cFile.ReadAsciiForcedF(strFileToLoad)

                    strFileToLoad = Path.Combine(CacheFolder, "EXP_CombinedSales.csv.orders.cache")
                    _LatestOrders = cFile.ReadAsciiForcedF(strFileToLoad)

                    strFileToLoad = Path.Combine(CacheFolder, "EXP_CombinedSales.csv.kenp.cache")
                    _LatestKENP = cFile.ReadAsciiForcedF(strFileToLoad)

                    LoadKDPData = True
                    Exit Function
                End If
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
        ' Reached when no file is found, when the file has not changed without Force, or after a
        ' logged exception.
        LoadKDPData = False

    End Function

    ''' <summary>
    ''' Reads one Smashwords file per year, identified by "&lt;year&gt;-generated", starting at the
    ''' current year and going back. One missing year is skipped. The loop ends when a year and the
    ''' year before it are both missing. A forced call clears the list and reads every year again;
    ''' an unforced one keeps the years already read and replaces a year whose file is newer.
    ''' </summary>
    Public Function LoadSmashwordsData(Force As Boolean) As Boolean
        Dim strFileLoaded As String = ""

        Dim YearTracker As Integer
        Dim RetStr As String
        Dim dt As Date

        dt = Now.Date
        YearTracker = dt.Year

        RetStr = ""
        LoadSmashwordsData = False
        ' A forced call starts from an empty list. An unforced call replaces only the years whose
        ' file date has moved on.
        If Force Then colSmashwordsReports.Clear()
        Try
            Do
                cSWFiles.Clear()
                ' The search looks for the prefix, the extension and the text "<year>-generated".
                ' For example, with the current year Y missing and Y-1 present, this pass loads
                ' Y-1, and the next pass starts at Y-2.
                strFileLoaded = cSWFiles.FindNewestContaining(strImportFolder, strSWFilePrefix, ".xls", Force, YearTracker & "-generated")
                If strFileLoaded = "" Then
                    YearTracker = YearTracker - 1
                    strFileLoaded = cSWFiles.FindNewestContaining(strImportFolder, strSWFilePrefix, ".xls", Force, YearTracker & "-generated")
                End If
                If strFileLoaded <> "" Then
                    If DoTidy Then
                        TidyFiles(cSWFiles.AllFiles, strFileLoaded)
                    End If
                    Dim strT As String = Path.Combine(strImportFolder, strFileLoaded)
                    ' Seeding a new year with an early date means its first file always compares
                    ' as newer and gets loaded.
                    If Not colLatestSWFileDate.Contains(YearTracker.ToString) Then
                        colLatestSWFileDate.Add(Date.FromOADate(0), YearTracker.ToString)
                    End If

                    ' Under Force the year's date and report are replaced even when the file date
                    ' is unchanged.
                    If cFile.FileDate(strT) > colLatestSWFileDate(YearTracker.ToString) Or Force Then
                        colLatestSWFileDate.Remove(YearTracker.ToString)
                        colLatestSWFileDate.Add(cFile.FileDate(strT), YearTracker.ToString)
                        cFile.LoadTextFile(strT, RetStr)
                        ' Any old entry for this year is removed first, so re-adding the year's
                        ' key does not clash with it.
                        If colSmashwordsReports.Contains(YearTracker.ToString) Then colSmashwordsReports.Remove(YearTracker.ToString)
                        colSmashwordsReports.Add(RetStr, YearTracker.ToString)
                        _LastScan = Date.Now
                        LoadSmashwordsData = True
                    End If
                End If
                ' The loop only ends after a pass where both the tracked year and the year before
                ' it found nothing.
                YearTracker = YearTracker - 1

            Loop Until strFileLoaded = ""
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Function

    ''' <summary>
    ''' Keeps a single report, from the newest CSV with the second Smashwords prefix, and reads it
    ''' again only when that file's date is later than the last one loaded, or when Force is set.
    ''' </summary>
    Public Function LoadSmashwordsGuessData(Force As Boolean) As Boolean
        Dim strFileLoaded As String = ""

        Try
            strFileLoaded = cSW2Files.FindNewestFile(strImportFolder, strSW2FilePrefix, ".csv", Force)
            If strFileLoaded <> "" Then
                If DoTidy Then
                    TidyFiles(cSW2Files.AllFiles, strFileLoaded)
                End If
                Dim strT As String = Path.Combine(strImportFolder, strFileLoaded)
                If cFile.FileDate(strT) > LatestSWGuessFileDate Or Force Then
                    Console.WriteLine("Loading from " & strT)
                    LatestSWGuessFileDate = cFile.FileDate(strT)
                    cFile.LoadTextFile(strT, _LatestSmashwordsGuessReport)
                    _LastScan = Date.Now
                    LoadSmashwordsGuessData = True
                    Exit Function
                End If
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

        ' Reached when no file is found, when the file has not changed, or after a logged
        ' exception, so False does not always mean failure.
        LoadSmashwordsGuessData = False
    End Function

    ''' <summary>
    ''' Reads only the newest "Advanced Sales Data" CSV. The collection is emptied first, so it ends
    ''' with at most one report, keyed by the file's full path.
    ''' </summary>
    Public Function LoadAuthorsRepublicData(Force As Boolean, strExportFolder As String) As Boolean
        Dim RetStr As String
        Dim fl As String

        LoadAuthorsRepublicData = False
        RetStr = ""
        fl = ""
        colAuthorsRepublicReports.Clear()
        cARFiles = New clsFindNewest
        Try
            cARFiles = New clsFindNewest
            fl = cARFiles.FindNewestFile(strImportFolder, "Advanced Sales Data", ".csv", Force)
            If fl <> "" Then
                If DoTidy Then
                    TidyFiles(cARFiles.AllFiles, fl)
                End If
                fl = Path.Combine(strImportFolder, fl)
                Console.WriteLine("Loading from " & fl)
                If cFile.LoadTextFile(fl, RetStr) Then
                    ' Windows line endings are turned into single line feeds, so the stored text
                    ' splits on vbLf only.
                    RetStr = Replace(RetStr, vbCrLf, vbLf)
                    colAuthorsRepublicReports.Add(RetStr, fl)
                End If
            End If
            ' True is returned even when no file was found; only a caught exception gives False.
            LoadAuthorsRepublicData = True
        Catch ex As Exception
            LoadAuthorsRepublicData = False
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Function

    ''' <summary>
    ''' Google CSVs whose names contain the prefix are sorted into two groups. Names starting with
    ''' "2" are all kept, while of the rest only the most recent is kept. Cached reports that fall
    ''' outside the kept set are dropped, and files that are new or have changed are read. Returns
    ''' True only when at least one report was read in this call.
    ''' </summary>
    Public Function LoadGoogleDataNew(Force As Boolean, strExportFolder As String) As Boolean

        LoadGoogleDataNew = False

        Dim RetStr As String = ""

        Dim colFiles As New clsCollection(Of String)

        ' Clearing all reports under Force makes every kept file be read again below, because none
        ' of them remains in colGoogleReports.
        If Force Then
            ClearGoogle()
        End If

        Dim cFT As clsFileType

        Try
            cFile.FillFiles(strImportFolder, "*.csv", colFiles)
            Dim colDateFiles As New clsCollection(Of String)
            Dim colInitFiles As New clsCollection(Of String)
            For Each fl As String In colFiles
                If fl.Contains(strGoogleFilePrefix) Then
                    ' For example, with "2a GoogleSalesTransactionReport.csv",
                    ' "GoogleSalesTransactionReport_x.csv" and a newer
                    ' "GoogleSalesTransactionReport_y.csv", the first and the third are read, and
                    ' the second is archived when tidying is on.
                    If fl.StartsWith("2") Then
                        colInitFiles.Add(fl)
                    Else
                        colDateFiles.Add(fl)
                    End If
                End If
            Next

            ' If no file without the leading "2" exists, this is empty and only the "2" files are
            ' kept.
            Dim NewestDateFile As String = New clsFindNewest().MostRecentFile(colDateFiles, strImportFolder, Force)

            If NewestDateFile.Length > 0 Then
                colInitFiles.Add(NewestDateFile)
                If DoTidy Then
                    TidyFiles(colDateFiles, NewestDateFile)
                End If
            End If

            Dim blnKeep As Boolean
            ' The loop counts down so that removing an item by index does not shift the items
            ' still to be checked. The key comparison with the newest file ignores case under
            ' Option Compare Text.
            For t As Integer = colGoogleReports.Count To 1 Step -1
                blnKeep = False
                Dim Key As String = colGoogleReports.KeyFromIndex(t)
                If Key.StartsWith("2") Then
                    blnKeep = True
                ElseIf Key = NewestDateFile Then
                    blnKeep = True
                End If
                If Not blnKeep Then
                    colGoogleReports.Remove(t)
                End If
            Next
            Dim blnAlreadyHave As Boolean

            For Each fl As String In colInitFiles
                blnAlreadyHave = False
                Dim strT As String = Path.Combine(strImportFolder, fl)

                cFT = New clsFileType
                cFT.ReadFileDetails(strT)

                ' When the stored modification date differs, the old details and the cached text
                ' are dropped, so the file counts as new and is read again.
                If cGoogleFiles.Contains(fl) Then
                    If cGoogleFiles(fl).dFileModDate = cFT.dFileModDate Then
                        blnAlreadyHave = True
                    Else
                        cGoogleFiles.Remove(fl)
                    End If
                End If
                If Not blnAlreadyHave Then
                    If colGoogleReports.Contains(fl) Then
                        colGoogleReports.Remove(fl)
                    End If
                    cGoogleFiles.Add(cFT, fl)
                End If
                ' A file whose date has not changed and whose text is still cached is skipped, so
                ' an unchanged folder makes this method return False.
                If Not colGoogleReports.Contains(fl) Then
                    If cFile.LoadTextFile(strT, RetStr) Then
                        colGoogleReports.Add(RetStr, fl)
                        LoadGoogleDataNew = True
                    End If
                End If
            Next
        Catch ex As Exception
            LoadGoogleDataNew = False
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Function

    ''' <summary>
    ''' Finds the latest month that has a sales invoice, then reads one invoice per month going back
    ''' from there into colKoboInvoices, keyed by month. The collection is cleared first, so it
    ''' holds only what this call finds.
    ''' </summary>
    Public Function LoadKoboData(Force As Boolean, strExportFolder As String) As Boolean
        Dim strFileLoaded As String
        Dim strFileToLoad As String
        Dim strFileData As String
        Dim strVal As String
        Dim dtCheck As Date
        Dim bolFound As Boolean
        Dim strFileToSearch As String

        Dim i As Integer
        Dim Found As Boolean

        LoadKoboData = False
        dtCheck = Now.Date
        bolFound = False
        strFileLoaded = ""
        strFileToLoad = ""
        strFileToSearch = "sales_invoice_PUB_"
        strFileData = ""
        strVal = ""

        ClearKobo()
        cKoboFiles = New clsFindNewest
        ' The first search looks back at most 50 months from the current month for the most recent
        ' month with a file; dtCheck is left at that month.
        i = 50
        Do
            strVal = FirstOfMonthAsString(dtCheck)
            strFileToLoad = strFileToSearch & strVal
            strFileLoaded = cKoboFiles.FindNewestFile(strImportFolder, strFileToLoad, ".csv", Force)
            If strFileLoaded <> "" Then
                Found = True
            Else
                dtCheck = dtCheck.AddMonths(-1)
            End If
            i = i - 1
        Loop Until Found Or i <= 0

        ' From here i counts missing months in a row and goes back to zero whenever a month is
        ' found.
        i = 0

        Try
            Do
                strVal = FirstOfMonthAsString(dtCheck)
                strFileToLoad = strFileToSearch & strVal
                cKoboFiles = New clsFindNewest
                strFileLoaded = cKoboFiles.FindNewestFile(strImportFolder, strFileToLoad, ".csv", Force)
                ' The StartsWith check treats an empty or non-matching result as a missing month.
                If Not strFileLoaded.StartsWith(strFileToLoad) Then
                    bolFound = False
                    i += 1
                Else
                    strFileLoaded = Path.Combine(strImportFolder, strFileLoaded)
                    bolFound = cFile.FileExists(strFileLoaded)
                    i = 0
                End If
                If bolFound Then
                    Console.WriteLine("Loading from " & strFileLoaded)

                    If cFile.LoadTextFile(strFileLoaded, strFileData) Then
                        colKoboInvoices.Add(strFileData, strVal)
                    End If
                End If
                ' The loop stops after eleven missing months in a row. For example, if months M to
                ' M-5 are found and M-6 onward are missing, the last month checked is M-16.
                dtCheck = dtCheck.AddMonths(-1)

            Loop Until i > 10


            ' True after the scan finishes, even if no invoice was found; only a caught exception
            ' gives False.
            LoadKoboData = True
        Catch ex As Exception
            LoadKoboData = False
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Function

    ''' <summary>
    ''' Keeps the newest "ManualSales_" CSV in LatestManualReport and reads it again only when its
    ''' date is later than the last one loaded, or when Force is set.
    ''' </summary>
    Public Function LoadManualData(Force As Boolean, strExportFolder As String) As Boolean
        Dim strFileLoaded As String

        LoadManualData = False
        Dim strFilePrefix As String = "ManualSales_"


        strFileLoaded = ""
        Dim cMAS As New clsFindNewest
        ' The search runs before the Try, so an exception from it is not logged here and goes
        ' straight to the caller.
        strFileLoaded = cMAS.FindNewestFile(strImportFolder, strFilePrefix, ".csv", Force)
        Try
            If strFileLoaded <> "" Then
                strFileLoaded = Path.Combine(strImportFolder, strFileLoaded)
                If cFile.FileDate(strFileLoaded) > LatestManualFileDate Or Force Then
                    Console.WriteLine("Loading from " & strFileLoaded)
                    LatestManualFileDate = cFile.FileDate(strFileLoaded)
                    cFile.LoadTextFile(strFileLoaded, _LatestManualReport)
                    _LastScan = Date.Now
                    LoadManualData = True
                    Exit Function
                Else
                    ' An unchanged file also returns True. False means no file was found, or an
                    ' exception was logged.
                    LoadManualData = True
                End If
            End If
        Catch ex As Exception
            LoadManualData = False
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Function


End Class

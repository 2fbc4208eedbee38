' Sets up the application's file layout and currency rates from settings. InitSalesScanner builds
' every data path from one root, creates any folders that are missing, and points the log at that
' root. It must run before the set loaders, because they read these folder globals.
Imports LibLorbeto.Globals

Public Module modInit
    Public Sub InitSalesScanner(DataPath As String)

        ASIN_TABLE_FILE = IO.Path.Combine(DataPath, "ASINTable.txt")
        KENPC_TABLE_FILE = IO.Path.Combine(DataPath, "PageCounts.txt")
        SW_OVERRIDE_FILE = IO.Path.Combine(DataPath, "SWOverrides.txt")
        SETTINGS_FILE = IO.Path.Combine(DataPath, "SalesScanner.ini")
        ' The log is redirected before the startup entries below, so those entries go to the new
        ' file.
        Call cLog.OverrideLogFilename(IO.Path.Combine(DataPath, "log.txt"))

        BoxSetFolder = IO.Path.Combine(DataPath, "BoxSets")
        cFile.MkMissingDir(BoxSetFolder)
        SeriesFolder = IO.Path.Combine(DataPath, "Series")
        cFile.MkMissingDir(SeriesFolder)
        ReadThroughFolder = IO.Path.Combine(DataPath, "ReadThrough")
        cFile.MkMissingDir(ReadThroughFolder)

        CacheFolder = IO.Path.Combine(DataPath, "Cache")
        cFile.MkMissingDir(CacheFolder)
        PermanentDataFolder = IO.Path.Combine(DataPath, "PermanentData")
        cFile.MkMissingDir(PermanentDataFolder)

        cAds.Init(DataPath)
        cLog.AddAction("SalesScanner startup", True)
        cLog.AddAction("Current settings file: " & SETTINGS_FILE)
    End Sub

    Public Sub LoadCurrencies()

        For i = 0 To CurrencyRates.Length - 1
            ' Each rate is read from settings under its currency code, and the built-in default is
            ' used when the setting is missing.
            CurrencyRates(i) = cSettings.sGet(CurrencyStrings(i), DefaultCurrencyRates(i))
        Next
    End Sub

End Module

Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New ComponentModel.Container
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(frmMain))
        MenuStrip1 = New MenuStrip
        FileToolStripMenuItem = New ToolStripMenuItem
        OpenSettingsFolderToolStripMenuItem = New ToolStripMenuItem
        OpenDataFolderToolStripMenuItem = New ToolStripMenuItem
        ToolStripSeparator4 = New ToolStripSeparator
        QuitToolStripMenuItem = New ToolStripMenuItem
        ToolsToolStripMenuItem = New ToolStripMenuItem
        SettingsToolStripMenuItem = New ToolStripMenuItem
        EditASINTableToolStripMenuItem = New ToolStripMenuItem
        EditKENPCTableToolStripMenuItem = New ToolStripMenuItem
        EditSeriesToolStripMenuItem = New ToolStripMenuItem
        EditPriceTableToolStripMenuItem = New ToolStripMenuItem
        ToolStripSeparator3 = New ToolStripSeparator
        CheckForUpdateToolStripMenuItem = New ToolStripMenuItem
        DebugToolStripMenuItem = New ToolStripMenuItem
        ViewLogFileToolStripMenuItem = New ToolStripMenuItem
        CheckForBetaVersionToolStripMenuItem = New ToolStripMenuItem
        DeleteCacheToolStripMenuItem = New ToolStripMenuItem
        HelpToolStripMenuItem = New ToolStripMenuItem
        AboutToolStripMenuItem = New ToolStripMenuItem
        ToolStripSeparator5 = New ToolStripSeparator
        RegisterToolStripMenuItem = New ToolStripMenuItem
        StatusStrip1 = New StatusStrip
        tsbStatus = New ToolStripStatusLabel
        tssOldestDate = New ToolStripStatusLabel
        ToolStripStatusLabel1 = New ToolStripStatusLabel
        TimerUpdate = New Timer(components)
        NotifyUpdate = New NotifyIcon(components)
        ListCommon = New ListView
        clmASIN = New ColumnHeader
        clmTitle = New ColumnHeader
        clmSales = New ColumnHeader
        clmFreebies = New ColumnHeader
        clmRoyalty = New ColumnHeader
        clmKENP = New ColumnHeader
        clmKENPValue = New ColumnHeader
        clmReads = New ColumnHeader
        clmStores = New ColumnHeader
        clmAdSpend = New ColumnHeader
        clmAdNet = New ColumnHeader
        ctxRC = New ContextMenuStrip(components)
        CopyASINToClipboardToolStripMenuItem = New ToolStripMenuItem
        ToolStripSeparator2 = New ToolStripSeparator
        OpenOnAmazoncomToolStripMenuItem = New ToolStripMenuItem
        ViewOnUKToolStripMenuItem = New ToolStripMenuItem
        ViewOnCAToolStripMenuItem = New ToolStripMenuItem
        ViewOnAUToolStripMenuItem = New ToolStripMenuItem
        TabControl1 = New TabControl
        tpToday = New TabPage
        tpYesterday = New TabPage
        tab2DaysAgo = New TabPage
        tab3DaysAgo = New TabPage
        tab4DaysAgo = New TabPage
        tab5DaysAgo = New TabPage
        tab6DaysAgo = New TabPage
        tpMonth = New TabPage
        tpLastMonth = New TabPage
        tpSevenDays = New TabPage
        lblLastSevenDays = New Label
        tp30Days = New TabPage
        Tab90Days = New TabPage
        tpAllData = New TabPage
        ListAll = New ListView
        ColumnHeader1 = New ColumnHeader
        ColumnHeader3 = New ColumnHeader
        ColumnHeader4 = New ColumnHeader
        ColumnHeader5 = New ColumnHeader
        ColumnHeader6 = New ColumnHeader
        ColumnHeader7 = New ColumnHeader
        ColumnHeader8 = New ColumnHeader
        ColumnHeader9 = New ColumnHeader
        ColumnHeader10 = New ColumnHeader
        ColumnHeader11 = New ColumnHeader
        ColumnHeader12 = New ColumnHeader
        tbSellThrough = New TabPage
        Label8 = New Label
        Label7 = New Label
        Label6 = New Label
        Label5 = New Label
        Label1 = New Label
        lstSellThrough = New ListBox
        lstBooksInSet = New ListBox
        lstBoxSets = New ListBox
        lstBooksInSeries = New ListBox
        lstSeries = New ListBox
        tpDailyAverage = New TabPage
        SplitContainer1 = New SplitContainer
        ListDailyAverage = New ListView
        ColumnHeader43 = New ColumnHeader
        ColumnHeader44 = New ColumnHeader
        ColumnHeader45 = New ColumnHeader
        ColumnHeader46 = New ColumnHeader
        ColumnHeader47 = New ColumnHeader
        ColumnHeader48 = New ColumnHeader
        ColumnHeader49 = New ColumnHeader
        ColumnHeader50 = New ColumnHeader
        ColumnHeader130 = New ColumnHeader
        ColumnHeader13 = New ColumnHeader
        ColumnHeader14 = New ColumnHeader
        SplitContainer2 = New SplitContainer
        pbDailyAvgRoyalty = New PictureBox
        pbDailyAvgKENP = New PictureBox
        tpPerMonth = New TabPage
        SplitContainer3 = New SplitContainer
        ListPerMonth = New ListView
        ColumnHeader76 = New ColumnHeader
        ColumnHeader77 = New ColumnHeader
        ColumnHeader78 = New ColumnHeader
        ColumnHeader79 = New ColumnHeader
        ColumnHeader80 = New ColumnHeader
        ColumnHeader81 = New ColumnHeader
        ColumnHeader82 = New ColumnHeader
        ColumnHeader83 = New ColumnHeader
        ColumnHeader84 = New ColumnHeader
        Label2 = New Label
        SplitContainer4 = New SplitContainer
        pbMonthlyAvgRoyalty = New PictureBox
        pbMonthlyAvgKENP = New PictureBox
        tp30DayAvg = New TabPage
        ListAvgUnits = New ListView
        ColumnHeader58 = New ColumnHeader
        ColumnHeader162 = New ColumnHeader
        ColumnHeader59 = New ColumnHeader
        ColumnHeader126 = New ColumnHeader
        ColumnHeader127 = New ColumnHeader
        ColumnHeader65 = New ColumnHeader
        ColumnHeader60 = New ColumnHeader
        ColumnHeader128 = New ColumnHeader
        ColumnHeader129 = New ColumnHeader
        tpKENPMoves = New TabPage
        ListKENPMoves = New ListView
        ColumnHeader131 = New ColumnHeader
        ColumnHeader163 = New ColumnHeader
        ColumnHeader132 = New ColumnHeader
        ColumnHeader133 = New ColumnHeader
        ColumnHeader135 = New ColumnHeader
        ColumnHeader137 = New ColumnHeader
        tpCustom = New TabPage
        Panel1 = New Panel
        cmbToMonth = New ComboBox
        cmbFromMonth = New ComboBox
        cmdCopyDate = New Button
        cmdApplyRange = New Button
        Label4 = New Label
        Label3 = New Label
        cmdScan = New Button
        lblLastScan = New Label
        Label56 = New Label
        PanelCheckBoxes = New Panel
        cmdCopyToClipboard = New Button
        cmdNone = New Button
        cmdAll = New Button
        chkAudio = New CheckBox
        chkManualEntry = New CheckBox
        chkKobo = New CheckBox
        chkCS = New CheckBox
        chkSW = New CheckBox
        chkGoogle = New CheckBox
        chkKDPHist = New CheckBox
        chkKDP = New CheckBox
        TimerScan = New Timer(components)
        ToolTip1 = New ToolTip(components)
        ToolStrip1 = New ToolStrip
        tssClear = New ToolStripButton
        tssRestrictBooks = New ToolStripTextBox
        ToolStripLabel1 = New ToolStripLabel
        ToolStripSeparator1 = New ToolStripSeparator
        cmbMarket = New ToolStripComboBox
        ToolStripLabel3 = New ToolStripLabel
        tssBreakdown = New ToolStripLabel
        tssAdSpend = New ToolStripLabel
        chkHardbacks = New CheckBox
        MenuStrip1.SuspendLayout()
        StatusStrip1.SuspendLayout()
        ctxRC.SuspendLayout()
        TabControl1.SuspendLayout()
        tpToday.SuspendLayout()
        tpSevenDays.SuspendLayout()
        tpAllData.SuspendLayout()
        tbSellThrough.SuspendLayout()
        tpDailyAverage.SuspendLayout()
        CType(SplitContainer1, ComponentModel.ISupportInitialize).BeginInit()
        SplitContainer1.Panel1.SuspendLayout()
        SplitContainer1.Panel2.SuspendLayout()
        SplitContainer1.SuspendLayout()
        CType(SplitContainer2, ComponentModel.ISupportInitialize).BeginInit()
        SplitContainer2.Panel1.SuspendLayout()
        SplitContainer2.Panel2.SuspendLayout()
        SplitContainer2.SuspendLayout()
        CType(pbDailyAvgRoyalty, ComponentModel.ISupportInitialize).BeginInit()
        CType(pbDailyAvgKENP, ComponentModel.ISupportInitialize).BeginInit()
        tpPerMonth.SuspendLayout()
        CType(SplitContainer3, ComponentModel.ISupportInitialize).BeginInit()
        SplitContainer3.Panel1.SuspendLayout()
        SplitContainer3.Panel2.SuspendLayout()
        SplitContainer3.SuspendLayout()
        CType(SplitContainer4, ComponentModel.ISupportInitialize).BeginInit()
        SplitContainer4.Panel1.SuspendLayout()
        SplitContainer4.Panel2.SuspendLayout()
        SplitContainer4.SuspendLayout()
        CType(pbMonthlyAvgRoyalty, ComponentModel.ISupportInitialize).BeginInit()
        CType(pbMonthlyAvgKENP, ComponentModel.ISupportInitialize).BeginInit()
        tp30DayAvg.SuspendLayout()
        tpKENPMoves.SuspendLayout()
        tpCustom.SuspendLayout()
        Panel1.SuspendLayout()
        PanelCheckBoxes.SuspendLayout()
        ToolStrip1.SuspendLayout()
        SuspendLayout()
        ' 
        ' MenuStrip1
        ' 
        MenuStrip1.Items.AddRange(New ToolStripItem() {FileToolStripMenuItem, ToolsToolStripMenuItem, HelpToolStripMenuItem})
        MenuStrip1.Location = New Point(0, 0)
        MenuStrip1.Name = "MenuStrip1"
        MenuStrip1.Padding = New Padding(5, 3, 0, 3)
        MenuStrip1.Size = New Size(1235, 31)
        MenuStrip1.TabIndex = 3
        MenuStrip1.Text = "MenuStrip1"
        ' 
        ' FileToolStripMenuItem
        ' 
        FileToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {OpenSettingsFolderToolStripMenuItem, OpenDataFolderToolStripMenuItem, ToolStripSeparator4, QuitToolStripMenuItem})
        FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        FileToolStripMenuItem.Size = New Size(46, 25)
        FileToolStripMenuItem.Text = "File"
        ' 
        ' OpenSettingsFolderToolStripMenuItem
        ' 
        OpenSettingsFolderToolStripMenuItem.Name = "OpenSettingsFolderToolStripMenuItem"
        OpenSettingsFolderToolStripMenuItem.Size = New Size(257, 26)
        OpenSettingsFolderToolStripMenuItem.Text = "Open settings/data folder"
        ' 
        ' OpenDataFolderToolStripMenuItem
        ' 
        OpenDataFolderToolStripMenuItem.Name = "OpenDataFolderToolStripMenuItem"
        OpenDataFolderToolStripMenuItem.Size = New Size(257, 26)
        OpenDataFolderToolStripMenuItem.Text = "Open import folder"
        ' 
        ' ToolStripSeparator4
        ' 
        ToolStripSeparator4.Name = "ToolStripSeparator4"
        ToolStripSeparator4.Size = New Size(254, 6)
        ' 
        ' QuitToolStripMenuItem
        ' 
        QuitToolStripMenuItem.Name = "QuitToolStripMenuItem"
        QuitToolStripMenuItem.Size = New Size(257, 26)
        QuitToolStripMenuItem.Text = "Quit"
        ' 
        ' ToolsToolStripMenuItem
        ' 
        ToolsToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {SettingsToolStripMenuItem, EditASINTableToolStripMenuItem, EditKENPCTableToolStripMenuItem, EditSeriesToolStripMenuItem, EditPriceTableToolStripMenuItem, ToolStripSeparator3, CheckForUpdateToolStripMenuItem, DebugToolStripMenuItem, DeleteCacheToolStripMenuItem})
        ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        ToolsToolStripMenuItem.Size = New Size(57, 25)
        ToolsToolStripMenuItem.Text = "Tools"
        ' 
        ' SettingsToolStripMenuItem
        ' 
        SettingsToolStripMenuItem.Name = "SettingsToolStripMenuItem"
        SettingsToolStripMenuItem.Size = New Size(216, 26)
        SettingsToolStripMenuItem.Text = "Settings"
        ' 
        ' EditASINTableToolStripMenuItem
        ' 
        EditASINTableToolStripMenuItem.Name = "EditASINTableToolStripMenuItem"
        EditASINTableToolStripMenuItem.Size = New Size(216, 26)
        EditASINTableToolStripMenuItem.Text = "Edit ASIN table"
        ' 
        ' EditKENPCTableToolStripMenuItem
        ' 
        EditKENPCTableToolStripMenuItem.Name = "EditKENPCTableToolStripMenuItem"
        EditKENPCTableToolStripMenuItem.Size = New Size(216, 26)
        EditKENPCTableToolStripMenuItem.Text = "Edit KENPC table"
        ' 
        ' EditSeriesToolStripMenuItem
        ' 
        EditSeriesToolStripMenuItem.Name = "EditSeriesToolStripMenuItem"
        EditSeriesToolStripMenuItem.Size = New Size(216, 26)
        EditSeriesToolStripMenuItem.Text = "Edit Series"
        ' 
        ' EditPriceTableToolStripMenuItem
        ' 
        EditPriceTableToolStripMenuItem.Name = "EditPriceTableToolStripMenuItem"
        EditPriceTableToolStripMenuItem.Size = New Size(216, 26)
        EditPriceTableToolStripMenuItem.Text = "Edit Price Overrides"
        ' 
        ' ToolStripSeparator3
        ' 
        ToolStripSeparator3.Name = "ToolStripSeparator3"
        ToolStripSeparator3.Size = New Size(213, 6)
        ' 
        ' CheckForUpdateToolStripMenuItem
        ' 
        CheckForUpdateToolStripMenuItem.Name = "CheckForUpdateToolStripMenuItem"
        CheckForUpdateToolStripMenuItem.Size = New Size(216, 26)
        CheckForUpdateToolStripMenuItem.Text = "Check for Update"
        ' 
        ' DebugToolStripMenuItem
        ' 
        DebugToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {ViewLogFileToolStripMenuItem, CheckForBetaVersionToolStripMenuItem})
        DebugToolStripMenuItem.Name = "DebugToolStripMenuItem"
        DebugToolStripMenuItem.Size = New Size(216, 26)
        DebugToolStripMenuItem.Text = "Debug"
        ' 
        ' ViewLogFileToolStripMenuItem
        ' 
        ViewLogFileToolStripMenuItem.Name = "ViewLogFileToolStripMenuItem"
        ViewLogFileToolStripMenuItem.Size = New Size(236, 26)
        ViewLogFileToolStripMenuItem.Text = "View Log File"
        ' 
        ' CheckForBetaVersionToolStripMenuItem
        ' 
        CheckForBetaVersionToolStripMenuItem.Name = "CheckForBetaVersionToolStripMenuItem"
        CheckForBetaVersionToolStripMenuItem.Size = New Size(236, 26)
        CheckForBetaVersionToolStripMenuItem.Text = "Check for Beta Version"
        ' 
        ' DeleteCacheToolStripMenuItem
        ' 
        DeleteCacheToolStripMenuItem.Name = "DeleteCacheToolStripMenuItem"
        DeleteCacheToolStripMenuItem.Size = New Size(216, 26)
        DeleteCacheToolStripMenuItem.Text = "Delete Cache"
        ' 
        ' HelpToolStripMenuItem
        ' 
        HelpToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {AboutToolStripMenuItem, ToolStripSeparator5, RegisterToolStripMenuItem})
        HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        HelpToolStripMenuItem.Size = New Size(54, 25)
        HelpToolStripMenuItem.Text = "Help"
        ' 
        ' AboutToolStripMenuItem
        ' 
        AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        AboutToolStripMenuItem.Size = New Size(218, 26)
        AboutToolStripMenuItem.Text = "About SalesScanner"
        ' 
        ' ToolStripSeparator5
        ' 
        ToolStripSeparator5.Name = "ToolStripSeparator5"
        ToolStripSeparator5.Size = New Size(215, 6)
        ' 
        ' RegisterToolStripMenuItem
        ' 
        RegisterToolStripMenuItem.Name = "RegisterToolStripMenuItem"
        RegisterToolStripMenuItem.Size = New Size(218, 26)
        RegisterToolStripMenuItem.Text = "Register"
        ' 
        ' StatusStrip1
        ' 
        StatusStrip1.Items.AddRange(New ToolStripItem() {tsbStatus, tssOldestDate, ToolStripStatusLabel1})
        StatusStrip1.Location = New Point(0, 593)
        StatusStrip1.Name = "StatusStrip1"
        StatusStrip1.Padding = New Padding(2, 0, 12, 0)
        StatusStrip1.Size = New Size(1235, 24)
        StatusStrip1.TabIndex = 4
        StatusStrip1.Text = "StatusStrip1"
        ' 
        ' tsbStatus
        ' 
        tsbStatus.Font = New Font("Segoe UI", 10F)
        tsbStatus.Name = "tsbStatus"
        tsbStatus.Size = New Size(21, 19)
        tsbStatus.Text = "   "
        ' 
        ' tssOldestDate
        ' 
        tssOldestDate.Font = New Font("Segoe UI", 10F)
        tssOldestDate.Name = "tssOldestDate"
        tssOldestDate.Size = New Size(27, 19)
        tssOldestDate.Text = "---"
        ' 
        ' ToolStripStatusLabel1
        ' 
        ToolStripStatusLabel1.Font = New Font("Segoe UI", 10F)
        ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        ToolStripStatusLabel1.Size = New Size(918, 19)
        ToolStripStatusLabel1.Text = "     IMPORTANT: Can only show as much data as you download. Figures are based on exchange rates you supply, and will not be historically accurate."
        ' 
        ' TimerUpdate
        ' 
        TimerUpdate.Interval = 5000
        ' 
        ' NotifyUpdate
        ' 
        NotifyUpdate.Text = "NotifyUpdate"
        ' 
        ' ListCommon
        ' 
        ListCommon.Columns.AddRange(New ColumnHeader() {clmASIN, clmTitle, clmSales, clmFreebies, clmRoyalty, clmKENP, clmKENPValue, clmReads, clmStores, clmAdSpend, clmAdNet})
        ListCommon.ContextMenuStrip = ctxRC
        ListCommon.Dock = DockStyle.Fill
        ListCommon.Font = New Font("Segoe UI", 12F)
        ListCommon.FullRowSelect = True
        ListCommon.HideSelection = False
        ListCommon.Location = New Point(2, 3)
        ListCommon.Margin = New Padding(2, 3, 2, 3)
        ListCommon.Name = "ListCommon"
        ListCommon.Size = New Size(1223, 397)
        ListCommon.TabIndex = 5
        ListCommon.UseCompatibleStateImageBehavior = False
        ListCommon.View = View.Details
        ' 
        ' clmASIN
        ' 
        clmASIN.Text = "ASIN"
        clmASIN.Width = 99
        ' 
        ' clmTitle
        ' 
        clmTitle.Text = "Title"
        clmTitle.Width = 188
        ' 
        ' clmSales
        ' 
        clmSales.Text = "Sales"
        clmSales.TextAlign = HorizontalAlignment.Right
        clmSales.Width = 62
        ' 
        ' clmFreebies
        ' 
        clmFreebies.Text = "Freebies"
        clmFreebies.TextAlign = HorizontalAlignment.Right
        clmFreebies.Width = 75
        ' 
        ' clmRoyalty
        ' 
        clmRoyalty.Text = "Royalty USD"
        clmRoyalty.TextAlign = HorizontalAlignment.Right
        clmRoyalty.Width = 104
        ' 
        ' clmKENP
        ' 
        clmKENP.Text = "KENP"
        clmKENP.TextAlign = HorizontalAlignment.Right
        ' 
        ' clmKENPValue
        ' 
        clmKENPValue.Text = "KENP $"
        clmKENPValue.TextAlign = HorizontalAlignment.Right
        clmKENPValue.Width = 76
        ' 
        ' clmReads
        ' 
        clmReads.Text = "Reads"
        clmReads.TextAlign = HorizontalAlignment.Right
        clmReads.Width = 91
        ' 
        ' clmStores
        ' 
        clmStores.Text = "Stores"
        clmStores.TextAlign = HorizontalAlignment.Right
        clmStores.Width = 101
        ' 
        ' clmAdSpend
        ' 
        clmAdSpend.Text = "Ad Spend"
        clmAdSpend.TextAlign = HorizontalAlignment.Right
        clmAdSpend.Width = 91
        ' 
        ' clmAdNet
        ' 
        clmAdNet.Text = "Net"
        clmAdNet.TextAlign = HorizontalAlignment.Right
        ' 
        ' ctxRC
        ' 
        ctxRC.Items.AddRange(New ToolStripItem() {CopyASINToClipboardToolStripMenuItem, ToolStripSeparator2, OpenOnAmazoncomToolStripMenuItem, ViewOnUKToolStripMenuItem, ViewOnCAToolStripMenuItem, ViewOnAUToolStripMenuItem})
        ctxRC.Name = "ctxRC"
        ctxRC.Size = New Size(243, 140)
        ' 
        ' CopyASINToClipboardToolStripMenuItem
        ' 
        CopyASINToClipboardToolStripMenuItem.Name = "CopyASINToClipboardToolStripMenuItem"
        CopyASINToClipboardToolStripMenuItem.Size = New Size(242, 26)
        CopyASINToClipboardToolStripMenuItem.Text = "Copy ASIN to clipboard"
        ' 
        ' ToolStripSeparator2
        ' 
        ToolStripSeparator2.Name = "ToolStripSeparator2"
        ToolStripSeparator2.Size = New Size(239, 6)
        ' 
        ' OpenOnAmazoncomToolStripMenuItem
        ' 
        OpenOnAmazoncomToolStripMenuItem.Name = "OpenOnAmazoncomToolStripMenuItem"
        OpenOnAmazoncomToolStripMenuItem.Size = New Size(242, 26)
        OpenOnAmazoncomToolStripMenuItem.Text = "View on US"
        ' 
        ' ViewOnUKToolStripMenuItem
        ' 
        ViewOnUKToolStripMenuItem.Name = "ViewOnUKToolStripMenuItem"
        ViewOnUKToolStripMenuItem.Size = New Size(242, 26)
        ViewOnUKToolStripMenuItem.Text = "View on UK"
        ' 
        ' ViewOnCAToolStripMenuItem
        ' 
        ViewOnCAToolStripMenuItem.Name = "ViewOnCAToolStripMenuItem"
        ViewOnCAToolStripMenuItem.Size = New Size(242, 26)
        ViewOnCAToolStripMenuItem.Text = "View on CA"
        ' 
        ' ViewOnAUToolStripMenuItem
        ' 
        ViewOnAUToolStripMenuItem.Name = "ViewOnAUToolStripMenuItem"
        ViewOnAUToolStripMenuItem.Size = New Size(242, 26)
        ViewOnAUToolStripMenuItem.Text = "View on AU"
        ' 
        ' TabControl1
        ' 
        TabControl1.ContextMenuStrip = ctxRC
        TabControl1.Controls.Add(tpToday)
        TabControl1.Controls.Add(tpYesterday)
        TabControl1.Controls.Add(tab2DaysAgo)
        TabControl1.Controls.Add(tab3DaysAgo)
        TabControl1.Controls.Add(tab4DaysAgo)
        TabControl1.Controls.Add(tab5DaysAgo)
        TabControl1.Controls.Add(tab6DaysAgo)
        TabControl1.Controls.Add(tpMonth)
        TabControl1.Controls.Add(tpLastMonth)
        TabControl1.Controls.Add(tpSevenDays)
        TabControl1.Controls.Add(tp30Days)
        TabControl1.Controls.Add(Tab90Days)
        TabControl1.Controls.Add(tpAllData)
        TabControl1.Controls.Add(tbSellThrough)
        TabControl1.Controls.Add(tpDailyAverage)
        TabControl1.Controls.Add(tpPerMonth)
        TabControl1.Controls.Add(tp30DayAvg)
        TabControl1.Controls.Add(tpKENPMoves)
        TabControl1.Controls.Add(tpCustom)
        TabControl1.Dock = DockStyle.Fill
        TabControl1.Location = New Point(0, 31)
        TabControl1.Margin = New Padding(2, 3, 2, 3)
        TabControl1.Multiline = True
        TabControl1.Name = "TabControl1"
        TabControl1.SelectedIndex = 0
        TabControl1.Size = New Size(1235, 455)
        TabControl1.TabIndex = 9
        ' 
        ' tpToday
        ' 
        tpToday.Controls.Add(ListCommon)
        tpToday.Location = New Point(4, 48)
        tpToday.Margin = New Padding(3, 4, 3, 4)
        tpToday.Name = "tpToday"
        tpToday.Padding = New Padding(2, 3, 2, 3)
        tpToday.Size = New Size(1227, 403)
        tpToday.TabIndex = 0
        tpToday.Tag = "today"
        tpToday.Text = "Today"
        tpToday.UseVisualStyleBackColor = True
        ' 
        ' tpYesterday
        ' 
        tpYesterday.Location = New Point(4, 48)
        tpYesterday.Margin = New Padding(3, 4, 3, 4)
        tpYesterday.Name = "tpYesterday"
        tpYesterday.Padding = New Padding(2, 3, 2, 3)
        tpYesterday.Size = New Size(1227, 403)
        tpYesterday.TabIndex = 2
        tpYesterday.Tag = "yesterday"
        tpYesterday.Text = "Yesterday"
        tpYesterday.UseVisualStyleBackColor = True
        ' 
        ' tab2DaysAgo
        ' 
        tab2DaysAgo.Location = New Point(4, 48)
        tab2DaysAgo.Margin = New Padding(3, 4, 3, 4)
        tab2DaysAgo.Name = "tab2DaysAgo"
        tab2DaysAgo.Padding = New Padding(2, 3, 2, 3)
        tab2DaysAgo.Size = New Size(1227, 403)
        tab2DaysAgo.TabIndex = 10
        tab2DaysAgo.Tag = "2daysago"
        tab2DaysAgo.Text = "2 days ago"
        tab2DaysAgo.UseVisualStyleBackColor = True
        ' 
        ' tab3DaysAgo
        ' 
        tab3DaysAgo.Location = New Point(4, 48)
        tab3DaysAgo.Margin = New Padding(3, 4, 3, 4)
        tab3DaysAgo.Name = "tab3DaysAgo"
        tab3DaysAgo.Padding = New Padding(2, 3, 2, 3)
        tab3DaysAgo.Size = New Size(1227, 403)
        tab3DaysAgo.TabIndex = 12
        tab3DaysAgo.Tag = "3daysago"
        tab3DaysAgo.Text = "3 days ago"
        tab3DaysAgo.UseVisualStyleBackColor = True
        ' 
        ' tab4DaysAgo
        ' 
        tab4DaysAgo.Location = New Point(4, 48)
        tab4DaysAgo.Margin = New Padding(3, 4, 3, 4)
        tab4DaysAgo.Name = "tab4DaysAgo"
        tab4DaysAgo.Padding = New Padding(2, 3, 2, 3)
        tab4DaysAgo.Size = New Size(1227, 403)
        tab4DaysAgo.TabIndex = 15
        tab4DaysAgo.Tag = "4daysago"
        tab4DaysAgo.Text = "4 days ago"
        tab4DaysAgo.UseVisualStyleBackColor = True
        ' 
        ' tab5DaysAgo
        ' 
        tab5DaysAgo.Location = New Point(4, 48)
        tab5DaysAgo.Margin = New Padding(3, 4, 3, 4)
        tab5DaysAgo.Name = "tab5DaysAgo"
        tab5DaysAgo.Padding = New Padding(2, 3, 2, 3)
        tab5DaysAgo.Size = New Size(1227, 403)
        tab5DaysAgo.TabIndex = 16
        tab5DaysAgo.Tag = "5daysago"
        tab5DaysAgo.Text = "5 days ago"
        tab5DaysAgo.UseVisualStyleBackColor = True
        ' 
        ' tab6DaysAgo
        ' 
        tab6DaysAgo.Location = New Point(4, 48)
        tab6DaysAgo.Margin = New Padding(3, 4, 3, 4)
        tab6DaysAgo.Name = "tab6DaysAgo"
        tab6DaysAgo.Padding = New Padding(2, 3, 2, 3)
        tab6DaysAgo.Size = New Size(1227, 403)
        tab6DaysAgo.TabIndex = 17
        tab6DaysAgo.Tag = "6daysago"
        tab6DaysAgo.Text = "6 days ago"
        tab6DaysAgo.UseVisualStyleBackColor = True
        ' 
        ' tpMonth
        ' 
        tpMonth.Location = New Point(4, 48)
        tpMonth.Margin = New Padding(3, 4, 3, 4)
        tpMonth.Name = "tpMonth"
        tpMonth.Padding = New Padding(2, 3, 2, 3)
        tpMonth.Size = New Size(1227, 403)
        tpMonth.TabIndex = 5
        tpMonth.Tag = "thismonth"
        tpMonth.Text = "This Month"
        tpMonth.UseVisualStyleBackColor = True
        ' 
        ' tpLastMonth
        ' 
        tpLastMonth.Location = New Point(4, 48)
        tpLastMonth.Margin = New Padding(3, 4, 3, 4)
        tpLastMonth.Name = "tpLastMonth"
        tpLastMonth.Padding = New Padding(2, 3, 2, 3)
        tpLastMonth.Size = New Size(1227, 403)
        tpLastMonth.TabIndex = 6
        tpLastMonth.Tag = "lastmonth"
        tpLastMonth.Text = "Last Month"
        tpLastMonth.UseVisualStyleBackColor = True
        ' 
        ' tpSevenDays
        ' 
        tpSevenDays.Controls.Add(lblLastSevenDays)
        tpSevenDays.Location = New Point(4, 48)
        tpSevenDays.Margin = New Padding(3, 4, 3, 4)
        tpSevenDays.Name = "tpSevenDays"
        tpSevenDays.Padding = New Padding(2, 3, 2, 3)
        tpSevenDays.Size = New Size(1227, 403)
        tpSevenDays.TabIndex = 3
        tpSevenDays.Tag = "last7days"
        tpSevenDays.Text = "Last 7 Days"
        ToolTip1.SetToolTip(tpSevenDays, "Shows the last 7 FULL days")
        tpSevenDays.UseVisualStyleBackColor = True
        ' 
        ' lblLastSevenDays
        ' 
        lblLastSevenDays.Dock = DockStyle.Bottom
        lblLastSevenDays.Location = New Point(2, 363)
        lblLastSevenDays.Margin = New Padding(3, 4, 3, 4)
        lblLastSevenDays.Name = "lblLastSevenDays"
        lblLastSevenDays.Padding = New Padding(3, 4, 3, 4)
        lblLastSevenDays.Size = New Size(1223, 37)
        lblLastSevenDays.TabIndex = 7
        lblLastSevenDays.Text = "Shows sales for the past 7 days, NOT including today"
        lblLastSevenDays.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' tp30Days
        ' 
        tp30Days.Location = New Point(4, 48)
        tp30Days.Margin = New Padding(3, 4, 3, 4)
        tp30Days.Name = "tp30Days"
        tp30Days.Padding = New Padding(2, 3, 2, 3)
        tp30Days.Size = New Size(1227, 403)
        tp30Days.TabIndex = 4
        tp30Days.Tag = "30days"
        tp30Days.Text = "30 Days"
        tp30Days.UseVisualStyleBackColor = True
        ' 
        ' Tab90Days
        ' 
        Tab90Days.Location = New Point(4, 48)
        Tab90Days.Margin = New Padding(3, 4, 3, 4)
        Tab90Days.Name = "Tab90Days"
        Tab90Days.Padding = New Padding(2, 3, 2, 3)
        Tab90Days.Size = New Size(1227, 403)
        Tab90Days.TabIndex = 13
        Tab90Days.Tag = "90days"
        Tab90Days.Text = "90 Days"
        Tab90Days.UseVisualStyleBackColor = True
        ' 
        ' tpAllData
        ' 
        tpAllData.Controls.Add(ListAll)
        tpAllData.Location = New Point(4, 48)
        tpAllData.Margin = New Padding(3, 4, 3, 4)
        tpAllData.Name = "tpAllData"
        tpAllData.Padding = New Padding(2, 3, 2, 3)
        tpAllData.Size = New Size(1227, 403)
        tpAllData.TabIndex = 7
        tpAllData.Tag = "alldata"
        tpAllData.Text = "All Data"
        tpAllData.UseVisualStyleBackColor = True
        ' 
        ' ListAll
        ' 
        ListAll.Columns.AddRange(New ColumnHeader() {ColumnHeader1, ColumnHeader3, ColumnHeader4, ColumnHeader5, ColumnHeader6, ColumnHeader7, ColumnHeader8, ColumnHeader9, ColumnHeader10, ColumnHeader11, ColumnHeader12})
        ListAll.ContextMenuStrip = ctxRC
        ListAll.Dock = DockStyle.Fill
        ListAll.Font = New Font("Segoe UI", 12F)
        ListAll.FullRowSelect = True
        ListAll.HideSelection = False
        ListAll.Location = New Point(2, 3)
        ListAll.Margin = New Padding(2, 3, 2, 3)
        ListAll.Name = "ListAll"
        ListAll.Size = New Size(1223, 397)
        ListAll.TabIndex = 6
        ListAll.UseCompatibleStateImageBehavior = False
        ListAll.View = View.Details
        ' 
        ' ColumnHeader1
        ' 
        ColumnHeader1.Text = "ASIN"
        ColumnHeader1.Width = 99
        ' 
        ' ColumnHeader3
        ' 
        ColumnHeader3.Text = "Title"
        ColumnHeader3.Width = 188
        ' 
        ' ColumnHeader4
        ' 
        ColumnHeader4.Text = "Sales"
        ColumnHeader4.TextAlign = HorizontalAlignment.Right
        ColumnHeader4.Width = 62
        ' 
        ' ColumnHeader5
        ' 
        ColumnHeader5.Text = "Freebies"
        ColumnHeader5.TextAlign = HorizontalAlignment.Right
        ColumnHeader5.Width = 75
        ' 
        ' ColumnHeader6
        ' 
        ColumnHeader6.Text = "Royalty USD"
        ColumnHeader6.TextAlign = HorizontalAlignment.Right
        ColumnHeader6.Width = 104
        ' 
        ' ColumnHeader7
        ' 
        ColumnHeader7.Text = "KENP"
        ColumnHeader7.TextAlign = HorizontalAlignment.Right
        ' 
        ' ColumnHeader8
        ' 
        ColumnHeader8.Text = "KENP $"
        ColumnHeader8.TextAlign = HorizontalAlignment.Right
        ColumnHeader8.Width = 76
        ' 
        ' ColumnHeader9
        ' 
        ColumnHeader9.Text = "Reads"
        ColumnHeader9.TextAlign = HorizontalAlignment.Right
        ColumnHeader9.Width = 91
        ' 
        ' ColumnHeader10
        ' 
        ColumnHeader10.Text = "Stores"
        ColumnHeader10.TextAlign = HorizontalAlignment.Right
        ColumnHeader10.Width = 101
        ' 
        ' ColumnHeader11
        ' 
        ColumnHeader11.Text = "First Sale"
        ColumnHeader11.TextAlign = HorizontalAlignment.Right
        ColumnHeader11.Width = 112
        ' 
        ' ColumnHeader12
        ' 
        ColumnHeader12.Text = "Avg per Week"
        ColumnHeader12.TextAlign = HorizontalAlignment.Right
        ColumnHeader12.Width = 127
        ' 
        ' tbSellThrough
        ' 
        tbSellThrough.Controls.Add(Label8)
        tbSellThrough.Controls.Add(Label7)
        tbSellThrough.Controls.Add(Label6)
        tbSellThrough.Controls.Add(Label5)
        tbSellThrough.Controls.Add(Label1)
        tbSellThrough.Controls.Add(lstSellThrough)
        tbSellThrough.Controls.Add(lstBooksInSet)
        tbSellThrough.Controls.Add(lstBoxSets)
        tbSellThrough.Controls.Add(lstBooksInSeries)
        tbSellThrough.Controls.Add(lstSeries)
        tbSellThrough.Location = New Point(4, 48)
        tbSellThrough.Margin = New Padding(3, 4, 3, 4)
        tbSellThrough.Name = "tbSellThrough"
        tbSellThrough.Padding = New Padding(2, 3, 2, 3)
        tbSellThrough.Size = New Size(1227, 403)
        tbSellThrough.TabIndex = 9
        tbSellThrough.Tag = "sellthrough"
        tbSellThrough.Text = "Sell Through"
        tbSellThrough.UseVisualStyleBackColor = True
        ' 
        ' Label8
        ' 
        Label8.AutoSize = True
        Label8.Location = New Point(264, 308)
        Label8.Name = "Label8"
        Label8.Size = New Size(105, 19)
        Label8.TabIndex = 3
        Label8.Text = "Books in Boxset"
        ' 
        ' Label7
        ' 
        Label7.AutoSize = True
        Label7.Location = New Point(38, 308)
        Label7.Name = "Label7"
        Label7.Size = New Size(59, 19)
        Label7.TabIndex = 3
        Label7.Text = "Box sets"
        ' 
        ' Label6
        ' 
        Label6.AutoSize = True
        Label6.Location = New Point(264, 48)
        Label6.Name = "Label6"
        Label6.Size = New Size(184, 19)
        Label6.TabIndex = 3
        Label6.Text = "Books in Readthrough Series"
        ' 
        ' Label5
        ' 
        Label5.AutoSize = True
        Label5.Location = New Point(38, 48)
        Label5.Name = "Label5"
        Label5.Size = New Size(128, 19)
        Label5.TabIndex = 3
        Label5.Text = "Readthrough Series"
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Font = New Font("Segoe UI", 12F)
        Label1.Location = New Point(573, 45)
        Label1.Name = "Label1"
        Label1.Size = New Size(249, 21)
        Label1.TabIndex = 2
        Label1.Text = "Sell-through over the past 30 days"
        ' 
        ' lstSellThrough
        ' 
        lstSellThrough.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        lstSellThrough.Font = New Font("Segoe UI", 12F)
        lstSellThrough.FormattingEnabled = True
        lstSellThrough.ItemHeight = 21
        lstSellThrough.Location = New Point(567, 71)
        lstSellThrough.Margin = New Padding(3, 4, 3, 4)
        lstSellThrough.Name = "lstSellThrough"
        lstSellThrough.ScrollAlwaysVisible = True
        lstSellThrough.Size = New Size(394, 256)
        lstSellThrough.TabIndex = 1
        ' 
        ' lstBooksInSet
        ' 
        lstBooksInSet.Font = New Font("Segoe UI", 12F)
        lstBooksInSet.FormattingEnabled = True
        lstBooksInSet.ItemHeight = 21
        lstBooksInSet.Location = New Point(254, 331)
        lstBooksInSet.Margin = New Padding(3, 4, 3, 4)
        lstBooksInSet.Name = "lstBooksInSet"
        lstBooksInSet.ScrollAlwaysVisible = True
        lstBooksInSet.Size = New Size(278, 193)
        lstBooksInSet.TabIndex = 0
        ' 
        ' lstBoxSets
        ' 
        lstBoxSets.Font = New Font("Segoe UI", 12F)
        lstBoxSets.FormattingEnabled = True
        lstBoxSets.ItemHeight = 21
        lstBoxSets.Location = New Point(26, 331)
        lstBoxSets.Margin = New Padding(3, 4, 3, 4)
        lstBoxSets.Name = "lstBoxSets"
        lstBoxSets.ScrollAlwaysVisible = True
        lstBoxSets.Size = New Size(194, 193)
        lstBoxSets.TabIndex = 0
        ' 
        ' lstBooksInSeries
        ' 
        lstBooksInSeries.Font = New Font("Segoe UI", 12F)
        lstBooksInSeries.FormattingEnabled = True
        lstBooksInSeries.ItemHeight = 21
        lstBooksInSeries.Location = New Point(254, 71)
        lstBooksInSeries.Margin = New Padding(3, 4, 3, 4)
        lstBooksInSeries.Name = "lstBooksInSeries"
        lstBooksInSeries.ScrollAlwaysVisible = True
        lstBooksInSeries.Size = New Size(278, 193)
        lstBooksInSeries.TabIndex = 0
        ' 
        ' lstSeries
        ' 
        lstSeries.Font = New Font("Segoe UI", 12F)
        lstSeries.FormattingEnabled = True
        lstSeries.ItemHeight = 21
        lstSeries.Location = New Point(26, 71)
        lstSeries.Margin = New Padding(3, 4, 3, 4)
        lstSeries.Name = "lstSeries"
        lstSeries.ScrollAlwaysVisible = True
        lstSeries.Size = New Size(194, 193)
        lstSeries.TabIndex = 0
        ' 
        ' tpDailyAverage
        ' 
        tpDailyAverage.Controls.Add(SplitContainer1)
        tpDailyAverage.Location = New Point(4, 48)
        tpDailyAverage.Margin = New Padding(3, 4, 3, 4)
        tpDailyAverage.Name = "tpDailyAverage"
        tpDailyAverage.Padding = New Padding(2, 3, 2, 3)
        tpDailyAverage.Size = New Size(1227, 403)
        tpDailyAverage.TabIndex = 8
        tpDailyAverage.Tag = "dailyavg"
        tpDailyAverage.Text = "Daily Avg"
        tpDailyAverage.UseVisualStyleBackColor = True
        ' 
        ' SplitContainer1
        ' 
        SplitContainer1.Dock = DockStyle.Fill
        SplitContainer1.Location = New Point(2, 3)
        SplitContainer1.Margin = New Padding(2, 3, 2, 3)
        SplitContainer1.Name = "SplitContainer1"
        SplitContainer1.Orientation = Orientation.Horizontal
        ' 
        ' SplitContainer1.Panel1
        ' 
        SplitContainer1.Panel1.Controls.Add(ListDailyAverage)
        ' 
        ' SplitContainer1.Panel2
        ' 
        SplitContainer1.Panel2.Controls.Add(SplitContainer2)
        SplitContainer1.Size = New Size(1223, 397)
        SplitContainer1.SplitterDistance = 251
        SplitContainer1.SplitterWidth = 3
        SplitContainer1.TabIndex = 8
        ' 
        ' ListDailyAverage
        ' 
        ListDailyAverage.Columns.AddRange(New ColumnHeader() {ColumnHeader43, ColumnHeader44, ColumnHeader45, ColumnHeader46, ColumnHeader47, ColumnHeader48, ColumnHeader49, ColumnHeader50, ColumnHeader130, ColumnHeader13, ColumnHeader14})
        ListDailyAverage.ContextMenuStrip = ctxRC
        ListDailyAverage.Dock = DockStyle.Fill
        ListDailyAverage.Font = New Font("Segoe UI", 12F)
        ListDailyAverage.FullRowSelect = True
        ListDailyAverage.HideSelection = False
        ListDailyAverage.Location = New Point(0, 0)
        ListDailyAverage.Margin = New Padding(2, 3, 2, 3)
        ListDailyAverage.Name = "ListDailyAverage"
        ListDailyAverage.Size = New Size(1223, 251)
        ListDailyAverage.TabIndex = 7
        ListDailyAverage.UseCompatibleStateImageBehavior = False
        ListDailyAverage.View = View.Details
        ' 
        ' ColumnHeader43
        ' 
        ColumnHeader43.Text = "Date"
        ColumnHeader43.Width = 113
        ' 
        ' ColumnHeader44
        ' 
        ColumnHeader44.Text = "Day"
        ColumnHeader44.Width = 118
        ' 
        ' ColumnHeader45
        ' 
        ColumnHeader45.Text = "Sales"
        ColumnHeader45.TextAlign = HorizontalAlignment.Right
        ColumnHeader45.Width = 70
        ' 
        ' ColumnHeader46
        ' 
        ColumnHeader46.Text = "Freebies"
        ColumnHeader46.TextAlign = HorizontalAlignment.Right
        ColumnHeader46.Width = 91
        ' 
        ' ColumnHeader47
        ' 
        ColumnHeader47.Text = "Royalty USD"
        ColumnHeader47.TextAlign = HorizontalAlignment.Right
        ColumnHeader47.Width = 104
        ' 
        ' ColumnHeader48
        ' 
        ColumnHeader48.Text = "KENP"
        ColumnHeader48.TextAlign = HorizontalAlignment.Right
        ' 
        ' ColumnHeader49
        ' 
        ColumnHeader49.Text = "KENP $"
        ColumnHeader49.TextAlign = HorizontalAlignment.Right
        ColumnHeader49.Width = 76
        ' 
        ' ColumnHeader50
        ' 
        ColumnHeader50.Text = "7 Day Average"
        ColumnHeader50.TextAlign = HorizontalAlignment.Right
        ColumnHeader50.Width = 127
        ' 
        ' ColumnHeader130
        ' 
        ColumnHeader130.Text = "Avg KENP"
        ColumnHeader130.TextAlign = HorizontalAlignment.Right
        ColumnHeader130.Width = 103
        ' 
        ' ColumnHeader13
        ' 
        ColumnHeader13.Text = "Ad Spend"
        ColumnHeader13.TextAlign = HorizontalAlignment.Right
        ColumnHeader13.Width = 98
        ' 
        ' ColumnHeader14
        ' 
        ColumnHeader14.Text = "Net"
        ColumnHeader14.TextAlign = HorizontalAlignment.Right
        ColumnHeader14.Width = 81
        ' 
        ' SplitContainer2
        ' 
        SplitContainer2.Dock = DockStyle.Fill
        SplitContainer2.Location = New Point(0, 0)
        SplitContainer2.Margin = New Padding(2, 3, 2, 3)
        SplitContainer2.Name = "SplitContainer2"
        ' 
        ' SplitContainer2.Panel1
        ' 
        SplitContainer2.Panel1.Controls.Add(pbDailyAvgRoyalty)
        ' 
        ' SplitContainer2.Panel2
        ' 
        SplitContainer2.Panel2.Controls.Add(pbDailyAvgKENP)
        SplitContainer2.Size = New Size(1223, 143)
        SplitContainer2.SplitterDistance = 588
        SplitContainer2.SplitterWidth = 3
        SplitContainer2.TabIndex = 0
        ' 
        ' pbDailyAvgRoyalty
        ' 
        pbDailyAvgRoyalty.Dock = DockStyle.Fill
        pbDailyAvgRoyalty.Location = New Point(0, 0)
        pbDailyAvgRoyalty.Margin = New Padding(2, 3, 2, 3)
        pbDailyAvgRoyalty.Name = "pbDailyAvgRoyalty"
        pbDailyAvgRoyalty.Size = New Size(588, 143)
        pbDailyAvgRoyalty.TabIndex = 0
        pbDailyAvgRoyalty.TabStop = False
        ' 
        ' pbDailyAvgKENP
        ' 
        pbDailyAvgKENP.Dock = DockStyle.Fill
        pbDailyAvgKENP.Location = New Point(0, 0)
        pbDailyAvgKENP.Margin = New Padding(2, 3, 2, 3)
        pbDailyAvgKENP.Name = "pbDailyAvgKENP"
        pbDailyAvgKENP.Size = New Size(632, 143)
        pbDailyAvgKENP.TabIndex = 0
        pbDailyAvgKENP.TabStop = False
        ' 
        ' tpPerMonth
        ' 
        tpPerMonth.Controls.Add(SplitContainer3)
        tpPerMonth.Location = New Point(4, 48)
        tpPerMonth.Margin = New Padding(3, 4, 3, 4)
        tpPerMonth.Name = "tpPerMonth"
        tpPerMonth.Size = New Size(1227, 403)
        tpPerMonth.TabIndex = 14
        tpPerMonth.Tag = "permonth"
        tpPerMonth.Text = "Per Month"
        tpPerMonth.UseVisualStyleBackColor = True
        ' 
        ' SplitContainer3
        ' 
        SplitContainer3.Dock = DockStyle.Fill
        SplitContainer3.Location = New Point(0, 0)
        SplitContainer3.Margin = New Padding(2, 3, 2, 3)
        SplitContainer3.Name = "SplitContainer3"
        SplitContainer3.Orientation = Orientation.Horizontal
        ' 
        ' SplitContainer3.Panel1
        ' 
        SplitContainer3.Panel1.Controls.Add(ListPerMonth)
        SplitContainer3.Panel1.Controls.Add(Label2)
        ' 
        ' SplitContainer3.Panel2
        ' 
        SplitContainer3.Panel2.Controls.Add(SplitContainer4)
        SplitContainer3.Size = New Size(1227, 403)
        SplitContainer3.SplitterDistance = 271
        SplitContainer3.SplitterWidth = 3
        SplitContainer3.TabIndex = 11
        ' 
        ' ListPerMonth
        ' 
        ListPerMonth.Columns.AddRange(New ColumnHeader() {ColumnHeader76, ColumnHeader77, ColumnHeader78, ColumnHeader79, ColumnHeader80, ColumnHeader81, ColumnHeader82, ColumnHeader83, ColumnHeader84})
        ListPerMonth.Dock = DockStyle.Fill
        ListPerMonth.Font = New Font("Segoe UI", 12F)
        ListPerMonth.FullRowSelect = True
        ListPerMonth.HideSelection = False
        ListPerMonth.Location = New Point(0, 0)
        ListPerMonth.Margin = New Padding(2, 3, 2, 3)
        ListPerMonth.Name = "ListPerMonth"
        ListPerMonth.Size = New Size(1227, 251)
        ListPerMonth.TabIndex = 9
        ListPerMonth.UseCompatibleStateImageBehavior = False
        ListPerMonth.View = View.Details
        ' 
        ' ColumnHeader76
        ' 
        ColumnHeader76.Text = "Month"
        ColumnHeader76.Width = 120
        ' 
        ' ColumnHeader77
        ' 
        ColumnHeader77.Text = "Units Sold"
        ColumnHeader77.TextAlign = HorizontalAlignment.Right
        ColumnHeader77.Width = 104
        ' 
        ' ColumnHeader78
        ' 
        ColumnHeader78.Text = "Free Units"
        ColumnHeader78.TextAlign = HorizontalAlignment.Right
        ColumnHeader78.Width = 103
        ' 
        ' ColumnHeader79
        ' 
        ColumnHeader79.Text = "Royalty"
        ColumnHeader79.TextAlign = HorizontalAlignment.Right
        ColumnHeader79.Width = 95
        ' 
        ' ColumnHeader80
        ' 
        ColumnHeader80.Text = "KENP"
        ColumnHeader80.TextAlign = HorizontalAlignment.Right
        ColumnHeader80.Width = 83
        ' 
        ' ColumnHeader81
        ' 
        ColumnHeader81.Text = "KENP $"
        ColumnHeader81.TextAlign = HorizontalAlignment.Right
        ColumnHeader81.Width = 91
        ' 
        ' ColumnHeader82
        ' 
        ColumnHeader82.Text = "Total"
        ColumnHeader82.TextAlign = HorizontalAlignment.Right
        ColumnHeader82.Width = 86
        ' 
        ' ColumnHeader83
        ' 
        ColumnHeader83.Text = "Avg/Day"
        ColumnHeader83.TextAlign = HorizontalAlignment.Right
        ColumnHeader83.Width = 110
        ' 
        ' ColumnHeader84
        ' 
        ColumnHeader84.Text = "Avg/Week"
        ColumnHeader84.TextAlign = HorizontalAlignment.Right
        ColumnHeader84.Width = 118
        ' 
        ' Label2
        ' 
        Label2.Dock = DockStyle.Bottom
        Label2.Location = New Point(0, 251)
        Label2.Name = "Label2"
        Label2.Padding = New Padding(3, 4, 3, 4)
        Label2.Size = New Size(1227, 20)
        Label2.TabIndex = 11
        Label2.Text = "Shows sales by month. Does NOT include today's figures."
        Label2.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' SplitContainer4
        ' 
        SplitContainer4.Dock = DockStyle.Fill
        SplitContainer4.Location = New Point(0, 0)
        SplitContainer4.Margin = New Padding(2, 3, 2, 3)
        SplitContainer4.Name = "SplitContainer4"
        ' 
        ' SplitContainer4.Panel1
        ' 
        SplitContainer4.Panel1.Controls.Add(pbMonthlyAvgRoyalty)
        ' 
        ' SplitContainer4.Panel2
        ' 
        SplitContainer4.Panel2.Controls.Add(pbMonthlyAvgKENP)
        SplitContainer4.Size = New Size(1227, 129)
        SplitContainer4.SplitterDistance = 589
        SplitContainer4.SplitterWidth = 3
        SplitContainer4.TabIndex = 0
        ' 
        ' pbMonthlyAvgRoyalty
        ' 
        pbMonthlyAvgRoyalty.Dock = DockStyle.Fill
        pbMonthlyAvgRoyalty.Location = New Point(0, 0)
        pbMonthlyAvgRoyalty.Margin = New Padding(2, 3, 2, 3)
        pbMonthlyAvgRoyalty.Name = "pbMonthlyAvgRoyalty"
        pbMonthlyAvgRoyalty.Size = New Size(589, 129)
        pbMonthlyAvgRoyalty.TabIndex = 0
        pbMonthlyAvgRoyalty.TabStop = False
        ' 
        ' pbMonthlyAvgKENP
        ' 
        pbMonthlyAvgKENP.Dock = DockStyle.Fill
        pbMonthlyAvgKENP.Location = New Point(0, 0)
        pbMonthlyAvgKENP.Margin = New Padding(2, 3, 2, 3)
        pbMonthlyAvgKENP.Name = "pbMonthlyAvgKENP"
        pbMonthlyAvgKENP.Size = New Size(635, 129)
        pbMonthlyAvgKENP.TabIndex = 0
        pbMonthlyAvgKENP.TabStop = False
        ' 
        ' tp30DayAvg
        ' 
        tp30DayAvg.Controls.Add(ListAvgUnits)
        tp30DayAvg.Location = New Point(4, 48)
        tp30DayAvg.Margin = New Padding(3, 4, 3, 4)
        tp30DayAvg.Name = "tp30DayAvg"
        tp30DayAvg.Padding = New Padding(2, 3, 2, 3)
        tp30DayAvg.Size = New Size(1227, 403)
        tp30DayAvg.TabIndex = 11
        tp30DayAvg.Tag = "30dayavg"
        tp30DayAvg.Text = "Unit Moves"
        tp30DayAvg.UseVisualStyleBackColor = True
        ' 
        ' ListAvgUnits
        ' 
        ListAvgUnits.Columns.AddRange(New ColumnHeader() {ColumnHeader58, ColumnHeader162, ColumnHeader59, ColumnHeader126, ColumnHeader127, ColumnHeader65, ColumnHeader60, ColumnHeader128, ColumnHeader129})
        ListAvgUnits.Dock = DockStyle.Fill
        ListAvgUnits.Font = New Font("Segoe UI", 12F)
        ListAvgUnits.FullRowSelect = True
        ListAvgUnits.HideSelection = False
        ListAvgUnits.Location = New Point(2, 3)
        ListAvgUnits.Margin = New Padding(2, 3, 2, 3)
        ListAvgUnits.Name = "ListAvgUnits"
        ListAvgUnits.Size = New Size(1223, 397)
        ListAvgUnits.TabIndex = 8
        ListAvgUnits.UseCompatibleStateImageBehavior = False
        ListAvgUnits.View = View.Details
        ' 
        ' ColumnHeader58
        ' 
        ColumnHeader58.Text = "ASIN"
        ColumnHeader58.Width = 113
        ' 
        ' ColumnHeader162
        ' 
        ColumnHeader162.Text = "Series #"
        ColumnHeader162.Width = 80
        ' 
        ' ColumnHeader59
        ' 
        ColumnHeader59.Text = "Title"
        ColumnHeader59.Width = 314
        ' 
        ' ColumnHeader126
        ' 
        ColumnHeader126.Text = "7 Day Avg"
        ColumnHeader126.TextAlign = HorizontalAlignment.Right
        ColumnHeader126.Width = 88
        ' 
        ' ColumnHeader127
        ' 
        ColumnHeader127.Text = "Freebies"
        ColumnHeader127.TextAlign = HorizontalAlignment.Right
        ColumnHeader127.Width = 122
        ' 
        ' ColumnHeader65
        ' 
        ColumnHeader65.Text = "30 Day Avg"
        ColumnHeader65.TextAlign = HorizontalAlignment.Right
        ColumnHeader65.Width = 97
        ' 
        ' ColumnHeader60
        ' 
        ColumnHeader60.Text = "Freebies"
        ColumnHeader60.TextAlign = HorizontalAlignment.Right
        ColumnHeader60.Width = 130
        ' 
        ' ColumnHeader128
        ' 
        ColumnHeader128.Text = "90 Day Avg"
        ColumnHeader128.TextAlign = HorizontalAlignment.Right
        ColumnHeader128.Width = 103
        ' 
        ' ColumnHeader129
        ' 
        ColumnHeader129.Text = "Freebies"
        ColumnHeader129.TextAlign = HorizontalAlignment.Right
        ColumnHeader129.Width = 126
        ' 
        ' tpKENPMoves
        ' 
        tpKENPMoves.Controls.Add(ListKENPMoves)
        tpKENPMoves.Location = New Point(4, 48)
        tpKENPMoves.Margin = New Padding(3, 4, 3, 4)
        tpKENPMoves.Name = "tpKENPMoves"
        tpKENPMoves.Size = New Size(1227, 403)
        tpKENPMoves.TabIndex = 20
        tpKENPMoves.Tag = "kenpmoves"
        tpKENPMoves.Text = "KENP Moves"
        tpKENPMoves.UseVisualStyleBackColor = True
        ' 
        ' ListKENPMoves
        ' 
        ListKENPMoves.Columns.AddRange(New ColumnHeader() {ColumnHeader131, ColumnHeader163, ColumnHeader132, ColumnHeader133, ColumnHeader135, ColumnHeader137})
        ListKENPMoves.Dock = DockStyle.Fill
        ListKENPMoves.Font = New Font("Segoe UI", 12F)
        ListKENPMoves.FullRowSelect = True
        ListKENPMoves.HideSelection = False
        ListKENPMoves.Location = New Point(0, 0)
        ListKENPMoves.Margin = New Padding(2, 3, 2, 3)
        ListKENPMoves.Name = "ListKENPMoves"
        ListKENPMoves.Size = New Size(1227, 403)
        ListKENPMoves.TabIndex = 9
        ListKENPMoves.UseCompatibleStateImageBehavior = False
        ListKENPMoves.View = View.Details
        ' 
        ' ColumnHeader131
        ' 
        ColumnHeader131.Text = "ASIN"
        ColumnHeader131.Width = 113
        ' 
        ' ColumnHeader163
        ' 
        ColumnHeader163.Text = "Series #"
        ColumnHeader163.Width = 80
        ' 
        ' ColumnHeader132
        ' 
        ColumnHeader132.Text = "Title"
        ColumnHeader132.Width = 314
        ' 
        ' ColumnHeader133
        ' 
        ColumnHeader133.Text = "7 Day Avg"
        ColumnHeader133.TextAlign = HorizontalAlignment.Right
        ColumnHeader133.Width = 140
        ' 
        ' ColumnHeader135
        ' 
        ColumnHeader135.Text = "30 Day Avg"
        ColumnHeader135.TextAlign = HorizontalAlignment.Right
        ColumnHeader135.Width = 134
        ' 
        ' ColumnHeader137
        ' 
        ColumnHeader137.Text = "90 Day Avg"
        ColumnHeader137.TextAlign = HorizontalAlignment.Right
        ColumnHeader137.Width = 137
        ' 
        ' tpCustom
        ' 
        tpCustom.Controls.Add(Panel1)
        tpCustom.Font = New Font("Segoe UI", 12F)
        tpCustom.Location = New Point(4, 48)
        tpCustom.Margin = New Padding(3, 4, 3, 4)
        tpCustom.Name = "tpCustom"
        tpCustom.Padding = New Padding(3, 4, 3, 4)
        tpCustom.Size = New Size(1227, 403)
        tpCustom.TabIndex = 18
        tpCustom.Tag = "customrange"
        tpCustom.Text = "Custom Range"
        tpCustom.UseVisualStyleBackColor = True
        ' 
        ' Panel1
        ' 
        Panel1.Controls.Add(cmbToMonth)
        Panel1.Controls.Add(cmbFromMonth)
        Panel1.Controls.Add(cmdCopyDate)
        Panel1.Controls.Add(cmdApplyRange)
        Panel1.Controls.Add(Label4)
        Panel1.Controls.Add(Label3)
        Panel1.Dock = DockStyle.Bottom
        Panel1.Location = New Point(3, 360)
        Panel1.Margin = New Padding(2, 3, 2, 3)
        Panel1.Name = "Panel1"
        Panel1.Size = New Size(1221, 39)
        Panel1.TabIndex = 9
        ' 
        ' cmbToMonth
        ' 
        cmbToMonth.DropDownStyle = ComboBoxStyle.DropDownList
        cmbToMonth.FormattingEnabled = True
        cmbToMonth.Location = New Point(427, 8)
        cmbToMonth.Margin = New Padding(3, 4, 3, 4)
        cmbToMonth.Name = "cmbToMonth"
        cmbToMonth.Size = New Size(160, 29)
        cmbToMonth.TabIndex = 4
        ' 
        ' cmbFromMonth
        ' 
        cmbFromMonth.DropDownStyle = ComboBoxStyle.DropDownList
        cmbFromMonth.FormattingEnabled = True
        cmbFromMonth.Location = New Point(82, 9)
        cmbFromMonth.Margin = New Padding(3, 4, 3, 4)
        cmbFromMonth.Name = "cmbFromMonth"
        cmbFromMonth.Size = New Size(160, 29)
        cmbFromMonth.TabIndex = 4
        ' 
        ' cmdCopyDate
        ' 
        cmdCopyDate.Location = New Point(257, 9)
        cmdCopyDate.Margin = New Padding(3, 4, 3, 4)
        cmdCopyDate.Name = "cmdCopyDate"
        cmdCopyDate.Size = New Size(26, 24)
        cmdCopyDate.TabIndex = 2
        cmdCopyDate.Text = ">"
        cmdCopyDate.UseVisualStyleBackColor = True
        ' 
        ' cmdApplyRange
        ' 
        cmdApplyRange.FlatStyle = FlatStyle.System
        cmdApplyRange.Location = New Point(632, 9)
        cmdApplyRange.Margin = New Padding(3, 4, 3, 4)
        cmdApplyRange.Name = "cmdApplyRange"
        cmdApplyRange.Size = New Size(87, 24)
        cmdApplyRange.TabIndex = 2
        cmdApplyRange.Text = "Apply"
        cmdApplyRange.UseVisualStyleBackColor = True
        ' 
        ' Label4
        ' 
        Label4.AutoSize = True
        Label4.Location = New Point(388, 10)
        Label4.Name = "Label4"
        Label4.Size = New Size(28, 21)
        Label4.TabIndex = 1
        Label4.Text = "To:"
        Label4.TextAlign = ContentAlignment.TopRight
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.Location = New Point(23, 10)
        Label3.Name = "Label3"
        Label3.Size = New Size(50, 21)
        Label3.TabIndex = 1
        Label3.Text = "From:"
        Label3.TextAlign = ContentAlignment.TopRight
        ' 
        ' cmdScan
        ' 
        cmdScan.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        cmdScan.Font = New Font("Segoe UI", 12F)
        cmdScan.Location = New Point(1112, 8)
        cmdScan.Margin = New Padding(3, 4, 3, 4)
        cmdScan.Name = "cmdScan"
        cmdScan.Size = New Size(111, 62)
        cmdScan.TabIndex = 9
        cmdScan.Text = "Scan"
        cmdScan.UseVisualStyleBackColor = True
        ' 
        ' lblLastScan
        ' 
        lblLastScan.Location = New Point(7, 46)
        lblLastScan.Name = "lblLastScan"
        lblLastScan.Size = New Size(94, 19)
        lblLastScan.TabIndex = 8
        lblLastScan.Text = "N/A"
        lblLastScan.TextAlign = ContentAlignment.TopRight
        ' 
        ' Label56
        ' 
        Label56.AutoSize = True
        Label56.Location = New Point(22, 14)
        Label56.Name = "Label56"
        Label56.Size = New Size(69, 19)
        Label56.TabIndex = 8
        Label56.Text = "Last Scan:"
        ' 
        ' PanelCheckBoxes
        ' 
        PanelCheckBoxes.Controls.Add(cmdCopyToClipboard)
        PanelCheckBoxes.Controls.Add(cmdScan)
        PanelCheckBoxes.Controls.Add(cmdNone)
        PanelCheckBoxes.Controls.Add(cmdAll)
        PanelCheckBoxes.Controls.Add(chkAudio)
        PanelCheckBoxes.Controls.Add(chkManualEntry)
        PanelCheckBoxes.Controls.Add(chkKobo)
        PanelCheckBoxes.Controls.Add(chkHardbacks)
        PanelCheckBoxes.Controls.Add(chkCS)
        PanelCheckBoxes.Controls.Add(chkSW)
        PanelCheckBoxes.Controls.Add(chkGoogle)
        PanelCheckBoxes.Controls.Add(chkKDPHist)
        PanelCheckBoxes.Controls.Add(chkKDP)
        PanelCheckBoxes.Controls.Add(lblLastScan)
        PanelCheckBoxes.Controls.Add(Label56)
        PanelCheckBoxes.Dock = DockStyle.Bottom
        PanelCheckBoxes.Location = New Point(0, 515)
        PanelCheckBoxes.Margin = New Padding(3, 4, 3, 4)
        PanelCheckBoxes.Name = "PanelCheckBoxes"
        PanelCheckBoxes.Padding = New Padding(3, 4, 3, 4)
        PanelCheckBoxes.Size = New Size(1235, 78)
        PanelCheckBoxes.TabIndex = 10
        ' 
        ' cmdCopyToClipboard
        ' 
        cmdCopyToClipboard.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        cmdCopyToClipboard.Font = New Font("Segoe UI", 12F)
        cmdCopyToClipboard.Location = New Point(979, 8)
        cmdCopyToClipboard.Margin = New Padding(3, 4, 3, 4)
        cmdCopyToClipboard.Name = "cmdCopyToClipboard"
        cmdCopyToClipboard.Size = New Size(114, 62)
        cmdCopyToClipboard.TabIndex = 9
        cmdCopyToClipboard.Text = "Copy to Clipboard"
        ToolTip1.SetToolTip(cmdCopyToClipboard, "Copy to Clipboard")
        cmdCopyToClipboard.UseVisualStyleBackColor = True
        ' 
        ' cmdNone
        ' 
        cmdNone.FlatStyle = FlatStyle.System
        cmdNone.Location = New Point(123, 42)
        cmdNone.Margin = New Padding(3, 4, 3, 4)
        cmdNone.Name = "cmdNone"
        cmdNone.Size = New Size(87, 24)
        cmdNone.TabIndex = 13
        cmdNone.Text = "None"
        cmdNone.UseVisualStyleBackColor = True
        ' 
        ' cmdAll
        ' 
        cmdAll.FlatStyle = FlatStyle.System
        cmdAll.Location = New Point(123, 10)
        cmdAll.Margin = New Padding(3, 4, 3, 4)
        cmdAll.Name = "cmdAll"
        cmdAll.Size = New Size(87, 24)
        cmdAll.TabIndex = 13
        cmdAll.Text = "All"
        cmdAll.UseVisualStyleBackColor = True
        ' 
        ' chkAudio
        ' 
        chkAudio.AutoSize = True
        chkAudio.Checked = True
        chkAudio.CheckState = CheckState.Checked
        chkAudio.Location = New Point(676, 46)
        chkAudio.Margin = New Padding(3, 4, 3, 4)
        chkAudio.Name = "chkAudio"
        chkAudio.Size = New Size(135, 23)
        chkAudio.TabIndex = 12
        chkAudio.Text = "Author's Republic"
        chkAudio.UseVisualStyleBackColor = True
        ' 
        ' chkManualEntry
        ' 
        chkManualEntry.AutoSize = True
        chkManualEntry.Checked = True
        chkManualEntry.CheckState = CheckState.Checked
        chkManualEntry.Location = New Point(581, 46)
        chkManualEntry.Margin = New Padding(3, 4, 3, 4)
        chkManualEntry.Name = "chkManualEntry"
        chkManualEntry.Size = New Size(76, 23)
        chkManualEntry.TabIndex = 12
        chkManualEntry.Text = "Custom"
        chkManualEntry.UseVisualStyleBackColor = True
        ' 
        ' chkKobo
        ' 
        chkKobo.AutoSize = True
        chkKobo.Checked = True
        chkKobo.CheckState = CheckState.Checked
        chkKobo.Location = New Point(236, 46)
        chkKobo.Margin = New Padding(3, 4, 3, 4)
        chkKobo.Name = "chkKobo"
        chkKobo.Size = New Size(60, 23)
        chkKobo.TabIndex = 11
        chkKobo.Text = "Kobo"
        chkKobo.UseVisualStyleBackColor = True
        ' 
        ' chkCS
        ' 
        chkCS.AutoSize = True
        chkCS.Checked = True
        chkCS.CheckState = CheckState.Checked
        chkCS.Location = New Point(448, 12)
        chkCS.Margin = New Padding(3, 4, 3, 4)
        chkCS.Name = "chkCS"
        chkCS.Size = New Size(97, 23)
        chkCS.TabIndex = 11
        chkCS.Text = "Paperbacks"
        chkCS.UseVisualStyleBackColor = True
        ' 
        ' chkSW
        ' 
        chkSW.AutoSize = True
        chkSW.Checked = True
        chkSW.CheckState = CheckState.Checked
        chkSW.Location = New Point(448, 46)
        chkSW.Margin = New Padding(3, 4, 3, 4)
        chkSW.Name = "chkSW"
        chkSW.Size = New Size(105, 23)
        chkSW.TabIndex = 11
        chkSW.Text = "Smashwords"
        chkSW.UseVisualStyleBackColor = True
        ' 
        ' chkGoogle
        ' 
        chkGoogle.AutoSize = True
        chkGoogle.Checked = True
        chkGoogle.CheckState = CheckState.Checked
        chkGoogle.Location = New Point(319, 46)
        chkGoogle.Margin = New Padding(3, 4, 3, 4)
        chkGoogle.Name = "chkGoogle"
        chkGoogle.Size = New Size(72, 23)
        chkGoogle.TabIndex = 11
        chkGoogle.Text = "Google"
        ToolTip1.SetToolTip(chkGoogle, "For google play reports, save a Google Sales Transaction Report to your specified import folder. The most recent will be used.")
        chkGoogle.UseVisualStyleBackColor = True
        ' 
        ' chkKDPHist
        ' 
        chkKDPHist.AutoSize = True
        chkKDPHist.Checked = True
        chkKDPHist.CheckState = CheckState.Checked
        chkKDPHist.Location = New Point(319, 12)
        chkKDPHist.Margin = New Padding(3, 4, 3, 4)
        chkKDPHist.Name = "chkKDPHist"
        chkKDPHist.Size = New Size(114, 23)
        chkKDPHist.TabIndex = 11
        chkKDPHist.Text = "KDP Historical"
        chkKDPHist.UseVisualStyleBackColor = True
        ' 
        ' chkKDP
        ' 
        chkKDP.AutoSize = True
        chkKDP.Checked = True
        chkKDP.CheckState = CheckState.Checked
        chkKDP.Location = New Point(236, 12)
        chkKDP.Margin = New Padding(3, 4, 3, 4)
        chkKDP.Name = "chkKDP"
        chkKDP.Size = New Size(54, 23)
        chkKDP.TabIndex = 11
        chkKDP.Text = "KDP"
        chkKDP.UseVisualStyleBackColor = True
        ' 
        ' TimerScan
        ' 
        TimerScan.Interval = 30000
        ' 
        ' ToolStrip1
        ' 
        ToolStrip1.Dock = DockStyle.Bottom
        ToolStrip1.Items.AddRange(New ToolStripItem() {tssClear, tssRestrictBooks, ToolStripLabel1, ToolStripSeparator1, cmbMarket, ToolStripLabel3, tssBreakdown, tssAdSpend})
        ToolStrip1.Location = New Point(0, 486)
        ToolStrip1.Name = "ToolStrip1"
        ToolStrip1.Padding = New Padding(0, 0, 2, 0)
        ToolStrip1.Size = New Size(1235, 29)
        ToolStrip1.TabIndex = 11
        ToolStrip1.Text = "ToolStrip1"
        ' 
        ' tssClear
        ' 
        tssClear.Alignment = ToolStripItemAlignment.Right
        tssClear.DisplayStyle = ToolStripItemDisplayStyle.Text
        tssClear.Image = CType(resources.GetObject("tssClear.Image"), Image)
        tssClear.ImageTransparentColor = Color.Magenta
        tssClear.Name = "tssClear"
        tssClear.Size = New Size(23, 26)
        tssClear.Text = "X"
        ' 
        ' tssRestrictBooks
        ' 
        tssRestrictBooks.Alignment = ToolStripItemAlignment.Right
        tssRestrictBooks.Font = New Font("Segoe UI", 12F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        tssRestrictBooks.Name = "tssRestrictBooks"
        tssRestrictBooks.Size = New Size(174, 29)
        ' 
        ' ToolStripLabel1
        ' 
        ToolStripLabel1.Alignment = ToolStripItemAlignment.Right
        ToolStripLabel1.Name = "ToolStripLabel1"
        ToolStripLabel1.Size = New Size(83, 26)
        ToolStripLabel1.Text = "Title/ASIN:"
        ' 
        ' ToolStripSeparator1
        ' 
        ToolStripSeparator1.Alignment = ToolStripItemAlignment.Right
        ToolStripSeparator1.Name = "ToolStripSeparator1"
        ToolStripSeparator1.Size = New Size(6, 29)
        ' 
        ' cmbMarket
        ' 
        cmbMarket.Alignment = ToolStripItemAlignment.Right
        cmbMarket.Name = "cmbMarket"
        cmbMarket.Size = New Size(121, 29)
        ' 
        ' ToolStripLabel3
        ' 
        ToolStripLabel3.Alignment = ToolStripItemAlignment.Right
        ToolStripLabel3.Name = "ToolStripLabel3"
        ToolStripLabel3.Size = New Size(98, 26)
        ToolStripLabel3.Text = "Marketplace:"
        ' 
        ' tssBreakdown
        ' 
        tssBreakdown.Name = "tssBreakdown"
        tssBreakdown.Size = New Size(22, 26)
        tssBreakdown.Text = "--"
        ' 
        ' tssAdSpend
        ' 
        tssAdSpend.Name = "tssAdSpend"
        tssAdSpend.Size = New Size(22, 26)
        tssAdSpend.Text = "--"
        ' 
        ' chkHardbacks
        ' 
        chkHardbacks.AutoSize = True
        chkHardbacks.Checked = True
        chkHardbacks.CheckState = CheckState.Checked
        chkHardbacks.Location = New Point(581, 12)
        chkHardbacks.Margin = New Padding(3, 4, 3, 4)
        chkHardbacks.Name = "chkHardbacks"
        chkHardbacks.Size = New Size(92, 23)
        chkHardbacks.TabIndex = 11
        chkHardbacks.Text = "Hardbacks"
        chkHardbacks.UseVisualStyleBackColor = True
        ' 
        ' frmMain
        ' 
        AllowDrop = True
        AutoScaleDimensions = New SizeF(7F, 17F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(1235, 617)
        Controls.Add(TabControl1)
        Controls.Add(MenuStrip1)
        Controls.Add(ToolStrip1)
        Controls.Add(PanelCheckBoxes)
        Controls.Add(StatusStrip1)
        DoubleBuffered = True
        Font = New Font("Segoe UI", 10F)
        Icon = CType(resources.GetObject("$this.Icon"), Icon)
        KeyPreview = True
        MainMenuStrip = MenuStrip1
        Margin = New Padding(2, 3, 2, 3)
        MinimumSize = New Size(975, 451)
        Name = "frmMain"
        Text = "SalesScanner @V by Fabrikam Apps"
        MenuStrip1.ResumeLayout(False)
        MenuStrip1.PerformLayout()
        StatusStrip1.ResumeLayout(False)
        StatusStrip1.PerformLayout()
        ctxRC.ResumeLayout(False)
        TabControl1.ResumeLayout(False)
        tpToday.ResumeLayout(False)
        tpSevenDays.ResumeLayout(False)
        tpAllData.ResumeLayout(False)
        tbSellThrough.ResumeLayout(False)
        tbSellThrough.PerformLayout()
        tpDailyAverage.ResumeLayout(False)
        SplitContainer1.Panel1.ResumeLayout(False)
        SplitContainer1.Panel2.ResumeLayout(False)
        CType(SplitContainer1, ComponentModel.ISupportInitialize).EndInit()
        SplitContainer1.ResumeLayout(False)
        SplitContainer2.Panel1.ResumeLayout(False)
        SplitContainer2.Panel2.ResumeLayout(False)
        CType(SplitContainer2, ComponentModel.ISupportInitialize).EndInit()
        SplitContainer2.ResumeLayout(False)
        CType(pbDailyAvgRoyalty, ComponentModel.ISupportInitialize).EndInit()
        CType(pbDailyAvgKENP, ComponentModel.ISupportInitialize).EndInit()
        tpPerMonth.ResumeLayout(False)
        SplitContainer3.Panel1.ResumeLayout(False)
        SplitContainer3.Panel2.ResumeLayout(False)
        CType(SplitContainer3, ComponentModel.ISupportInitialize).EndInit()
        SplitContainer3.ResumeLayout(False)
        SplitContainer4.Panel1.ResumeLayout(False)
        SplitContainer4.Panel2.ResumeLayout(False)
        CType(SplitContainer4, ComponentModel.ISupportInitialize).EndInit()
        SplitContainer4.ResumeLayout(False)
        CType(pbMonthlyAvgRoyalty, ComponentModel.ISupportInitialize).EndInit()
        CType(pbMonthlyAvgKENP, ComponentModel.ISupportInitialize).EndInit()
        tp30DayAvg.ResumeLayout(False)
        tpKENPMoves.ResumeLayout(False)
        tpCustom.ResumeLayout(False)
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()
        PanelCheckBoxes.ResumeLayout(False)
        PanelCheckBoxes.PerformLayout()
        ToolStrip1.ResumeLayout(False)
        ToolStrip1.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Me.GroupBox2 = New System.Windows.Forms.GroupBox()
    Me.chkArchiveOld = New System.Windows.Forms.CheckBox()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.txtFolderOldstuff = New System.Windows.Forms.TextBox()
    Me.txtImportFolder = New System.Windows.Forms.TextBox()
    Me.cmdDefaults = New System.Windows.Forms.Button()
    Me.Label12 = New System.Windows.Forms.Label()
    Me.Label10 = New System.Windows.Forms.Label()
    Me.Label7 = New System.Windows.Forms.Label()
    Me.Label6 = New System.Windows.Forms.Label()
    Me.txtCSPrefix = New System.Windows.Forms.TextBox()
    Me.txtSWPrefix = New System.Windows.Forms.TextBox()
    Me.txtGooglePrefix = New System.Windows.Forms.TextBox()
    Me.txtFilePrefix = New System.Windows.Forms.TextBox()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.Label5 = New System.Windows.Forms.Label()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.txtKENPUSD = New System.Windows.Forms.TextBox()
    Me.cmdSave = New System.Windows.Forms.Button()
    Me.cmdCancel = New System.Windows.Forms.Button()
    Me.TabControl1 = New System.Windows.Forms.TabControl()
    Me.TabPage1 = New System.Windows.Forms.TabPage()
    Me.TabPage2 = New System.Windows.Forms.TabPage()
    Me.GroupBox1 = New System.Windows.Forms.GroupBox()
    Me.cmdUpdateCurr = New System.Windows.Forms.Button()
    Me.lblCurr = New System.Windows.Forms.Label()
    Me.txtCurr = New System.Windows.Forms.TextBox()
    Me.ListView1 = New System.Windows.Forms.ListView()
    Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
    Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
    Me.cmdReset = New System.Windows.Forms.Button()
    Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
    Me.cmdHelp = New System.Windows.Forms.Button()
    Me.GroupBox2.SuspendLayout()
    Me.TabControl1.SuspendLayout()
    Me.TabPage1.SuspendLayout()
    Me.TabPage2.SuspendLayout()
    Me.GroupBox1.SuspendLayout()
    Me.SuspendLayout()
    '
    'GroupBox2
    '
    Me.GroupBox2.Controls.Add(Me.chkArchiveOld)
    Me.GroupBox2.Controls.Add(Me.Label2)
    Me.GroupBox2.Controls.Add(Me.txtFolderOldstuff)
    Me.GroupBox2.Controls.Add(Me.txtImportFolder)
    Me.GroupBox2.Controls.Add(Me.cmdDefaults)
    Me.GroupBox2.Controls.Add(Me.Label12)
    Me.GroupBox2.Controls.Add(Me.Label10)
    Me.GroupBox2.Controls.Add(Me.Label7)
    Me.GroupBox2.Controls.Add(Me.Label6)
    Me.GroupBox2.Controls.Add(Me.txtCSPrefix)
    Me.GroupBox2.Controls.Add(Me.txtSWPrefix)
    Me.GroupBox2.Controls.Add(Me.txtGooglePrefix)
    Me.GroupBox2.Controls.Add(Me.txtFilePrefix)
    Me.GroupBox2.Controls.Add(Me.Label4)
    Me.GroupBox2.Controls.Add(Me.Label5)
    Me.GroupBox2.Controls.Add(Me.Label3)
    Me.GroupBox2.Controls.Add(Me.txtKENPUSD)
    Me.GroupBox2.Location = New System.Drawing.Point(9, 8)
    Me.GroupBox2.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
    Me.GroupBox2.Name = "GroupBox2"
    Me.GroupBox2.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
    Me.GroupBox2.Size = New System.Drawing.Size(626, 443)
    Me.GroupBox2.TabIndex = 5
    Me.GroupBox2.TabStop = False
    Me.GroupBox2.Text = "Settings"
    '
    'chkArchiveOld
    '
    Me.chkArchiveOld.Location = New System.Drawing.Point(43, 117)
    Me.chkArchiveOld.Name = "chkArchiveOld"
    Me.chkArchiveOld.Size = New System.Drawing.Size(136, 48)
    Me.chkArchiveOld.TabIndex = 4
    Me.chkArchiveOld.Text = "Move unused files to ..."
    Me.chkArchiveOld.UseVisualStyleBackColor = True
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Location = New System.Drawing.Point(39, 56)
    Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(120, 21)
    Me.Label2.TabIndex = 0
    Me.Label2.Text = "Scan this folder:"
    '
    'txtFolderOldstuff
    '
    Me.txtFolderOldstuff.Location = New System.Drawing.Point(201, 127)
    Me.txtFolderOldstuff.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
    Me.txtFolderOldstuff.Name = "txtFolderOldstuff"
    Me.txtFolderOldstuff.Size = New System.Drawing.Size(372, 29)
    Me.txtFolderOldstuff.TabIndex = 1
    Me.txtFolderOldstuff.Text = "N:\Downloads\Old Data"
    '
    'txtImportFolder
    '
    Me.txtImportFolder.Location = New System.Drawing.Point(201, 53)
    Me.txtImportFolder.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
    Me.txtImportFolder.Name = "txtImportFolder"
    Me.txtImportFolder.Size = New System.Drawing.Size(372, 29)
    Me.txtImportFolder.TabIndex = 1
    Me.txtImportFolder.Text = "N:\Downloads"
    '
    'cmdDefaults
    '
    Me.cmdDefaults.Location = New System.Drawing.Point(506, 392)
    Me.cmdDefaults.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
    Me.cmdDefaults.Name = "cmdDefaults"
    Me.cmdDefaults.Size = New System.Drawing.Size(112, 29)
    Me.cmdDefaults.TabIndex = 3
    Me.cmdDefaults.Text = "Defaults"
    Me.cmdDefaults.UseVisualStyleBackColor = True
    '
    'Label12
    '
    Me.Label12.AutoSize = True
    Me.Label12.Location = New System.Drawing.Point(39, 342)
    Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.Label12.Name = "Label12"
    Me.Label12.Size = New System.Drawing.Size(140, 21)
    Me.Label12.TabIndex = 0
    Me.Label12.Text = "Createspace prefix:"
    '
    'Label10
    '
    Me.Label10.AutoSize = True
    Me.Label10.Location = New System.Drawing.Point(39, 293)
    Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.Label10.Name = "Label10"
    Me.Label10.Size = New System.Drawing.Size(146, 21)
    Me.Label10.TabIndex = 0
    Me.Label10.Text = "Smashwords prefix:"
    '
    'Label7
    '
    Me.Label7.AutoSize = True
    Me.Label7.Location = New System.Drawing.Point(39, 244)
    Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.Label7.Name = "Label7"
    Me.Label7.Size = New System.Drawing.Size(139, 21)
    Me.Label7.TabIndex = 0
    Me.Label7.Text = "Google Play prefix:"
    '
    'Label6
    '
    Me.Label6.AutoSize = True
    Me.Label6.Location = New System.Drawing.Point(39, 195)
    Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.Label6.Name = "Label6"
    Me.Label6.Size = New System.Drawing.Size(113, 21)
    Me.Label6.TabIndex = 0
    Me.Label6.Text = "KDP File prefix:"
    '
    'txtCSPrefix
    '
    Me.txtCSPrefix.Location = New System.Drawing.Point(203, 339)
    Me.txtCSPrefix.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
    Me.txtCSPrefix.Name = "txtCSPrefix"
    Me.txtCSPrefix.Size = New System.Drawing.Size(257, 29)
    Me.txtCSPrefix.TabIndex = 1
    Me.txtCSPrefix.Text = "royalty_details_"
    '
    'txtSWPrefix
    '
    Me.txtSWPrefix.Location = New System.Drawing.Point(203, 290)
    Me.txtSWPrefix.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
    Me.txtSWPrefix.Name = "txtSWPrefix"
    Me.txtSWPrefix.Size = New System.Drawing.Size(257, 29)
    Me.txtSWPrefix.TabIndex = 1
    Me.txtSWPrefix.Text = "salesReport-"
    '
    'txtGooglePrefix
    '
    Me.txtGooglePrefix.Location = New System.Drawing.Point(203, 241)
    Me.txtGooglePrefix.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
    Me.txtGooglePrefix.Name = "txtGooglePrefix"
    Me.txtGooglePrefix.Size = New System.Drawing.Size(257, 29)
    Me.txtGooglePrefix.TabIndex = 1
    Me.txtGooglePrefix.Text = "GoogleSalesTransactionReport"
    '
    'txtFilePrefix
    '
    Me.txtFilePrefix.Location = New System.Drawing.Point(203, 192)
    Me.txtFilePrefix.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
    Me.txtFilePrefix.Name = "txtFilePrefix"
    Me.txtFilePrefix.Size = New System.Drawing.Size(257, 29)
    Me.txtFilePrefix.TabIndex = 1
    Me.txtFilePrefix.Text = "KDP Sales Dashboard"
    '
    'Label4
    '
    Me.Label4.AutoSize = True
    Me.Label4.Location = New System.Drawing.Point(181, 27)
    Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(272, 21)
    Me.Label4.TabIndex = 2
    Me.Label4.Text = "The folder your browser saves files to:"
    '
    'Label5
    '
    Me.Label5.AutoSize = True
    Me.Label5.Location = New System.Drawing.Point(66, 396)
    Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(86, 21)
    Me.Label5.TabIndex = 0
    Me.Label5.Text = "KENP USD:"
    '
    'Label3
    '
    Me.Label3.AutoSize = True
    Me.Label3.Location = New System.Drawing.Point(226, 87)
    Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(288, 21)
    Me.Label3.TabIndex = 2
    Me.Label3.Text = "Folder will be scanned every 30 seconds"
    '
    'txtKENPUSD
    '
    Me.txtKENPUSD.Location = New System.Drawing.Point(201, 393)
    Me.txtKENPUSD.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
    Me.txtKENPUSD.Name = "txtKENPUSD"
    Me.txtKENPUSD.Size = New System.Drawing.Size(136, 29)
    Me.txtKENPUSD.TabIndex = 1
    Me.txtKENPUSD.Text = "0.0044"
    '
    'cmdSave
    '
    Me.cmdSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.cmdSave.Location = New System.Drawing.Point(525, 507)
    Me.cmdSave.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
    Me.cmdSave.Name = "cmdSave"
    Me.cmdSave.Size = New System.Drawing.Size(112, 48)
    Me.cmdSave.TabIndex = 3
    Me.cmdSave.Text = "Save"
    Me.cmdSave.UseVisualStyleBackColor = True
    '
    'cmdCancel
    '
    Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.cmdCancel.Location = New System.Drawing.Point(21, 507)
    Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
    Me.cmdCancel.Name = "cmdCancel"
    Me.cmdCancel.Size = New System.Drawing.Size(112, 48)
    Me.cmdCancel.TabIndex = 3
    Me.cmdCancel.Text = "Cancel"
    Me.cmdCancel.UseVisualStyleBackColor = True
    '
    'TabControl1
    '
    Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.TabControl1.Controls.Add(Me.TabPage1)
    Me.TabControl1.Controls.Add(Me.TabPage2)
    Me.TabControl1.Location = New System.Drawing.Point(12, 12)
    Me.TabControl1.Name = "TabControl1"
    Me.TabControl1.SelectedIndex = 0
    Me.TabControl1.Size = New System.Drawing.Size(650, 487)
    Me.TabControl1.TabIndex = 6
    '
    'TabPage1
    '
    Me.TabPage1.Controls.Add(Me.GroupBox2)
    Me.TabPage1.Location = New System.Drawing.Point(4, 30)
    Me.TabPage1.Name = "TabPage1"
    Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
    Me.TabPage1.Size = New System.Drawing.Size(642, 453)
    Me.TabPage1.TabIndex = 0
    Me.TabPage1.Text = "Paths & KENP"
    Me.TabPage1.UseVisualStyleBackColor = True
    '
    'TabPage2
    '
    Me.TabPage2.Controls.Add(Me.GroupBox1)
    Me.TabPage2.Location = New System.Drawing.Point(4, 30)
    Me.TabPage2.Name = "TabPage2"
    Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
    Me.TabPage2.Size = New System.Drawing.Size(642, 453)
    Me.TabPage2.TabIndex = 1
    Me.TabPage2.Text = "Currency Rates"
    Me.TabPage2.UseVisualStyleBackColor = True
    '
    'GroupBox1
    '
    Me.GroupBox1.Anchor = System.Windows.Forms.AnchorStyles.None
    Me.GroupBox1.Controls.Add(Me.cmdHelp)
    Me.GroupBox1.Controls.Add(Me.cmdUpdateCurr)
    Me.GroupBox1.Controls.Add(Me.lblCurr)
    Me.GroupBox1.Controls.Add(Me.txtCurr)
    Me.GroupBox1.Controls.Add(Me.ListView1)
    Me.GroupBox1.Controls.Add(Me.cmdReset)
    Me.GroupBox1.Location = New System.Drawing.Point(82, 6)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.Size = New System.Drawing.Size(487, 404)
    Me.GroupBox1.TabIndex = 4
    Me.GroupBox1.TabStop = False
    Me.GroupBox1.Text = "Currency rates"
    '
    'cmdUpdateCurr
    '
    Me.cmdUpdateCurr.Location = New System.Drawing.Point(313, 299)
    Me.cmdUpdateCurr.Name = "cmdUpdateCurr"
    Me.cmdUpdateCurr.Size = New System.Drawing.Size(75, 29)
    Me.cmdUpdateCurr.TabIndex = 7
    Me.cmdUpdateCurr.Text = "Update"
    Me.cmdUpdateCurr.UseVisualStyleBackColor = True
    '
    'lblCurr
    '
    Me.lblCurr.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblCurr.ForeColor = System.Drawing.SystemColors.HotTrack
    Me.lblCurr.Location = New System.Drawing.Point(110, 302)
    Me.lblCurr.Name = "lblCurr"
    Me.lblCurr.Size = New System.Drawing.Size(77, 26)
    Me.lblCurr.TabIndex = 6
    Me.lblCurr.Text = "Curr"
    Me.lblCurr.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'txtCurr
    '
    Me.txtCurr.Location = New System.Drawing.Point(193, 299)
    Me.txtCurr.Name = "txtCurr"
    Me.txtCurr.Size = New System.Drawing.Size(100, 29)
    Me.txtCurr.TabIndex = 5
    '
    'ListView1
    '
    Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
    Me.ListView1.FullRowSelect = True
    Me.ListView1.HideSelection = False
    Me.ListView1.Location = New System.Drawing.Point(104, 40)
    Me.ListView1.Name = "ListView1"
    Me.ListView1.Size = New System.Drawing.Size(284, 253)
    Me.ListView1.TabIndex = 4
    Me.ListView1.UseCompatibleStateImageBehavior = False
    Me.ListView1.View = System.Windows.Forms.View.Details
    '
    'ColumnHeader1
    '
    Me.ColumnHeader1.Text = "Currency"
    Me.ColumnHeader1.Width = 115
    '
    'ColumnHeader2
    '
    Me.ColumnHeader2.Text = "Value in USD"
    Me.ColumnHeader2.Width = 137
    '
    'cmdReset
    '
    Me.cmdReset.Location = New System.Drawing.Point(354, 368)
    Me.cmdReset.Name = "cmdReset"
    Me.cmdReset.Size = New System.Drawing.Size(127, 30)
    Me.cmdReset.TabIndex = 3
    Me.cmdReset.Text = "Defaults"
    Me.ToolTip1.SetToolTip(Me.cmdReset, "Reset to defaults")
    Me.cmdReset.UseVisualStyleBackColor = True
    '
    'cmdHelp
    '
    Me.cmdHelp.Location = New System.Drawing.Point(6, 368)
    Me.cmdHelp.Name = "cmdHelp"
    Me.cmdHelp.Size = New System.Drawing.Size(122, 30)
    Me.cmdHelp.TabIndex = 8
    Me.cmdHelp.Text = "Help"
    Me.cmdHelp.UseVisualStyleBackColor = True
    '
    'frmSettings
    '
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
    Me.ClientSize = New System.Drawing.Size(668, 569)
    Me.Controls.Add(Me.TabControl1)
    Me.Controls.Add(Me.cmdCancel)
    Me.Controls.Add(Me.cmdSave)
    Me.DoubleBuffered = True
    Me.Font = New System.Drawing.Font("Segoe UI", 12.0!)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
    Me.Name = "frmSettings"
    Me.Text = "Settings"
    Me.GroupBox2.ResumeLayout(False)
    Me.GroupBox2.PerformLayout()
    Me.TabControl1.ResumeLayout(False)
    Me.TabPage1.ResumeLayout(False)
    Me.TabPage2.ResumeLayout(False)
    Me.GroupBox1.ResumeLayout(False)
    Me.GroupBox1.PerformLayout()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents cmdSave As System.Windows.Forms.Button
  Friend WithEvents txtImportFolder As System.Windows.Forms.TextBox
  Friend WithEvents Label6 As System.Windows.Forms.Label
  Friend WithEvents txtFilePrefix As System.Windows.Forms.TextBox
  Friend WithEvents Label4 As System.Windows.Forms.Label
  Friend WithEvents Label5 As System.Windows.Forms.Label
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents txtKENPUSD As System.Windows.Forms.TextBox
  Friend WithEvents cmdCancel As System.Windows.Forms.Button
  Friend WithEvents cmdDefaults As System.Windows.Forms.Button
  Friend WithEvents Label10 As System.Windows.Forms.Label
  Friend WithEvents Label7 As System.Windows.Forms.Label
  Friend WithEvents txtSWPrefix As System.Windows.Forms.TextBox
  Friend WithEvents txtGooglePrefix As System.Windows.Forms.TextBox
  Friend WithEvents Label12 As System.Windows.Forms.Label
  Friend WithEvents txtCSPrefix As System.Windows.Forms.TextBox
  Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
  Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
  Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
  Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
  Friend WithEvents cmdReset As System.Windows.Forms.Button
  Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
  Friend WithEvents chkArchiveOld As System.Windows.Forms.CheckBox
  Friend WithEvents txtFolderOldstuff As System.Windows.Forms.TextBox
  Friend WithEvents cmdUpdateCurr As System.Windows.Forms.Button
  Friend WithEvents lblCurr As System.Windows.Forms.Label
  Friend WithEvents txtCurr As System.Windows.Forms.TextBox
  Friend WithEvents ListView1 As System.Windows.Forms.ListView
  Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
  Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
  Friend WithEvents cmdHelp As System.Windows.Forms.Button
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSeries
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.lstSeries = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lstAsins = New System.Windows.Forms.ListBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdMoveUp = New System.Windows.Forms.Button()
        Me.cmdMoveDown = New System.Windows.Forms.Button()
        Me.cmdDeleteSeries = New System.Windows.Forms.Button()
        Me.ListAll = New System.Windows.Forms.ListBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmdAddToSeries = New System.Windows.Forms.Button()
        Me.cmdRemove = New System.Windows.Forms.Button()
        Me.txtSeriesTitle = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmdUpdateSeries = New System.Windows.Forms.Button()
        Me.cmdNewSeries = New System.Windows.Forms.Button()
        Me.txtNewAsin = New System.Windows.Forms.TextBox()
        Me.cmdManualAdd = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(867, 452)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(112, 37)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "Ok"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'lstSeries
        '
        Me.lstSeries.FormattingEnabled = True
        Me.lstSeries.ItemHeight = 21
        Me.lstSeries.Location = New System.Drawing.Point(12, 47)
        Me.lstSeries.Name = "lstSeries"
        Me.lstSeries.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstSeries.Size = New System.Drawing.Size(233, 277)
        Me.lstSeries.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 21)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Series"
        '
        'lstAsins
        '
        Me.lstAsins.FormattingEnabled = True
        Me.lstAsins.ItemHeight = 21
        Me.lstAsins.Location = New System.Drawing.Point(297, 47)
        Me.lstAsins.Name = "lstAsins"
        Me.lstAsins.Size = New System.Drawing.Size(305, 277)
        Me.lstAsins.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(303, 19)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(113, 21)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Books in series"
        '
        'cmdMoveUp
        '
        Me.cmdMoveUp.Location = New System.Drawing.Point(326, 332)
        Me.cmdMoveUp.Name = "cmdMoveUp"
        Me.cmdMoveUp.Size = New System.Drawing.Size(71, 34)
        Me.cmdMoveUp.TabIndex = 3
        Me.cmdMoveUp.Text = "Up"
        Me.cmdMoveUp.UseVisualStyleBackColor = True
        '
        'cmdMoveDown
        '
        Me.cmdMoveDown.Location = New System.Drawing.Point(403, 332)
        Me.cmdMoveDown.Name = "cmdMoveDown"
        Me.cmdMoveDown.Size = New System.Drawing.Size(71, 34)
        Me.cmdMoveDown.TabIndex = 3
        Me.cmdMoveDown.Text = "Down"
        Me.cmdMoveDown.UseVisualStyleBackColor = True
        '
        'cmdDeleteSeries
        '
        Me.cmdDeleteSeries.Location = New System.Drawing.Point(39, 384)
        Me.cmdDeleteSeries.Name = "cmdDeleteSeries"
        Me.cmdDeleteSeries.Size = New System.Drawing.Size(181, 34)
        Me.cmdDeleteSeries.TabIndex = 3
        Me.cmdDeleteSeries.Text = "Delete Series"
        Me.cmdDeleteSeries.UseVisualStyleBackColor = True
        '
        'ListAll
        '
        Me.ListAll.FormattingEnabled = True
        Me.ListAll.ItemHeight = 21
        Me.ListAll.Location = New System.Drawing.Point(655, 47)
        Me.ListAll.Name = "ListAll"
        Me.ListAll.Size = New System.Drawing.Size(325, 319)
        Me.ListAll.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(664, 19)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(74, 21)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "All books"
        '
        'cmdAddToSeries
        '
        Me.cmdAddToSeries.Location = New System.Drawing.Point(756, 380)
        Me.cmdAddToSeries.Name = "cmdAddToSeries"
        Me.cmdAddToSeries.Size = New System.Drawing.Size(166, 34)
        Me.cmdAddToSeries.TabIndex = 3
        Me.cmdAddToSeries.Text = "Add to series"
        Me.cmdAddToSeries.UseVisualStyleBackColor = True
        '
        'cmdRemove
        '
        Me.cmdRemove.Location = New System.Drawing.Point(483, 332)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.Size = New System.Drawing.Size(91, 34)
        Me.cmdRemove.TabIndex = 3
        Me.cmdRemove.Text = "Remove"
        Me.cmdRemove.UseVisualStyleBackColor = True
        '
        'txtSeriesTitle
        '
        Me.txtSeriesTitle.Location = New System.Drawing.Point(106, 456)
        Me.txtSeriesTitle.Name = "txtSeriesTitle"
        Me.txtSeriesTitle.Size = New System.Drawing.Size(291, 29)
        Me.txtSeriesTitle.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 459)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(88, 21)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Series Title:"
        '
        'cmdUpdateSeries
        '
        Me.cmdUpdateSeries.Location = New System.Drawing.Point(404, 456)
        Me.cmdUpdateSeries.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cmdUpdateSeries.Name = "cmdUpdateSeries"
        Me.cmdUpdateSeries.Size = New System.Drawing.Size(112, 29)
        Me.cmdUpdateSeries.TabIndex = 0
        Me.cmdUpdateSeries.Text = "Update"
        Me.cmdUpdateSeries.UseVisualStyleBackColor = True
        '
        'cmdNewSeries
        '
        Me.cmdNewSeries.Location = New System.Drawing.Point(39, 344)
        Me.cmdNewSeries.Name = "cmdNewSeries"
        Me.cmdNewSeries.Size = New System.Drawing.Size(181, 34)
        Me.cmdNewSeries.TabIndex = 3
        Me.cmdNewSeries.Text = "New Series"
        Me.cmdNewSeries.UseVisualStyleBackColor = True
        '
        'txtNewAsin
        '
        Me.txtNewAsin.Location = New System.Drawing.Point(307, 383)
        Me.txtNewAsin.Name = "txtNewAsin"
        Me.txtNewAsin.Size = New System.Drawing.Size(142, 29)
        Me.txtNewAsin.TabIndex = 4
        '
        'cmdManualAdd
        '
        Me.cmdManualAdd.Location = New System.Drawing.Point(473, 383)
        Me.cmdManualAdd.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cmdManualAdd.Name = "cmdManualAdd"
        Me.cmdManualAdd.Size = New System.Drawing.Size(112, 29)
        Me.cmdManualAdd.TabIndex = 0
        Me.cmdManualAdd.Text = "Add ASIN"
        Me.ToolTip1.SetToolTip(Me.cmdManualAdd, "Manually add an ASIN to this series")
        Me.cmdManualAdd.UseVisualStyleBackColor = True
        '
        'frmSeries
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(992, 502)
        Me.Controls.Add(Me.txtNewAsin)
        Me.Controls.Add(Me.txtSeriesTitle)
        Me.Controls.Add(Me.cmdNewSeries)
        Me.Controls.Add(Me.cmdDeleteSeries)
        Me.Controls.Add(Me.cmdRemove)
        Me.Controls.Add(Me.cmdMoveDown)
        Me.Controls.Add(Me.cmdAddToSeries)
        Me.Controls.Add(Me.cmdMoveUp)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ListAll)
        Me.Controls.Add(Me.lstAsins)
        Me.Controls.Add(Me.lstSeries)
        Me.Controls.Add(Me.cmdManualAdd)
        Me.Controls.Add(Me.cmdUpdateSeries)
        Me.Controls.Add(Me.cmdOK)
        Me.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Name = "frmSeries"
        Me.Text = "frmSeries"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents cmdOK As Button
    Friend WithEvents lstSeries As ListBox
    Friend WithEvents Label1 As Label
    Friend WithEvents lstAsins As ListBox
    Friend WithEvents Label2 As Label
    Friend WithEvents cmdMoveUp As Button
    Friend WithEvents cmdMoveDown As Button
    Friend WithEvents cmdDeleteSeries As Button
    Friend WithEvents ListAll As ListBox
    Friend WithEvents Label3 As Label
    Friend WithEvents cmdAddToSeries As Button
    Friend WithEvents cmdRemove As Button
    Friend WithEvents txtSeriesTitle As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents cmdUpdateSeries As Button
    Friend WithEvents cmdNewSeries As Button
    Friend WithEvents txtNewAsin As TextBox
    Friend WithEvents cmdManualAdd As Button
    Friend WithEvents ToolTip1 As ToolTip
End Class

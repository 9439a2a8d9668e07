<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMain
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
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMain))
        Me.lblTagCount = New System.Windows.Forms.Label()
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.dgvTagItems = New System.Windows.Forms.DataGridView()
        Me.SeqNum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TagType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LocID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MaterialNum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ItemFinish = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BDTER = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Timestamp = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tmrCountResetCheck = New System.Windows.Forms.Timer(Me.components)
        Me.tmrReaderStartupExpire = New System.Windows.Forms.Timer(Me.components)
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.picMELLELIO = New System.Windows.Forms.PictureBox()
        Me.btnMenu = New System.Windows.Forms.Button()
        Me.lblStationName = New System.Windows.Forms.Label()
        Me.lblCoreStatus = New System.Windows.Forms.Label()
        Me.lblReaderStatus = New System.Windows.Forms.Label()
        Me.dgvScrollBar = New System.Windows.Forms.VScrollBar()
        Me.lblLastTagTitle = New System.Windows.Forms.Label()
        Me.lblLastTagInfo = New System.Windows.Forms.Label()
        Me.tmrAntennaIDReset = New System.Windows.Forms.Timer(Me.components)
        Me.cmsMenu.SuspendLayout()
        CType(Me.dgvTagItems, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picMELLELIO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTagCount
        '
        Me.lblTagCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTagCount.AutoSize = True
        Me.lblTagCount.BackColor = System.Drawing.Color.AntiqueWhite
        Me.lblTagCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTagCount.Location = New System.Drawing.Point(620, 146)
        Me.lblTagCount.Name = "lblTagCount"
        Me.lblTagCount.Size = New System.Drawing.Size(135, 55)
        Me.lblTagCount.TabIndex = 80
        Me.lblTagCount.Tag = "Tags: {0}"
        Me.lblTagCount.Text = "-----"
        Me.lblTagCount.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'mnuExit
        '
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.Size = New System.Drawing.Size(166, 34)
        Me.mnuExit.Text = "Exit App"
        '
        'mnuSep1
        '
        Me.mnuSep1.Name = "mnuSep1"
        Me.mnuSep1.Size = New System.Drawing.Size(163, 6)
        '
        'mnuOptions
        '
        Me.mnuOptions.Name = "mnuOptions"
        Me.mnuOptions.Size = New System.Drawing.Size(166, 34)
        Me.mnuOptions.Text = "Options"
        '
        'cmsMenu
        '
        Me.cmsMenu.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmsMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOptions, Me.mnuSep1, Me.mnuExit})
        Me.cmsMenu.Name = "cmsMenu"
        Me.cmsMenu.Size = New System.Drawing.Size(167, 78)
        '
        'dgvTagItems
        '
        Me.dgvTagItems.AllowUserToAddRows = False
        Me.dgvTagItems.AllowUserToDeleteRows = False
        Me.dgvTagItems.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvTagItems.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvTagItems.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgvTagItems.BackgroundColor = System.Drawing.Color.LightSteelBlue
        Me.dgvTagItems.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvTagItems.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvTagItems.ColumnHeadersHeight = 47
        Me.dgvTagItems.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvTagItems.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.SeqNum, Me.TagType, Me.LocID, Me.MaterialNum, Me.ItemFinish, Me.BDTER, Me.Timestamp})
        Me.dgvTagItems.Location = New System.Drawing.Point(1, 210)
        Me.dgvTagItems.MultiSelect = False
        Me.dgvTagItems.Name = "dgvTagItems"
        Me.dgvTagItems.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvTagItems.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvTagItems.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvTagItems.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvTagItems.RowTemplate.MinimumHeight = 40
        Me.dgvTagItems.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
        Me.dgvTagItems.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvTagItems.Size = New System.Drawing.Size(1141, 537)
        Me.dgvTagItems.TabIndex = 82
        '
        'SeqNum
        '
        Me.SeqNum.FillWeight = 123.1049!
        Me.SeqNum.HeaderText = "Sequence #"
        Me.SeqNum.Name = "SeqNum"
        Me.SeqNum.ReadOnly = True
        Me.SeqNum.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.SeqNum.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'TagType
        '
        Me.TagType.FillWeight = 69.37192!
        Me.TagType.HeaderText = "Check Count"
        Me.TagType.Name = "TagType"
        Me.TagType.ReadOnly = True
        Me.TagType.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TagType.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'LocID
        '
        Me.LocID.FillWeight = 56.46541!
        Me.LocID.HeaderText = "Cabinet"
        Me.LocID.Name = "LocID"
        Me.LocID.ReadOnly = True
        '
        'MaterialNum
        '
        Me.MaterialNum.FillWeight = 115.3435!
        Me.MaterialNum.HeaderText = "Material #"
        Me.MaterialNum.Name = "MaterialNum"
        Me.MaterialNum.ReadOnly = True
        '
        'ItemFinish
        '
        Me.ItemFinish.FillWeight = 88.20779!
        Me.ItemFinish.HeaderText = "Finish"
        Me.ItemFinish.Name = "ItemFinish"
        Me.ItemFinish.ReadOnly = True
        Me.ItemFinish.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ItemFinish.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'BDTER
        '
        Me.BDTER.FillWeight = 124.3655!
        Me.BDTER.HeaderText = "Ship Date"
        Me.BDTER.Name = "BDTER"
        Me.BDTER.ReadOnly = True
        Me.BDTER.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Timestamp
        '
        Me.Timestamp.FillWeight = 123.1412!
        Me.Timestamp.HeaderText = "Timestamp"
        Me.Timestamp.Name = "Timestamp"
        Me.Timestamp.ReadOnly = True
        '
        'tmrCountResetCheck
        '
        Me.tmrCountResetCheck.Interval = 60000
        '
        'tmrReaderStartupExpire
        '
        Me.tmrReaderStartupExpire.Interval = 15000
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.SyritecCabinet_Logo_2048x460
        Me.PictureBox1.Location = New System.Drawing.Point(1, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(308, 92)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 79
        Me.PictureBox1.TabStop = False
        '
        'picMELLELIO
        '
        Me.picMELLELIO.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picMELLELIO.Image = My.Resources.Resources.RenleTroRFIDLogo255x133
        Me.picMELLELIO.Location = New System.Drawing.Point(978, 0)
        Me.picMELLELIO.Name = "picMELLELIO"
        Me.picMELLELIO.Size = New System.Drawing.Size(164, 92)
        Me.picMELLELIO.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picMELLELIO.TabIndex = 78
        Me.picMELLELIO.TabStop = False
        '
        'btnMenu
        '
        Me.btnMenu.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMenu.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnMenu.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMenu.Image = CType(resources.GetObject("btnMenu.Image"), System.Drawing.Image)
        Me.btnMenu.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMenu.Location = New System.Drawing.Point(967, 778)
        Me.btnMenu.Name = "btnMenu"
        Me.btnMenu.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnMenu.Size = New System.Drawing.Size(164, 73)
        Me.btnMenu.TabIndex = 77
        Me.btnMenu.Text = "Menu"
        Me.btnMenu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMenu.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnMenu.UseVisualStyleBackColor = False
        '
        'lblStationName
        '
        Me.lblStationName.AutoSize = True
        Me.lblStationName.BackColor = System.Drawing.Color.AntiqueWhite
        Me.lblStationName.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStationName.Location = New System.Drawing.Point(403, 91)
        Me.lblStationName.Name = "lblStationName"
        Me.lblStationName.Size = New System.Drawing.Size(180, 55)
        Me.lblStationName.TabIndex = 83
        Me.lblStationName.Tag = ""
        Me.lblStationName.Text = "STATION"
        Me.lblStationName.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblCoreStatus
        '
        Me.lblCoreStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblCoreStatus.AutoSize = True
        Me.lblCoreStatus.BackColor = System.Drawing.Color.Red
        Me.lblCoreStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCoreStatus.ForeColor = System.Drawing.Color.White
        Me.lblCoreStatus.Location = New System.Drawing.Point(11, 822)
        Me.lblCoreStatus.Name = "lblCoreStatus"
        Me.lblCoreStatus.Size = New System.Drawing.Size(279, 33)
        Me.lblCoreStatus.TabIndex = 85
        Me.lblCoreStatus.Tag = "Core: {0}"
        Me.lblCoreStatus.Text = "Core:  ----"
        '
        'lblReaderStatus
        '
        Me.lblReaderStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblReaderStatus.AutoSize = True
        Me.lblReaderStatus.BackColor = System.Drawing.Color.Red
        Me.lblReaderStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReaderStatus.ForeColor = System.Drawing.Color.White
        Me.lblReaderStatus.Location = New System.Drawing.Point(11, 778)
        Me.lblReaderStatus.Name = "lblReaderStatus"
        Me.lblReaderStatus.Size = New System.Drawing.Size(311, 33)
        Me.lblReaderStatus.TabIndex = 84
        Me.lblReaderStatus.Tag = "Reader: {0}"
        Me.lblReaderStatus.Text = "Reader:  ----"
        '
        'dgvScrollBar
        '
        Me.dgvScrollBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvScrollBar.Location = New System.Drawing.Point(1112, 256)
        Me.dgvScrollBar.Name = "dgvScrollBar"
        Me.dgvScrollBar.Size = New System.Drawing.Size(30, 491)
        Me.dgvScrollBar.TabIndex = 95
        '
        'lblLastTagTitle
        '
        Me.lblLastTagTitle.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLastTagTitle.AutoSize = True
        Me.lblLastTagTitle.BackColor = System.Drawing.Color.AntiqueWhite
        Me.lblLastTagTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastTagTitle.Location = New System.Drawing.Point(762, 9)
        Me.lblLastTagTitle.Name = "lblLastTagTitle"
        Me.lblLastTagTitle.Size = New System.Drawing.Size(210, 25)
        Me.lblLastTagTitle.TabIndex = 96
        Me.lblLastTagTitle.Tag = ""
        Me.lblLastTagTitle.Text = "Last Scan Time:"
        Me.lblLastTagTitle.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblLastTagInfo
        '
        Me.lblLastTagInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLastTagInfo.BackColor = System.Drawing.Color.AntiqueWhite
        Me.lblLastTagInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastTagInfo.Location = New System.Drawing.Point(702, 47)
        Me.lblLastTagInfo.Name = "lblLastTagInfo"
        Me.lblLastTagInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLastTagInfo.Size = New System.Drawing.Size(262, 25)
        Me.lblLastTagInfo.TabIndex = 97
        Me.lblLastTagInfo.Tag = ""
        Me.lblLastTagInfo.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'tmrAntennaIDReset
        '
        Me.tmrAntennaIDReset.Interval = 1000
        '
        'FrmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.AntiqueWhite
        Me.ClientSize = New System.Drawing.Size(1143, 879)
        Me.Controls.Add(Me.lblLastTagInfo)
        Me.Controls.Add(Me.lblLastTagTitle)
        Me.Controls.Add(Me.dgvScrollBar)
        Me.Controls.Add(Me.lblCoreStatus)
        Me.Controls.Add(Me.lblReaderStatus)
        Me.Controls.Add(Me.lblStationName)
        Me.Controls.Add(Me.lblTagCount)
        Me.Controls.Add(Me.dgvTagItems)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.picMELLELIO)
        Me.Controls.Add(Me.btnMenu)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmMain"
        Me.Text = "Scanning Station"
        Me.cmsMenu.ResumeLayout(False)
        CType(Me.dgvTagItems, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picMELLELIO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
  Friend WithEvents lblTagCount As System.Windows.Forms.Label
  Friend WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnuSep1 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents mnuOptions As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents cmsMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents dgvTagItems As System.Windows.Forms.DataGridView
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents tmrCountResetCheck As Timer
    Friend WithEvents picMELLELIO As PictureBox
    Friend WithEvents btnMenu As Button
    Friend WithEvents tmrReaderStartupExpire As Timer
    Friend WithEvents lblStationName As Label
    Friend WithEvents lblCoreStatus As Label
    Friend WithEvents lblReaderStatus As Label
    Friend WithEvents dgvScrollBar As VScrollBar
    Friend WithEvents lblLastTagTitle As Label
    Friend WithEvents lblLastTagInfo As Label
    Friend WithEvents SeqNum As DataGridViewTextBoxColumn
    Friend WithEvents TagType As DataGridViewTextBoxColumn
    Friend WithEvents LocID As DataGridViewTextBoxColumn
    Friend WithEvents MaterialNum As DataGridViewTextBoxColumn
    Friend WithEvents ItemFinish As DataGridViewTextBoxColumn
    Friend WithEvents BDTER As DataGridViewTextBoxColumn
    Friend WithEvents Timestamp As DataGridViewTextBoxColumn
    Friend WithEvents tmrAntennaIDReset As Timer
End Class

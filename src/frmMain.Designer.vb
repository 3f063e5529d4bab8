<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents mnuMain As System.Windows.Forms.MainMenu
    Friend WithEvents mnuFile As AlveLia.myMenuItem
    Friend WithEvents mnuAddFiles As AlveLia.myMenuItem
    Friend WithEvents mnuExit As AlveLia.myMenuItem
    Friend WithEvents mnuConvert As AlveLia.myMenuItem
    Friend WithEvents mnuStart As AlveLia.myMenuItem
    Friend WithEvents mnuStop As AlveLia.myMenuItem
    Friend WithEvents mnuTools As AlveLia.myMenuItem
    Friend WithEvents mnuFullWidthNames As AlveLia.myMenuItem
    Friend WithEvents dgMP3Files As System.Windows.Forms.DataGrid
    Friend WithEvents dgtsMP3Files As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents colFileName As AlveLia.myDataGridTextBoxColumn
    Friend WithEvents colSinger As AlveLia.myDataGridTextBoxColumn
    Friend WithEvents colSongName As AlveLia.myDataGridTextBoxColumn
    Friend WithEvents colDateToSet As AlveLia.myDataGridTextBoxColumn
    Friend WithEvents colStatus As AlveLia.myDataGridTextBoxColumn
    Friend WithEvents colLastErrorMessage As AlveLia.myDataGridTextBoxColumn
    Friend WithEvents lblBitRate As System.Windows.Forms.Label
    Friend WithEvents cboBitRate As System.Windows.Forms.ComboBox
    Friend WithEvents lblOutputFolder As System.Windows.Forms.Label
    Friend WithEvents txtOutputFolder As System.Windows.Forms.TextBox
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents chkUpdateID3Tag As System.Windows.Forms.CheckBox
    Friend WithEvents dlgOpenFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents dlgFolderBrowser As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents tmrRefresh As System.Windows.Forms.Timer

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.mnuMain = New System.Windows.Forms.MainMenu(Me.components)
        Me.mnuFile = New AlveLia.myMenuItem()
        Me.mnuAddFiles = New AlveLia.myMenuItem()
        Me.mnuExit = New AlveLia.myMenuItem()
        Me.mnuConvert = New AlveLia.myMenuItem()
        Me.mnuStart = New AlveLia.myMenuItem()
        Me.mnuStop = New AlveLia.myMenuItem()
        Me.mnuTools = New AlveLia.myMenuItem()
        Me.mnuFullWidthNames = New AlveLia.myMenuItem()
        Me.dgMP3Files = New System.Windows.Forms.DataGrid()
        Me.dgtsMP3Files = New System.Windows.Forms.DataGridTableStyle()
        Me.colFileName = New AlveLia.myDataGridTextBoxColumn()
        Me.colSinger = New AlveLia.myDataGridTextBoxColumn()
        Me.colSongName = New AlveLia.myDataGridTextBoxColumn()
        Me.colDateToSet = New AlveLia.myDataGridTextBoxColumn()
        Me.colStatus = New AlveLia.myDataGridTextBoxColumn()
        Me.colLastErrorMessage = New AlveLia.myDataGridTextBoxColumn()
        Me.lblBitRate = New System.Windows.Forms.Label()
        Me.cboBitRate = New System.Windows.Forms.ComboBox()
        Me.lblOutputFolder = New System.Windows.Forms.Label()
        Me.txtOutputFolder = New System.Windows.Forms.TextBox()
        Me.btnBrowse = New System.Windows.Forms.Button()
        Me.chkUpdateID3Tag = New System.Windows.Forms.CheckBox()
        Me.dlgOpenFile = New System.Windows.Forms.OpenFileDialog()
        Me.dlgFolderBrowser = New System.Windows.Forms.FolderBrowserDialog()
        Me.tmrRefresh = New System.Windows.Forms.Timer(Me.components)
        CType(Me.dgMP3Files, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mnuMain
        '
        Me.mnuMain.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.mnuConvert, Me.mnuTools})
        '
        'mnuFile
        '
        Me.mnuFile.MenuItemName = "mnuFile"
        Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuAddFiles, Me.mnuExit})
        Me.mnuAddFiles.MenuItemName = "mnuAddFiles"
        Me.mnuExit.MenuItemName = "mnuExit"
        '
        'mnuConvert
        '
        Me.mnuConvert.MenuItemName = "mnuConvert"
        Me.mnuConvert.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuStart, Me.mnuStop})
        Me.mnuStart.MenuItemName = "mnuStart"
        Me.mnuStop.MenuItemName = "mnuStop"
        '
        'mnuTools
        '
        Me.mnuTools.MenuItemName = "mnuTools"
        Me.mnuTools.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFullWidthNames})
        Me.mnuFullWidthNames.MenuItemName = "mnuFullWidthNames"
        '
        'dgMP3Files
        '
        Me.dgMP3Files.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgMP3Files.Location = New System.Drawing.Point(0, 40)
        Me.dgMP3Files.Name = "dgMP3Files"
        Me.dgMP3Files.Size = New System.Drawing.Size(800, 420)
        Me.dgMP3Files.TabIndex = 6
        Me.dgMP3Files.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.dgtsMP3Files})
        '
        'dgtsMP3Files
        '
        Me.dgtsMP3Files.DataGrid = Me.dgMP3Files
        Me.dgtsMP3Files.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.colFileName, Me.colSinger, Me.colSongName, Me.colDateToSet, Me.colStatus, Me.colLastErrorMessage})
        Me.dgtsMP3Files.MappingName = "MP3Files"
        '
        'colFileName
        '
        Me.colFileName.DataGridTextBoxColumnName = "colFileName"
        Me.colFileName.MappingName = "FileName"
        Me.colFileName.ReadOnly = True
        Me.colFileName.Width = 180
        Me.colSinger.DataGridTextBoxColumnName = "colSinger"
        Me.colSinger.MappingName = "Singer"
        Me.colSinger.Width = 120
        Me.colSongName.DataGridTextBoxColumnName = "colSongName"
        Me.colSongName.MappingName = "SongName"
        Me.colSongName.Width = 140
        Me.colDateToSet.DataGridTextBoxColumnName = "colDateToSet"
        Me.colDateToSet.MappingName = "DateToSet"
        Me.colDateToSet.Width = 130
        Me.colStatus.DataGridTextBoxColumnName = "colStatus"
        Me.colStatus.MappingName = "Status"
        Me.colStatus.ReadOnly = True
        Me.colStatus.Width = 110
        Me.colLastErrorMessage.DataGridTextBoxColumnName = "colLastErrorMessage"
        Me.colLastErrorMessage.MappingName = "LastErrorMessage"
        Me.colLastErrorMessage.NullText = ""
        Me.colLastErrorMessage.ReadOnly = True
        Me.colLastErrorMessage.Width = 200
        '
        'lblBitRate
        '
        Me.lblBitRate.Location = New System.Drawing.Point(8, 11)
        Me.lblBitRate.Name = "lblBitRate"
        Me.lblBitRate.Size = New System.Drawing.Size(95, 20)
        Me.lblBitRate.TabIndex = 0
        '
        'cboBitRate
        '
        Me.cboBitRate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBitRate.Items.AddRange(New Object() {"32", "40", "48", "56", "64", "80", "96", "112", "128", "160", "192", "224", "256", "320"})
        Me.cboBitRate.Location = New System.Drawing.Point(105, 8)
        Me.cboBitRate.Name = "cboBitRate"
        Me.cboBitRate.Size = New System.Drawing.Size(60, 23)
        Me.cboBitRate.TabIndex = 1
        '
        'lblOutputFolder
        '
        Me.lblOutputFolder.Location = New System.Drawing.Point(180, 11)
        Me.lblOutputFolder.Name = "lblOutputFolder"
        Me.lblOutputFolder.Size = New System.Drawing.Size(90, 20)
        Me.lblOutputFolder.TabIndex = 2
        '
        'txtOutputFolder
        '
        Me.txtOutputFolder.Location = New System.Drawing.Point(272, 8)
        Me.txtOutputFolder.Name = "txtOutputFolder"
        Me.txtOutputFolder.Size = New System.Drawing.Size(300, 23)
        Me.txtOutputFolder.TabIndex = 3
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(578, 7)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(80, 25)
        Me.btnBrowse.TabIndex = 4
        '
        'chkUpdateID3Tag
        '
        Me.chkUpdateID3Tag.Checked = True
        Me.chkUpdateID3Tag.Location = New System.Drawing.Point(670, 8)
        Me.chkUpdateID3Tag.Name = "chkUpdateID3Tag"
        Me.chkUpdateID3Tag.Size = New System.Drawing.Size(125, 24)
        Me.chkUpdateID3Tag.TabIndex = 5
        '
        'dlgOpenFile
        '
        Me.dlgOpenFile.Filter = "MP3 (*.mp3)|*.mp3"
        Me.dlgOpenFile.Multiselect = True
        '
        'tmrRefresh
        '
        Me.tmrRefresh.Interval = 250
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 15)
        Me.ClientSize = New System.Drawing.Size(800, 460)
        Me.Controls.Add(Me.dgMP3Files)
        Me.Controls.Add(Me.chkUpdateID3Tag)
        Me.Controls.Add(Me.btnBrowse)
        Me.Controls.Add(Me.txtOutputFolder)
        Me.Controls.Add(Me.lblOutputFolder)
        Me.Controls.Add(Me.cboBitRate)
        Me.Controls.Add(Me.lblBitRate)
        Me.Menu = Me.mnuMain
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.dgMP3Files, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class

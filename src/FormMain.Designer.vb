<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMain
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMain))
        Me.SerialPortTxRx = New System.IO.Ports.SerialPort(Me.components)
        Me.TimerWatchRx = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.NumericUpDownLastMinutes = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ComboBoxXlxName = New System.Windows.Forms.ComboBox()
        Me.ButtonDeleteUrlLists = New System.Windows.Forms.Button()
        Me.ButtonAddUrlLists = New System.Windows.Forms.Button()
        Me.ComboBoxUrlLists = New System.Windows.Forms.ComboBox()
        Me.ButtonShowReflectorlists = New System.Windows.Forms.Button()
        Me.ButtonShowDashboard = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.RadioButtonLoginWatcherStop = New System.Windows.Forms.RadioButton()
        Me.RadioButtonLoginWatcherStart = New System.Windows.Forms.RadioButton()
        Me.WebBrowserLoginWatcher = New System.Windows.Forms.WebBrowser()
        Me.TimerLoginWatcher = New System.Windows.Forms.Timer(Me.components)
        Me.TimerBlink = New System.Windows.Forms.Timer(Me.components)
        Me.DataGridViewLoginWatcher = New System.Windows.Forms.DataGridView()
        Me.ColumnNew = New System.Windows.Forms.DataGridViewImageColumn()
        Me.ColumnDvStation = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnLinkedFor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnModule = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.RadioButtonSelectSoundB = New System.Windows.Forms.RadioButton()
        Me.RadioButtonSelectSoundA = New System.Windows.Forms.RadioButton()
        Me.TrackBarPlaySound = New System.Windows.Forms.TrackBar()
        Me.ButtonSndChkStop = New System.Windows.Forms.Button()
        Me.ButtonSndChkPlay = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.EndXToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HejpHToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TimerSoundPlay = New System.Windows.Forms.Timer(Me.components)
        Me.ButtonCancelSound = New System.Windows.Forms.Button()
        Me.TimerSoundStatus = New System.Windows.Forms.Timer(Me.components)
        Me.TimerSepWord = New System.Windows.Forms.Timer(Me.components)
        Me.TimerPlaySound = New System.Windows.Forms.Timer(Me.components)
        Me.TimerAuthorPicture = New System.Windows.Forms.Timer(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.TimerCheckSound = New System.Windows.Forms.Timer(Me.components)
        Me.DataSetUrl = New System.Data.DataSet()
        Me.DataTable1 = New System.Data.DataTable()
        Me.DataTable2 = New System.Data.DataTable()
        Me.NotifyIconDisplayNewCallsign = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.DataGridViewImageColumn1 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.TimerDisposeTaskIcon = New System.Windows.Forms.Timer(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OpenWindowWToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StartSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StopXToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EndZToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TimerCountPastStart = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox5.SuspendLayout()
        CType(Me.NumericUpDownLastMinutes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridViewLoginWatcher, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox6.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.TrackBarPlaySound, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.DataSetUrl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataTable1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataTable2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.NumericUpDownLastMinutes)
        Me.GroupBox5.Controls.Add(Me.Label3)
        Me.GroupBox5.Controls.Add(Me.Label2)
        Me.GroupBox5.Controls.Add(Me.ComboBoxXlxName)
        Me.GroupBox5.Controls.Add(Me.ButtonDeleteUrlLists)
        Me.GroupBox5.Controls.Add(Me.ButtonAddUrlLists)
        Me.GroupBox5.Controls.Add(Me.ComboBoxUrlLists)
        Me.GroupBox5.Controls.Add(Me.ButtonShowReflectorlists)
        Me.GroupBox5.Controls.Add(Me.ButtonShowDashboard)
        Me.GroupBox5.Controls.Add(Me.Label1)
        Me.GroupBox5.Controls.Add(Me.RadioButtonLoginWatcherStop)
        Me.GroupBox5.Controls.Add(Me.RadioButtonLoginWatcherStart)
        Me.GroupBox5.Controls.Add(Me.WebBrowserLoginWatcher)
        Me.GroupBox5.Location = New System.Drawing.Point(13, 35)
        Me.GroupBox5.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox5.Size = New System.Drawing.Size(730, 108)
        Me.GroupBox5.TabIndex = 3
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Dashboard Watcher"
        '
        'NumericUpDownLastMinutes
        '
        Me.NumericUpDownLastMinutes.Location = New System.Drawing.Point(149, 22)
        Me.NumericUpDownLastMinutes.Maximum = New Decimal(New Integer() {360, 0, 0, 0})
        Me.NumericUpDownLastMinutes.Name = "NumericUpDownLastMinutes"
        Me.NumericUpDownLastMinutes.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.NumericUpDownLastMinutes.Size = New System.Drawing.Size(50, 22)
        Me.NumericUpDownLastMinutes.TabIndex = 11
        Me.NumericUpDownLastMinutes.Value = New Decimal(New Integer() {360, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(198, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(268, 15)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "minutes until this service stops working. "
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(101, 15)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "XLX Number  |"
        '
        'ComboBoxXlxName
        '
        Me.ComboBoxXlxName.FormattingEnabled = True
        Me.ComboBoxXlxName.Location = New System.Drawing.Point(11, 78)
        Me.ComboBoxXlxName.Name = "ComboBoxXlxName"
        Me.ComboBoxXlxName.Size = New System.Drawing.Size(98, 23)
        Me.ComboBoxXlxName.TabIndex = 3
        '
        'ButtonDeleteUrlLists
        '
        Me.ButtonDeleteUrlLists.Location = New System.Drawing.Point(481, 45)
        Me.ButtonDeleteUrlLists.Name = "ButtonDeleteUrlLists"
        Me.ButtonDeleteUrlLists.Size = New System.Drawing.Size(68, 32)
        Me.ButtonDeleteUrlLists.TabIndex = 6
        Me.ButtonDeleteUrlLists.Text = "Delete"
        Me.ButtonDeleteUrlLists.UseVisualStyleBackColor = True
        '
        'ButtonAddUrlLists
        '
        Me.ButtonAddUrlLists.Location = New System.Drawing.Point(398, 45)
        Me.ButtonAddUrlLists.Name = "ButtonAddUrlLists"
        Me.ButtonAddUrlLists.Size = New System.Drawing.Size(69, 32)
        Me.ButtonAddUrlLists.TabIndex = 5
        Me.ButtonAddUrlLists.Text = "Add"
        Me.ButtonAddUrlLists.UseVisualStyleBackColor = True
        '
        'ComboBoxUrlLists
        '
        Me.ComboBoxUrlLists.FormattingEnabled = True
        Me.ComboBoxUrlLists.Location = New System.Drawing.Point(107, 78)
        Me.ComboBoxUrlLists.MaxDropDownItems = 10
        Me.ComboBoxUrlLists.MaxLength = 100
        Me.ComboBoxUrlLists.Name = "ComboBoxUrlLists"
        Me.ComboBoxUrlLists.Size = New System.Drawing.Size(445, 23)
        Me.ComboBoxUrlLists.TabIndex = 4
        '
        'ButtonShowReflectorlists
        '
        Me.ButtonShowReflectorlists.Location = New System.Drawing.Point(559, 65)
        Me.ButtonShowReflectorlists.Margin = New System.Windows.Forms.Padding(4)
        Me.ButtonShowReflectorlists.Name = "ButtonShowReflectorlists"
        Me.ButtonShowReflectorlists.Size = New System.Drawing.Size(156, 31)
        Me.ButtonShowReflectorlists.TabIndex = 8
        Me.ButtonShowReflectorlists.Text = "Show Reflectorlists"
        Me.ButtonShowReflectorlists.UseVisualStyleBackColor = True
        '
        'ButtonShowDashboard
        '
        Me.ButtonShowDashboard.Location = New System.Drawing.Point(558, 17)
        Me.ButtonShowDashboard.Margin = New System.Windows.Forms.Padding(4)
        Me.ButtonShowDashboard.Name = "ButtonShowDashboard"
        Me.ButtonShowDashboard.Size = New System.Drawing.Size(157, 30)
        Me.ButtonShowDashboard.TabIndex = 7
        Me.ButtonShowDashboard.Text = "Show Dashboard"
        Me.ButtonShowDashboard.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(110, 56)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(263, 15)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Copy From URL[Repeaters / Nodes (*)]"
        '
        'RadioButtonLoginWatcherStop
        '
        Me.RadioButtonLoginWatcherStop.AutoSize = True
        Me.RadioButtonLoginWatcherStop.Checked = True
        Me.RadioButtonLoginWatcherStop.Location = New System.Drawing.Point(88, 22)
        Me.RadioButtonLoginWatcherStop.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButtonLoginWatcherStop.Name = "RadioButtonLoginWatcherStop"
        Me.RadioButtonLoginWatcherStop.Size = New System.Drawing.Size(54, 19)
        Me.RadioButtonLoginWatcherStop.TabIndex = 2
        Me.RadioButtonLoginWatcherStop.TabStop = True
        Me.RadioButtonLoginWatcherStop.Text = "Stop"
        Me.RadioButtonLoginWatcherStop.UseVisualStyleBackColor = True
        '
        'RadioButtonLoginWatcherStart
        '
        Me.RadioButtonLoginWatcherStart.AutoSize = True
        Me.RadioButtonLoginWatcherStart.Location = New System.Drawing.Point(12, 22)
        Me.RadioButtonLoginWatcherStart.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButtonLoginWatcherStart.Name = "RadioButtonLoginWatcherStart"
        Me.RadioButtonLoginWatcherStart.Size = New System.Drawing.Size(56, 19)
        Me.RadioButtonLoginWatcherStart.TabIndex = 1
        Me.RadioButtonLoginWatcherStart.Text = "Start"
        Me.RadioButtonLoginWatcherStart.UseVisualStyleBackColor = True
        '
        'WebBrowserLoginWatcher
        '
        Me.WebBrowserLoginWatcher.Location = New System.Drawing.Point(282, 11)
        Me.WebBrowserLoginWatcher.Margin = New System.Windows.Forms.Padding(4)
        Me.WebBrowserLoginWatcher.MinimumSize = New System.Drawing.Size(27, 25)
        Me.WebBrowserLoginWatcher.Name = "WebBrowserLoginWatcher"
        Me.WebBrowserLoginWatcher.ScrollBarsEnabled = False
        Me.WebBrowserLoginWatcher.Size = New System.Drawing.Size(132, 85)
        Me.WebBrowserLoginWatcher.TabIndex = 0
        Me.WebBrowserLoginWatcher.Visible = False
        '
        'TimerLoginWatcher
        '
        Me.TimerLoginWatcher.Interval = 1
        '
        'DataGridViewLoginWatcher
        '
        Me.DataGridViewLoginWatcher.AllowUserToAddRows = False
        Me.DataGridViewLoginWatcher.AllowUserToDeleteRows = False
        Me.DataGridViewLoginWatcher.AllowUserToResizeColumns = False
        Me.DataGridViewLoginWatcher.AllowUserToResizeRows = False
        Me.DataGridViewLoginWatcher.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewLoginWatcher.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColumnNew, Me.ColumnDvStation, Me.ColumnLinkedFor, Me.ColumnModule})
        Me.DataGridViewLoginWatcher.Location = New System.Drawing.Point(82, 152)
        Me.DataGridViewLoginWatcher.Margin = New System.Windows.Forms.Padding(4)
        Me.DataGridViewLoginWatcher.MultiSelect = False
        Me.DataGridViewLoginWatcher.Name = "DataGridViewLoginWatcher"
        Me.DataGridViewLoginWatcher.RowTemplate.Height = 21
        Me.DataGridViewLoginWatcher.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DataGridViewLoginWatcher.Size = New System.Drawing.Size(433, 437)
        Me.DataGridViewLoginWatcher.TabIndex = 35
        '
        'ColumnNew
        '
        Me.ColumnNew.Frozen = True
        Me.ColumnNew.HeaderText = "New"
        Me.ColumnNew.Image = My.Resources.Resources.pic_new_blank
        Me.ColumnNew.Name = "ColumnNew"
        Me.ColumnNew.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ColumnNew.ToolTipText = "HIT!"
        Me.ColumnNew.Width = 60
        '
        'ColumnDvStation
        '
        Me.ColumnDvStation.Frozen = True
        Me.ColumnDvStation.HeaderText = "DV Station"
        Me.ColumnDvStation.Name = "ColumnDvStation"
        Me.ColumnDvStation.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ColumnDvStation.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'ColumnLinkedFor
        '
        Me.ColumnLinkedFor.Frozen = True
        Me.ColumnLinkedFor.HeaderText = "Linked for"
        Me.ColumnLinkedFor.Name = "ColumnLinkedFor"
        Me.ColumnLinkedFor.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ColumnLinkedFor.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ColumnLinkedFor.Width = 150
        '
        'ColumnModule
        '
        Me.ColumnModule.Frozen = True
        Me.ColumnModule.HeaderText = "Module"
        Me.ColumnModule.Name = "ColumnModule"
        Me.ColumnModule.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ColumnModule.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ColumnModule.Width = 80
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Panel1)
        Me.GroupBox6.Controls.Add(Me.TrackBarPlaySound)
        Me.GroupBox6.Controls.Add(Me.ButtonSndChkStop)
        Me.GroupBox6.Controls.Add(Me.ButtonSndChkPlay)
        Me.GroupBox6.Location = New System.Drawing.Point(583, 152)
        Me.GroupBox6.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox6.Size = New System.Drawing.Size(160, 219)
        Me.GroupBox6.TabIndex = 36
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Check Sound"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.RadioButtonSelectSoundB)
        Me.Panel1.Controls.Add(Me.RadioButtonSelectSoundA)
        Me.Panel1.Location = New System.Drawing.Point(7, 17)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(146, 60)
        Me.Panel1.TabIndex = 3
        '
        'RadioButtonSelectSoundB
        '
        Me.RadioButtonSelectSoundB.AutoSize = True
        Me.RadioButtonSelectSoundB.Location = New System.Drawing.Point(35, 37)
        Me.RadioButtonSelectSoundB.Name = "RadioButtonSelectSoundB"
        Me.RadioButtonSelectSoundB.Size = New System.Drawing.Size(80, 19)
        Me.RadioButtonSelectSoundB.TabIndex = 1
        Me.RadioButtonSelectSoundB.TabStop = True
        Me.RadioButtonSelectSoundB.Text = "Sound B"
        Me.RadioButtonSelectSoundB.UseVisualStyleBackColor = True
        '
        'RadioButtonSelectSoundA
        '
        Me.RadioButtonSelectSoundA.AutoSize = True
        Me.RadioButtonSelectSoundA.Checked = True
        Me.RadioButtonSelectSoundA.Location = New System.Drawing.Point(35, 6)
        Me.RadioButtonSelectSoundA.Name = "RadioButtonSelectSoundA"
        Me.RadioButtonSelectSoundA.Size = New System.Drawing.Size(79, 19)
        Me.RadioButtonSelectSoundA.TabIndex = 0
        Me.RadioButtonSelectSoundA.TabStop = True
        Me.RadioButtonSelectSoundA.Text = "Sound A"
        Me.RadioButtonSelectSoundA.UseVisualStyleBackColor = True
        '
        'TrackBarPlaySound
        '
        Me.TrackBarPlaySound.LargeChange = 100
        Me.TrackBarPlaySound.Location = New System.Drawing.Point(7, 167)
        Me.TrackBarPlaySound.Maximum = 1000
        Me.TrackBarPlaySound.Name = "TrackBarPlaySound"
        Me.TrackBarPlaySound.Size = New System.Drawing.Size(146, 45)
        Me.TrackBarPlaySound.TabIndex = 2
        Me.TrackBarPlaySound.Value = 1000
        '
        'ButtonSndChkStop
        '
        Me.ButtonSndChkStop.Enabled = False
        Me.ButtonSndChkStop.Location = New System.Drawing.Point(27, 132)
        Me.ButtonSndChkStop.Margin = New System.Windows.Forms.Padding(4)
        Me.ButtonSndChkStop.Name = "ButtonSndChkStop"
        Me.ButtonSndChkStop.Size = New System.Drawing.Size(100, 31)
        Me.ButtonSndChkStop.TabIndex = 1
        Me.ButtonSndChkStop.Text = "Stop"
        Me.ButtonSndChkStop.UseVisualStyleBackColor = True
        '
        'ButtonSndChkPlay
        '
        Me.ButtonSndChkPlay.Location = New System.Drawing.Point(27, 89)
        Me.ButtonSndChkPlay.Margin = New System.Windows.Forms.Padding(4)
        Me.ButtonSndChkPlay.Name = "ButtonSndChkPlay"
        Me.ButtonSndChkPlay.Size = New System.Drawing.Size(100, 29)
        Me.ButtonSndChkPlay.TabIndex = 0
        Me.ButtonSndChkPlay.Text = "Play"
        Me.ButtonSndChkPlay.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EndXToolStripMenuItem, Me.HejpHToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(761, 24)
        Me.MenuStrip1.TabIndex = 39
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'EndXToolStripMenuItem
        '
        Me.EndXToolStripMenuItem.Name = "EndXToolStripMenuItem"
        Me.EndXToolStripMenuItem.Size = New System.Drawing.Size(54, 20)
        Me.EndXToolStripMenuItem.Text = "End(&X)"
        '
        'HejpHToolStripMenuItem
        '
        Me.HejpHToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutAToolStripMenuItem})
        Me.HejpHToolStripMenuItem.Name = "HejpHToolStripMenuItem"
        Me.HejpHToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.HejpHToolStripMenuItem.Text = "Help(&H)"
        '
        'AboutAToolStripMenuItem
        '
        Me.AboutAToolStripMenuItem.Name = "AboutAToolStripMenuItem"
        Me.AboutAToolStripMenuItem.Size = New System.Drawing.Size(123, 22)
        Me.AboutAToolStripMenuItem.Text = "About(&A)"
        '
        'ButtonCancelSound
        '
        Me.ButtonCancelSound.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancelSound.Enabled = False
        Me.ButtonCancelSound.Location = New System.Drawing.Point(601, 545)
        Me.ButtonCancelSound.Name = "ButtonCancelSound"
        Me.ButtonCancelSound.Size = New System.Drawing.Size(118, 28)
        Me.ButtonCancelSound.TabIndex = 40
        Me.ButtonCancelSound.Text = "Cancel Sound"
        Me.ButtonCancelSound.UseVisualStyleBackColor = True
        '
        'TimerSoundStatus
        '
        Me.TimerSoundStatus.Interval = 20
        '
        'TimerPlaySound
        '
        Me.TimerPlaySound.Interval = 10
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 593)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(761, 22)
        Me.StatusStrip1.TabIndex = 41
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'DataSetUrl
        '
        Me.DataSetUrl.DataSetName = "NewDataSet"
        Me.DataSetUrl.Tables.AddRange(New System.Data.DataTable() {Me.DataTable1, Me.DataTable2})
        '
        'DataTable1
        '
        Me.DataTable1.TableName = "TableUrlName"
        '
        'DataTable2
        '
        Me.DataTable2.TableName = "TableUrl"
        '
        'NotifyIconDisplayNewCallsign
        '
        Me.NotifyIconDisplayNewCallsign.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.NotifyIconDisplayNewCallsign.Icon = CType(resources.GetObject("NotifyIconDisplayNewCallsign.Icon"), System.Drawing.Icon)
        Me.NotifyIconDisplayNewCallsign.Visible = True
        '
        'DataGridViewImageColumn1
        '
        Me.DataGridViewImageColumn1.Frozen = True
        Me.DataGridViewImageColumn1.HeaderText = "New"
        Me.DataGridViewImageColumn1.Image = My.Resources.Resources.pic_new_blank
        Me.DataGridViewImageColumn1.Name = "DataGridViewImageColumn1"
        Me.DataGridViewImageColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewImageColumn1.ToolTipText = "HIT!"
        Me.DataGridViewImageColumn1.Width = 60
        '
        'TimerDisposeTaskIcon
        '
        Me.TimerDisposeTaskIcon.Interval = 1000
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenWindowWToolStripMenuItem, Me.StartSToolStripMenuItem, Me.StopXToolStripMenuItem, Me.EndZToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(170, 92)
        '
        'OpenWindowWToolStripMenuItem
        '
        Me.OpenWindowWToolStripMenuItem.Name = "OpenWindowWToolStripMenuItem"
        Me.OpenWindowWToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.OpenWindowWToolStripMenuItem.Text = "Open Window(&W)"
        '
        'StartSToolStripMenuItem
        '
        Me.StartSToolStripMenuItem.Name = "StartSToolStripMenuItem"
        Me.StartSToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.StartSToolStripMenuItem.Text = "Start(&S)"
        '
        'StopXToolStripMenuItem
        '
        Me.StopXToolStripMenuItem.Name = "StopXToolStripMenuItem"
        Me.StopXToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.StopXToolStripMenuItem.Text = "Stop(&X)"
        '
        'EndZToolStripMenuItem
        '
        Me.EndZToolStripMenuItem.Name = "EndZToolStripMenuItem"
        Me.EndZToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.EndZToolStripMenuItem.Text = "End(&Z)"
        '
        'TimerCountPastStart
        '
        Me.TimerCountPastStart.Interval = 60000
        '
        'FormMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CancelButton = Me.ButtonCancelSound
        Me.ClientSize = New System.Drawing.Size(761, 615)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ButtonCancelSound)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.DataGridViewLoginWatcher)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.Name = "FormMain"
        Me.Text = "XLX Reflector Dashboard Watcher - I will welcome with open arms, but I won't chas" & _
    "e after people who are leaving me."
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.NumericUpDownLastMinutes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridViewLoginWatcher, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.TrackBarPlaySound, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.DataSetUrl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataTable1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataTable2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SerialPortTxRx As System.IO.Ports.SerialPort
    Friend WithEvents TimerWatchRx As System.Windows.Forms.Timer
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents WebBrowserLoginWatcher As System.Windows.Forms.WebBrowser
    Friend WithEvents RadioButtonLoginWatcherStop As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonLoginWatcherStart As System.Windows.Forms.RadioButton
    Friend WithEvents TimerLoginWatcher As System.Windows.Forms.Timer
    Friend WithEvents TimerBlink As System.Windows.Forms.Timer
    Friend WithEvents DataGridViewLoginWatcher As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonSndChkStop As System.Windows.Forms.Button
    Friend WithEvents ButtonSndChkPlay As System.Windows.Forms.Button
    Friend WithEvents ButtonShowReflectorlists As System.Windows.Forms.Button
    Friend WithEvents ButtonShowDashboard As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ColumnNew As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents ColumnDvStation As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnLinkedFor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnModule As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents EndXToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HejpHToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutAToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DataGridViewImageColumn1 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents TimerSoundPlay As System.Windows.Forms.Timer
    Friend WithEvents ButtonCancelSound As System.Windows.Forms.Button
    Friend WithEvents TimerSoundStatus As System.Windows.Forms.Timer
    Friend WithEvents TimerSepWord As System.Windows.Forms.Timer
    Friend WithEvents TimerPlaySound As System.Windows.Forms.Timer
    Friend WithEvents ButtonDeleteUrlLists As System.Windows.Forms.Button
    Friend WithEvents ButtonAddUrlLists As System.Windows.Forms.Button
    Friend WithEvents ComboBoxUrlLists As System.Windows.Forms.ComboBox
    Friend WithEvents TimerAuthorPicture As System.Windows.Forms.Timer
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents TrackBarPlaySound As System.Windows.Forms.TrackBar
    Friend WithEvents TimerCheckSound As System.Windows.Forms.Timer
    Friend WithEvents DataSetUrl As System.Data.DataSet
    Friend WithEvents DataTable1 As System.Data.DataTable
    Friend WithEvents DataTable2 As System.Data.DataTable
    Friend WithEvents NotifyIconDisplayNewCallsign As System.Windows.Forms.NotifyIcon
    Friend WithEvents ComboBoxXlxName As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TimerDisposeTaskIcon As System.Windows.Forms.Timer
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents RadioButtonSelectSoundB As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonSelectSoundA As System.Windows.Forms.RadioButton
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents OpenWindowWToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StartSToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StopXToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EndZToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NumericUpDownLastMinutes As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TimerCountPastStart As System.Windows.Forms.Timer

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.Main = New System.Windows.Forms.TabPage()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.TabControl2 = New System.Windows.Forms.TabControl()
        Me.mgs = New System.Windows.Forms.TabPage()
        Me.tbmsg = New System.Windows.Forms.TextBox()
        Me.log = New System.Windows.Forms.TabPage()
        Me.tblog = New System.Windows.Forms.TextBox()
        Me.Labwarn = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.DGV = New System.Windows.Forms.DataGridView()
        Me.btn = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.cdwn = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Room = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FullRoom = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.game = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tsze = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.type = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.stak = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dte = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.amh = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.flsze = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.downcnt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.drom = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.link = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dldir = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dldfle = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.status = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Unzaftr = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dlte = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Options = New System.Windows.Forms.TabPage()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.DGO = New System.Windows.Forms.DataGridView()
        Me.tbname = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tbpath = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btchange = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.btopen = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.tboldarh = New System.Windows.Forms.TextBox()
        Me.Button34 = New System.Windows.Forms.Button()
        Me.Button35 = New System.Windows.Forms.Button()
        Me.delong = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.cunzong = New System.Windows.Forms.CheckBox()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Help = New System.Windows.Forms.TabPage()
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.tmdown = New System.Windows.Forms.Timer(Me.components)
        Me.Lver = New System.Windows.Forms.Label()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.apl = New System.Windows.Forms.Timer(Me.components)
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.Iconnotifymenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Shw = New System.Windows.Forms.ToolStripMenuItem()
        Me.Ext = New System.Windows.Forms.ToolStripMenuItem()
        Me.chcknewh = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabControl1.SuspendLayout()
        Me.Main.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.mgs.SuspendLayout()
        Me.log.SuspendLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Options.SuspendLayout()
        CType(Me.DGO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Help.SuspendLayout()
        Me.Iconnotifymenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.Main)
        Me.TabControl1.Controls.Add(Me.Options)
        Me.TabControl1.Controls.Add(Me.Help)
        Me.TabControl1.Location = New System.Drawing.Point(0, 23)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(829, 460)
        Me.TabControl1.TabIndex = 0
        '
        'Main
        '
        Me.Main.Controls.Add(Me.Button11)
        Me.Main.Controls.Add(Me.Button5)
        Me.Main.Controls.Add(Me.TabControl2)
        Me.Main.Controls.Add(Me.Labwarn)
        Me.Main.Controls.Add(Me.Label1)
        Me.Main.Controls.Add(Me.ProgressBar1)
        Me.Main.Controls.Add(Me.Button8)
        Me.Main.Controls.Add(Me.Button7)
        Me.Main.Controls.Add(Me.Button6)
        Me.Main.Controls.Add(Me.CheckBox2)
        Me.Main.Controls.Add(Me.Button4)
        Me.Main.Controls.Add(Me.Button3)
        Me.Main.Controls.Add(Me.DGV)
        Me.Main.Location = New System.Drawing.Point(4, 22)
        Me.Main.Name = "Main"
        Me.Main.Padding = New System.Windows.Forms.Padding(3)
        Me.Main.Size = New System.Drawing.Size(821, 434)
        Me.Main.TabIndex = 0
        Me.Main.Text = "Main"
        Me.Main.UseVisualStyleBackColor = True
        '
        'Button11
        '
        Me.Button11.Enabled = False
        Me.Button11.Location = New System.Drawing.Point(539, 193)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(168, 22)
        Me.Button11.TabIndex = 17
        Me.Button11.Text = "Mark as dowloaded selected"
        Me.Button11.UseVisualStyleBackColor = True
        Me.Button11.Visible = False
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(748, 406)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(70, 22)
        Me.Button5.TabIndex = 16
        Me.Button5.Text = "STOP"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'TabControl2
        '
        Me.TabControl2.Alignment = System.Windows.Forms.TabAlignment.Right
        Me.TabControl2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TabControl2.Controls.Add(Me.mgs)
        Me.TabControl2.Controls.Add(Me.log)
        Me.TabControl2.Location = New System.Drawing.Point(21, 221)
        Me.TabControl2.Multiline = True
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(797, 160)
        Me.TabControl2.TabIndex = 15
        '
        'mgs
        '
        Me.mgs.Controls.Add(Me.tbmsg)
        Me.mgs.Location = New System.Drawing.Point(4, 4)
        Me.mgs.Name = "mgs"
        Me.mgs.Padding = New System.Windows.Forms.Padding(3)
        Me.mgs.Size = New System.Drawing.Size(770, 152)
        Me.mgs.TabIndex = 0
        Me.mgs.Text = "Messages"
        Me.mgs.UseVisualStyleBackColor = True
        '
        'tbmsg
        '
        Me.tbmsg.Location = New System.Drawing.Point(3, 3)
        Me.tbmsg.Multiline = True
        Me.tbmsg.Name = "tbmsg"
        Me.tbmsg.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.tbmsg.Size = New System.Drawing.Size(744, 146)
        Me.tbmsg.TabIndex = 11
        Me.tbmsg.WordWrap = False
        '
        'log
        '
        Me.log.Controls.Add(Me.tblog)
        Me.log.Location = New System.Drawing.Point(4, 4)
        Me.log.Name = "log"
        Me.log.Padding = New System.Windows.Forms.Padding(3)
        Me.log.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.log.Size = New System.Drawing.Size(770, 152)
        Me.log.TabIndex = 1
        Me.log.Text = "log"
        Me.log.UseVisualStyleBackColor = True
        '
        'tblog
        '
        Me.tblog.Location = New System.Drawing.Point(3, 3)
        Me.tblog.Multiline = True
        Me.tblog.Name = "tblog"
        Me.tblog.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.tblog.Size = New System.Drawing.Size(744, 146)
        Me.tblog.TabIndex = 10
        Me.tblog.WordWrap = False
        '
        'Labwarn
        '
        Me.Labwarn.BackColor = System.Drawing.Color.Silver
        Me.Labwarn.Location = New System.Drawing.Point(4, 3)
        Me.Labwarn.Name = "Labwarn"
        Me.Labwarn.Size = New System.Drawing.Size(814, 30)
        Me.Labwarn.TabIndex = 1
        Me.Labwarn.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 388)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(0, 13)
        Me.Label1.TabIndex = 13
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(3, 405)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(739, 23)
        Me.ProgressBar1.TabIndex = 12
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(163, 193)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(137, 22)
        Me.Button8.TabIndex = 11
        Me.Button8.Text = "Show dowloaded hands"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(713, 80)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(97, 37)
        Me.Button7.TabIndex = 9
        Me.Button7.Text = "Download selected"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(713, 37)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(97, 37)
        Me.Button6.TabIndex = 8
        Me.Button6.Text = "Check for new hands"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(717, 123)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(89, 30)
        Me.CheckBox2.TabIndex = 7
        Me.CheckBox2.Text = "Auto check /" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " download"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(84, 193)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(73, 22)
        Me.Button4.TabIndex = 4
        Me.Button4.Text = "Uncheck all"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(8, 193)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(70, 22)
        Me.Button3.TabIndex = 3
        Me.Button3.Text = "Check all"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'DGV
        '
        Me.DGV.AllowUserToAddRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.btn, Me.cdwn, Me.Room, Me.FullRoom, Me.game, Me.tsze, Me.type, Me.stak, Me.dte, Me.amh, Me.flsze, Me.downcnt, Me.drom, Me.link, Me.dldir, Me.dldfle, Me.status, Me.Unzaftr, Me.dlte})
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGV.DefaultCellStyle = DataGridViewCellStyle4
        Me.DGV.Location = New System.Drawing.Point(5, 37)
        Me.DGV.Name = "DGV"
        Me.DGV.RowHeadersVisible = False
        Me.DGV.Size = New System.Drawing.Size(702, 150)
        Me.DGV.TabIndex = 0
        '
        'btn
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.ButtonFace
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.ButtonFace
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
        Me.btn.DefaultCellStyle = DataGridViewCellStyle2
        Me.btn.HeaderText = "Mark as downloaded"
        Me.btn.Name = "btn"
        Me.btn.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.btn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.btn.Text = "Mark"
        Me.btn.Visible = False
        Me.btn.Width = 90
        '
        'cdwn
        '
        Me.cdwn.HeaderText = ""
        Me.cdwn.Name = "cdwn"
        Me.cdwn.Width = 30
        '
        'Room
        '
        Me.Room.HeaderText = "shrtRoom"
        Me.Room.Name = "Room"
        Me.Room.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Room.Visible = False
        '
        'FullRoom
        '
        Me.FullRoom.HeaderText = "Room"
        Me.FullRoom.Name = "FullRoom"
        '
        'game
        '
        Me.game.HeaderText = "Game"
        Me.game.Name = "game"
        Me.game.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.game.Width = 70
        '
        'tsze
        '
        Me.tsze.HeaderText = "Table size"
        Me.tsze.Name = "tsze"
        Me.tsze.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.tsze.Width = 40
        '
        'type
        '
        Me.type.HeaderText = "Type"
        Me.type.Name = "type"
        Me.type.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.type.Visible = False
        Me.type.Width = 60
        '
        'stak
        '
        Me.stak.HeaderText = "Stake"
        Me.stak.Name = "stak"
        Me.stak.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.stak.Width = 77
        '
        'dte
        '
        Me.dte.HeaderText = "Date of hands"
        Me.dte.Name = "dte"
        Me.dte.Width = 80
        '
        'amh
        '
        Me.amh.HeaderText = "Amount of hands (k)"
        Me.amh.Name = "amh"
        '
        'flsze
        '
        Me.flsze.HeaderText = "Size (MB)"
        Me.flsze.Name = "flsze"
        '
        'downcnt
        '
        Me.downcnt.HeaderText = "Downloads count."
        Me.downcnt.Name = "downcnt"
        Me.downcnt.Width = 60
        '
        'drom
        '
        Me.drom.HeaderText = "drom"
        Me.drom.Name = "drom"
        Me.drom.Visible = False
        '
        'link
        '
        Me.link.HeaderText = "link"
        Me.link.Name = "link"
        Me.link.Visible = False
        '
        'dldir
        '
        Me.dldir.HeaderText = "dldir"
        Me.dldir.Name = "dldir"
        Me.dldir.Visible = False
        '
        'dldfle
        '
        Me.dldfle.HeaderText = "dldfle"
        Me.dldfle.Name = "dldfle"
        Me.dldfle.Visible = False
        '
        'status
        '
        Me.status.HeaderText = "status"
        Me.status.Name = "status"
        Me.status.Visible = False
        '
        'Unzaftr
        '
        Me.Unzaftr.HeaderText = "Unzaftr"
        Me.Unzaftr.Name = "Unzaftr"
        Me.Unzaftr.Visible = False
        '
        'dlte
        '
        Me.dlte.HeaderText = "dlte"
        Me.dlte.Name = "dlte"
        Me.dlte.Visible = False
        '
        'Options
        '
        Me.Options.Controls.Add(Me.CheckBox1)
        Me.Options.Controls.Add(Me.DGO)
        Me.Options.Controls.Add(Me.GroupBox9)
        Me.Options.Controls.Add(Me.cunzong)
        Me.Options.Controls.Add(Me.Button9)
        Me.Options.Controls.Add(Me.GroupBox1)
        Me.Options.Location = New System.Drawing.Point(4, 22)
        Me.Options.Name = "Options"
        Me.Options.Padding = New System.Windows.Forms.Padding(3)
        Me.Options.Size = New System.Drawing.Size(821, 434)
        Me.Options.TabIndex = 1
        Me.Options.Text = "Options"
        Me.Options.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(161, 268)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(195, 17)
        Me.CheckBox1.TabIndex = 13
        Me.CheckBox1.Text = "Use different folder for each archive"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'DGO
        '
        Me.DGO.AllowUserToAddRows = False
        Me.DGO.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Raised
        Me.DGO.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGO.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.DGO.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGO.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.tbname, Me.tbpath, Me.btchange, Me.btopen})
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGO.DefaultCellStyle = DataGridViewCellStyle10
        Me.DGO.Location = New System.Drawing.Point(6, 58)
        Me.DGO.Name = "DGO"
        Me.DGO.RowHeadersVisible = False
        Me.DGO.Size = New System.Drawing.Size(564, 197)
        Me.DGO.TabIndex = 12
        '
        'tbname
        '
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.Gainsboro
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.Color.Gainsboro
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.Color.Black
        Me.tbname.DefaultCellStyle = DataGridViewCellStyle8
        Me.tbname.HeaderText = "Room"
        Me.tbname.MaxInputLength = 9
        Me.tbname.Name = "tbname"
        Me.tbname.ReadOnly = True
        Me.tbname.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.tbname.Width = 72
        '
        'tbpath
        '
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.Color.Gainsboro
        Me.tbpath.DefaultCellStyle = DataGridViewCellStyle11
        Me.tbpath.HeaderText = "Folders for unzipped Handhistories  -  Path"
        Me.tbpath.MaxInputLength = 767
        Me.tbpath.Name = "tbpath"
        Me.tbpath.ReadOnly = True
        Me.tbpath.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.tbpath.Width = 380
        '
        'btchange
        '
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle12.BackColor = System.Drawing.Color.Gainsboro
        Me.btchange.DefaultCellStyle = DataGridViewCellStyle12
        Me.btchange.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btchange.HeaderText = "Change"
        Me.btchange.Name = "btchange"
        Me.btchange.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.btchange.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.btchange.Width = 55
        '
        'btopen
        '
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.Gainsboro
        Me.btopen.DefaultCellStyle = DataGridViewCellStyle9
        Me.btopen.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btopen.HeaderText = "Open"
        Me.btopen.Name = "btopen"
        Me.btopen.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.btopen.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.btopen.Width = 55
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.tboldarh)
        Me.GroupBox9.Controls.Add(Me.Button34)
        Me.GroupBox9.Controls.Add(Me.Button35)
        Me.GroupBox9.Controls.Add(Me.delong)
        Me.GroupBox9.Controls.Add(Me.RadioButton2)
        Me.GroupBox9.Location = New System.Drawing.Point(6, 291)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(565, 59)
        Me.GroupBox9.TabIndex = 11
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Archives after unzip"
        '
        'tboldarh
        '
        Me.tboldarh.BackColor = System.Drawing.Color.Silver
        Me.tboldarh.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tboldarh.Enabled = False
        Me.tboldarh.Location = New System.Drawing.Point(70, 18)
        Me.tboldarh.Name = "tboldarh"
        Me.tboldarh.Size = New System.Drawing.Size(380, 20)
        Me.tboldarh.TabIndex = 11
        '
        'Button34
        '
        Me.Button34.BackColor = System.Drawing.Color.Silver
        Me.Button34.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button34.Location = New System.Drawing.Point(504, 18)
        Me.Button34.Name = "Button34"
        Me.Button34.Size = New System.Drawing.Size(52, 20)
        Me.Button34.TabIndex = 10
        Me.Button34.Text = "Open"
        Me.Button34.UseVisualStyleBackColor = False
        '
        'Button35
        '
        Me.Button35.BackColor = System.Drawing.Color.Silver
        Me.Button35.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button35.Location = New System.Drawing.Point(451, 18)
        Me.Button35.Name = "Button35"
        Me.Button35.Size = New System.Drawing.Size(52, 20)
        Me.Button35.TabIndex = 9
        Me.Button35.Text = "Change"
        Me.Button35.UseVisualStyleBackColor = False
        '
        'delong
        '
        Me.delong.AutoSize = True
        Me.delong.Location = New System.Drawing.Point(6, 37)
        Me.delong.Name = "delong"
        Me.delong.Size = New System.Drawing.Size(56, 17)
        Me.delong.TabIndex = 2
        Me.delong.Text = "Delete"
        Me.delong.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.BackColor = System.Drawing.Color.Silver
        Me.RadioButton2.Checked = True
        Me.RadioButton2.Location = New System.Drawing.Point(6, 19)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(64, 17)
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "Move to"
        Me.RadioButton2.UseVisualStyleBackColor = False
        '
        'cunzong
        '
        Me.cunzong.AutoSize = True
        Me.cunzong.Checked = True
        Me.cunzong.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cunzong.Location = New System.Drawing.Point(6, 268)
        Me.cunzong.Name = "cunzong"
        Me.cunzong.Size = New System.Drawing.Size(126, 17)
        Me.cunzong.TabIndex = 3
        Me.cunzong.Text = "Unzip after download"
        Me.cunzong.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.Enabled = False
        Me.Button9.Location = New System.Drawing.Point(458, 6)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(113, 46)
        Me.Button9.TabIndex = 5
        Me.Button9.Text = "Update Loader"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TextBox2)
        Me.GroupBox1.Controls.Add(Me.TextBox1)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(434, 46)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Your Email Adress                                                                                Password"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(287, 20)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBox2.Size = New System.Drawing.Size(143, 20)
        Me.TextBox2.TabIndex = 1
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(7, 20)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(274, 20)
        Me.TextBox1.TabIndex = 0
        '
        'Help
        '
        Me.Help.Controls.Add(Me.WebBrowser1)
        Me.Help.Location = New System.Drawing.Point(4, 22)
        Me.Help.Name = "Help"
        Me.Help.Size = New System.Drawing.Size(821, 434)
        Me.Help.TabIndex = 2
        Me.Help.Text = "Help"
        Me.Help.UseVisualStyleBackColor = True
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Location = New System.Drawing.Point(1, 3)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(820, 425)
        Me.WebBrowser1.TabIndex = 0
        '
        'tmdown
        '
        Me.tmdown.Interval = 1000
        '
        'Lver
        '
        Me.Lver.BackColor = System.Drawing.Color.LightGray
        Me.Lver.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Lver.Location = New System.Drawing.Point(2, 2)
        Me.Lver.Name = "Lver"
        Me.Lver.Size = New System.Drawing.Size(761, 18)
        Me.Lver.TabIndex = 2
        Me.Lver.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(768, 1)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(60, 23)
        Me.Button10.TabIndex = 17
        Me.Button10.Text = "EXIT"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'apl
        '
        Me.apl.Interval = 60000
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.NotifyIcon1.BalloonTipText = "Running"
        Me.NotifyIcon1.ContextMenuStrip = Me.Iconnotifymenu
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "MiteNex"
        '
        'Iconnotifymenu
        '
        Me.Iconnotifymenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Shw, Me.Ext, Me.chcknewh})
        Me.Iconnotifymenu.Name = "Iconnotifymenu"
        Me.Iconnotifymenu.Size = New System.Drawing.Size(170, 70)
        '
        'Shw
        '
        Me.Shw.Name = "Shw"
        Me.Shw.Size = New System.Drawing.Size(169, 22)
        Me.Shw.Text = "Show"
        '
        'Ext
        '
        Me.Ext.Name = "Ext"
        Me.Ext.Size = New System.Drawing.Size(169, 22)
        Me.Ext.Text = "Exit"
        '
        'chcknewh
        '
        Me.chcknewh.Name = "chcknewh"
        Me.chcknewh.Size = New System.Drawing.Size(169, 22)
        Me.chcknewh.Text = "Check new hands"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(828, 483)
        Me.Controls.Add(Me.Lver)
        Me.Controls.Add(Me.Button10)
        Me.Controls.Add(Me.TabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.Text = "MiteNex v1.2"
        Me.TabControl1.ResumeLayout(False)
        Me.Main.ResumeLayout(False)
        Me.Main.PerformLayout()
        Me.TabControl2.ResumeLayout(False)
        Me.mgs.ResumeLayout(False)
        Me.mgs.PerformLayout()
        Me.log.ResumeLayout(False)
        Me.log.PerformLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Options.ResumeLayout(False)
        Me.Options.PerformLayout()
        CType(Me.DGO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Help.ResumeLayout(False)
        Me.Iconnotifymenu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents Main As System.Windows.Forms.TabPage
    Friend WithEvents Options As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cunzong As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Labwarn As System.Windows.Forms.Label
    Friend WithEvents tblog As System.Windows.Forms.TextBox
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tmdown As System.Windows.Forms.Timer
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Lver As System.Windows.Forms.Label
    Friend WithEvents TabControl2 As System.Windows.Forms.TabControl
    Friend WithEvents mgs As System.Windows.Forms.TabPage
    Friend WithEvents log As System.Windows.Forms.TabPage
    Friend WithEvents tbmsg As System.Windows.Forms.TextBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents apl As System.Windows.Forms.Timer
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Help As System.Windows.Forms.TabPage
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents Iconnotifymenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Shw As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Ext As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents delong As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents tboldarh As System.Windows.Forms.TextBox
    Friend WithEvents Button34 As System.Windows.Forms.Button
    Friend WithEvents Button35 As System.Windows.Forms.Button
    Friend WithEvents DGO As System.Windows.Forms.DataGridView
    Friend WithEvents tbname As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tbpath As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btchange As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents btopen As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox

    Friend WithEvents btn As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents cdwn As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Room As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FullRoom As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents game As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tsze As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents type As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents stak As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dte As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents amh As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents flsze As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents downcnt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents drom As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents link As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dldir As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dldfle As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents status As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Unzaftr As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dlte As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents chcknewh As System.Windows.Forms.ToolStripMenuItem

End Class

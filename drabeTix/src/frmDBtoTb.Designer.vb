Partial Class frmDBtoTb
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

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDBtoTb))
        Me.objStatus = New System.Windows.Forms.StatusStrip()
        Me.objProgressBar = New System.Windows.Forms.ToolStripProgressBar()
        Me.lblMessageStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblMessageCount = New System.Windows.Forms.ToolStripStatusLabel()
        Me.objToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdOpenTb = New System.Windows.Forms.Button()
        Me.cmdGetMDBSystemList = New System.Windows.Forms.Button()
        Me.cmdOpenMDBList = New System.Windows.Forms.Button()
        Me.cmdReverse = New System.Windows.Forms.Button()
        Me.cmdDisConnect = New System.Windows.Forms.Button()
        Me.cmdOraClear = New System.Windows.Forms.Button()
        Me.cmdOraOpenDBlist = New System.Windows.Forms.Button()
        Me.txtOraHostName = New System.Windows.Forms.TextBox()
        Me.cmdOraConnect = New System.Windows.Forms.Button()
        Me.lstMDBFile = New System.Windows.Forms.ListBox()
        Me.lstOraDbList = New System.Windows.Forms.ListBox()
        Me.cmdMySQLClear = New System.Windows.Forms.Button()
        Me.cmdMySQLOpenDBlist = New System.Windows.Forms.Button()
        Me.txtMySQLHostName = New System.Windows.Forms.TextBox()
        Me.cmdMySQLConnect = New System.Windows.Forms.Button()
        Me.lstMySQLDbList = New System.Windows.Forms.ListBox()
        Me.cmdSQLServerClear = New System.Windows.Forms.Button()
        Me.cmdSQLServerOpenDBlist = New System.Windows.Forms.Button()
        Me.cmdSQLServerConnect = New System.Windows.Forms.Button()
        Me.txtMDBFile = New System.Windows.Forms.TextBox()
        Me.cmbAddString = New System.Windows.Forms.ComboBox()
        Me.lstSQLServerList = New System.Windows.Forms.ListBox()
        Me.txtSQLServerHostName = New System.Windows.Forms.TextBox()
        Me.cmbAddPos = New System.Windows.Forms.ComboBox()
        Me.cmdAddStringDbName = New System.Windows.Forms.Button()
        Me.chkNameJPN = New System.Windows.Forms.CheckBox()
        Me.chkGetCount = New System.Windows.Forms.CheckBox()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.panRevMDB = New System.Windows.Forms.Panel()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lstSystem = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtMDBFull = New System.Windows.Forms.TextBox()
        Me.panOracle = New System.Windows.Forms.Panel()
        Me.lblOraTitle = New System.Windows.Forms.Label()
        Me.txtOraInstance = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtOraPort = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtOraPassword = New System.Windows.Forms.TextBox()
        Me.txtOraUserName = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.lstLog = New System.Windows.Forms.ListBox()
        Me.rdoOra = New System.Windows.Forms.RadioButton()
        Me.rdoMySQL = New System.Windows.Forms.RadioButton()
        Me.rdoSQLServer = New System.Windows.Forms.RadioButton()
        Me.panMySQL = New System.Windows.Forms.Panel()
        Me.lblMySQLTitle = New System.Windows.Forms.Label()
        Me.txtMySQLPort = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtMySQLSchema = New System.Windows.Forms.TextBox()
        Me.txtMySQLPassword = New System.Windows.Forms.TextBox()
        Me.txtMySQLUserName = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.panSQLServer = New System.Windows.Forms.Panel()
        Me.txtSQLServerPort = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtSQLServerDBname = New System.Windows.Forms.TextBox()
        Me.txtSQLServerPassword = New System.Windows.Forms.TextBox()
        Me.txtSQLServerUserName = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.panSelect = New System.Windows.Forms.Panel()
        Me.chkTypeUpper = New System.Windows.Forms.CheckBox()
        Me.objStatus.SuspendLayout()
        Me.panRevMDB.SuspendLayout()
        Me.panOracle.SuspendLayout()
        Me.panMySQL.SuspendLayout()
        Me.panSQLServer.SuspendLayout()
        Me.panSelect.SuspendLayout()
        Me.SuspendLayout()
        '
        'objStatus
        '
        Me.objStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.objProgressBar, Me.lblMessageStatus, Me.lblMessageCount})
        Me.objStatus.Location = New System.Drawing.Point(0, 659)
        Me.objStatus.Name = "objStatus"
        Me.objStatus.Size = New System.Drawing.Size(1121, 22)
        Me.objStatus.TabIndex = 4
        Me.objStatus.Text = "StatusStrip1"
        '
        'objProgressBar
        '
        Me.objProgressBar.Name = "objProgressBar"
        Me.objProgressBar.Size = New System.Drawing.Size(100, 16)
        '
        'lblMessageStatus
        '
        Me.lblMessageStatus.BackColor = System.Drawing.Color.Green
        Me.lblMessageStatus.ForeColor = System.Drawing.Color.White
        Me.lblMessageStatus.Name = "lblMessageStatus"
        Me.lblMessageStatus.Size = New System.Drawing.Size(12, 17)
        Me.lblMessageStatus.Text = "-"
        '
        'lblMessageCount
        '
        Me.lblMessageCount.BackColor = System.Drawing.Color.Blue
        Me.lblMessageCount.ForeColor = System.Drawing.Color.White
        Me.lblMessageCount.Name = "lblMessageCount"
        Me.lblMessageCount.Size = New System.Drawing.Size(12, 17)
        Me.lblMessageCount.Text = "-"
        '
        'cmdOpenTb
        '
        Me.cmdOpenTb.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOpenTb.Image = My.Resources.Resources.tableEditor
        Me.cmdOpenTb.Location = New System.Drawing.Point(552, 318)
        Me.cmdOpenTb.Name = "cmdOpenTb"
        Me.cmdOpenTb.Size = New System.Drawing.Size(68, 50)
        Me.cmdOpenTb.TabIndex = 19
        Me.cmdOpenTb.TabStop = False
        Me.objToolTip.SetToolTip(Me.cmdOpenTb, "Table Editorの起動")
        Me.cmdOpenTb.UseVisualStyleBackColor = False
        '
        'cmdGetMDBSystemList
        '
        Me.cmdGetMDBSystemList.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdGetMDBSystemList.Location = New System.Drawing.Point(203, 67)
        Me.cmdGetMDBSystemList.Name = "cmdGetMDBSystemList"
        Me.cmdGetMDBSystemList.Size = New System.Drawing.Size(54, 21)
        Me.cmdGetMDBSystemList.TabIndex = 14
        Me.cmdGetMDBSystemList.TabStop = False
        Me.cmdGetMDBSystemList.Text = "取得"
        Me.objToolTip.SetToolTip(Me.cmdGetMDBSystemList, "システム一覧を取得します")
        Me.cmdGetMDBSystemList.UseVisualStyleBackColor = False
        '
        'cmdOpenMDBList
        '
        Me.cmdOpenMDBList.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdOpenMDBList.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdOpenMDBList.Location = New System.Drawing.Point(229, 18)
        Me.cmdOpenMDBList.Name = "cmdOpenMDBList"
        Me.cmdOpenMDBList.Size = New System.Drawing.Size(28, 23)
        Me.cmdOpenMDBList.TabIndex = 13
        Me.cmdOpenMDBList.TabStop = False
        Me.cmdOpenMDBList.Text = "▼"
        Me.objToolTip.SetToolTip(Me.cmdOpenMDBList, "過去にリバースした、MDBファイル")
        Me.cmdOpenMDBList.UseVisualStyleBackColor = False
        '
        'cmdReverse
        '
        Me.cmdReverse.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdReverse.Image = My.Resources.Resources.imageres_228
        Me.cmdReverse.Location = New System.Drawing.Point(287, 0)
        Me.cmdReverse.Name = "cmdReverse"
        Me.cmdReverse.Size = New System.Drawing.Size(49, 40)
        Me.cmdReverse.TabIndex = 5
        Me.cmdReverse.TabStop = False
        Me.objToolTip.SetToolTip(Me.cmdReverse, "選択したシステムにリバースします")
        Me.cmdReverse.UseVisualStyleBackColor = False
        '
        'cmdDisConnect
        '
        Me.cmdDisConnect.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDisConnect.Location = New System.Drawing.Point(339, 1)
        Me.cmdDisConnect.Name = "cmdDisConnect"
        Me.cmdDisConnect.Size = New System.Drawing.Size(49, 37)
        Me.cmdDisConnect.TabIndex = 4
        Me.cmdDisConnect.TabStop = False
        Me.cmdDisConnect.Text = "切断"
        Me.objToolTip.SetToolTip(Me.cmdDisConnect, "MySQLとの接続を解除します")
        Me.cmdDisConnect.UseVisualStyleBackColor = False
        '
        'cmdOraClear
        '
        Me.cmdOraClear.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdOraClear.Location = New System.Drawing.Point(151, 145)
        Me.cmdOraClear.Name = "cmdOraClear"
        Me.cmdOraClear.Size = New System.Drawing.Size(53, 28)
        Me.cmdOraClear.TabIndex = 105
        Me.cmdOraClear.TabStop = False
        Me.cmdOraClear.Text = "クリア"
        Me.objToolTip.SetToolTip(Me.cmdOraClear, "入力値をクリアします")
        Me.cmdOraClear.UseVisualStyleBackColor = False
        '
        'cmdOraOpenDBlist
        '
        Me.cmdOraOpenDBlist.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdOraOpenDBlist.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdOraOpenDBlist.Location = New System.Drawing.Point(7, 147)
        Me.cmdOraOpenDBlist.Name = "cmdOraOpenDBlist"
        Me.cmdOraOpenDBlist.Size = New System.Drawing.Size(29, 23)
        Me.cmdOraOpenDBlist.TabIndex = 12
        Me.cmdOraOpenDBlist.TabStop = False
        Me.cmdOraOpenDBlist.Text = "▼"
        Me.objToolTip.SetToolTip(Me.cmdOraOpenDBlist, "接続先リスト")
        Me.cmdOraOpenDBlist.UseVisualStyleBackColor = False
        '
        'txtOraHostName
        '
        Me.txtOraHostName.Location = New System.Drawing.Point(77, 22)
        Me.txtOraHostName.Name = "txtOraHostName"
        Me.txtOraHostName.Size = New System.Drawing.Size(127, 20)
        Me.txtOraHostName.TabIndex = 100
        Me.objToolTip.SetToolTip(Me.txtOraHostName, "IpAddress (192.168.?.?形式)")
        '
        'cmdOraConnect
        '
        Me.cmdOraConnect.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOraConnect.Location = New System.Drawing.Point(77, 145)
        Me.cmdOraConnect.Name = "cmdOraConnect"
        Me.cmdOraConnect.Size = New System.Drawing.Size(68, 28)
        Me.cmdOraConnect.TabIndex = 3
        Me.cmdOraConnect.TabStop = False
        Me.cmdOraConnect.Text = "接続"
        Me.objToolTip.SetToolTip(Me.cmdOraConnect, "MySQLに接続します")
        Me.cmdOraConnect.UseVisualStyleBackColor = False
        '
        'lstMDBFile
        '
        Me.lstMDBFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lstMDBFile.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lstMDBFile.FormattingEnabled = True
        Me.lstMDBFile.Location = New System.Drawing.Point(224, 223)
        Me.lstMDBFile.Name = "lstMDBFile"
        Me.lstMDBFile.Size = New System.Drawing.Size(322, 95)
        Me.lstMDBFile.TabIndex = 18
        Me.lstMDBFile.TabStop = False
        Me.objToolTip.SetToolTip(Me.lstMDBFile, "ダブルクリックで接続します")
        '
        'lstOraDbList
        '
        Me.lstOraDbList.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lstOraDbList.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lstOraDbList.FormattingEnabled = True
        Me.lstOraDbList.Location = New System.Drawing.Point(27, 223)
        Me.lstOraDbList.Name = "lstOraDbList"
        Me.lstOraDbList.Size = New System.Drawing.Size(277, 160)
        Me.lstOraDbList.TabIndex = 17
        Me.lstOraDbList.TabStop = False
        Me.objToolTip.SetToolTip(Me.lstOraDbList, "ダブルクリックで接続します")
        '
        'cmdMySQLClear
        '
        Me.cmdMySQLClear.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdMySQLClear.Location = New System.Drawing.Point(151, 146)
        Me.cmdMySQLClear.Name = "cmdMySQLClear"
        Me.cmdMySQLClear.Size = New System.Drawing.Size(53, 28)
        Me.cmdMySQLClear.TabIndex = 105
        Me.cmdMySQLClear.TabStop = False
        Me.cmdMySQLClear.Text = "クリア"
        Me.objToolTip.SetToolTip(Me.cmdMySQLClear, "入力値をクリアします")
        Me.cmdMySQLClear.UseVisualStyleBackColor = False
        '
        'cmdMySQLOpenDBlist
        '
        Me.cmdMySQLOpenDBlist.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdMySQLOpenDBlist.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdMySQLOpenDBlist.Location = New System.Drawing.Point(7, 148)
        Me.cmdMySQLOpenDBlist.Name = "cmdMySQLOpenDBlist"
        Me.cmdMySQLOpenDBlist.Size = New System.Drawing.Size(29, 23)
        Me.cmdMySQLOpenDBlist.TabIndex = 12
        Me.cmdMySQLOpenDBlist.TabStop = False
        Me.cmdMySQLOpenDBlist.Text = "▼"
        Me.objToolTip.SetToolTip(Me.cmdMySQLOpenDBlist, "接続先リスト")
        Me.cmdMySQLOpenDBlist.UseVisualStyleBackColor = False
        '
        'txtMySQLHostName
        '
        Me.txtMySQLHostName.Location = New System.Drawing.Point(77, 23)
        Me.txtMySQLHostName.Name = "txtMySQLHostName"
        Me.txtMySQLHostName.Size = New System.Drawing.Size(127, 20)
        Me.txtMySQLHostName.TabIndex = 200
        Me.objToolTip.SetToolTip(Me.txtMySQLHostName, "IpAddress (192.168.?.?形式)")
        '
        'cmdMySQLConnect
        '
        Me.cmdMySQLConnect.BackColor = System.Drawing.SystemColors.Control
        Me.cmdMySQLConnect.Location = New System.Drawing.Point(77, 146)
        Me.cmdMySQLConnect.Name = "cmdMySQLConnect"
        Me.cmdMySQLConnect.Size = New System.Drawing.Size(68, 28)
        Me.cmdMySQLConnect.TabIndex = 3
        Me.cmdMySQLConnect.TabStop = False
        Me.cmdMySQLConnect.Text = "接続"
        Me.objToolTip.SetToolTip(Me.cmdMySQLConnect, "MySQLに接続します")
        Me.cmdMySQLConnect.UseVisualStyleBackColor = False
        '
        'lstMySQLDbList
        '
        Me.lstMySQLDbList.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lstMySQLDbList.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lstMySQLDbList.FormattingEnabled = True
        Me.lstMySQLDbList.Location = New System.Drawing.Point(647, 207)
        Me.lstMySQLDbList.Name = "lstMySQLDbList"
        Me.lstMySQLDbList.Size = New System.Drawing.Size(277, 160)
        Me.lstMySQLDbList.TabIndex = 24
        Me.lstMySQLDbList.TabStop = False
        Me.objToolTip.SetToolTip(Me.lstMySQLDbList, "ダブルクリックで接続します")
        '
        'cmdSQLServerClear
        '
        Me.cmdSQLServerClear.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdSQLServerClear.Location = New System.Drawing.Point(151, 146)
        Me.cmdSQLServerClear.Name = "cmdSQLServerClear"
        Me.cmdSQLServerClear.Size = New System.Drawing.Size(53, 28)
        Me.cmdSQLServerClear.TabIndex = 105
        Me.cmdSQLServerClear.TabStop = False
        Me.cmdSQLServerClear.Text = "クリア"
        Me.objToolTip.SetToolTip(Me.cmdSQLServerClear, "入力値をクリアします")
        Me.cmdSQLServerClear.UseVisualStyleBackColor = False
        '
        'cmdSQLServerOpenDBlist
        '
        Me.cmdSQLServerOpenDBlist.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdSQLServerOpenDBlist.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdSQLServerOpenDBlist.Location = New System.Drawing.Point(7, 148)
        Me.cmdSQLServerOpenDBlist.Name = "cmdSQLServerOpenDBlist"
        Me.cmdSQLServerOpenDBlist.Size = New System.Drawing.Size(29, 23)
        Me.cmdSQLServerOpenDBlist.TabIndex = 12
        Me.cmdSQLServerOpenDBlist.TabStop = False
        Me.cmdSQLServerOpenDBlist.Text = "▼"
        Me.objToolTip.SetToolTip(Me.cmdSQLServerOpenDBlist, "接続先リスト")
        Me.cmdSQLServerOpenDBlist.UseVisualStyleBackColor = False
        '
        'cmdSQLServerConnect
        '
        Me.cmdSQLServerConnect.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSQLServerConnect.Location = New System.Drawing.Point(77, 146)
        Me.cmdSQLServerConnect.Name = "cmdSQLServerConnect"
        Me.cmdSQLServerConnect.Size = New System.Drawing.Size(68, 28)
        Me.cmdSQLServerConnect.TabIndex = 3
        Me.cmdSQLServerConnect.TabStop = False
        Me.cmdSQLServerConnect.Text = "接続"
        Me.objToolTip.SetToolTip(Me.cmdSQLServerConnect, "MySQLに接続します")
        Me.cmdSQLServerConnect.UseVisualStyleBackColor = False
        '
        'txtMDBFile
        '
        Me.txtMDBFile.BackColor = System.Drawing.Color.Navy
        Me.txtMDBFile.ForeColor = System.Drawing.Color.White
        Me.txtMDBFile.Location = New System.Drawing.Point(9, 19)
        Me.txtMDBFile.Name = "txtMDBFile"
        Me.txtMDBFile.ReadOnly = True
        Me.txtMDBFile.Size = New System.Drawing.Size(222, 20)
        Me.txtMDBFile.TabIndex = 6
        Me.txtMDBFile.TabStop = False
        Me.objToolTip.SetToolTip(Me.txtMDBFile, "Table Editor MDBファイルをドラッグ&ドロップ")
        '
        'cmbAddString
        '
        Me.cmbAddString.FormattingEnabled = True
        Me.cmbAddString.Location = New System.Drawing.Point(268, 94)
        Me.cmbAddString.MaxLength = 20
        Me.cmbAddString.Name = "cmbAddString"
        Me.cmbAddString.Size = New System.Drawing.Size(121, 21)
        Me.cmbAddString.TabIndex = 15
        Me.objToolTip.SetToolTip(Me.cmbAddString, "リバース時に、テーブルに文字を追加する")
        '
        'lstSQLServerList
        '
        Me.lstSQLServerList.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lstSQLServerList.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lstSQLServerList.FormattingEnabled = True
        Me.lstSQLServerList.Location = New System.Drawing.Point(865, 207)
        Me.lstSQLServerList.Name = "lstSQLServerList"
        Me.lstSQLServerList.Size = New System.Drawing.Size(277, 160)
        Me.lstSQLServerList.TabIndex = 28
        Me.lstSQLServerList.TabStop = False
        Me.objToolTip.SetToolTip(Me.lstSQLServerList, "ダブルクリックで接続します")
        '
        'txtSQLServerHostName
        '
        Me.txtSQLServerHostName.Location = New System.Drawing.Point(75, 23)
        Me.txtSQLServerHostName.Name = "txtSQLServerHostName"
        Me.txtSQLServerHostName.Size = New System.Drawing.Size(127, 20)
        Me.txtSQLServerHostName.TabIndex = 300
        Me.objToolTip.SetToolTip(Me.txtSQLServerHostName, "IpAddress (192.168.?.?形式)")
        '
        'cmbAddPos
        '
        Me.cmbAddPos.BackColor = System.Drawing.Color.White
        Me.cmbAddPos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAddPos.FormattingEnabled = True
        Me.cmbAddPos.Location = New System.Drawing.Point(328, 68)
        Me.cmbAddPos.MaxLength = 10
        Me.cmbAddPos.Name = "cmbAddPos"
        Me.cmbAddPos.Size = New System.Drawing.Size(61, 21)
        Me.cmbAddPos.TabIndex = 19
        Me.objToolTip.SetToolTip(Me.cmbAddPos, "テーブル名の文字追加位置")
        '
        'cmdAddStringDbName
        '
        Me.cmdAddStringDbName.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAddStringDbName.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdAddStringDbName.Location = New System.Drawing.Point(268, 117)
        Me.cmdAddStringDbName.Name = "cmdAddStringDbName"
        Me.cmdAddStringDbName.Size = New System.Drawing.Size(28, 23)
        Me.cmdAddStringDbName.TabIndex = 20
        Me.cmdAddStringDbName.TabStop = False
        Me.cmdAddStringDbName.Text = "▲"
        Me.objToolTip.SetToolTip(Me.cmdAddStringDbName, "DB Nameを設定する.")
        Me.cmdAddStringDbName.UseVisualStyleBackColor = False
        '
        'chkNameJPN
        '
        Me.chkNameJPN.AutoSize = True
        Me.chkNameJPN.Location = New System.Drawing.Point(303, 120)
        Me.chkNameJPN.Name = "chkNameJPN"
        Me.chkNameJPN.Size = New System.Drawing.Size(78, 17)
        Me.chkNameJPN.TabIndex = 21
        Me.chkNameJPN.TabStop = False
        Me.chkNameJPN.Text = "日本語名"
        Me.objToolTip.SetToolTip(Me.chkNameJPN, "日本語名も同じテーブル名と同じにする")
        Me.chkNameJPN.UseVisualStyleBackColor = True
        '
        'chkGetCount
        '
        Me.chkGetCount.AutoSize = True
        Me.chkGetCount.Location = New System.Drawing.Point(268, 143)
        Me.chkGetCount.Name = "chkGetCount"
        Me.chkGetCount.Size = New System.Drawing.Size(117, 17)
        Me.chkGetCount.TabIndex = 22
        Me.chkGetCount.TabStop = False
        Me.chkGetCount.Text = "レコード件数取得"
        Me.objToolTip.SetToolTip(Me.chkGetCount, "レコード件数を取得します(時間かかるよ)")
        Me.chkGetCount.UseVisualStyleBackColor = True
        '
        'lblMessage
        '
        Me.lblMessage.BackColor = System.Drawing.Color.Yellow
        Me.lblMessage.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMessage.Location = New System.Drawing.Point(138, 282)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(285, 30)
        Me.lblMessage.TabIndex = 16
        Me.lblMessage.Text = "-"
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'panRevMDB
        '
        Me.panRevMDB.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panRevMDB.Controls.Add(Me.chkTypeUpper)
        Me.panRevMDB.Controls.Add(Me.chkGetCount)
        Me.panRevMDB.Controls.Add(Me.cmdAddStringDbName)
        Me.panRevMDB.Controls.Add(Me.cmbAddPos)
        Me.panRevMDB.Controls.Add(Me.Label19)
        Me.panRevMDB.Controls.Add(Me.cmbAddString)
        Me.panRevMDB.Controls.Add(Me.cmdOpenMDBList)
        Me.panRevMDB.Controls.Add(Me.Label6)
        Me.panRevMDB.Controls.Add(Me.lstSystem)
        Me.panRevMDB.Controls.Add(Me.Label1)
        Me.panRevMDB.Controls.Add(Me.txtMDBFull)
        Me.panRevMDB.Controls.Add(Me.txtMDBFile)
        Me.panRevMDB.Controls.Add(Me.cmdReverse)
        Me.panRevMDB.Controls.Add(Me.cmdDisConnect)
        Me.panRevMDB.Controls.Add(Me.cmdGetMDBSystemList)
        Me.panRevMDB.Controls.Add(Me.chkNameJPN)
        Me.panRevMDB.Location = New System.Drawing.Point(224, 26)
        Me.panRevMDB.Name = "panRevMDB"
        Me.panRevMDB.Size = New System.Drawing.Size(396, 191)
        Me.panRevMDB.TabIndex = 14
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(263, 71)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(59, 13)
        Me.Label19.TabIndex = 18
        Me.Label19.Text = "追加文字"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(2, 71)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(126, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "リバース先のシステム名"
        '
        'lstSystem
        '
        Me.lstSystem.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lstSystem.FormattingEnabled = True
        Me.lstSystem.Location = New System.Drawing.Point(9, 88)
        Me.lstSystem.Name = "lstSystem"
        Me.lstSystem.Size = New System.Drawing.Size(248, 95)
        Me.lstSystem.TabIndex = 9
        Me.lstSystem.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(2, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(130, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "リバース先・MDBファイル"
        '
        'txtMDBFull
        '
        Me.txtMDBFull.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtMDBFull.ForeColor = System.Drawing.Color.White
        Me.txtMDBFull.Location = New System.Drawing.Point(9, 40)
        Me.txtMDBFull.Name = "txtMDBFull"
        Me.txtMDBFull.ReadOnly = True
        Me.txtMDBFull.Size = New System.Drawing.Size(380, 20)
        Me.txtMDBFull.TabIndex = 7
        Me.txtMDBFull.TabStop = False
        '
        'panOracle
        '
        Me.panOracle.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panOracle.Controls.Add(Me.lblOraTitle)
        Me.panOracle.Controls.Add(Me.txtOraInstance)
        Me.panOracle.Controls.Add(Me.Label5)
        Me.panOracle.Controls.Add(Me.cmdOraClear)
        Me.panOracle.Controls.Add(Me.txtOraPort)
        Me.panOracle.Controls.Add(Me.Label8)
        Me.panOracle.Controls.Add(Me.cmdOraOpenDBlist)
        Me.panOracle.Controls.Add(Me.txtOraPassword)
        Me.panOracle.Controls.Add(Me.txtOraUserName)
        Me.panOracle.Controls.Add(Me.txtOraHostName)
        Me.panOracle.Controls.Add(Me.Label4)
        Me.panOracle.Controls.Add(Me.Label3)
        Me.panOracle.Controls.Add(Me.Label2)
        Me.panOracle.Controls.Add(Me.cmdOraConnect)
        Me.panOracle.Location = New System.Drawing.Point(6, 26)
        Me.panOracle.Name = "panOracle"
        Me.panOracle.Size = New System.Drawing.Size(212, 191)
        Me.panOracle.TabIndex = 13
        '
        'lblOraTitle
        '
        Me.lblOraTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblOraTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblOraTitle.Location = New System.Drawing.Point(3, 2)
        Me.lblOraTitle.Name = "lblOraTitle"
        Me.lblOraTitle.Size = New System.Drawing.Size(202, 17)
        Me.lblOraTitle.TabIndex = 107
        Me.lblOraTitle.Text = "Oracle"
        Me.lblOraTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtOraInstance
        '
        Me.txtOraInstance.Location = New System.Drawing.Point(77, 70)
        Me.txtOraInstance.Name = "txtOraInstance"
        Me.txtOraInstance.Size = New System.Drawing.Size(127, 20)
        Me.txtOraInstance.TabIndex = 102
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(16, 74)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(55, 13)
        Me.Label5.TabIndex = 106
        Me.Label5.Text = "Instance"
        '
        'txtOraPort
        '
        Me.txtOraPort.Location = New System.Drawing.Point(77, 46)
        Me.txtOraPort.MaxLength = 6
        Me.txtOraPort.Name = "txtOraPort"
        Me.txtOraPort.Size = New System.Drawing.Size(68, 20)
        Me.txtOraPort.TabIndex = 101
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(43, 50)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(32, 13)
        Me.Label8.TabIndex = 104
        Me.Label8.Text = "Port"
        '
        'txtOraPassword
        '
        Me.txtOraPassword.Location = New System.Drawing.Point(77, 117)
        Me.txtOraPassword.Name = "txtOraPassword"
        Me.txtOraPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtOraPassword.Size = New System.Drawing.Size(127, 20)
        Me.txtOraPassword.TabIndex = 104
        '
        'txtOraUserName
        '
        Me.txtOraUserName.Location = New System.Drawing.Point(77, 93)
        Me.txtOraUserName.Name = "txtOraUserName"
        Me.txtOraUserName.Size = New System.Drawing.Size(127, 20)
        Me.txtOraUserName.TabIndex = 103
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(16, 121)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(59, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Password"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 97)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(67, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "User name"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Host name"
        '
        'cmdClose
        '
        Me.cmdClose.BackColor = System.Drawing.Color.Silver
        Me.cmdClose.Location = New System.Drawing.Point(552, 1)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(63, 25)
        Me.cmdClose.TabIndex = 11
        Me.cmdClose.TabStop = False
        Me.cmdClose.Text = "閉じる"
        Me.cmdClose.UseVisualStyleBackColor = False
        '
        'lstLog
        '
        Me.lstLog.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lstLog.FormattingEnabled = True
        Me.lstLog.Location = New System.Drawing.Point(6, 223)
        Me.lstLog.Name = "lstLog"
        Me.lstLog.Size = New System.Drawing.Size(540, 160)
        Me.lstLog.TabIndex = 12
        Me.lstLog.TabStop = False
        '
        'rdoOra
        '
        Me.rdoOra.AutoSize = True
        Me.rdoOra.Checked = True
        Me.rdoOra.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdoOra.Location = New System.Drawing.Point(3, 2)
        Me.rdoOra.Name = "rdoOra"
        Me.rdoOra.Size = New System.Drawing.Size(59, 19)
        Me.rdoOra.TabIndex = 20
        Me.rdoOra.TabStop = True
        Me.rdoOra.Text = "Oracle"
        Me.rdoOra.UseVisualStyleBackColor = True
        '
        'rdoMySQL
        '
        Me.rdoMySQL.AutoSize = True
        Me.rdoMySQL.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdoMySQL.Location = New System.Drawing.Point(156, 2)
        Me.rdoMySQL.Name = "rdoMySQL"
        Me.rdoMySQL.Size = New System.Drawing.Size(67, 19)
        Me.rdoMySQL.TabIndex = 21
        Me.rdoMySQL.Text = "MySQL"
        Me.rdoMySQL.UseVisualStyleBackColor = True
        '
        'rdoSQLServer
        '
        Me.rdoSQLServer.AutoSize = True
        Me.rdoSQLServer.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdoSQLServer.Location = New System.Drawing.Point(68, 2)
        Me.rdoSQLServer.Name = "rdoSQLServer"
        Me.rdoSQLServer.Size = New System.Drawing.Size(82, 19)
        Me.rdoSQLServer.TabIndex = 22
        Me.rdoSQLServer.Text = "SQLServer"
        Me.rdoSQLServer.UseVisualStyleBackColor = True
        '
        'panMySQL
        '
        Me.panMySQL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panMySQL.Controls.Add(Me.lblMySQLTitle)
        Me.panMySQL.Controls.Add(Me.cmdMySQLClear)
        Me.panMySQL.Controls.Add(Me.txtMySQLPort)
        Me.panMySQL.Controls.Add(Me.Label7)
        Me.panMySQL.Controls.Add(Me.cmdMySQLOpenDBlist)
        Me.panMySQL.Controls.Add(Me.txtMySQLSchema)
        Me.panMySQL.Controls.Add(Me.txtMySQLPassword)
        Me.panMySQL.Controls.Add(Me.txtMySQLUserName)
        Me.panMySQL.Controls.Add(Me.txtMySQLHostName)
        Me.panMySQL.Controls.Add(Me.Label9)
        Me.panMySQL.Controls.Add(Me.Label10)
        Me.panMySQL.Controls.Add(Me.Label11)
        Me.panMySQL.Controls.Add(Me.Label12)
        Me.panMySQL.Controls.Add(Me.cmdMySQLConnect)
        Me.panMySQL.Location = New System.Drawing.Point(647, 4)
        Me.panMySQL.Name = "panMySQL"
        Me.panMySQL.Size = New System.Drawing.Size(212, 178)
        Me.panMySQL.TabIndex = 23
        '
        'lblMySQLTitle
        '
        Me.lblMySQLTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblMySQLTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMySQLTitle.Location = New System.Drawing.Point(3, 3)
        Me.lblMySQLTitle.Name = "lblMySQLTitle"
        Me.lblMySQLTitle.Size = New System.Drawing.Size(202, 17)
        Me.lblMySQLTitle.TabIndex = 108
        Me.lblMySQLTitle.Text = "MySQL"
        Me.lblMySQLTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtMySQLPort
        '
        Me.txtMySQLPort.Location = New System.Drawing.Point(77, 47)
        Me.txtMySQLPort.MaxLength = 6
        Me.txtMySQLPort.Name = "txtMySQLPort"
        Me.txtMySQLPort.Size = New System.Drawing.Size(68, 20)
        Me.txtMySQLPort.TabIndex = 201
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(43, 51)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(32, 13)
        Me.Label7.TabIndex = 104
        Me.Label7.Text = "Port"
        '
        'txtMySQLSchema
        '
        Me.txtMySQLSchema.Location = New System.Drawing.Point(77, 119)
        Me.txtMySQLSchema.Name = "txtMySQLSchema"
        Me.txtMySQLSchema.Size = New System.Drawing.Size(127, 20)
        Me.txtMySQLSchema.TabIndex = 204
        '
        'txtMySQLPassword
        '
        Me.txtMySQLPassword.Location = New System.Drawing.Point(77, 95)
        Me.txtMySQLPassword.Name = "txtMySQLPassword"
        Me.txtMySQLPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtMySQLPassword.Size = New System.Drawing.Size(127, 20)
        Me.txtMySQLPassword.TabIndex = 203
        '
        'txtMySQLUserName
        '
        Me.txtMySQLUserName.Location = New System.Drawing.Point(77, 71)
        Me.txtMySQLUserName.Name = "txtMySQLUserName"
        Me.txtMySQLUserName.Size = New System.Drawing.Size(127, 20)
        Me.txtMySQLUserName.TabIndex = 202
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(23, 123)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(52, 13)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "Schema"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(16, 99)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(59, 13)
        Me.Label10.TabIndex = 6
        Me.Label10.Text = "Password"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(8, 75)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(67, 13)
        Me.Label11.TabIndex = 5
        Me.Label11.Text = "User name"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(8, 26)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(67, 13)
        Me.Label12.TabIndex = 4
        Me.Label12.Text = "Host name"
        '
        'panSQLServer
        '
        Me.panSQLServer.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panSQLServer.Controls.Add(Me.txtSQLServerPort)
        Me.panSQLServer.Controls.Add(Me.Label14)
        Me.panSQLServer.Controls.Add(Me.txtSQLServerDBname)
        Me.panSQLServer.Controls.Add(Me.txtSQLServerPassword)
        Me.panSQLServer.Controls.Add(Me.txtSQLServerUserName)
        Me.panSQLServer.Controls.Add(Me.txtSQLServerHostName)
        Me.panSQLServer.Controls.Add(Me.Label15)
        Me.panSQLServer.Controls.Add(Me.Label16)
        Me.panSQLServer.Controls.Add(Me.Label17)
        Me.panSQLServer.Controls.Add(Me.Label18)
        Me.panSQLServer.Controls.Add(Me.Label13)
        Me.panSQLServer.Controls.Add(Me.cmdSQLServerClear)
        Me.panSQLServer.Controls.Add(Me.cmdSQLServerOpenDBlist)
        Me.panSQLServer.Controls.Add(Me.cmdSQLServerConnect)
        Me.panSQLServer.Location = New System.Drawing.Point(865, 4)
        Me.panSQLServer.Name = "panSQLServer"
        Me.panSQLServer.Size = New System.Drawing.Size(212, 178)
        Me.panSQLServer.TabIndex = 25
        '
        'txtSQLServerPort
        '
        Me.txtSQLServerPort.Location = New System.Drawing.Point(75, 47)
        Me.txtSQLServerPort.MaxLength = 6
        Me.txtSQLServerPort.Name = "txtSQLServerPort"
        Me.txtSQLServerPort.Size = New System.Drawing.Size(68, 20)
        Me.txtSQLServerPort.TabIndex = 301
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(41, 51)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(32, 13)
        Me.Label14.TabIndex = 117
        Me.Label14.Text = "Port"
        '
        'txtSQLServerDBname
        '
        Me.txtSQLServerDBname.Location = New System.Drawing.Point(75, 119)
        Me.txtSQLServerDBname.Name = "txtSQLServerDBname"
        Me.txtSQLServerDBname.Size = New System.Drawing.Size(127, 20)
        Me.txtSQLServerDBname.TabIndex = 304
        '
        'txtSQLServerPassword
        '
        Me.txtSQLServerPassword.Location = New System.Drawing.Point(75, 95)
        Me.txtSQLServerPassword.Name = "txtSQLServerPassword"
        Me.txtSQLServerPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtSQLServerPassword.Size = New System.Drawing.Size(127, 20)
        Me.txtSQLServerPassword.TabIndex = 303
        '
        'txtSQLServerUserName
        '
        Me.txtSQLServerUserName.Location = New System.Drawing.Point(75, 71)
        Me.txtSQLServerUserName.Name = "txtSQLServerUserName"
        Me.txtSQLServerUserName.Size = New System.Drawing.Size(127, 20)
        Me.txtSQLServerUserName.TabIndex = 302
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(16, 123)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(58, 13)
        Me.Label15.TabIndex = 112
        Me.Label15.Text = "DB Name"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(14, 99)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(59, 13)
        Me.Label16.TabIndex = 111
        Me.Label16.Text = "Password"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(6, 75)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(67, 13)
        Me.Label17.TabIndex = 110
        Me.Label17.Text = "User name"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(6, 26)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(67, 13)
        Me.Label18.TabIndex = 109
        Me.Label18.Text = "Host name"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label13.Location = New System.Drawing.Point(3, 3)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(202, 17)
        Me.Label13.TabIndex = 108
        Me.Label13.Text = "SQL Server"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'panSelect
        '
        Me.panSelect.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panSelect.Controls.Add(Me.rdoOra)
        Me.panSelect.Controls.Add(Me.rdoMySQL)
        Me.panSelect.Controls.Add(Me.rdoSQLServer)
        Me.panSelect.Location = New System.Drawing.Point(6, 1)
        Me.panSelect.Name = "panSelect"
        Me.panSelect.Size = New System.Drawing.Size(229, 24)
        Me.panSelect.TabIndex = 27
        '
        'chkTypeUpper
        '
        Me.chkTypeUpper.AutoSize = True
        Me.chkTypeUpper.Location = New System.Drawing.Point(268, 166)
        Me.chkTypeUpper.Name = "chkTypeUpper"
        Me.chkTypeUpper.Size = New System.Drawing.Size(132, 17)
        Me.chkTypeUpper.TabIndex = 23
        Me.chkTypeUpper.TabStop = False
        Me.chkTypeUpper.Text = "型名を大文字にする"
        Me.objToolTip.SetToolTip(Me.chkTypeUpper, "型は、大文字")
        Me.chkTypeUpper.UseVisualStyleBackColor = True
        '
        'frmDBtoTb
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1121, 681)
        Me.Controls.Add(Me.lstSQLServerList)
        Me.Controls.Add(Me.panSelect)
        Me.Controls.Add(Me.panSQLServer)
        Me.Controls.Add(Me.lstMySQLDbList)
        Me.Controls.Add(Me.panMySQL)
        Me.Controls.Add(Me.cmdOpenTb)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.panRevMDB)
        Me.Controls.Add(Me.panOracle)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.lstMDBFile)
        Me.Controls.Add(Me.lstOraDbList)
        Me.Controls.Add(Me.lstLog)
        Me.Controls.Add(Me.objStatus)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDBtoTb"
        Me.Text = "Reverse DB to TableEditor"
        Me.objStatus.ResumeLayout(False)
        Me.objStatus.PerformLayout()
        Me.panRevMDB.ResumeLayout(False)
        Me.panRevMDB.PerformLayout()
        Me.panOracle.ResumeLayout(False)
        Me.panOracle.PerformLayout()
        Me.panMySQL.ResumeLayout(False)
        Me.panMySQL.PerformLayout()
        Me.panSQLServer.ResumeLayout(False)
        Me.panSQLServer.PerformLayout()
        Me.panSelect.ResumeLayout(False)
        Me.panSelect.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents objStatus As System.Windows.Forms.StatusStrip
    Friend WithEvents objProgressBar As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents lblMessageStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents objToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents cmdOpenTb As System.Windows.Forms.Button
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents panRevMDB As System.Windows.Forms.Panel
    Friend WithEvents cmdGetMDBSystemList As System.Windows.Forms.Button
    Friend WithEvents cmdOpenMDBList As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lstSystem As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtMDBFull As System.Windows.Forms.TextBox
    Friend WithEvents txtMDBFile As System.Windows.Forms.TextBox
    Friend WithEvents cmdReverse As System.Windows.Forms.Button
    Friend WithEvents cmdDisConnect As System.Windows.Forms.Button
    Friend WithEvents panOracle As System.Windows.Forms.Panel
    Friend WithEvents cmdOraClear As System.Windows.Forms.Button
    Friend WithEvents txtOraPort As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmdOraOpenDBlist As System.Windows.Forms.Button
    Friend WithEvents txtOraPassword As System.Windows.Forms.TextBox
    Friend WithEvents txtOraUserName As System.Windows.Forms.TextBox
    Friend WithEvents txtOraHostName As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdOraConnect As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents lstMDBFile As System.Windows.Forms.ListBox
    Friend WithEvents lstOraDbList As System.Windows.Forms.ListBox
    Friend WithEvents lstLog As System.Windows.Forms.ListBox
    Friend WithEvents txtOraInstance As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblOraTitle As System.Windows.Forms.Label
    Friend WithEvents rdoOra As System.Windows.Forms.RadioButton
    Friend WithEvents rdoMySQL As System.Windows.Forms.RadioButton
    Friend WithEvents rdoSQLServer As System.Windows.Forms.RadioButton
    Friend WithEvents panMySQL As System.Windows.Forms.Panel
    Friend WithEvents lblMySQLTitle As System.Windows.Forms.Label
    Friend WithEvents cmdMySQLClear As System.Windows.Forms.Button
    Friend WithEvents txtMySQLPort As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmdMySQLOpenDBlist As System.Windows.Forms.Button
    Friend WithEvents txtMySQLSchema As System.Windows.Forms.TextBox
    Friend WithEvents txtMySQLPassword As System.Windows.Forms.TextBox
    Friend WithEvents txtMySQLUserName As System.Windows.Forms.TextBox
    Friend WithEvents txtMySQLHostName As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cmdMySQLConnect As System.Windows.Forms.Button
    Friend WithEvents lstMySQLDbList As System.Windows.Forms.ListBox
    Friend WithEvents panSQLServer As System.Windows.Forms.Panel
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cmdSQLServerClear As System.Windows.Forms.Button
    Friend WithEvents cmdSQLServerOpenDBlist As System.Windows.Forms.Button
    Friend WithEvents cmdSQLServerConnect As System.Windows.Forms.Button
    Friend WithEvents panSelect As System.Windows.Forms.Panel
    Friend WithEvents cmbAddString As System.Windows.Forms.ComboBox
    Friend WithEvents lstSQLServerList As System.Windows.Forms.ListBox
    Friend WithEvents txtSQLServerPort As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtSQLServerDBname As System.Windows.Forms.TextBox
    Friend WithEvents txtSQLServerPassword As System.Windows.Forms.TextBox
    Friend WithEvents txtSQLServerUserName As System.Windows.Forms.TextBox
    Friend WithEvents txtSQLServerHostName As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents cmdAddStringDbName As System.Windows.Forms.Button
    Friend WithEvents cmbAddPos As System.Windows.Forms.ComboBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents chkNameJPN As System.Windows.Forms.CheckBox
    Friend WithEvents chkGetCount As System.Windows.Forms.CheckBox
    Friend WithEvents lblMessageCount As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents chkTypeUpper As System.Windows.Forms.CheckBox

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPostgreSQLtoTB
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPostgreSQLtoTB))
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
    Me.lstMDBFile = New System.Windows.Forms.ListBox()
    Me.txtMDBFile = New System.Windows.Forms.TextBox()
    Me.cmbAddString = New System.Windows.Forms.ComboBox()
    Me.cmdPostgreSQLClear = New System.Windows.Forms.Button()
    Me.cmdPostgreSQLOpenDBlist = New System.Windows.Forms.Button()
    Me.cmdPostgreSQLConnect = New System.Windows.Forms.Button()
    Me.lstPostgreSQLList = New System.Windows.Forms.ListBox()
    Me.txtNpgSQLHostName = New System.Windows.Forms.TextBox()
    Me.cmbAddPos = New System.Windows.Forms.ComboBox()
    Me.cmdAddStringDbName = New System.Windows.Forms.Button()
    Me.chkNameJPN = New System.Windows.Forms.CheckBox()
    Me.chkGetCount = New System.Windows.Forms.CheckBox()
    Me.lblMessage = New System.Windows.Forms.Label()
    Me.panRevMDB = New System.Windows.Forms.Panel()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.Label6 = New System.Windows.Forms.Label()
    Me.lstSystem = New System.Windows.Forms.ListBox()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.txtMDBFull = New System.Windows.Forms.TextBox()
    Me.cmdClose = New System.Windows.Forms.Button()
    Me.lstLog = New System.Windows.Forms.ListBox()
    Me.panSelect = New System.Windows.Forms.Panel()
    Me.rdoPostgreSQL = New System.Windows.Forms.RadioButton()
    Me.panPostgreSQL = New System.Windows.Forms.Panel()
    Me.txtNpgSQLPort = New System.Windows.Forms.TextBox()
    Me.Label19 = New System.Windows.Forms.Label()
    Me.txtNpgSQLDbName = New System.Windows.Forms.TextBox()
    Me.txtNpgSQLPassword = New System.Windows.Forms.TextBox()
    Me.txtNpgSQLUserName = New System.Windows.Forms.TextBox()
    Me.Label20 = New System.Windows.Forms.Label()
    Me.Label21 = New System.Windows.Forms.Label()
    Me.Label22 = New System.Windows.Forms.Label()
    Me.Label23 = New System.Windows.Forms.Label()
    Me.Label24 = New System.Windows.Forms.Label()
    Me.objStatus.SuspendLayout()
    Me.panRevMDB.SuspendLayout()
    Me.panSelect.SuspendLayout()
    Me.panPostgreSQL.SuspendLayout()
    Me.SuspendLayout()
    '
    'objStatus
    '
    Me.objStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.objProgressBar, Me.lblMessageStatus, Me.lblMessageCount})
    Me.objStatus.Location = New System.Drawing.Point(0, 374)
    Me.objStatus.Name = "objStatus"
    Me.objStatus.Size = New System.Drawing.Size(628, 22)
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
    Me.cmdGetMDBSystemList.Location = New System.Drawing.Point(203, 66)
    Me.cmdGetMDBSystemList.Name = "cmdGetMDBSystemList"
    Me.cmdGetMDBSystemList.Size = New System.Drawing.Size(54, 23)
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
    Me.cmdReverse.Location = New System.Drawing.Point(293, 3)
    Me.cmdReverse.Name = "cmdReverse"
    Me.cmdReverse.Size = New System.Drawing.Size(50, 38)
    Me.cmdReverse.TabIndex = 5
    Me.cmdReverse.TabStop = False
    Me.objToolTip.SetToolTip(Me.cmdReverse, "選択したシステムにリバースします")
    Me.cmdReverse.UseVisualStyleBackColor = False
    '
    'cmdDisConnect
    '
    Me.cmdDisConnect.BackColor = System.Drawing.SystemColors.Control
    Me.cmdDisConnect.Location = New System.Drawing.Point(346, 3)
    Me.cmdDisConnect.Name = "cmdDisConnect"
    Me.cmdDisConnect.Size = New System.Drawing.Size(41, 38)
    Me.cmdDisConnect.TabIndex = 4
    Me.cmdDisConnect.TabStop = False
    Me.cmdDisConnect.Text = "切断"
    Me.objToolTip.SetToolTip(Me.cmdDisConnect, "MySQLとの接続を解除します")
    Me.cmdDisConnect.UseVisualStyleBackColor = False
    '
    'lstMDBFile
    '
    Me.lstMDBFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
    Me.lstMDBFile.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.lstMDBFile.FormattingEnabled = True
    Me.lstMDBFile.Location = New System.Drawing.Point(224, 207)
    Me.lstMDBFile.Name = "lstMDBFile"
    Me.lstMDBFile.Size = New System.Drawing.Size(322, 95)
    Me.lstMDBFile.TabIndex = 18
    Me.lstMDBFile.TabStop = False
    Me.objToolTip.SetToolTip(Me.lstMDBFile, "ダブルクリックで接続します")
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
    Me.cmbAddString.Location = New System.Drawing.Point(278, 95)
    Me.cmbAddString.MaxLength = 20
    Me.cmbAddString.Name = "cmbAddString"
    Me.cmbAddString.Size = New System.Drawing.Size(110, 21)
    Me.cmbAddString.TabIndex = 15
    Me.objToolTip.SetToolTip(Me.cmbAddString, "リバース時に、テーブル名に文字を追加する")
    '
    'cmdPostgreSQLClear
    '
    Me.cmdPostgreSQLClear.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
    Me.cmdPostgreSQLClear.Location = New System.Drawing.Point(151, 146)
    Me.cmdPostgreSQLClear.Name = "cmdPostgreSQLClear"
    Me.cmdPostgreSQLClear.Size = New System.Drawing.Size(53, 28)
    Me.cmdPostgreSQLClear.TabIndex = 105
    Me.cmdPostgreSQLClear.TabStop = False
    Me.cmdPostgreSQLClear.Text = "クリア"
    Me.objToolTip.SetToolTip(Me.cmdPostgreSQLClear, "入力値をクリアします")
    Me.cmdPostgreSQLClear.UseVisualStyleBackColor = False
    '
    'cmdPostgreSQLOpenDBlist
    '
    Me.cmdPostgreSQLOpenDBlist.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.cmdPostgreSQLOpenDBlist.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.cmdPostgreSQLOpenDBlist.Location = New System.Drawing.Point(7, 148)
    Me.cmdPostgreSQLOpenDBlist.Name = "cmdPostgreSQLOpenDBlist"
    Me.cmdPostgreSQLOpenDBlist.Size = New System.Drawing.Size(29, 23)
    Me.cmdPostgreSQLOpenDBlist.TabIndex = 12
    Me.cmdPostgreSQLOpenDBlist.TabStop = False
    Me.cmdPostgreSQLOpenDBlist.Text = "▼"
    Me.objToolTip.SetToolTip(Me.cmdPostgreSQLOpenDBlist, "接続先リスト")
    Me.cmdPostgreSQLOpenDBlist.UseVisualStyleBackColor = False
    '
    'cmdPostgreSQLConnect
    '
    Me.cmdPostgreSQLConnect.BackColor = System.Drawing.SystemColors.Control
    Me.cmdPostgreSQLConnect.Location = New System.Drawing.Point(77, 146)
    Me.cmdPostgreSQLConnect.Name = "cmdPostgreSQLConnect"
    Me.cmdPostgreSQLConnect.Size = New System.Drawing.Size(68, 28)
    Me.cmdPostgreSQLConnect.TabIndex = 3
    Me.cmdPostgreSQLConnect.TabStop = False
    Me.cmdPostgreSQLConnect.Text = "接続"
    Me.objToolTip.SetToolTip(Me.cmdPostgreSQLConnect, "MySQLに接続します")
    Me.cmdPostgreSQLConnect.UseVisualStyleBackColor = False
    '
    'lstPostgreSQLList
    '
    Me.lstPostgreSQLList.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.lstPostgreSQLList.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.lstPostgreSQLList.FormattingEnabled = True
    Me.lstPostgreSQLList.Location = New System.Drawing.Point(16, 207)
    Me.lstPostgreSQLList.Name = "lstPostgreSQLList"
    Me.lstPostgreSQLList.Size = New System.Drawing.Size(277, 160)
    Me.lstPostgreSQLList.TabIndex = 30
    Me.lstPostgreSQLList.TabStop = False
    Me.objToolTip.SetToolTip(Me.lstPostgreSQLList, "ダブルクリックで接続します")
    '
    'txtNpgSQLHostName
    '
    Me.txtNpgSQLHostName.Location = New System.Drawing.Point(75, 29)
    Me.txtNpgSQLHostName.Name = "txtNpgSQLHostName"
    Me.txtNpgSQLHostName.Size = New System.Drawing.Size(127, 20)
    Me.txtNpgSQLHostName.TabIndex = 400
    Me.objToolTip.SetToolTip(Me.txtNpgSQLHostName, "IpAddress (192.168.?.?形式)")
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
    Me.cmbAddPos.TabIndex = 17
    Me.objToolTip.SetToolTip(Me.cmbAddPos, "テーブル名に文字を追加する場所を指定する")
    '
    'cmdAddStringDbName
    '
    Me.cmdAddStringDbName.BackColor = System.Drawing.SystemColors.Control
    Me.cmdAddStringDbName.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.cmdAddStringDbName.Location = New System.Drawing.Point(275, 117)
    Me.cmdAddStringDbName.Name = "cmdAddStringDbName"
    Me.cmdAddStringDbName.Size = New System.Drawing.Size(28, 23)
    Me.cmdAddStringDbName.TabIndex = 18
    Me.cmdAddStringDbName.TabStop = False
    Me.cmdAddStringDbName.Text = "▲"
    Me.objToolTip.SetToolTip(Me.cmdAddStringDbName, "DB Nameを設定する.")
    Me.cmdAddStringDbName.UseVisualStyleBackColor = False
    '
    'chkNameJPN
    '
    Me.chkNameJPN.AutoSize = True
    Me.chkNameJPN.BackColor = System.Drawing.SystemColors.Control
    Me.chkNameJPN.Location = New System.Drawing.Point(307, 121)
    Me.chkNameJPN.Name = "chkNameJPN"
    Me.chkNameJPN.Size = New System.Drawing.Size(78, 17)
    Me.chkNameJPN.TabIndex = 19
    Me.chkNameJPN.TabStop = False
    Me.chkNameJPN.Text = "日本語名"
    Me.objToolTip.SetToolTip(Me.chkNameJPN, "日本語名をテーブル名と同じにする")
    Me.chkNameJPN.UseVisualStyleBackColor = False
    '
    'chkGetCount
    '
    Me.chkGetCount.AutoSize = True
    Me.chkGetCount.BackColor = System.Drawing.SystemColors.Control
    Me.chkGetCount.Location = New System.Drawing.Point(278, 144)
    Me.chkGetCount.Name = "chkGetCount"
    Me.chkGetCount.Size = New System.Drawing.Size(117, 17)
    Me.chkGetCount.TabIndex = 20
    Me.chkGetCount.TabStop = False
    Me.chkGetCount.Text = "レコード件数取得"
    Me.objToolTip.SetToolTip(Me.chkGetCount, "レコード件数取得(時間がかかります).既にあるときは、件数のみ更新します")
    Me.chkGetCount.UseVisualStyleBackColor = False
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
    Me.panRevMDB.Controls.Add(Me.chkGetCount)
    Me.panRevMDB.Controls.Add(Me.cmdAddStringDbName)
    Me.panRevMDB.Controls.Add(Me.cmbAddPos)
    Me.panRevMDB.Controls.Add(Me.Label2)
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
    Me.panRevMDB.Size = New System.Drawing.Size(396, 178)
    Me.panRevMDB.TabIndex = 14
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Location = New System.Drawing.Point(263, 71)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(59, 13)
    Me.Label2.TabIndex = 16
    Me.Label2.Text = "追加文字"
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
    Me.lstSystem.Size = New System.Drawing.Size(248, 82)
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
    'cmdClose
    '
    Me.cmdClose.BackColor = System.Drawing.Color.Silver
    Me.cmdClose.Location = New System.Drawing.Point(552, 0)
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
    Me.lstLog.Location = New System.Drawing.Point(6, 207)
    Me.lstLog.Name = "lstLog"
    Me.lstLog.Size = New System.Drawing.Size(540, 160)
    Me.lstLog.TabIndex = 12
    Me.lstLog.TabStop = False
    '
    'panSelect
    '
    Me.panSelect.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.panSelect.Controls.Add(Me.rdoPostgreSQL)
    Me.panSelect.Enabled = False
    Me.panSelect.Location = New System.Drawing.Point(6, 1)
    Me.panSelect.Name = "panSelect"
    Me.panSelect.Size = New System.Drawing.Size(212, 24)
    Me.panSelect.TabIndex = 27
    '
    'rdoPostgreSQL
    '
    Me.rdoPostgreSQL.AutoSize = True
    Me.rdoPostgreSQL.Checked = True
    Me.rdoPostgreSQL.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.rdoPostgreSQL.Location = New System.Drawing.Point(3, 2)
    Me.rdoPostgreSQL.Name = "rdoPostgreSQL"
    Me.rdoPostgreSQL.Size = New System.Drawing.Size(89, 19)
    Me.rdoPostgreSQL.TabIndex = 23
    Me.rdoPostgreSQL.TabStop = True
    Me.rdoPostgreSQL.Text = "PostgreSQL"
    Me.rdoPostgreSQL.UseVisualStyleBackColor = True
    '
    'panPostgreSQL
    '
    Me.panPostgreSQL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.panPostgreSQL.Controls.Add(Me.txtNpgSQLPort)
    Me.panPostgreSQL.Controls.Add(Me.Label19)
    Me.panPostgreSQL.Controls.Add(Me.txtNpgSQLDbName)
    Me.panPostgreSQL.Controls.Add(Me.txtNpgSQLPassword)
    Me.panPostgreSQL.Controls.Add(Me.txtNpgSQLUserName)
    Me.panPostgreSQL.Controls.Add(Me.txtNpgSQLHostName)
    Me.panPostgreSQL.Controls.Add(Me.Label20)
    Me.panPostgreSQL.Controls.Add(Me.Label21)
    Me.panPostgreSQL.Controls.Add(Me.Label22)
    Me.panPostgreSQL.Controls.Add(Me.Label23)
    Me.panPostgreSQL.Controls.Add(Me.Label24)
    Me.panPostgreSQL.Controls.Add(Me.cmdPostgreSQLClear)
    Me.panPostgreSQL.Controls.Add(Me.cmdPostgreSQLOpenDBlist)
    Me.panPostgreSQL.Controls.Add(Me.cmdPostgreSQLConnect)
    Me.panPostgreSQL.Location = New System.Drawing.Point(6, 26)
    Me.panPostgreSQL.Name = "panPostgreSQL"
    Me.panPostgreSQL.Size = New System.Drawing.Size(212, 178)
    Me.panPostgreSQL.TabIndex = 29
    '
    'txtNpgSQLPort
    '
    Me.txtNpgSQLPort.Location = New System.Drawing.Point(75, 53)
    Me.txtNpgSQLPort.MaxLength = 6
    Me.txtNpgSQLPort.Name = "txtNpgSQLPort"
    Me.txtNpgSQLPort.Size = New System.Drawing.Size(68, 20)
    Me.txtNpgSQLPort.TabIndex = 401
    '
    'Label19
    '
    Me.Label19.AutoSize = True
    Me.Label19.Location = New System.Drawing.Point(41, 57)
    Me.Label19.Name = "Label19"
    Me.Label19.Size = New System.Drawing.Size(32, 13)
    Me.Label19.TabIndex = 309
    Me.Label19.Text = "Port"
    '
    'txtNpgSQLDbName
    '
    Me.txtNpgSQLDbName.Location = New System.Drawing.Point(75, 125)
    Me.txtNpgSQLDbName.Name = "txtNpgSQLDbName"
    Me.txtNpgSQLDbName.Size = New System.Drawing.Size(127, 20)
    Me.txtNpgSQLDbName.TabIndex = 404
    '
    'txtNpgSQLPassword
    '
    Me.txtNpgSQLPassword.Location = New System.Drawing.Point(75, 101)
    Me.txtNpgSQLPassword.Name = "txtNpgSQLPassword"
    Me.txtNpgSQLPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
    Me.txtNpgSQLPassword.Size = New System.Drawing.Size(127, 20)
    Me.txtNpgSQLPassword.TabIndex = 403
    '
    'txtNpgSQLUserName
    '
    Me.txtNpgSQLUserName.Location = New System.Drawing.Point(75, 77)
    Me.txtNpgSQLUserName.Name = "txtNpgSQLUserName"
    Me.txtNpgSQLUserName.Size = New System.Drawing.Size(127, 20)
    Me.txtNpgSQLUserName.TabIndex = 402
    '
    'Label20
    '
    Me.Label20.AutoSize = True
    Me.Label20.Location = New System.Drawing.Point(16, 129)
    Me.Label20.Name = "Label20"
    Me.Label20.Size = New System.Drawing.Size(58, 13)
    Me.Label20.TabIndex = 308
    Me.Label20.Text = "DB Name"
    '
    'Label21
    '
    Me.Label21.AutoSize = True
    Me.Label21.Location = New System.Drawing.Point(14, 105)
    Me.Label21.Name = "Label21"
    Me.Label21.Size = New System.Drawing.Size(59, 13)
    Me.Label21.TabIndex = 307
    Me.Label21.Text = "Password"
    '
    'Label22
    '
    Me.Label22.AutoSize = True
    Me.Label22.Location = New System.Drawing.Point(6, 81)
    Me.Label22.Name = "Label22"
    Me.Label22.Size = New System.Drawing.Size(67, 13)
    Me.Label22.TabIndex = 306
    Me.Label22.Text = "User name"
    '
    'Label23
    '
    Me.Label23.AutoSize = True
    Me.Label23.Location = New System.Drawing.Point(6, 32)
    Me.Label23.Name = "Label23"
    Me.Label23.Size = New System.Drawing.Size(67, 13)
    Me.Label23.TabIndex = 305
    Me.Label23.Text = "Host name"
    '
    'Label24
    '
    Me.Label24.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.Label24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.Label24.Location = New System.Drawing.Point(3, 3)
    Me.Label24.Name = "Label24"
    Me.Label24.Size = New System.Drawing.Size(202, 17)
    Me.Label24.TabIndex = 108
    Me.Label24.Text = "PostgreSQL"
    Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'frmPostgreSQLtoTB
    '
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
    Me.ClientSize = New System.Drawing.Size(628, 396)
    Me.Controls.Add(Me.lstPostgreSQLList)
    Me.Controls.Add(Me.panPostgreSQL)
    Me.Controls.Add(Me.panSelect)
    Me.Controls.Add(Me.cmdOpenTb)
    Me.Controls.Add(Me.lblMessage)
    Me.Controls.Add(Me.panRevMDB)
    Me.Controls.Add(Me.cmdClose)
    Me.Controls.Add(Me.lstMDBFile)
    Me.Controls.Add(Me.lstLog)
    Me.Controls.Add(Me.objStatus)
    Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmPostgreSQLtoTB"
    Me.Text = "Reverse PostgreSQL to TableEditor"
    Me.objStatus.ResumeLayout(False)
    Me.objStatus.PerformLayout()
    Me.panRevMDB.ResumeLayout(False)
    Me.panRevMDB.PerformLayout()
    Me.panSelect.ResumeLayout(False)
    Me.panSelect.PerformLayout()
    Me.panPostgreSQL.ResumeLayout(False)
    Me.panPostgreSQL.PerformLayout()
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
  Friend WithEvents cmdClose As System.Windows.Forms.Button
  Friend WithEvents lstMDBFile As System.Windows.Forms.ListBox
  Friend WithEvents lstLog As System.Windows.Forms.ListBox
  Friend WithEvents panSelect As System.Windows.Forms.Panel
  Friend WithEvents cmbAddString As System.Windows.Forms.ComboBox
  Friend WithEvents panPostgreSQL As System.Windows.Forms.Panel
  Friend WithEvents Label24 As System.Windows.Forms.Label
  Friend WithEvents cmdPostgreSQLClear As System.Windows.Forms.Button
  Friend WithEvents cmdPostgreSQLOpenDBlist As System.Windows.Forms.Button
  Friend WithEvents cmdPostgreSQLConnect As System.Windows.Forms.Button
  Friend WithEvents lstPostgreSQLList As System.Windows.Forms.ListBox
  Friend WithEvents rdoPostgreSQL As System.Windows.Forms.RadioButton
  Friend WithEvents txtNpgSQLPort As System.Windows.Forms.TextBox
  Friend WithEvents Label19 As System.Windows.Forms.Label
  Friend WithEvents txtNpgSQLDbName As System.Windows.Forms.TextBox
  Friend WithEvents txtNpgSQLPassword As System.Windows.Forms.TextBox
  Friend WithEvents txtNpgSQLUserName As System.Windows.Forms.TextBox
  Friend WithEvents txtNpgSQLHostName As System.Windows.Forms.TextBox
  Friend WithEvents Label20 As System.Windows.Forms.Label
  Friend WithEvents Label21 As System.Windows.Forms.Label
  Friend WithEvents Label22 As System.Windows.Forms.Label
  Friend WithEvents Label23 As System.Windows.Forms.Label
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents cmbAddPos As System.Windows.Forms.ComboBox
  Friend WithEvents cmdAddStringDbName As System.Windows.Forms.Button
  Friend WithEvents chkNameJPN As System.Windows.Forms.CheckBox
  Friend WithEvents chkGetCount As System.Windows.Forms.CheckBox
  Friend WithEvents lblMessageCount As System.Windows.Forms.ToolStripStatusLabel
End Class

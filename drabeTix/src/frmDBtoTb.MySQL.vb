' Connects to a MySQL server using the form's host, port, user, password and schema fields. It
' then copies that schema's table and column definitions into the MAS_TABLEINFO and
' MAS_TABLEDETAILES tables of an Access MDB file through OleDb. MySQLDbConnection must succeed
' first: it opens the shared mMySQLConn and sets mbolConnectDB, and MySQLDBtoMDBReverse runs all
' its INFORMATION_SCHEMA queries on that same connection. For each MySQL table, the reverse step
' finds or creates one MAS_TABLEINFO row and rewrites that table's column rows only when the row
' is marked as reversed. Both methods report through AddLog and a message box, and return
' eRetCode.failed unless they reach the end of their work.
Imports MySql.Data.MySqlClient


Partial Public Class frmDBtoTb
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens mMySQLConn from the five connection fields and, on success, adds an entry for the
    ''' server to lstMySQLDbList. Returns eRetCode.ok only when Open succeeds; any exception is
    ''' shown in a message box, logged, and turned into eRetCode.failed.
    ''' </summary>
    Private Function MySQLDbConnection() As eRetCode
        Dim rRetCode As eRetCode
        rRetCode = eRetCode.failed

        Dim strMessage As String = ""

        Dim HostName As String = pIn2String(txtMySQLHostName.Text.Trim, False, "", False)
        Dim Port As String = pIn2Number(txtMySQLPort.Text.Trim)
        Dim UserNm As String = pIn2String(txtMySQLUserName.Text.Trim, False, "", False)
        Dim Passwd As String = pIn2String(txtMySQLPassword.Text.Trim, False, "", False)
        Dim Database As String = pIn2String(txtMySQLSchema.Text.Trim, False, "", False)

        Dim mysqlConn_str As String = ""

        Dim strDispDBName As String = ""

        lstMySQLDbList.Visible = False

        ' Cleared before the attempt so that a failed connection leaves mbolConnectDB False, even
        ' if an earlier connection had set it.
        mbolConnectDB = False

        ' Pairs are joined as Key=value;. Example: host db1, port 3306, schema sales and user app
        ' give Server=db1;Port=3306;Database=sales;User ID=app; followed by the Password pair.
        mysqlConn_str = "Server=" & HostName & ";"
        mysqlConn_str = mysqlConn_str & "Port=" & Port & ";"
        mysqlConn_str = mysqlConn_str & "Database=" & Database & ";"
        mysqlConn_str = mysqlConn_str & "User ID=" & UserNm & ";"
        mysqlConn_str = mysqlConn_str & "Password=" & Passwd & ";"

        ' 20文字
        strDispDBName = pAddRightSpace(HostName, 20)
        ' Tabs separate host, database, user, password and port in one list entry. Each of the
        ' last three follows the mSPACE100 run. The password field stays empty: the list is saved
        ' as plain text.
        strDispDBName = strDispDBName & vbTab & Database
        ' 右に100文字スペース
        strDispDBName = strDispDBName & vbTab & mSPACE100 & UserNm
        strDispDBName = strDispDBName & vbTab & mSPACE100
        ' 右に100文字スペース
        strDispDBName = strDispDBName & vbTab & mSPACE100 & Port

        Try

            ' A new MySqlConnection replaces the shared mMySQLConn, so MySQLDBtoMDBReverse works
            ' against whichever connection was opened last.
            mMySQLConn = New MySqlConnection(mysqlConn_str)
            mMySQLConn.Open()

            ' Set only after Open returns without an exception, so True means the connection did
            ' open.
            mbolConnectDB = True

            rRetCode = eRetCode.ok
            ' The list entry is added only on success, so each entry added here is a server that
            ' accepted the connection.
            pAddListBoxItem(strDispDBName, lstMySQLDbList, True, False, True, False, False, False, True)
            AddLog("MySQL.に接続しました.", True, False, "")
            AddLog(HostName & " : " & Database, False, False, "")

        Catch ex As Exception
            strMessage = "MySQLDbConnection.でエラーがありました."
            strMessage = strMessage & vbCrLf & " " & ex.Message
            MessageBox.Show(Me, strMessage, "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)

            ' The log copy drops the line break so the entry stays on one line.
            AddLog(strMessage.Replace(vbCrLf, ""), True, True, "")

            ' Host and user identify the failed target in the log; the password is never written
            ' there.
            AddLog(HostName & " : " & UserNm, False, False, "")
        End Try

        Return rRetCode

    End Function

    ''' <summary>
    ''' Copies the structure of the MySQL schema named in txtMySQLSchema into the MDB file
    ''' strFileFull, under the system name strSystemNm. It needs mMySQLConn already opened by
    ''' MySQLDbConnection. Returns eRetCode.ok only if the table loop finishes; a failed MDB
    ''' connect, an empty schema or any exception leaves eRetCode.failed.
    ''' </summary>
    Private Function MySQLDBtoMDBReverse(ByVal strFileFull As String, ByVal strSystemNm As String) As eRetCode
        MySQLDBtoMDBReverse = eRetCode.failed
        Dim strMsg As String = ""
        Dim intI As Integer = 0
        Dim strTABLE_NAME As String = ""
        Dim strReverseTABLE_NAME As String = ""
        Dim intDBNAME_LEN As Integer = 0
        Dim strShortName As String = ""
        Dim CommandM As New MySqlCommand()
        Dim readerM As MySqlDataReader = Nothing
        Dim strSchema As String = txtMySQLSchema.Text.Trim
        Dim lisTable As New List(Of minfTable)
        Dim infTable As minfTable

        Dim strCOLUMN_NAME As String = ""
        Dim intORDINAL_POSITION As Integer = 0
        Dim strCOLUMN_KEY As String = ""
        Dim strDATA_TYPE As String = ""
        Dim strDATA_LEN As String = ""
        Dim intLEN1 As Integer = 0
        Dim intLEN2 As Integer = 0
        Dim strDATETIME_PRECISION As String = ""
        Dim strCOLUMN_DEFAULT As String = ""
        Dim strIS_NULLABLE As String = ""
        Dim strCOLUMN_COMMENT As String = ""
        Dim strArrData() As String = Nothing

        ' Row count written to 現在数; it stays 0 for every table when chkGetCount is unchecked.
        Dim dblGetCNT As Double = 0
        Dim mdbConnection As OleDb.OleDbConnection = Nothing
        Dim mdbCommand As New OleDb.OleDbCommand()
        Dim mdbReader As OleDb.OleDbDataReader = Nothing
        Dim strSQL_Select As String = ""
        Dim lngTableID As Long = 0
        Dim strAddStringBefore As String = ""
        Dim strAddStringAfter As String = ""

        ' Both flags are set again for each table before they are read, either from the
        ' MAS_TABLEINFO lookup or in the insert branch.
        Dim bolTableMasterExist As Boolean = False
        Dim intREVERSE_DB As Integer = 0
        Dim bolReverseDB As Boolean = False

        lblMessageStatus.Visible = True
        lblMessageCount.Text = "レコード件数を取得中です..."
        objProgressBar.Visible = True
        ' DoEvents lets the labels and progress bar repaint before the blocking work starts; the
        ' table loop does the same for each table.
        Application.DoEvents()

        ' The text in cmbAddString becomes a prefix or suffix on every MySQL table name to form
        ' the MDB-side name. Example: with suffix _R, the table orders becomes orders_R. mMSG_NON
        ' adds nothing, and any position other than mMSG_BEFORE puts the text after the name.
        Select Case cmbAddString.Text
            Case mMSG_NON
                strAddStringBefore = ""
                strAddStringAfter = ""
            Case Else
                If cmbAddPos.Text = mMSG_BEFORE Then
                    strAddStringBefore = cmbAddString.Text.Trim
                    strAddStringAfter = ""
                Else
                    strAddStringBefore = ""
                    strAddStringAfter = cmbAddString.Text.Trim
                End If
        End Select

        Try
            ' When the connect fails, the GoTo leaves the Try block, so Finally still runs before
            ' EXIT_PROC hides the status controls.
            pRetVal = MDBConnect(strFileFull, mdbConnection)
            If pRetVal = eRetCode.failed Then
                '接続エラーの場合
                strMsg = "MDBファイルに接続できませんでした."
                AddLog(strMsg.Replace(vbNewLine, "."), True, True, "")
                strMsg = txtMDBFile.Text
                AddLog(strMsg.Replace(vbNewLine, "."), False, True, "")
                GoTo EXIT_PROC
            End If

            strMsg = strSchema & " から " & txtMDBFile.Text & "." & strSystemNm & " へ"
            AddLog(strMsg, False, False, "")
            ' SQL
            '   Create MAS_TABLEINFO ( 
            '   ID                   Number         NOT NULL primary key,
            '   システム名          VarChar2(10)       NOT NULL,
            '   画面名等             VarChar2(30)       NOT NULL,
            '   テーブル名           VarChar2(30)       NOT NULL,
            '   日本語名             VarChar2(30)       NOT NULL,
            '   分類                 VarChar2(15)       NOT NULL,
            '   概要                 VarChar2(120)      NOT NULL,
            '   格納先               VarChar2(10)       NOT NULL,
            '   ファイル種別         VarChar2(10)       NOT NULL,
            '   作成年月日           Date               NOT NULL,
            '   更新年月日           Date               NOT NULL,
            '   作成者               VarChar2(10)       NOT NULL,
            '   修正許可             number             NOT NULL,
            '   削除フラグ           Number             NOT NULL,
            '   REVERSE_DB           VarChar2(30),
            '   略名                 VarChar2(30),
            '   作成間隔             VarChar2(10)       NOT NULL,
            '   現在数               Number             NOT NULL,
            '   現在保持             Number             NOT NULL
            ' );
            CommandM.Connection = mMySQLConn
            ' Two connections are in use: CommandM reads MySQL metadata and mdbCommand writes the
            ' MDB. A MySQL reader may therefore stay open while mdbCommand runs, but not while
            ' another CommandM query runs.
            mdbCommand.Connection = mdbConnection

            ' Lists the schema's tables with their comments in TABLE_NAME order, which is the
            ' order they are processed and logged in.
            strSQL_Select = "SELECT "
            strSQL_Select &= " TABLE_NAME,TABLE_COMMENT "
            strSQL_Select &= " FROM INFORMATION_SCHEMA.TABLES"
            strSQL_Select &= " WHERE TABLE_SCHEMA = @TABLE_SCHEMA"
            strSQL_Select &= " ORDER BY TABLE_NAME"
            CommandM.CommandText = strSQL_Select
            CommandM.Parameters.Clear()
            ' The schema is passed as a parameter here, while the table name in the COUNT query
            ' below has to be spliced into the SQL text.
            CommandM.Parameters.AddWithValue("@TABLE_SCHEMA", strSchema)
            readerM = CommandM.ExecuteReader()
            If readerM.HasRows = False Then
                strMsg = strSchema & ".にテーブルはありませんでした."
                AddLog(strMsg, False, True, "")
                readerM.Close()
                GoTo EXIT_PROC
            End If
            ' Only the name and comment of each table are kept in lisTable.
            Do While readerM.Read = True
                infTable.strTableName = pIn2String(readerM("TABLE_NAME"), False, "", False)
                infTable.strComment = pIn2String(readerM("TABLE_COMMENT"), False, "", False)
                lisTable.Add(infTable)
            Loop
            ' The table list reader is closed before the loop because each table issues more
            ' CommandM queries, and a MySqlConnection allows only one open reader at a time.
            readerM.Close()
            If lisTable.Count = 0 Then
                strMsg = strSchema & ".にテーブルはありませんでした."
                AddLog(strMsg, False, True, "")
                GoTo EXIT_PROC
            End If
            strMsg = strSchema & ".に " & lisTable.Count.ToString("#,0") & " のテーブルがありました."
            AddLog(strMsg, False, False, "")
            ' Maximum is the count plus 1, and Value is set to the loop index before each table is
            ' processed. With 10 tables, the bar therefore moves from 0 to 9 out of 11.
            Me.objProgressBar.Maximum = lisTable.Count + 1
            Me.objProgressBar.Minimum = 0
            Me.objProgressBar.Value = 0


            For intI = 0 To lisTable.Count - 1
                strTABLE_NAME = lisTable.Item(intI).strTableName
                strReverseTABLE_NAME = strAddStringBefore & lisTable.Item(intI).strTableName & strAddStringAfter
                strCOLUMN_COMMENT = lisTable.Item(intI).strComment

                ' 略名 is the first 20 characters of the MDB-side name, trimmed; shorter names are
                ' used whole. Example: pre_ plus customer_order_history (26 characters in all)
                ' gives pre_customer_order_h.
                intDBNAME_LEN = strReverseTABLE_NAME.Length
                If intDBNAME_LEN > 20 Then intDBNAME_LEN = 20
                strShortName = strReverseTABLE_NAME.Substring(0, intDBNAME_LEN).Trim

                lblMessageStatus.Text = " " & strTABLE_NAME & " 処理中です..."
                AddLog(" Reverce : " & strTABLE_NAME, False, False, "")
                Me.objProgressBar.Value = intI
                Application.DoEvents()

                dblGetCNT = 0
                ' When the box is unchecked, no count query runs and 現在数 is written as 0.
                If chkGetCount.Checked = False Then
                Else
                    ' レコード件数取得.
                    lblMessageCount.Visible = True
                    Application.DoEvents()
                    strSQL_Select = "SELECT "
                    strSQL_Select &= " COUNT(*) CNT"
                    ' A table name cannot be a parameter, so it is quoted with backticks and any
                    ' backtick inside it is doubled. Example: a`b becomes `a``b`.
                    strSQL_Select &= " FROM `" & strTABLE_NAME.Replace("`", "``") & "`"
                    CommandM.CommandText = strSQL_Select
                    CommandM.Parameters.Clear()
                    ' This reader is closed straight after its single read so that the column
                    ' query below can open the next reader on the same connection.
                    readerM = CommandM.ExecuteReader()
                    If readerM.HasRows = False Then
                    Else
                        readerM.Read()
                        dblGetCNT = pIn2Number(readerM("CNT"))
                    End If
                    readerM.Close()
                    lblMessageCount.Visible = False
                    Application.DoEvents()
                End If


                'SQL
                strSQL_Select = "SELECT * "
                ' Reads column metadata in ORDINAL_POSITION order. This reader stays open through
                ' the MDB lookups and inserts below, is read in the column loop, and is closed at
                ' NEXT_TABLE_READ. No CommandM query may run between here and that label.
                strSQL_Select &= " FROM "
                strSQL_Select &= " INFORMATION_SCHEMA.columns "
                strSQL_Select &= "  WHERE TABLE_SCHEMA = @TABLE_SCHEMA "
                strSQL_Select &= "  AND table_name     = @TABLE_NAME"
                strSQL_Select &= "  ORDER BY ORDINAL_POSITION"
                CommandM.CommandText = strSQL_Select
                CommandM.Parameters.Clear()
                CommandM.Parameters.AddWithValue("@TABLE_SCHEMA", strSchema)
                CommandM.Parameters.AddWithValue("@TABLE_NAME", strTABLE_NAME)
                readerM = CommandM.ExecuteReader()
                ' A table with no column rows is skipped without touching MAS_TABLEINFO; the
                ' logged text is the same one used for an empty schema.
                If readerM.HasRows = False Then
                    strMsg = strSchema & ".にテーブルはありませんでした."
                    AddLog(strMsg, False, True, "")
                    readerM.Close()
                    GoTo NEXT_TABLE_READ
                End If

                lngTableID = 0
                ' The row is matched on the plain MySQL name in 画面名等 plus the system name, not on
                ' the prefixed テーブル名. Changing the prefix or suffix therefore still finds the same
                ' row.
                strSQL_Select = "Select "
                strSQL_Select &= " * "
                strSQL_Select &= " FROM MAS_TABLEINFO"
                strSQL_Select &= " WHERE 画面名等   = ?"
                strSQL_Select &= " AND   システム名 = ?"
                mdbCommand.CommandText = strSQL_Select
                mdbCommand.Parameters.Clear()
                ' OleDb binds ? placeholders by position, not by name, so parameters must be added
                ' in the same order as the ? marks appear; the @ names are only labels.
                mdbCommand.Parameters.AddWithValue("@画面名等", strTABLE_NAME)
                mdbCommand.Parameters.AddWithValue("@システム名", strSystemNm)
                mdbReader = mdbCommand.ExecuteReader
                If mdbReader.HasRows = False Then
                    bolTableMasterExist = False
                Else
                    mdbReader.Read()
                    bolTableMasterExist = True
                    ' REVERSE_DB is read as a number. Any nonzero value, such as the -1 written by
                    ' the insert below, marks the table as reversed.
                    lngTableID = pIn2Number(mdbReader("ID"))
                    intREVERSE_DB = pIn2Number(mdbReader("REVERSE_DB"))
                    If intREVERSE_DB = 0 Then
                        bolReverseDB = False
                    Else
                        bolReverseDB = True
                    End If
                End If
                mdbReader.Close()

                ' For an existing row, the count, 現在保持, テーブル名 and ファイル種別 are always refreshed.
                ' 日本語名 is rewritten only for rows marked as reversed, so a standard row keeps its
                ' 日本語名.
                If bolTableMasterExist = True Then
                    strSQL_Select = "UPDATE MAS_TABLEINFO"
                    strSQL_Select &= " SET "
                    mdbCommand.Parameters.Clear()
                    If bolReverseDB = False Then
                        strSQL_Select &= " 現在数  = " & dblGetCNT.ToString
                    Else
                        ' This ? comes before the テーブル名 ? below, so its parameter must be added
                        ' first to keep the positional order.
                        strSQL_Select &= " 日本語名  = ?"
                        ' chkNameJPN selects the prefixed MDB-side name for 日本語名; otherwise the
                        ' plain MySQL name is used.
                        If chkNameJPN.Checked = False Then
                            mdbCommand.Parameters.AddWithValue("@日本語名", strTABLE_NAME)
                        Else
                            mdbCommand.Parameters.AddWithValue("@日本語名", strReverseTABLE_NAME)
                        End If
                        strSQL_Select &= ",現在数  = " & dblGetCNT.ToString
                    End If
                    strSQL_Select &= " ,現在保持      = 1"
                    strSQL_Select &= " ,テーブル名    = ?"
                    mdbCommand.Parameters.AddWithValue("@テーブル名", strReverseTABLE_NAME)
                    strSQL_Select &= " ,ファイル種別  = 'MySQL'"
                    strSQL_Select &= " WHERE ID       =  " & lngTableID.ToString
                    mdbCommand.CommandText = strSQL_Select
                    mdbCommand.ExecuteNonQuery()
                Else
                    ' A new row gets fixed values: 格納先 'Server', ファイル種別 'MySQL', 修正許可 0, 削除フラグ 0,
                    ' REVERSE_DB -1 and 作成間隔 '適時'. The -1 marks the row as reversed on later runs.
                    ' ID is not in the column list, so the new row's ID is read back after the
                    ' insert.
                    strSQL_Select = " InSert Into MAS_TABLEINFO ( "
                    strSQL_Select &= "  システム名"
                    strSQL_Select &= " ,画面名等  "
                    strSQL_Select &= " ,テーブル名"
                    strSQL_Select &= " ,日本語名"
                    strSQL_Select &= " ,分類"
                    strSQL_Select &= " ,概要"
                    strSQL_Select &= " ,格納先"
                    strSQL_Select &= " ,ファイル種別"
                    strSQL_Select &= " ,作成年月日"
                    strSQL_Select &= " ,更新年月日"
                    strSQL_Select &= " ,作成者"
                    strSQL_Select &= " ,修正許可"
                    strSQL_Select &= " ,削除フラグ"
                    strSQL_Select &= " ,REVERSE_DB"
                    strSQL_Select &= " ,略名"
                    strSQL_Select &= " ,作成間隔"
                    strSQL_Select &= " ,現在数"
                    strSQL_Select &= " ,現在保持"
                    strSQL_Select &= " ) Values ("
                    mdbCommand.Parameters.Clear()
                    strSQL_Select &= "  ?"
                    mdbCommand.Parameters.AddWithValue("@システム名", strSystemNm)
                    strSQL_Select &= " ,?"
                    mdbCommand.Parameters.AddWithValue("@画面名等", strTABLE_NAME)
                    strSQL_Select &= " ,?"
                    mdbCommand.Parameters.AddWithValue("@テーブル名", strReverseTABLE_NAME)
                    strSQL_Select &= " ,?" '日本語名
                    If chkNameJPN.Checked = False Then
                        mdbCommand.Parameters.AddWithValue("@日本語名", strTABLE_NAME)
                    Else
                        mdbCommand.Parameters.AddWithValue("@日本語名", strReverseTABLE_NAME)
                    End If
                    strSQL_Select &= " ,?"
                    mdbCommand.Parameters.AddWithValue("@分類", GetTableNameTo分類(strTABLE_NAME))
                    strSQL_Select &= " ,?"
                    ' 概要 takes the MySQL table comment after pReplaceDbInvalidChar. When the
                    ' comment is empty it uses a fallback instead; for example, table orders gives
                    ' Reverse : orders.
                    If strCOLUMN_COMMENT.Length = 0 Then
                        mdbCommand.Parameters.AddWithValue("@概要", "Reverse : " & strTABLE_NAME)
                    Else
                        mdbCommand.Parameters.AddWithValue("@概要", pReplaceDbInvalidChar(strCOLUMN_COMMENT, 0))
                    End If
                    strSQL_Select &= " ,'Server'"
                    strSQL_Select &= " ,'MySQL'"
                    ' The dates, the count and the fixed values are spliced in as text, not
                    ' parameters, so they add no ? and do not shift the parameter order.
                    strSQL_Select &= " , " & pDBDateSQL(Now(), "yyyy/MM/dd HH:mm:ss")
                    strSQL_Select &= " , " & pDBDateSQL(Now(), "yyyy/MM/dd HH:mm:ss")
                    strSQL_Select &= " ,?"
                    mdbCommand.Parameters.AddWithValue("@作成者", mUserName)
                    strSQL_Select &= " ,0"
                    strSQL_Select &= " ,0"
                    strSQL_Select &= " ,-1"
                    strSQL_Select &= " ,?"
                    mdbCommand.Parameters.AddWithValue("@略名", strShortName)
                    strSQL_Select &= " ,'適時'"
                    strSQL_Select &= " , " & dblGetCNT.ToString
                    strSQL_Select &= " , 1"
                    strSQL_Select &= " ) "
                    mdbCommand.CommandText = strSQL_Select
                    mdbCommand.ExecuteNonQuery()

                    ' 登録したTableIDを取得.
                    strSQL_Select = "Select "
                    ' The new ID is looked up by the same 画面名等 and システム名 pair. If no row comes
                    ' back, lngTableID stays at the 0 set before the first lookup, and the check
                    ' below skips the table.
                    strSQL_Select &= " * "
                    strSQL_Select &= " FROM MAS_TABLEINFO"
                    strSQL_Select &= " WHERE 画面名等   = ?"
                    strSQL_Select &= " AND   システム名 = ?"
                    mdbCommand.CommandText = strSQL_Select
                    mdbCommand.Parameters.Clear()
                    mdbCommand.Parameters.AddWithValue("@画面名等", strTABLE_NAME)
                    mdbCommand.Parameters.AddWithValue("@システム名", strSystemNm)
                    mdbReader = mdbCommand.ExecuteReader
                    If mdbReader.HasRows = False Then
                    Else
                        mdbReader.Read()
                        lngTableID = pIn2Number(mdbReader("ID"))
                    End If
                    mdbReader.Close()

                    ' まだ過去に処理していないものは、リバースする.
                    bolReverseDB = True
                End If

                If bolReverseDB = False Then
                    ' 標準のテーブルについては、ReverseDBを行わない.
                    strMsg = strTABLE_NAME & ".は、標準(リバースでない)として登録されています."
                    AddLog(strMsg, False, True, mMSG_INFO)
                    GoTo NEXT_TABLE_READ
                End If

                ' Stops details from being deleted or inserted under ID 0.
                If lngTableID = 0 Then
                    strMsg = strTABLE_NAME & ".は、TableIDが取得できませんでした."
                    AddLog(strMsg, False, True, "")
                    GoTo NEXT_TABLE_READ
                End If

                ' All existing detail rows for this ID are deleted first, so a rerun replaces the
                ' column list instead of adding duplicates.
                strSQL_Select = "Delete FROM MAS_TABLEDETAILES"
                strSQL_Select &= " WHERE ID = " & lngTableID.ToString
                mdbCommand.CommandText = strSQL_Select
                mdbCommand.Parameters.Clear()
                mdbCommand.ExecuteNonQuery()

                ' Each MySQL column read from the still-open column reader becomes one
                ' MAS_TABLEDETAILES row.
                Do While readerM.Read
                    strCOLUMN_NAME = pIn2String(readerM("COLUMN_NAME"), False, "", False)
                    intORDINAL_POSITION = pIn2Number(readerM("ORDINAL_POSITION"))
                    strCOLUMN_KEY = pIn2String(readerM("COLUMN_KEY"), False, "", False).ToLower
                    strDATA_TYPE = pIn2String(readerM("DATA_TYPE"), False, "", False)
                    ' Any type containing text, such as tinytext, mediumtext or longtext, gets
                    ' length 0 and scale 0.
                    If strDATA_TYPE.ToLower.IndexOf("text") > -1 Then
                        intLEN1 = 0
                        intLEN2 = 0
                    Else
                        strDATA_LEN = pIn2String(readerM("CHARACTER_MAXIMUM_LENGTH"), False, "", False)
                        ' A CHARACTER_MAXIMUM_LENGTH of more than six digits is stored as 9999
                        ' instead of being converted to a number. Example: longblob reports
                        ' 4294967295, which would not fit in an Integer.
                        If strDATA_LEN.Length > 6 Then
                            intLEN1 = 9999
                            intLEN2 = 0
                        Else
                            intLEN1 = pIn2Number(readerM("CHARACTER_MAXIMUM_LENGTH"))
                            intLEN2 = 0
                            ' COLUMN_TYPE gives precision and scale. For example, decimal(10,2)
                            ' minus "decimal" and the brackets leaves "10,2", giving intLEN1 10
                            ' and intLEN2 2, while varchar(50) gives 50. With no bracket, or
                            ' with the quoted values of an enum or set, CHARACTER_MAXIMUM_LENGTH is
                            ' kept. Words after the bracket, such as unsigned, are dropped.
                            strDATA_LEN = pIn2String(readerM("COLUMN_TYPE"), False, "", False)
                            If strDATA_LEN.IndexOf("(") = -1 OrElse strDATA_LEN.IndexOf("'") > -1 Then
                            Else
                                ' () があれば、取り除く.
                                strDATA_LEN = strDATA_LEN.Replace(strDATA_TYPE, "")
                                strDATA_LEN = strDATA_LEN.Replace("(", "")
                                strDATA_LEN = strDATA_LEN.Replace(")", "")
                                strDATA_LEN = strDATA_LEN.Split(" "c)(0)
                                If strDATA_LEN.IndexOf(",") = -1 Then
                                    intLEN1 = pIn2Number(strDATA_LEN)
                                Else
                                    strArrData = strDATA_LEN.Split(","c)
                                    intLEN1 = pIn2Number(strArrData(0))
                                    intLEN2 = pIn2Number(strArrData(1))
                                End If
                            End If
                        End If
                    End If
                    ' Lengths above 32767 are capped to 9999, whether they came from
                    ' CHARACTER_MAXIMUM_LENGTH or from COLUMN_TYPE. Example: blob reports 65535
                    ' and has no bracket in COLUMN_TYPE, so intLEN1 is 65535 and is stored as
                    ' 9999.
                    If intLEN1 > 32767 Then
                        intLEN1 = 9999
                    Else
                    End If
                    strDATETIME_PRECISION = pIn2String(readerM("DATETIME_PRECISION"), False, "", False)
                    strCOLUMN_DEFAULT = pIn2String(readerM("COLUMN_DEFAULT"), False, "", False)
                    strIS_NULLABLE = pIn2String(readerM("IS_NULLABLE"), False, "", False)
                    strCOLUMN_COMMENT = pIn2String(readerM("COLUMN_COMMENT"), False, "", False)
                    ' Only a non-empty comment goes through pReplaceDbInvalidChar before it is
                    ' stored in 備考.
                    If strCOLUMN_COMMENT.Length > 0 Then strCOLUMN_COMMENT = pReplaceDbInvalidChar(strCOLUMN_COMMENT, 0)

                    ' 日本語名 and 項目名 both get the column name, ROWNO and 表示順 both get
                    ' ORDINAL_POSITION, and 長さ repeats intLEN1. Example: decimal(10,2) at position
                    ' 3 gives ROWNO 3, 表示順 3, 整数桁数 10, 少数桁数 2 and 長さ 10.
                    strSQL_Select = " InSert Into MAS_TABLEDETAILES ( "
                    strSQL_Select &= "   ID"
                    strSQL_Select &= " , ROWNO"
                    strSQL_Select &= " , 表示順"
                    strSQL_Select &= " , 日本語名"
                    strSQL_Select &= " , 項目名"
                    ' KEY and INDEX are Jet SQL keywords, so they are bracketed to be read as
                    ' column names.
                    strSQL_Select &= " ,[KEY]"
                    strSQL_Select &= " ,[INDEX]"
                    strSQL_Select &= " , 型"
                    strSQL_Select &= " , 整数桁数"
                    strSQL_Select &= " , 少数桁数"
                    strSQL_Select &= " , 長さ"
                    strSQL_Select &= " , 備考"
                    strSQL_Select &= " ,[Null値] "
                    strSQL_Select &= " , DomainID"
                    strSQL_Select &= " , REVERSE_DB"
                    strSQL_Select &= " , 初期値"
                    strSQL_Select &= " , 項目分類"
                    strSQL_Select &= " ) Values ("
                    ' The ID and the two positions are spliced in as numbers; the first ? comes
                    ' after them.
                    strSQL_Select &= "   " & lngTableID.ToString
                    strSQL_Select &= " , " & intORDINAL_POSITION.ToString
                    strSQL_Select &= " , " & intORDINAL_POSITION.ToString
                    mdbCommand.Parameters.Clear()
                    strSQL_Select &= " ,?" ' 日本語名
                    mdbCommand.Parameters.AddWithValue("@日本語名", strCOLUMN_NAME)
                    strSQL_Select &= " ,?" ' 項目名
                    mdbCommand.Parameters.AddWithValue("@項目名", strCOLUMN_NAME)
                    ' Only columns whose COLUMN_KEY is PRI get -1 in KEY; UNI and MUL columns get
                    ' 0, and INDEX is always 0.
                    If strCOLUMN_KEY.ToUpper = "PRI" Then
                        strSQL_Select &= " ,-1 "
                    Else
                        strSQL_Select &= " ,0 "
                    End If
                    strSQL_Select &= " ,0"
                    strSQL_Select &= " ,?"
                    ' chkTypeUpper chooses the case of 型; for example, varchar is stored as
                    ' VARCHAR when the box is checked.
                    If chkTypeUpper.Checked = False Then
                        mdbCommand.Parameters.AddWithValue("@型", strDATA_TYPE.Trim.ToLower)
                    Else
                        mdbCommand.Parameters.AddWithValue("@型", strDATA_TYPE.Trim.ToUpper)
                    End If
                    strSQL_Select &= " ,  " & intLEN1.ToString
                    strSQL_Select &= " ,  " & intLEN2.ToString
                    strSQL_Select &= " ,  " & intLEN1.ToString
                    strSQL_Select &= " ,?"
                    mdbCommand.Parameters.AddWithValue("@備考", strCOLUMN_COMMENT)
                    ' An IS_NULLABLE of YES is stored as the text 'NULL', and any other value as
                    ' 'NOT NULL'.
                    If strIS_NULLABLE.ToUpper = "YES" Then
                        strSQL_Select &= " ,'NULL'"
                    Else
                        strSQL_Select &= " ,'NOT NULL'"
                    End If
                    ' DomainID is 0 and REVERSE_DB is -1 for every column row written here.
                    strSQL_Select &= " , 0"
                    strSQL_Select &= " ,-1"
                    ' An empty default is written as NULL with no parameter. Otherwise a ? and its
                    ' parameter are added together, so the number of ? marks varies per column but
                    ' stays matched to the parameters.
                    If strCOLUMN_DEFAULT.Length = 0 Then
                        strSQL_Select &= " , NULL"
                    Else
                        strSQL_Select &= " ,?"
                        mdbCommand.Parameters.AddWithValue("@初期値", pReplaceDbInvalidChar(strCOLUMN_DEFAULT, 0))
                    End If
                    ' DATETIME_PRECISION is only checked for emptiness: any value sets 項目分類 to
                    ' '日付', and an empty one leaves it NULL.
                    If strDATETIME_PRECISION.Length = 0 Then
                        strSQL_Select &= " , NULL"
                    Else
                        strSQL_Select &= " ,'日付'"
                    End If
                    strSQL_Select &= " ) "
                    mdbCommand.CommandText = strSQL_Select
                    mdbCommand.ExecuteNonQuery()
                Loop
' Every path for a table ends here, so the column reader is closed before the next table's queries
' reuse the MySQL connection.
NEXT_TABLE_READ:
                readerM.Close()
            Next
            ' Tables skipped inside the loop do not change this result; ok only means the loop
            ' finished.
            MySQLDBtoMDBReverse = eRetCode.ok

        Catch ex As Exception
            ' A reader left open here would block the next command on mMySQLConn.
            If readerM IsNot Nothing Then readerM.Close()
            strMsg = "MySQLDBtoMDBReverse.でエラーがありました."
            strMsg &= vbNewLine & " " & ex.Message
            MessageBox.Show(Me, strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            AddLog(strMsg.Replace(vbNewLine, "."), True, True, "")
            strMsg = ""
            ' The second log line names the table and column held in these variables when the
            ' exception occurred; either part is left out when its variable is still empty.
            If strTABLE_NAME.Length = 0 Then
            Else
                strMsg = "TB : " & strTABLE_NAME
            End If
            If strCOLUMN_NAME.Length = 0 Then
            Else
                strMsg &= "FD : " & strCOLUMN_NAME
            End If
            AddLog(strMsg, True, True, "")
        Finally
            ' mdbConnection is Nothing when MDBConnect found no file.
            If mdbConnection IsNot Nothing Then
                mdbConnection.Close()
                mdbConnection.Dispose()
            End If
        End Try
' Reached after Finally on normal completion, after the Catch, and through the GoTo exits. It
' hides the status label, count label and progress bar again.
EXIT_PROC:
        lblMessageStatus.Visible = False
        lblMessageCount.Visible = False
        objProgressBar.Visible = False
        Application.DoEvents()

    End Function
End Class

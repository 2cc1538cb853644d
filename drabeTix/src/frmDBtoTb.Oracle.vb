' Copies Oracle schema metadata into an Access (MDB) catalogue for one system name.
' ORADbConnection opens the shared mOraConn from the form's Oracle fields and records the server
' in lstOraDbList. ORADBtoMDBReverse must run after that connection is open. It walks every table
' of the connected user, upserts a MAS_TABLEINFO row, rebuilds the table's MAS_TABLEDETAILES
' column rows, and calls ORAReverseIndex to rebuild its MAS_INDEX rows. Oracle reads go through
' one OracleCommand on mOraConn, while all catalogue writes go through one OleDbCommand on the MDB
' connection opened and closed inside the reverse routine.
Imports Oracle.ManagedDataAccess.Client
Imports System.Data.OleDb

Partial Public Class frmDBtoTb
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns eRetCode.ok only when pODPOraConnect does not report failure; the list entry is
    ''' added only on that path, so lstOraDbList records only servers that accepted the connection.
    ''' </summary>
    Private Function ORADbConnection() As eRetCode
        Dim iRc As eRetCode = eRetCode.failed
        Dim msg As String = ""

        ' Each field is trimmed and normalised through pIn2String; the port goes through
        ' pIn2Number and back to text, so the port part of the data source is always the numeric
        ' form of whatever was typed.
        Dim strHostName As String = pIn2String(txtOraHostName.Text.Trim, False, "", False)
        Dim strPort As String = CStr(pIn2Number(txtOraPort.Text.Trim))
        Dim strInstance As String = pIn2String(txtOraInstance.Text.Trim, False, "", False)
        Dim strUserName As String = pIn2String(txtOraUserName.Text.Trim, False, "", False)
        Dim strPassWord As String = pIn2String(txtOraPassword.Text.Trim, False, "", False)
        '
        Dim strEntry As String = ""
        ' The list is hidden and mbolConnectDB is reset to False before any attempt, so a failed
        ' attempt leaves neither a visible list nor a connected flag from an earlier session.
        lstOraDbList.Visible = False
        mbolConnectDB = False

        ' The list entry is tab-separated: the host padded to 20 characters, the user name, a
        ' blank password slot, then instance and port each prefixed with mSPACE100.
        strEntry = pAddRightSpace(strHostName, 20)
        strEntry = strEntry & vbTab & strUserName
        ' The password field stays empty: the list is saved as plain text.
        strEntry = strEntry & vbTab & mSPACE100
        strEntry = strEntry & vbTab & mSPACE100 & strInstance
        strEntry = strEntry & vbTab & mSPACE100 & strPort

        ' strHostName is reused from here on as an Oracle "host:port/instance" data source; for
        ' example "dbsrv", 1521 and "ORCL" give "dbsrv:1521/ORCL", and that combined text is what
        ' the logs show.
        strHostName = strHostName & ":" & strPort & "/" & strInstance

        Dim ret As eRetCode
        ' The shared mOraConn is handed to pODPOraConnect together with msg, which is the text
        ' shown and logged when the call returns failed.
        ret = pODPOraConnect(strUserName, strPassWord, strHostName _
                                                    , False, mOraConn, msg)
        If ret = eRetCode.failed Then
            MessageBox.Show(Me, msg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Line breaks are stripped so the error fits on one log line; the data source and user
            ' are logged separately without the password.
            AddLog(msg.Replace(vbCrLf, ""), True, True, "")
            AddLog(strHostName & " : " & strUserName, False, False, "")
        Else
            Call pAddListBoxItem(strEntry, lstOraDbList, True, False, True, False, False, False, True)
            AddLog("Oracle.に接続しました.", True, False, "")
            AddLog(strHostName & " : " & strUserName, False, False, "")
            iRc = eRetCode.ok
        End If
        Return iRc
    End Function

    ''' <summary>
    ''' Returns ok only when the table list is non-empty and the per-table loop finishes; no MDB
    ''' connection, no tables, or any exception all return failed. strFileFull is the MDB path and
    ''' strSystemNm the システム名 key under which every MAS_TABLEINFO row is looked up and inserted.
    ''' </summary>
    Private Function ORADBtoMDBReverse(ByVal strFileFull As String, ByVal strSystemNm As String) As eRetCode
        Dim rRetCode As eRetCode
        rRetCode = eRetCode.failed

        Dim strMessage As String = ""
        Dim intTblCount As Integer = 0
        Dim bolExist As Boolean = False
        Dim strOraTableName As String = ""
        Dim strNewTableName As String = ""
        Dim strShortName As String = ""
        Dim intKeta As Integer = 0
        Dim strLog As String = ""
        Dim intReverseDB As Integer = 0
        Dim objCmdDB As New OracleCommand
        Dim objDR As OracleDataReader = Nothing
        Dim UserNm As String = txtOraUserName.Text.Trim

        Dim infTable As New List(Of minfTable)
        Dim infTableWrk As New minfTable

        Dim strFieldName As String = ""
        Dim intFieldNo As Integer = 0
        Dim strFLPrimaryKey As String = ""
        Dim strDataType As String = ""
        Dim intFLPrecisionNum As Integer = 0
        Dim intFLScaleNum As Integer = 0
        Dim strDefault As String = ""
        Dim strNOT_NULL As String = ""
        Dim strComments As String = ""
        Dim dblCOUNT As Double = 0

        ' Taken once per run, so every MAS_TABLEINFO and MAS_INDEX row written in this call
        ' carries the same timestamp; the value is spliced into SQL without quotes, so pDBDateSQL
        ' is relied on to return a complete date literal.
        Dim strNOW As String = pDBDateSQL(Now, "yyyy/MM/dd HH:mm:ss")

        Dim objConnMDB As OleDbConnection = Nothing
        Dim objCommand As New OleDbCommand
        Dim objDR_O As OleDbDataReader = Nothing
        Dim strSQL As String = ""
        Dim lngTableID As Long = 0

        ' Comments are cut to this many characters.
        Dim FLMaxLength As Integer = 254

        Dim strAddStringBefore As String = ""
        Dim strAddStringAfter As String = ""

        Dim bolReverseDB As Boolean = False

        ' インデックス
        Dim infIdx As New List(Of minfIndex)
        Dim infIdxWrk As New minfIndex

        ' 主キー設定された項目数
        Dim intPrimaryKeyColumnCount As Integer = 0
        ' ユニークインデックスの存在数
        Dim intPrimaryKeyCount As Integer = 0

        ' The status label and progress bar are shown before the long loop, and DoEvents lets them
        ' paint because all the work runs on the UI thread.
        lblMessageStatus.Visible = True
        objProgressBar.Visible = True
        Application.DoEvents()

        ' <なし>選択されているか
        Select Case cmbAddString.Text
            ' The prefix/suffix choice decides the テーブル名 stored in the catalogue; for example "T_"
            ' placed before "ORDERS" gives "T_ORDERS", while the Oracle name itself stays in 画面名等
            ' as the lookup key.
            Case mMSG_NON
                ' 選択されている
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

            ' Nothing touches Oracle unless the MDB opens, so a bad path only logs two lines and
            ' returns failed.
            pRetVal = MDBConnect(strFileFull, objConnMDB)
            If pRetVal = eRetCode.failed Then
                strMessage = "MDBファイルに接続できませんでした."
                AddLog(strMessage.Replace(vbCrLf, "."), True, True, "")

                strMessage = txtMDBFile.Text
                AddLog(strMessage.Replace(vbCrLf, "."), False, True, "")
            Else

                strMessage = UserNm & " から " & txtMDBFile.Text & "." & strSystemNm & " へ"
                AddLog(strMessage, False, False, "")

                ' The two command objects are bound once and reused for every statement below;
                ' each reader must be closed before its command runs the next statement on the
                ' same connection.
                objCmdDB.Connection = mOraConn
                objCommand.Connection = objConnMDB

                ' Oracleのテーブル一覧を取得
                strSQL = "SELECT "
                ' Lists the user's own tables with their table comment (null when none, because of
                ' the outer join), sorted by name so processing order is stable.
                strSQL = strSQL & " a.OBJECT_NAME"
                strSQL = strSQL & ",b.COMMENTS "
                strSQL = strSQL & " FROM USER_OBJECTS a"
                strSQL = strSQL & "    LEFT OUTER JOIN USER_TAB_COMMENTS b"
                strSQL = strSQL & "    ON a.OBJECT_NAME = b.TABLE_NAME"
                strSQL = strSQL & " WHERE OBJECT_TYPE = 'TABLE'"
                strSQL = strSQL & " ORDER BY OBJECT_NAME"

                objCmdDB.CommandText = strSQL

                objDR = objCmdDB.ExecuteReader()

                ' An empty result is logged and leaves rRetCode as failed.
                If objDR.HasRows = False Then
                    strMessage = UserNm & ".にテーブルはありませんでした."
                    AddLog(strMessage, False, True, "")
                    objDR.Close()
                Else

                    ' 読み込んだデータをコレクションに保持
                    Do While objDR.Read
                        ' Each row is copied into infTable before any other Oracle statement runs,
                        ' because objCmdDB is needed for per-table queries inside the loop.
                        infTableWrk.strTableName = pIn2String(objDR("OBJECT_NAME"), False, "", False)
                        infTableWrk.strComment = pIn2String(objDR("COMMENTS"), False, "", False)
                        infTable.Add(infTableWrk)
                    Loop
                    objDR.Close()

                    If infTable.Count = 0 Then
                        strMessage = UserNm & ".にテーブルはありませんでした."
                        AddLog(strMessage, False, True, "")
                    Else

                        strMessage = UserNm & ".に " & infTable.Count.ToString("#,0") & " のテーブルがありました."
                        AddLog(strMessage, False, False, "")

                        ' The maximum is one above the table count because Value is set to the
                        ' zero-based index of the table being processed.
                        objProgressBar.Maximum = infTable.Count + 1
                        objProgressBar.Minimum = 0
                        objProgressBar.Value = 0

                        For intTblCount = 0 To infTable.Count - 1

                            ' Reset per table because this count decides, after the indexes are
                            ' read, whether a unique index may be promoted to a key.
                            intPrimaryKeyColumnCount = 0

                            ' 画面名等
                            strOraTableName = infTable(intTblCount).strTableName
                            ' テーブル名
                            strNewTableName = strAddStringBefore & infTable(intTblCount).strTableName & strAddStringAfter
                            ' コメント
                            strComments = infTable(intTblCount).strComment
                            ' 制御文字を置き換え
                            If strComments.Length > 0 Then strComments = pReplaceDbInvalidChar(strComments, 0)
                            ' 最大文字数へ調整
                            If strComments.Length > FLMaxLength Then strComments = strComments.Substring(0, FLMaxLength)

                            ' 略名
                            intKeta = strNewTableName.Length
                            ' The short name is the first 20 characters of the new table name,
                            ' trimmed; for example "T_CUSTOMER_ORDER_HISTORY" (24 characters)
                            ' becomes "T_CUSTOMER_ORDER_HIS".
                            If intKeta > 20 Then intKeta = 20
                            strShortName = strNewTableName.Substring(0, intKeta).Trim

                            ' 実行中の表示変更
                            lblMessageStatus.Text = " " & strOraTableName & " 処理中です..."
                            ' ログに記録
                            AddLog(" Reverce : " & strOraTableName, False, False, "")

                            ' The bar advances before the table's work starts, so it shows tables
                            ' begun rather than tables finished.
                            objProgressBar.Value = intTblCount
                            Application.DoEvents()

                            ' 現在数取得
                            If chkGetCount.Checked = False Then
                                ' Without the count option the stored 現在数 is 0 for every table,
                                ' including updates of existing rows.
                                dblCOUNT = 0
                            Else
                                lblMessageCount.Visible = True
                                Application.DoEvents()
                                lblMessageCount.Visible = True
                                Application.DoEvents()

                                strSQL = "SELECT "
                                strSQL = strSQL & " COUNT(*) CNT"
                                ' The name is double-quoted with embedded quotes doubled, so
                                ' mixed-case or special Oracle table names are counted exactly as
                                ' stored.
                                strSQL = strSQL & " FROM """ & Replace(strOraTableName, """", """""") & """"
                                objCmdDB.CommandText = strSQL
                                objDR = objCmdDB.ExecuteReader()
                                If objDR.HasRows = False Then
                                Else
                                    objDR.Read()
                                    dblCOUNT = pIn2Number(objDR("CNT"))
                                End If
                                objDR.Close()
                            End If

                            ' フィールド項目取得するSELECT
                            strSQL = "Select "
                            ' Reads every column of the table in column_id order. ICOLUMN_NAME is
                            ' filled only for columns belonging to an index whose name equals a
                            ' constraint name on the same table; the GROUP BY keeps one row per
                            ' column even when it appears in several such indexes, so the outer
                            ' join cannot duplicate columns.
                            strSQL = strSQL & " c.COLUMN_NAME"
                            strSQL = strSQL & ",c.DATA_TYPE"
                            strSQL = strSQL & ",c.DATA_LENGTH"
                            strSQL = strSQL & ",c.DATA_PRECISION"
                            strSQL = strSQL & ",c.DATA_SCALE "
                            strSQL = strSQL & ",c.NULLABLE "
                            strSQL = strSQL & " ,c.column_id"
                            strSQL = strSQL & ",i.COLUMN_NAME ICOLUMN_NAME"
                            strSQL = strSQL & ",c.CHAR_LENGTH "
                            strSQL = strSQL & ",c.DATA_DEFAULT "
                            strSQL = strSQL & ",cc.COMMENTS "
                            strSQL = strSQL & ",c.CHAR_USED "
                            strSQL = strSQL & " From USER_TAB_COLUMNS  c"
                            strSQL = strSQL & "   LEFT OUTER JOIN "
                            strSQL = strSQL & "   ("
                            strSQL = strSQL & "       Select "
                            strSQL = strSQL & "           i.table_name,i.COLUMN_NAME "
                            strSQL = strSQL & "           From USER_IND_COLUMNS i"
                            strSQL = strSQL & "           INNER JOIN USER_CONSTRAINTS  cc "
                            strSQL = strSQL & "           ON i.table_name = cc.table_name "
                            strSQL = strSQL & "           AND i.INDEX_NAME = cc.CONSTRAINT_NAME "
                            strSQL = strSQL & "           Group by i.table_name,i.COLUMN_NAME "
                            strSQL = strSQL & "   ) i"
                            strSQL = strSQL & "   ON c.TABLE_NAME = i.TABLE_NAME "
                            strSQL = strSQL & "   AND c.COLUMN_NAME = i.COLUMN_NAME "
                            strSQL = strSQL & " LEFT OUTER JOIN USER_COL_COMMENTS cc"
                            strSQL = strSQL & "   ON  c.TABLE_NAME = cc.TABLE_NAME "
                            strSQL = strSQL & "   AND c.COLUMN_NAME = cc.COLUMN_NAME "
                            ' String literals throughout are built by doubling single quotes, and
                            ' that is the only escaping applied to names and comments.
                            strSQL = strSQL & " WHERE c.TABLE_NAME = '" & Replace(strOraTableName, "'", "''") & "' "
                            strSQL = strSQL & " ORDER BY c.column_id"
                            objCmdDB.CommandText = strSQL
                            objDR = objCmdDB.ExecuteReader()

                            ' A table with no columns gets no catalogue changes, but its index
                            ' step below still runs.
                            If objDR.HasRows = False Then
                                strMessage = UserNm & ".にテーブルはありませんでした."
                                AddLog(strMessage, False, True, "")
                                objDR.Close()
                            Else
                                ' Cleared per table so a lookup that finds nothing cannot reuse
                                ' the previous table's ID.
                                lngTableID = 0

                                ' 既に登録されている情報を取得
                                strSQL = "Select "
                                strSQL = strSQL & " * "
                                strSQL = strSQL & " FROM MAS_TABLEINFO"
                                strSQL = strSQL & " WHERE 画面名等   = '" & Replace(strOraTableName, "'", "''") & "'"
                                strSQL = strSQL & " AND   システム名 = '" & Replace(strSystemNm, "'", "''") & "'"
                                objCommand.CommandText = strSQL
                                objDR_O = objCommand.ExecuteReader()
                                ' The existing row is matched by Oracle table name plus system
                                ' name, not by the prefixed テーブル名, so changing the prefix renames
                                ' the row instead of adding another.
                                If objDR_O.HasRows = False Then
                                    bolExist = False
                                Else
                                    objDR_O.Read()
                                    bolExist = True
                                    lngTableID = CLng(pIn2Number(objDR_O("ID")))
                                    intReverseDB = CInt(pIn2Number(objDR_O("REVERSE_DB")))
                                    ' REVERSE_DB is a yes/no flag: 0 means a hand-maintained
                                    ' (standard) entry whose name and columns must not be
                                    ' overwritten, and any other value marks a reverse-generated
                                    ' entry.
                                    If intReverseDB = 0 Then
                                        bolReverseDB = False
                                    Else
                                        bolReverseDB = True
                                    End If
                                End If
                                objDR_O.Close()

                                If bolExist Then
                                    ' 変更
                                    strSQL = "UPDATE MAS_TABLEINFO"
                                    strSQL = strSQL & " SET "
                                    ' A standard entry only gets its count refreshed here, while a
                                    ' reverse entry also has 日本語名 replaced with the Oracle name
                                    ' or, when chkNameJPN is on, the prefixed name.
                                    If bolReverseDB = False Then
                                        strSQL = strSQL & " 現在数  = " & dblCOUNT.ToString
                                    Else
                                        If chkNameJPN.Checked = False Then
                                            strSQL = strSQL & " 日本語名    = '" & Replace(strOraTableName, "'", "''") & "'"
                                        Else
                                            strSQL = strSQL & " 日本語名    = '" & Replace(strNewTableName, "'", "''") & "'"
                                        End If
                                        strSQL = strSQL & ",現在数  = " & dblCOUNT.ToString
                                    End If
                                    ' テーブル名 and ファイル種別 are rewritten for both kinds of entry.
                                    strSQL = strSQL & " ,テーブル名    = '" & Replace(strNewTableName, "'", "''") & "'"
                                    strSQL = strSQL & " ,ファイル種別  = 'Oracle'"
                                    strSQL = strSQL & " WHERE ID       =  " & lngTableID.ToString
                                    objCommand.CommandText = strSQL
                                    objCommand.ExecuteNonQuery()
                                Else
                                    ' 新規
                                    strSQL = " InSert Into MAS_TABLEINFO ( "
                                    strSQL = strSQL & "  システム名"
                                    strSQL = strSQL & " ,画面名等"
                                    strSQL = strSQL & " ,テーブル名"
                                    strSQL = strSQL & " ,日本語名"
                                    strSQL = strSQL & " ,分類"
                                    strSQL = strSQL & " ,概要"
                                    strSQL = strSQL & " ,格納先"
                                    strSQL = strSQL & " ,ファイル種別"
                                    strSQL = strSQL & " ,作成年月日"
                                    strSQL = strSQL & " ,更新年月日"
                                    strSQL = strSQL & " ,作成者"
                                    strSQL = strSQL & " ,修正許可"
                                    strSQL = strSQL & " ,削除フラグ"
                                    strSQL = strSQL & " ,REVERSE_DB"
                                    strSQL = strSQL & " ,略名"
                                    strSQL = strSQL & " ,作成間隔"
                                    strSQL = strSQL & " ,現在数"
                                    strSQL = strSQL & " ,現在保持"
                                    strSQL = strSQL & " ) Values ("
                                    strSQL = strSQL & "  '" & Replace(strSystemNm, "'", "''") & "'"
                                    strSQL = strSQL & " ,'" & Replace(strOraTableName, "'", "''") & "'"
                                    strSQL = strSQL & " ,'" & Replace(strNewTableName, "'", "''") & "'"
                                    If chkNameJPN.Checked = False Then
                                        strSQL = strSQL & " ,'" & Replace(strOraTableName, "'", "''") & "'"
                                    Else
                                        strSQL = strSQL & " ,'" & Replace(strNewTableName, "'", "''") & "'"
                                    End If
                                    ' The classification comes from GetTableNameTo分類, called with
                                    ' the Oracle name.
                                    strSQL = strSQL & " ,'" & Replace(GetTableNameTo分類(strOraTableName), "'", "''") & "'"
                                    ' An empty table comment is replaced by "Reverse : " plus the
                                    ' table name, so 概要 is never empty for an inserted row.
                                    If strComments.Length = 0 Then
                                        strSQL = strSQL & " ,'Reverse : " & Replace(strOraTableName, "'", "''") & "'"
                                    Else
                                        strSQL = strSQL & " ,'" & Replace(strComments, "'", "''") & "'"
                                    End If
                                    strSQL = strSQL & " ,'Server'"
                                    strSQL = strSQL & " ,'Oracle'"
                                    strSQL = strSQL & " , " & strNOW
                                    strSQL = strSQL & " , " & strNOW
                                    strSQL = strSQL & " ,'" & Replace(mUserName, "'", "''") & "'"
                                    ' 修正許可 and 削除フラグ start at 0, and REVERSE_DB at -1, the Access
                                    ' value for True, which marks the row as reverse-generated.
                                    strSQL = strSQL & " ,0"
                                    strSQL = strSQL & " ,0"
                                    strSQL = strSQL & " ,-1"
                                    strSQL = strSQL & " ,'" & Replace(strShortName, "'", "''") & "'"
                                    strSQL = strSQL & " ,'適時'"
                                    strSQL = strSQL & " , " & dblCOUNT.ToString
                                    strSQL = strSQL & " , 1"
                                    strSQL = strSQL & " ) "
                                    objCommand.CommandText = strSQL
                                    objCommand.ExecuteNonQuery()

                                    ' The new row's ID is read back with the same name and system
                                    ' key, because the insert does not return it.
                                    strSQL = "Select "
                                    strSQL = strSQL & " * "
                                    strSQL = strSQL & " FROM MAS_TABLEINFO"
                                    strSQL = strSQL & " WHERE 画面名等   = '" & Replace(strOraTableName, "'", "''") & "'"
                                    strSQL = strSQL & " AND   システム名 = '" & Replace(strSystemNm, "'", "''") & "'"
                                    objCommand.CommandText = strSQL
                                    objDR_O = objCommand.ExecuteReader()
                                    If objDR_O.HasRows = False Then
                                    Else
                                        objDR_O.Read()
                                        lngTableID = CLng(pIn2Number(objDR_O("ID")))
                                    End If
                                    objDR_O.Close()
                                    ' A freshly inserted row is always treated as reverse, so its
                                    ' columns are written below.
                                    bolReverseDB = True
                                End If

                                ' リバースエンジニアリングか
                                If bolReverseDB = False Then
                                    ' Standard entries keep their hand-written column rows; only
                                    ' the count and names above were updated.
                                    strMessage = strNewTableName & ".は、標準(リバースでない)として登録されています."
                                    AddLog(strMessage, False, True, mMSG_INFO)
                                ElseIf lngTableID = 0 Then
                                    strMessage = strNewTableName & ".は、TableIDが取得できませんでした."
                                    AddLog(strMessage, False, True, "")
                                Else
                                    ' 既存のフィールド情報を削除
                                    strSQL = "Delete FROM MAS_TABLEDETAILES"
                                    ' Detail rows are deleted and rebuilt rather than merged, so
                                    ' columns dropped in Oracle disappear from the catalogue.
                                    strSQL = strSQL & " WHERE ID = " & lngTableID.ToString
                                    objCommand.CommandText = strSQL
                                    objCommand.ExecuteNonQuery()

                                    ' MAS_TABLEDETAILESの作成
                                    Do While objDR.Read
                                        ' column_id is written to both ROWNO and 表示順, so catalogue
                                        ' order follows Oracle's column order.
                                        strFieldName = pIn2String(objDR("COLUMN_NAME"), False, "", False)
                                        intFieldNo = CInt(pIn2Number(objDR("column_id")))
                                        ' Any non-empty ICOLUMN_NAME makes the column a key; the
                                        ' lower-casing only normalises the text and does not
                                        ' affect that test.
                                        strFLPrimaryKey = pIn2String(objDR("ICOLUMN_NAME"), False, "", False).ToLower
                                        strDataType = pIn2String(objDR("DATA_TYPE"), False, "", False)
                                        intFLPrecisionNum = CInt(pIn2Number(objDR("DATA_PRECISION")))
                                        intFLScaleNum = CInt(pIn2Number(objDR("DATA_SCALE")))
                                        ' A precision of 0 falls back to DATA_LENGTH; for example
                                        ' a column with precision 10 and scale 2 stores 10, 2, 10,
                                        ' while one whose precision converts to 0 and whose length
                                        ' is 50 stores 50, 0, 50.
                                        If intFLPrecisionNum = 0 Then intFLPrecisionNum = CInt(pIn2Number(objDR("DATA_LENGTH")))
                                        strDefault = pIn2String(objDR("DATA_DEFAULT"), False, "", False)
                                        strNOT_NULL = pIn2String(objDR("NULLABLE"), False, "", False)
                                        strComments = pIn2String(objDR("COMMENTS"), False, "", False)
                                        ' 制御文字を置き換え
                                        If strComments.Length > 0 Then strComments = pReplaceDbInvalidChar(strComments, 0)
                                        ' 最大文字数へ調整
                                        If strComments.Length > FLMaxLength Then strComments = strComments.Substring(0, FLMaxLength)

                                        ' Each column becomes one MAS_TABLEDETAILES row under the
                                        ' table's ID, with column name as both 日本語名 and 項目名.
                                        strSQL = " InSert Into MAS_TABLEDETAILES ( "
                                        strSQL = strSQL & "   ID"
                                        strSQL = strSQL & " , ROWNO"
                                        strSQL = strSQL & " , 表示順"
                                        strSQL = strSQL & " , 日本語名"
                                        strSQL = strSQL & " , 項目名"
                                        strSQL = strSQL & " ,[KEY]"
                                        strSQL = strSQL & " ,[INDEX]"
                                        strSQL = strSQL & " , 型"
                                        strSQL = strSQL & " , 整数桁数"
                                        strSQL = strSQL & " , 少数桁数"
                                        strSQL = strSQL & " , 長さ"
                                        strSQL = strSQL & " , 備考"
                                        strSQL = strSQL & " ,[Null値] "
                                        strSQL = strSQL & " , DomainID"
                                        strSQL = strSQL & " , REVERSE_DB"
                                        strSQL = strSQL & " , 初期値"
                                        strSQL = strSQL & " , 項目分類"
                                        strSQL = strSQL & " ) Values ("
                                        strSQL = strSQL & "   " & lngTableID.ToString
                                        strSQL = strSQL & " , " & intFieldNo.ToString
                                        strSQL = strSQL & " , " & intFieldNo.ToString
                                        strSQL = strSQL & " ,'" & Replace(strFieldName, "'", "''") & "'"
                                        strSQL = strSQL & " ,'" & Replace(strFieldName, "'", "''") & "'"
                                        ' 主キー
                                        If strFLPrimaryKey.Length > 0 Then
                                            ' -1 is the Access True value; each key column is also
                                            ' counted for the promotion rule after the index step.
                                            strSQL = strSQL & " ,-1 "
                                            intPrimaryKeyColumnCount = intPrimaryKeyColumnCount + 1
                                        Else
                                            strSQL = strSQL & " ,0 "
                                        End If
                                        strSQL = strSQL & " ,0"
                                        ' chkTypeUpper only chooses the case of the stored Oracle
                                        ' type name, such as "varchar2" or "VARCHAR2".
                                        If chkTypeUpper.Checked = False Then
                                            strSQL = strSQL & " ,'" & Replace(strDataType.Trim.ToLower, "'", "''") & "'"
                                        Else
                                            strSQL = strSQL & " ,'" & Replace(strDataType.Trim.ToUpper, "'", "''") & "'"
                                        End If
                                        ' The same precision value fills both 整数桁数 and 長さ.
                                        strSQL = strSQL & " ,  " & intFLPrecisionNum.ToString
                                        strSQL = strSQL & " ,  " & intFLScaleNum.ToString
                                        strSQL = strSQL & " ,  " & intFLPrecisionNum.ToString
                                        strSQL = strSQL & " ,'" & Replace(strComments, "'", "''") & "'"
                                        ' Oracle reports NULLABLE as "Y" or "N"; anything other
                                        ' than "Y" is stored as 'NOT NULL'.
                                        If strNOT_NULL.ToUpper = "Y" Then
                                            strSQL = strSQL & " ,'NULL'"
                                        Else
                                            strSQL = strSQL & " ,'NOT NULL'"
                                        End If
                                        ' DomainID is 0 and REVERSE_DB -1 for every generated
                                        ' column row.
                                        strSQL = strSQL & " , 0"
                                        strSQL = strSQL & " ,-1"
                                        ' An empty default is stored as SQL NULL; otherwise the
                                        ' DATA_DEFAULT text is cleaned with pReplaceDbInvalidChar
                                        ' and stored as a string.
                                        If strDefault.Length = 0 Then
                                            strSQL = strSQL & " , NULL"
                                        Else
                                            strSQL = strSQL & " ,'" & Replace(pReplaceDbInvalidChar(strDefault, 0), "'", "''") & "'"
                                        End If
                                        strSQL = strSQL & " , NULL"
                                        strSQL = strSQL & " ) "
                                        objCommand.CommandText = strSQL
                                        objCommand.ExecuteNonQuery()
                                    Loop
                                End If
                            End If
                            ' The column reader stays open during all MDB writes above, which
                            ' works because they use a different connection; it must be closed
                            ' before objCmdDB runs the index query.
                            objDR.Close()

                            ' インデックス
                            pRetVal = ORAReverseIndex(objCmdDB, strOraTableName, infIdx, intPrimaryKeyCount)
                            ' When the index read fails, MAS_INDEX and the key promotion are
                            ' skipped for this table and the loop continues with the next one.
                            If pRetVal = eRetCode.failed Then
                                Continue For
                            End If

                            ' Index rows are replaced wholesale for the table's ID. This runs for
                            ' every table whose index read succeeded, whatever its REVERSE_DB
                            ' flag.
                            strSQL = "DELETE FROM MAS_INDEX"
                            strSQL = strSQL & " WHERE ID = " & lngTableID.ToString
                            objCommand.CommandText = strSQL
                            objCommand.ExecuteNonQuery()

                            ' One MAS_INDEX row per index column: ROWNO holds the column's
                            ' column_id and 順序 its zero-based position inside the index.
                            For intIdxNo As Integer = 0 To infIdx.Count - 1
                                infIdxWrk = infIdx(intIdxNo)
                                strSQL = "INSERT INTO MAS_INDEX"
                                strSQL = strSQL & " ("
                                strSQL = strSQL & " INDEX_NAME,ID,ROWNO"
                                strSQL = strSQL & ",備考,順序,作成年月日,更新年月日"
                                strSQL = strSQL & ",作成者,更新者"
                                strSQL = strSQL & ",make_server,COMPNAME"
                                strSQL = strSQL & ",bolUNIQUE,brinindex"
                                strSQL = strSQL & " ) Values ("
                                strSQL = strSQL & " '" & Replace(infIdxWrk.strIndexName, "'", "''") & "' "
                                strSQL = strSQL & ", " & lngTableID.ToString
                                strSQL = strSQL & ", " & infIdxWrk.intIndexRowNo.ToString
                                strSQL = strSQL & ",'-' "
                                strSQL = strSQL & ", " & infIdxWrk.intOrderNum.ToString
                                strSQL = strSQL & ", " & strNOW
                                strSQL = strSQL & ", " & strNOW
                                strSQL = strSQL & ",'" & Replace(mUserName, "'", "''") & "' "
                                strSQL = strSQL & ",'" & Replace(mUserName, "'", "''") & "' "
                                strSQL = strSQL & ", 0 "
                                strSQL = strSQL & ",'" & Replace(mComputerName, "'", "''") & "' "
                                strSQL = strSQL & ", NULL, NULL "
                                strSQL = strSQL & " )"
                                objCommand.CommandText = strSQL
                                objCommand.ExecuteNonQuery()
                            Next

                            ' 主キーがなく、ユニークインデックスが1つだけならその項目を主キーとする
                            If intPrimaryKeyColumnCount > 0 Then
                            ElseIf intPrimaryKeyCount = 0 Then
                            ElseIf intPrimaryKeyCount > 1 Then
                            Else
                                ' Reached only when no column was marked as a key and exactly one
                                ' unique index exists; every column of that unique index is then
                                ' set as a key. For example, with no constraint-index columns and
                                ' a single unique index on (A, B), both A and B get [KEY] = -1.
                                For intIdxNo As Integer = 0 To infIdx.Count - 1
                                    If infIdx(intIdxNo).strUNIQUENESS.ToUpper() = "UNIQUE" Then
                                        strSQL = "UPDATE MAS_TABLEDETAILES"
                                        strSQL = strSQL & " SET "
                                        strSQL = strSQL & " [KEY] = -1 "
                                        strSQL = strSQL & " WHERE ID = " & lngTableID.ToString
                                        strSQL = strSQL & " AND   項目名 = '" & Replace(infIdx(intIdxNo).strColumnName, "'", "''") & "' "
                                        objCommand.CommandText = strSQL
                                        objCommand.ExecuteNonQuery()
                                    End If
                                Next
                            End If
                        Next
                        rRetCode = eRetCode.ok
                    End If
                End If
            End If

        Catch ex As Exception
            ' A reader left open here would block the next command on mOraConn.
            If objDR IsNot Nothing Then objDR.Close()
            ' Any error ends the whole run, not just the current table; rows already written stay
            ' in the MDB and the method returns failed.
            strMessage = "ORADBtoMDBReverse.でエラーがありました."
            strMessage = strMessage & vbCrLf & " " & ex.Message
            MessageBox.Show(Me, strMessage, "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)

            AddLog(strMessage.Replace(vbCrLf, "."), True, True, "")

            strLog = ""

            ' The log names the table being processed and the last column name read when the error
            ' occurred, either of which may be empty.
            If strOraTableName.Length = 0 Then
            Else
                strLog = "TB : " & strOraTableName
            End If

            If strFieldName.Length = 0 Then
            Else
                strLog = strLog & "FD : " & strFieldName
            End If

            AddLog(strLog, True, True, "")

        Finally
            ' objConnMDB is Nothing when MDBConnect found no file.
            If objConnMDB IsNot Nothing Then
                ' Runs on success and on error, so the MDB file is released whenever a connection
                ' was opened.
                objConnMDB.Close()
                objConnMDB.Dispose()
            End If
        End Try

        ' The progress controls are hidden on every path, including after an exception.
        lblMessageStatus.Visible = False
        objProgressBar.Visible = False
        lblMessageCount.Visible = False
        Application.DoEvents()

        Return rRetCode

    End Function

    ''' <summary>
    ''' Fills rInfIdx with one entry per indexed column of strTableName and sets rintCountUnique to
    ''' the number of distinct unique indexes, returning ok when the query completes. It reuses the
    ''' caller's OracleCommand, so no other reader on that command may be open when it is called.
    ''' </summary>
    Private Function ORAReverseIndex(ByVal objCmdDB As OracleCommand, ByVal strTableName As String, ByRef rInfIdx As List(Of minfIndex), ByRef rintCountUnique As Integer) As eRetCode
        Dim rRetCode As eRetCode
        rRetCode = eRetCode.failed

        Dim strMessage As String = ""
        Dim strSQL As String = ""

        Dim infIdxWrk As New minfIndex

        Dim objDR As OracleDataReader = Nothing
        Dim strIndexNameCurrent As String = ""
        Dim intSortNum As Integer = 0

        ' ユニークインデックスの存在数
        rintCountUnique = 0
        ' Both outputs are reset first, so on failure the caller sees an empty list and a zero
        ' count rather than the previous table's indexes.
        rInfIdx.Clear()

        Try

            ' The inner joins keep only index entries whose column is a real table column, and the
            ' ordering groups each index's rows together in column position order, which the name
            ' comparison below relies on.
            strSQL = "SELECT  "
            strSQL = strSQL & "  i.index_name"
            strSQL = strSQL & " ,i.UNIQUENESS"
            strSQL = strSQL & " ,c.column_name"
            strSQL = strSQL & " ,t.column_id"
            strSQL = strSQL & " FROM USER_INDEXES i"
            strSQL = strSQL & " INNER JOIN user_ind_columns c"
            strSQL = strSQL & "    ON  i.table_name = c.table_name"
            strSQL = strSQL & "    AND i.INDEX_NAME = c.INDEX_NAME"
            strSQL = strSQL & " INNER JOIN USER_TAB_COLUMNS t"
            strSQL = strSQL & "    ON  c.table_name  = t.table_name"
            strSQL = strSQL & "    AND c.COLUMN_NAME = t.COLUMN_NAME"
            strSQL = strSQL & " where i.table_name = '" & Replace(strTableName, "'", "''") & "'"
            strSQL = strSQL & " order by i.index_name,c.COLUMN_POSITION"
            objCmdDB.CommandText = strSQL
            objDR = objCmdDB.ExecuteReader()

            If objDR.HasRows = False Then
            Else
                Do While objDR.Read
                    ' Entries carry the table name, index name, column name, column_id and the
                    ' UNIQUE/NONUNIQUE flag reported by Oracle.
                    infIdxWrk.strTableName = strTableName
                    ' インデックス名
                    infIdxWrk.strIndexName = pIn2String(objDR("index_name"), False, "", False)
                    infIdxWrk.strColumnName = pIn2String(objDR("column_name"), False, "", False)
                    ' column_id is read as text and converted with CInt, so a missing value would
                    ' raise and make the method return failed.
                    infIdxWrk.intIndexRowNo = CInt(pIn2String(objDR("column_id"), False, "", False))
                    infIdxWrk.strUNIQUENESS = pIn2String(objDR("UNIQUENESS"), False, "", False)

                    ' Rows of the same index arrive consecutively, so a change of name marks the
                    ' start of a new index; for example IX1(A,B) and UX2(C) give order numbers 0,
                    ' 1, 0.
                    If strIndexNameCurrent = infIdxWrk.strIndexName Then
                        intSortNum = intSortNum + 1
                    Else
                        intSortNum = 0
                        ' Uniqueness is counted only on the first row of each index, so a
                        ' two-column unique index adds 1, not 2.
                        If infIdxWrk.strUNIQUENESS.ToUpper() <> "UNIQUE" Then
                        Else
                            rintCountUnique = rintCountUnique + 1
                        End If
                    End If
                    ' intOrderNum is the zero-based position within the index and becomes 順序 in
                    ' MAS_INDEX.
                    infIdxWrk.intOrderNum = intSortNum

                    rInfIdx.Add(infIdxWrk)
                    strIndexNameCurrent = infIdxWrk.strIndexName
                Loop
            End If
            ' The reader is closed before returning so the caller can reuse objCmdDB for the next
            ' table.
            objDR.Close()

            rRetCode = eRetCode.ok

        Catch ex As Exception
            ' Errors are only logged here; the caller skips the table's index step when it sees
            ' failed.
            strMessage = "ORAReverseIndex.でエラーがありました."
            strMessage = strMessage & vbCrLf & " " & ex.Message
            AddLog(strMessage.Replace(vbCrLf, "."), True, True, "")

        End Try

        Return rRetCode

    End Function

End Class

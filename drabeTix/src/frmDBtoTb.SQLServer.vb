' Connects the form to a SQL Server database, then copies the table and column definitions found
' there into the MAS_TABLEINFO and MAS_TABLEDETAILES tables of an Access (MDB) file opened through
' OleDb. SQLServerDbConnection has to run successfully first, because it opens mSQLServerConn and
' SQLServerDBtoMDBReverse runs every SQL Server query on that shared connection. For each table,
' the reverse step can count rows, reads the columns, and then finds or inserts the MAS_TABLEINFO
' row keyed by 画面名等 and システム名. It then rewrites that row's MAS_TABLEDETAILES rows. Progress is
' shown in a label and a progress bar, and each outcome goes to AddLog.
Imports System.Data.SqlClient

Partial Public Class frmDBtoTb
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds a connection string from the SQL Server text boxes and opens mSQLServerConn. It
    ''' returns eRetCode.ok only when Open succeeds, and only then adds a summary line to
    ''' lstSQLServerList. Any exception is caught, shown in a message box and logged, so the result
    ''' stays failed and mbolConnectDB stays False.
    ''' </summary>
    Private Function SQLServerDbConnection() As eRetCode
        ' Assigning to the function name sets the return value, so an exception or early exit
        ' after this line reports failed.
        SQLServerDbConnection = eRetCode.failed
        Dim strMsg As String = ""
        Dim strHOSTNAME As String = pIn2String(txtSQLServerHostName.Text.Trim, False, "", False)
        ' The port is kept as text here and parsed with CDbl below, so it has to be numeric text.
        Dim strDBPORT As String = pIn2Number(txtSQLServerPort.Text.Trim)
        Dim strDBUSERID As String = pIn2String(txtSQLServerUserName.Text.Trim, False, "", False)
        Dim strDBPASSWORD As String = pIn2String(txtSQLServerPassword.Text.Trim, False, "", False)
        Dim strDBNAME As String = pIn2String(txtSQLServerDBname.Text.Trim, False, "", False)

        Dim strConnectionString As String = ""
        Dim strMSG_List As String = ""
        ' The list is hidden and the flag cleared before the attempt, so a failed connection
        ' leaves no connected state behind.
        lstSQLServerList.Visible = False
        mbolConnectDB = False

        ' The list line holds the host padded by pAddRightSpace to width 20, then the
        ' tab-separated user, an empty password field, the database name and the port, each of the
        ' later fields prefixed by mSPACE100.
        strMSG_List = pAddRightSpace(strHOSTNAME, 20)
        strMSG_List &= vbTab & strDBUSERID
        ' The password field stays empty: the list is saved as plain text.
        strMSG_List &= vbTab & Me.mSPACE100
        strMSG_List &= vbTab & Me.mSPACE100 & strDBNAME
        strMSG_List &= vbTab & Me.mSPACE100 & strDBPORT

        ' Port 0 or the default 1433 leaves the port out of Data Source. Any other port is
        ' appended after a comma, so host "db01" with port 1450 gives "db01,1450".
        If CDbl(strDBPORT) = 0 Or
           CDbl(strDBPORT) = 1433 Then
            strConnectionString = " Data Source      = " & strHOSTNAME
        Else
            strConnectionString = " Data Source      = " & strHOSTNAME & "," & strDBPORT
        End If
        ' User ID and Password in the string select SQL Server authentication rather than Windows
        ' authentication.
        strConnectionString &= ";User ID         = " & strDBUSERID
        strConnectionString &= ";Password        = " & strDBPASSWORD
        strConnectionString &= ";Initial Catalog = " & strDBNAME
        Try
            ' mSQLServerConn is the field that SQLServerDBtoMDBReverse later uses for all of its
            ' queries.
            mSQLServerConn = New SqlConnection()
            mSQLServerConn.ConnectionString = strConnectionString
            mSQLServerConn.Open()
            ' The flag is set only after Open has returned without throwing.
            mbolConnectDB = True

            SQLServerDbConnection = eRetCode.ok
            pAddListBoxItem(strMSG_List, lstSQLServerList, True, False, True, False, False, False, True)
            AddLog("SQLServer.に接続しました.", True, False, "")
            AddLog(strHOSTNAME & " : " & strDBNAME, False, False, "")
        Catch ex As Exception
            ' The log gets the message with its line break removed, followed by the host and user.
            ' The password is not written to the log.
            strMsg = "SQLServerDbConnection.でエラーがありました."
            strMsg &= vbNewLine & " " & ex.Message
            MessageBox.Show(Me, strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            AddLog(strMsg.Replace(vbNewLine, ""), True, True, "")
            AddLog(strHOSTNAME & " : " & strDBUSERID, False, False, "")
        End Try
    End Function

    ''' <summary>
    ''' SQLServerDBをMDBにリバースする.
    ''' </summary>
    Private Function SQLServerDBtoMDBReverse(ByVal strFileFull As String, _
                                             ByVal strSystemNm As String) _
                                             As eRetCode
        ' Reads every table of the connected SQL Server database and records it in the MDB file
        ' strFileFull under the system name strSystemNm. The result is ok only when the loop over
        ' all tables finishes. A failed MDB connection, an empty table list or any exception
        ' leaves it failed.
        SQLServerDBtoMDBReverse = eRetCode.failed

        Dim strMsg As String = ""

        Dim intTblCount As Integer = 0

        Dim blnIsExists As Boolean = False

        Dim strMDBTableNm As String = ""
        Dim strTableNm As String = ""
        Dim strShortName As String = ""

        Dim intStringLen As Integer = 0

        Dim cmd As New System.Data.SqlClient.SqlCommand()
        Dim reader As System.Data.SqlClient.SqlDataReader = Nothing
        Dim strSQLServerUser As String = txtSQLServerUserName.Text.Trim()
        Dim oTables As New List(Of minfTable)
        Dim oTable As New minfTable

        Dim strTitle As String = ""

        Dim intRowNo As Integer = 0

        Dim strFieldName As String = ""
        Dim strDataType As String = ""
        Dim lngLength As Long = 0
        Dim intPrecision As Integer = 0
        Dim intScale As Integer = 0
        Dim strDefault As String = ""
        Dim strPrimaryKey As String = ""
        Dim strNullable As String = ""
        Dim strComments As String = ""

        Dim dblRecCount As Double = 0

        Dim cnMDB As System.Data.OleDb.OleDbConnection = Nothing
        Dim cmdOle As New System.Data.OleDb.OleDbCommand()
        Dim readerOle As System.Data.OleDb.OleDbDataReader = Nothing

        Dim strSQL As String = ""
        Dim lngID As Long = 0
        ' MAX_COMMENTS caps the length of the text stored in 概要 for tables and in 備考 for columns.
        Dim MAX_COMMENTS As Integer = 254
        Dim mPrefix As String = ""
        Dim mSuffix As String = ""

        Dim blnIsReverseTable As Boolean = False
        Dim intReverseDB As Integer = 0


        lblMessageStatus.Visible = True
        objProgressBar.Visible = True
        Application.DoEvents()

        ' The chosen string is added before or after each table name to form the MDB table name,
        ' unless it is mMSG_NON. For example, "SV_" placed before "ORDERS" gives "SV_ORDERS".
        Select Case cmbAddString.Text
            Case mMSG_NON
                mPrefix = ""
                mSuffix = ""

            Case Else
                If cmbAddPos.Text = mMSG_BEFORE Then
                    mPrefix = cmbAddString.Text.Trim
                    mSuffix = ""
                Else
                    mPrefix = ""
                    mSuffix = cmbAddString.Text.Trim
                End If
        End Select

        Try
            ' MDBConnect opens cnMDB, and the Finally block closes it on every path out of the
            ' Try.
            pRetVal = MDBConnect(strFileFull, cnMDB)
            If pRetVal = eRetCode.failed Then
                strMsg = "MDBファイルに接続できませんでした."
                AddLog(strMsg.Replace(vbCrLf, "."), True, True, "")

                strMsg = txtMDBFile.Text
                AddLog(strMsg.Replace(vbCrLf, "."), False, True, "")
                ' Exit Try skips the Catch and runs Finally, so the function returns failed
                ' without showing a message box.
                Exit Try
            End If


            strMsg = strSQLServerUser & " から " & txtMDBFile.Text & "." & strSystemNm & " へ"
            AddLog(strMsg, False, False, "")

            ' Both commands are reused for every query. SqlClient allows one open reader per
            ' connection unless MARS is enabled, so each reader below is closed before the next
            ' ExecuteReader on cmd.
            cmd.Connection = mSQLServerConn
            cmdOle.Connection = cnMDB

            ' Returns one row per user table with its schema name, its table-level description
            ' (the extended property with minor_id 0) and its object_id. The LEFT JOINs keep
            ' tables that have no description, and those get a NULL comment. Rows are sorted by
            ' table name and then by schema.
            strSQL = "SELECT"
            strSQL &= "	 u.NAME   as TABLE_OWNER"
            strSQL &= "	,t.NAME   as TABLE_NAME"
            strSQL &= "	,ep.VALUE as COMMENTS"
            strSQL &= "	,t.object_id"
            strSQL &= "	FROM sys.tables AS t"
            strSQL &= "		 LEFT OUTER JOIN sys.extended_properties as ep"
            strSQL &= "			ON t.object_id = ep.major_id AND ep.minor_id = 0"
            strSQL &= "		 LEFT OUTER JOIN sysobjects as o"
            strSQL &= "			ON t.object_id = o.id"
            ' sysobjects.uid is the schema's ID, so TABLE_OWNER is the schema name.
            strSQL &= "		 LEFT OUTER JOIN sys.schemas as u"
            strSQL &= "			ON o.uid = u.schema_id"
            strSQL &= " Order By 2,1"
            cmd.CommandText = strSQL

            reader = cmd.ExecuteReader()
            ' With no rows, the function logs and leaves through Exit Try, and the result stays
            ' failed.
            If reader.HasRows = False Then
                strMsg = strSQLServerUser & ".にテーブルはありませんでした."
                AddLog(strMsg, False, True, "")
                reader.Close()
                Exit Try
            End If

            Do While (reader.Read())
                With oTable
                    .strTableOWNER = pIn2String(reader("TABLE_OWNER"), False, "", False)
                    .strTableName = pIn2String(reader("TABLE_NAME"), False, "", False)
                    .strComment = pIn2String(reader("COMMENTS"), False, "", False)
                    .lngObjectID = pIn2Number(reader("object_id"))
                End With
                oTables.Add(oTable)
            Loop
            reader.Close()

            If oTables.Count = 0 Then
                strMsg = strSQLServerUser & ".にテーブルはありませんでした."
                AddLog(strMsg, False, True, "")
                Exit Try
            End If

            strMsg = strSQLServerUser & ".に " & oTables.Count.ToString("#,0") & " のテーブルがありました."
            AddLog(strMsg, False, False, "")

            ' Maximum is the count plus 1, and Value only runs from 0 to count minus 1, so the bar
            ' never reaches its maximum inside the loop.
            objProgressBar.Maximum = oTables.Count + 1
            objProgressBar.Minimum = 0
            objProgressBar.Value = 0

            For intTblCount = 0 To oTables.Count - 1

                strTableNm = oTables(intTblCount).strTableName
                ' strTableNm is the SQL Server name, used in the queries and as the 画面名等 key.
                ' strMDBTableNm adds the prefix or suffix and is stored in テーブル名.
                strMDBTableNm = mPrefix & oTables(intTblCount).strTableName & mSuffix

                strComments = oTables(intTblCount).strComment
                lngID = oTables(intTblCount).lngObjectID

                ' Comments are cleaned first and then cut to MAX_COMMENTS characters.
                ' Cutting after cleaning keeps the stored value within the limit.
                If strComments.Length > 0 Then
                    strComments = pReplaceDbInvalidChar(strComments, 0)
                End If

                If strComments.Length > MAX_COMMENTS Then
                    strComments = strComments.Substring(0, MAX_COMMENTS)
                End If

                ' 略名 is the first 20 characters of the MDB name, trimmed. A 27-character name such
                ' as "SV_CUSTOMER_ADDRESS_HISTORY" becomes "SV_CUSTOMER_ADDRESS_", and names of up
                ' to 20 characters are kept whole.
                intStringLen = strMDBTableNm.Length
                If intStringLen > 20 Then
                    intStringLen = 20
                End If

                strShortName = strMDBTableNm.Substring(0, intStringLen).Trim()

                lblMessageStatus.Text = " " & strTableNm & " 処理中です..."

                AddLog(" Reverce : " & strTableNm, False, False, "")

                objProgressBar.Value = intTblCount
                ' DoEvents lets the label and progress bar repaint during the long loop.
                Application.DoEvents()

                dblRecCount = 0
                ' The row count is taken only when chkGetCount is checked. Otherwise 現在数 is
                ' written as 0.
                If chkGetCount.Checked = False Then
                    dblRecCount = 0
                Else
                    'レコード件数取得
                    lblMessageCount.Visible = True
                    Application.DoEvents()

                    lblMessageCount.Visible = True
                    Application.DoEvents()

                    strSQL = "SELECT "
                    strSQL &= " COUNT(*) CNT"
                    ' Each "]" is doubled so that a name containing "]" stays one bracketed
                    ' identifier. The schema goes in front, so a table outside the login's default
                    ' schema is found too.
                    strSQL &= " FROM [" & oTables(intTblCount).strTableOWNER.Replace("]", "]]") & "].[" & strTableNm.Replace("]", "]]") & "]"
                    cmd.CommandText = strSQL
                    cmd.Parameters.Clear()

                    reader = cmd.ExecuteReader()

                    If reader.HasRows Then
                        reader.Read()
                        dblRecCount = pIn2Number(reader("CNT"))
                    Else

                    End If

                    ' The count reader is closed here so the column query can open its own reader
                    ' on the same connection.
                    reader.Close()

                End If

                ' This returns one row per column of the table whose object_id is lngID, in
                ' column_id order. The subquery supplies key_ordinal only for primary key columns
                ' of the table named @TableName, matched by column name. Every other column gets
                ' NULL there, which ends up as an empty strPrimaryKey.
                strSQL = " SELECT"
                strSQL &= " c.name    as COLUMN_NAME"
                strSQL &= " ,tp.name  as DATA_TYPE"
                strSQL &= " ,c.max_length as DATA_LENGTH"
                strSQL &= " ,0 as DATA_PRECISION"
                strSQL &= " ,c.scale  as DATA_SCALE"
                strSQL &= " ,c.is_nullable as NULLABLE"
                strSQL &= " ,c.column_id as column_id"
                strSQL &= " ,df.name  as DATA_DEFAULT"
                strSQL &= " ,ep.value as COMMENTS"
                strSQL &= " ,pk.key_ordinal  as PK_NAME"
                strSQL &= " FROM sys.columns as c"
                strSQL &= " 	LEFT OUTER JOIN sys.tables as t"
                strSQL &= " 		ON  c.object_id = t.object_id "
                strSQL &= " 	LEFT OUTER JOIN sys.schemas as s"
                strSQL &= " 		ON  s.schema_id = t.schema_id"
                strSQL &= " 	LEFT OUTER JOIN sys.types as tp"
                strSQL &= " 		ON  c.system_type_id = tp.system_type_id"
                strSQL &= "        AND c.user_type_id  = tp.user_type_id"
                strSQL &= " 	LEFT OUTER JOIN sys.default_constraints as df"
                strSQL &= " 		ON  df.parent_object_id = c.object_id"
                strSQL &= "        AND df.parent_column_id = c.column_id"
                strSQL &= "    LEFT JOIN sys.extended_properties as ep"
                strSQL &= "        ON  ep.major_id = c.object_id "
                strSQL &= "        AND ep.minor_id = C.column_id "
                strSQL &= "	LEFT OUTER JOIN ("
                strSQL &= "		SELECT"
                strSQL &= "			idx_cols.key_ordinal AS key_ordinal"
                strSQL &= "			,cols.name            AS col_name"
                strSQL &= "		FROM sys.tables tbls"
                strSQL &= "			INNER JOIN sys.key_constraints key_const "
                strSQL &= "				ON  tbls.object_id = key_const.parent_object_id"
                strSQL &= "				AND key_const.type = 'PK'"
                strSQL &= "				AND tbls.name=@TableName"
                strSQL &= "			INNER JOIN sys.index_columns idx_cols"
                strSQL &= "				ON  key_const.parent_object_id = idx_cols.object_id"
                strSQL &= "				AND key_const.unique_index_id = idx_cols.index_id"
                strSQL &= "			INNER JOIN sys.columns cols"
                strSQL &= "				ON  idx_cols.object_id = cols.object_id"
                strSQL &= "				AND idx_cols.column_id = cols.column_id"
                strSQL &= "	) AS pk "
                strSQL &= "	ON  c.name = pk.col_name"
                strSQL &= " WHERE c.object_id = " & lngID.ToString
                strSQL &= " ORDER BY c.column_id"
                cmd.CommandText = strSQL
                cmd.Parameters.Clear()
                ' The parameters are cleared first because cmd is shared with the count query.
                ' @TableName is the only parameter, and the object_id is written into the text as
                ' a number.
                cmd.Parameters.AddWithValue("@TableName", strTableNm)

                reader = cmd.ExecuteReader()

                ' A table with no column rows gets a log entry only, and no MAS_ tables are
                ' touched for it.
                If reader.HasRows = False Then
                    strMsg = strSQLServerUser & ".にテーブルはありませんでした."
                    AddLog(strMsg, False, True, "")
                    reader.Close()
                Else

                    ' lngID now changes from the SQL Server object_id to the MAS_TABLEINFO ID. A
                    ' value of 0 means no ID was found, which is checked before the details are
                    ' written.
                    lngID = 0

                    ' The row is looked up by 画面名等 and システム名, with the SQL Server table name and
                    ' strSystemNm. OleDb "?" parameters are matched by position, so the
                    ' AddWithValue calls must follow the order of the placeholders. A Nothing
                    ' system name is passed as "".
                    strSQL = "Select "
                    strSQL &= " * "
                    strSQL &= " FROM MAS_TABLEINFO "
                    strSQL &= " WHERE 画面名等   = ?"
                    strSQL &= " AND   システム名 = ?"
                    cmdOle.CommandText = strSQL
                    cmdOle.Parameters.Clear()
                    cmdOle.Parameters.AddWithValue("?", strTableNm)
                    cmdOle.Parameters.AddWithValue("?", If(strSystemNm, ""))

                    readerOle = cmdOle.ExecuteReader()
                    If readerOle.HasRows = False Then
                        blnIsExists = False
                    Else
                        readerOle.Read()
                        blnIsExists = True
                        lngID = pIn2Number(readerOle("ID"))
                        intReverseDB = pIn2Number(readerOle("REVERSE_DB"))
                        ' A nonzero REVERSE_DB marks a row that reverse maintains. A 0 marks a
                        ' standard row, whose 日本語名 and column details are left as they are.
                        If intReverseDB = 0 Then
                            blnIsReverseTable = False
                        Else
                            blnIsReverseTable = True
                        End If
                    End If
                    readerOle.Close()

                    If blnIsExists = True Then
                        'Update MAS_TABLEINFO
                        strSQL = "UPDATE MAS_TABLEINFO"
                        strSQL &= " SET "
                        cmdOle.Parameters.Clear()
                        ' A standard row gets only 現在数, テーブル名 and ファイル種別 updated. A reverse row
                        ' also gets 日本語名, set to the SQL Server name or the MDB name depending on
                        ' chkNameJPN.
                        If blnIsReverseTable = False Then
                            strSQL &= " 現在数  = " & dblRecCount.ToString
                        Else
                            If chkNameJPN.Checked = False Then
                                strSQL &= " 日本語名  = ?"
                                cmdOle.Parameters.AddWithValue("?", strTableNm)
                            Else
                                strSQL &= " 日本語名  = ?"
                                cmdOle.Parameters.AddWithValue("?", strMDBTableNm)
                            End If
                            strSQL &= ",現在数  = " & dblRecCount.ToString
                        End If
                        ' In the reverse branch the 日本語名 parameter is added before this one, which
                        ' matches the order of the two placeholders in the text.
                        strSQL &= " ,テーブル名    = ?"
                        cmdOle.Parameters.AddWithValue("?", strMDBTableNm)
                        strSQL &= " ,ファイル種別  = 'SQL Server'"
                        strSQL &= " WHERE ID       =  " & lngID.ToString
                        cmdOle.CommandText = strSQL
                        cmdOle.ExecuteNonQuery()

                    Else
                        'insert MAS_TABLEINFO
                        strSQL = " InSert Into MAS_TABLEINFO ( "
                        strSQL &= "  システム名"
                        strSQL &= " ,画面名等"
                        strSQL &= " ,テーブル名"
                        strSQL &= " ,日本語名"
                        strSQL &= " ,分類"
                        strSQL &= " ,概要"
                        strSQL &= " ,格納先"
                        strSQL &= " ,ファイル種別"
                        strSQL &= " ,作成年月日"
                        strSQL &= " ,更新年月日"
                        strSQL &= " ,作成者"
                        strSQL &= " ,修正許可"
                        strSQL &= " ,削除フラグ"
                        strSQL &= " ,REVERSE_DB"
                        strSQL &= " ,略名"
                        strSQL &= " ,作成間隔"
                        strSQL &= " ,現在数"
                        strSQL &= " ,現在保持"
                        strSQL &= " ) Values ("
                        cmdOle.Parameters.Clear()
                        strSQL &= "  ?"
                        cmdOle.Parameters.AddWithValue("?", If(strSystemNm, ""))
                        strSQL &= " ,?"
                        cmdOle.Parameters.AddWithValue("?", strTableNm)
                        strSQL &= " ,?"
                        cmdOle.Parameters.AddWithValue("?", strMDBTableNm)
                        If chkNameJPN.Checked = False Then
                            strSQL &= " ,?"
                            cmdOle.Parameters.AddWithValue("?", strTableNm)
                        Else
                            strSQL &= " ,?"
                            cmdOle.Parameters.AddWithValue("?", strMDBTableNm)
                        End If
                        strSQL &= " ,?"
                        ' Any Nothing returned by GetTableNameTo分類 is stored as an empty string.
                        cmdOle.Parameters.AddWithValue("?", If(GetTableNameTo分類(strTableNm), ""))
                        ' 概要 gets the cleaned table description, or "Reverse : " plus the table
                        ' name when the table has none.
                        If strComments.Length = 0 Then
                            strSQL &= " ,?"
                            cmdOle.Parameters.AddWithValue("?", "Reverse : " & strTableNm)
                        Else
                            strSQL &= " ,?"
                            cmdOle.Parameters.AddWithValue("?", strComments)
                        End If
                        strSQL &= " ,'Server'"
                        strSQL &= " ,'SQL Server'"
                        ' The creation and update times go into the SQL as text built by
                        ' pDBDateSQL, not as parameters.
                        strSQL &= " , " & pDBDateSQL(Now, "yyyy/MM/dd HH:mm:ss")
                        strSQL &= " , " & pDBDateSQL(Now, "yyyy/MM/dd HH:mm:ss")
                        strSQL &= " ,?"
                        cmdOle.Parameters.AddWithValue("?", mUserName)
                        strSQL &= " ,0"
                        strSQL &= " ,0"
                        strSQL &= " ,-1"
                        strSQL &= " ,?"
                        cmdOle.Parameters.AddWithValue("?", strShortName)
                        strSQL &= " ,'適時'"
                        strSQL &= " , " & dblRecCount.ToString
                        strSQL &= " , 1"
                        strSQL &= " ) "
                        cmdOle.CommandText = strSQL
                        cmdOle.ExecuteNonQuery()

                        ' The new row is read back by the same key to get the ID that the MDB
                        ' assigned to it. If it is not found, lngID stays 0 and the details are
                        ' skipped.
                        strSQL = "Select "
                        strSQL &= " * "
                        strSQL &= " FROM MAS_TABLEINFO"
                        strSQL &= " WHERE 画面名等   = ?"
                        strSQL &= " AND   システム名 = ?"
                        cmdOle.CommandText = strSQL
                        cmdOle.Parameters.Clear()
                        cmdOle.Parameters.AddWithValue("?", strTableNm)
                        cmdOle.Parameters.AddWithValue("?", If(strSystemNm, ""))

                        readerOle = cmdOle.ExecuteReader()

                        If readerOle.HasRows = False Then
                        Else
                            readerOle.Read()
                            lngID = pIn2Number(readerOle("ID"))

                        End If

                        readerOle.Close()

                        ' A row that was just inserted is always treated as reverse, so its column
                        ' details are written.
                        blnIsReverseTable = True

                    End If

                    ' The column details are written only for reverse rows whose ID is known.
                    ' Every other case only logs.
                    If blnIsReverseTable = False Then
                        strMsg = strMDBTableNm & ".は、標準(リバースでない)として登録されています."
                        AddLog(strMsg, False, True, mMSG_INFO)

                    ElseIf lngID = 0 Then
                        strMsg = strMDBTableNm & ".は、TableIDが取得できませんでした."
                        AddLog(strMsg, False, True, "")

                    Else
                        ' The existing detail rows for this ID are deleted first, so a second run
                        ' replaces the column list instead of adding to it.
                        strSQL = "Delete FROM MAS_TABLEDETAILES"
                        strSQL &= " WHERE ID = " & lngID.ToString
                        cmdOle.CommandText = strSQL
                        cmdOle.Parameters.Clear()
                        cmdOle.ExecuteNonQuery()

                        ' The column reader opened above is still positioned before its first row,
                        ' so this loop walks every column in column_id order.
                        Do While (reader.Read())

                            '項目名
                            strFieldName = pIn2String(reader("COLUMN_NAME"), False, "", False)

                            ' column_id is used for both ROWNO and 表示順, so the stored order
                            ' follows the column order in SQL Server.
                            intRowNo = pIn2Number(reader("column_id"))

                            ' strPrimaryKey is empty except for primary key columns, and it decides the
                            ' [KEY] flag written below.
                            strPrimaryKey = pIn2String(reader("PK_NAME"), False, "", False).ToLower()
                            'データタイプ
                            strDataType = pIn2String(reader("DATA_TYPE"), False, "", False)
                            intPrecision = pIn2Number(reader("DATA_PRECISION"))
                            intScale = pIn2Number(reader("DATA_SCALE"))
                            ' max_length is in bytes and is -1 for the max types, so nvarchar(10)
                            ' is stored as 20.
                            lngLength = pIn2Number(reader("DATA_LENGTH"))
                            strDefault = pIn2String(reader("DATA_DEFAULT"), False, "", False)
                            strNullable = pIn2String(reader("NULLABLE"), False, "", False)
                            strComments = pIn2String(reader("COMMENTS"), False, "", False)
                            '文字列中のＣＲ、ＬＦを変換する
                            If strComments.Length > 0 Then
                                strComments = pReplaceDbInvalidChar(strComments, 0)
                            End If
                            If strComments.Length > MAX_COMMENTS Then
                                strComments = strComments.Substring(0, MAX_COMMENTS)
                            End If

                            ' Numbers go into the text directly, and the strings go in as
                            ' positional parameters in this order: 日本語名, 項目名, 型, 備考 and, when
                            ' present, 初期値. The column name fills both 日本語名 and 項目名.
                            strSQL = " InSert Into MAS_TABLEDETAILES ( "
                            strSQL &= "   ID"
                            strSQL &= " , ROWNO"
                            strSQL &= " , 表示順"
                            strSQL &= " , 日本語名"
                            strSQL &= " , 項目名"
                            strSQL &= " ,[KEY]"
                            strSQL &= " ,[INDEX]"
                            strSQL &= " , 型"
                            strSQL &= " , 整数桁数"
                            strSQL &= " , 少数桁数"
                            strSQL &= " , 長さ"
                            strSQL &= " , 備考"
                            strSQL &= " ,[Null値] "
                            strSQL &= " , DomainID"
                            strSQL &= " , REVERSE_DB"
                            strSQL &= " , 初期値"
                            strSQL &= " , 項目分類"
                            strSQL &= " ) Values ("
                            cmdOle.Parameters.Clear()
                            strSQL &= "   " & lngID.ToString                                ' ID 
                            strSQL &= " , " & intRowNo.ToString                             ' ROWNO,
                            strSQL &= " , " & intRowNo.ToString                             ' 表示順,
                            strSQL &= " ,?"                                                 ' 日本語名, 
                            cmdOle.Parameters.AddWithValue("?", strFieldName)
                            strSQL &= " ,?"                                                 ' 項目名,
                            cmdOle.Parameters.AddWithValue("?", strFieldName)
                            ' Only primary key columns have a non-empty strPrimaryKey, and they
                            ' get -1 in [KEY].
                            If strPrimaryKey.Length > 0 Then
                                strSQL &= " ,-1 "                                           ' [KEY]
                            Else
                                strSQL &= " ,0 "
                            End If
                            strSQL &= " ,0"                                                 ' [INDEX],
                            ' chkTypeUpper decides the case of the stored type name, for example
                            ' "nvarchar" or "NVARCHAR".
                            If chkTypeUpper.Checked = False Then
                                strSQL &= " ,?"                                             ' 型,
                                cmdOle.Parameters.AddWithValue("?", strDataType.Trim.ToLower())
                            Else
                                strSQL &= " ,?"                                             ' 型,
                                cmdOle.Parameters.AddWithValue("?", strDataType.Trim.ToUpper())
                            End If
                            ' DATA_PRECISION is the literal 0 in the column query, so 整数桁数 receives
                            ' 0. 少数桁数 receives c.scale and 長さ c.max_length.
                            strSQL &= " ,  " & intPrecision.ToString                                ' 整数桁数,
                            strSQL &= " ,  " & intScale.ToString                                ' 少数桁数,
                            strSQL &= " ,  " & lngLength.ToString                                ' 長さ,
                            strSQL &= " ,?"                                                 ' 備考,
                            cmdOle.Parameters.AddWithValue("?", strComments)
                            ' is_nullable is a bit, which reads as True or False.
                            If strNullable.ToUpper = "TRUE" Then
                                strSQL &= " ,'NULL'"                                        ' [Null値] 
                            Else
                                strSQL &= " ,'NOT NULL'"
                            End If
                            strSQL &= " , 0"                                                    ' DomainID,
                            strSQL &= " ,-1"                                                    ' REVERSE_DB,       
                            ' DATA_DEFAULT comes from df.name, so 初期値 receives the default
                            ' constraint's name, cleaned by pReplaceDbInvalidChar. A column with
                            ' no default constraint gets NULL.
                            If strDefault.Length = 0 Then
                                strSQL &= " , NULL"
                            Else
                                strSQL &= " ,?"
                                cmdOle.Parameters.AddWithValue("?", pReplaceDbInvalidChar(strDefault, 0))
                            End If
                            ' 項目分類 is always written as NULL.
                            strSQL &= " , NULL"
                            strSQL &= " ) "
                            cmdOle.CommandText = strSQL
                            cmdOle.ExecuteNonQuery()

                        Loop

                    End If

                End If

                ' Closes the column reader on both branches before the next table's queries run on
                ' cmd.
                reader.Close()

            Next intTblCount
            ' The result is set to ok only after every table has been processed.
            SQLServerDBtoMDBReverse = eRetCode.ok


        Catch ex As Exception
            ' A reader left open here would block the next command on mSQLServerConn.
            If reader IsNot Nothing Then reader.Close()
            strMsg = "SQLServerDBtoMDBReverse.でエラーがありました."
            strMsg = strMsg & vbCrLf & " " & ex.Message
            MessageBox.Show(Me, strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            AddLog(strMsg.Replace(vbCrLf, "."), True, True, "")

            ' The title names the table and the column being handled when the exception occurred,
            ' to help locate the failure in the log.
            strTitle = ""
            If strTableNm.Length = 0 Then
            Else
                strTitle = "TB : " & strTableNm
            End If
            If strFieldName.Length = 0 Then
            Else
                strTitle &= "FD : " & strFieldName
            End If

            AddLog(strTitle, True, True, "")
        Finally
            ' Runs on every exit from the Try, including Exit Try and exceptions.
            If cnMDB IsNot Nothing Then
                cnMDB.Close()
                cnMDB.Dispose()
            End If
        End Try

        ' Exceptions are caught above, so the status UI is hidden on every path out of the
        ' function.
        lblMessageStatus.Visible = False
        lblMessageCount.Visible = False
        objProgressBar.Visible = False
        Application.DoEvents()

    End Function

End Class

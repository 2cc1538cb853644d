' Handles the events of a form that connects to an Oracle, MySQL or SQL Server database, picks an
' .mdb file and a target system listed in it, and then starts a reverse into that file. The radio
' buttons decide which connection panel is visible, and that visibility later selects the reverse
' and disconnect routine that runs. The shared flag mbolEvents stops the long-running handlers
' from re-entering each other, even when a double-click calls a connect handler directly. Options
' are saved to and restored from a Shift-JIS settings file for each connection, and outcomes are
' written to the owner-drawn log list.
Partial Public Class frmDBtoTb
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the list of systems from the .mdb in txtMDBFull. On success it shows cmdReverse and
    ''' restores the saved options for the current connection. lstMDBFile_DoubleClick also calls
    ''' this handler directly. The list must be filled before GetSaveReverseSetting runs, because
    ''' the saved target system is only applied when lstSystem already has items.
    ''' </summary>
    Private Sub cmdGetMDBSystemList_Click(sender As System.Object, e As System.EventArgs) Handles cmdGetMDBSystemList.Click

        ' Re-entrancy guard shared with the connect and reverse handlers, so a second click while
        ' one of them runs is ignored. Every path below falls through to the reset at the end of
        ' the handler.
        If mbolEvents Then Exit Sub
        mbolEvents = True

        ' Only the short file name is checked here, while the read itself uses the full path in
        ' txtMDBFull. With an empty name nothing is read, but the buttons and the message label
        ' are still reset below.
        If Me.txtMDBFile.Text.Length = 0 Then
        Else
            '                 ｺﾏﾝﾄﾞﾎﾞﾀﾝ,  戻る , 終了, 閉じる
            pEnabledCommandBoutton(Me, False, False, True)
            pShowMessageLabel(Me, Me.lblMessage, True, "取得中です...", 3)


            ' A failed read hides cmdReverse, so no reverse can be started against a file whose
            ' system list was not loaded.
            pRetVal = MDBGetSystemList(Me.txtMDBFull.Text.Trim)

            If pRetVal = eRetCode.failed Then
                '　取得に失敗した?? 
                Me.cmdReverse.Visible = False
            Else
                Me.cmdReverse.Visible = True

                '           前回設定の読み込み
                GetSaveReverseSetting(eGetSave.eGet)

            End If
        End If

        ' Runs on every path: it restores the buttons and hides the label that was shown above.
        pEnabledCommandBoutton(Me, True, False, True)
        pShowMessageLabel(Me, Me.lblMessage, False, "接続中です...", 3)
        mbolEvents = False
    End Sub
    '==========================================================================================================
    '   [機能]      追加文字ボタンをクリック 
    '               
    '   [返値]      
    '               
    '   [機能説明]  
    '   [備考]      
    '   [機能改訂]  
    '==========================================================================================================
    Private Sub cmdAddStringDbName_Click(sender As System.Object, e As System.EventArgs) Handles cmdAddStringDbName.Click

        ' Builds a suggested prefix or suffix from the name of the current connection: the Oracle
        ' user, the SQL Server database or the MySQL schema. For example, MySQL schema "SALES"
        ' with mMSG_BEFORE selected gives "SALES_", and any other position gives "_SALES". These
        ' are the two shapes that ChkForm accepts.
        Dim strSysUserName As String = "" ' 追加文字
        '--------------------------------------------------------
        '       リバース方式を選択
        '--------------------------------------------------------
        If Me.rdoOra.Checked Then
            ' ローカルのシステム名はユーザー名がシステムになる
            strSysUserName = Me.txtOraUserName.Text.Trim
        ElseIf Me.rdoSQLServer.Checked Then
            strSysUserName = Me.txtSQLServerDBname.Text.Trim
        ElseIf Me.rdoMySQL.Checked Then
            strSysUserName = Me.txtMySQLSchema.Text.Trim
        End If
        ' With no name entered, the add-string box is left as it was.
        If strSysUserName.Length = 0 Then
            Exit Sub
        End If
        If Me.cmbAddPos.Text = mMSG_BEFORE Then
            Me.cmbAddString.Text = strSysUserName.Trim & "_"
        Else
            Me.cmbAddString.Text = "_" & strSysUserName.Trim
        End If


    End Sub
    '==========================================================================================================
    '   [機能]      日本語名を使う をクリック 
    '               
    '   [返値]      
    '               
    '   [機能説明]  
    '   [備考]      
    '   [機能改訂]  
    '==========================================================================================================
    Private Sub chkNameJPN_CheckedChanged(sender As Object, e As EventArgs) Handles chkNameJPN.CheckedChanged
        ' Highlights the box while it is checked and falls back to the panel colour otherwise.
        ' GetSaveReverseSetting sets Checked, so loading settings updates the colour as well.
        If Me.chkNameJPN.Checked Then
            Me.chkNameJPN.BackColor = Color.LightGreen
        Else
            Me.chkNameJPN.BackColor = Me.panRevMDB.BackColor
        End If
    End Sub
    '==========================================================================================================
    '   [機能]      リバース開始ボタンクリック 
    '               
    '   [返値]      
    '               
    '   [機能説明]  
    '   [備考]      
    '   [機能改訂]  
    '==========================================================================================================
    Private Sub cmdReverse_Click(sender As System.Object, e As System.EventArgs) Handles cmdReverse.Click
        ' Same guard as the other long-running handlers. It is set before any message box, so a
        ' double click cannot start a second reverse.
        If mbolEvents Then Exit Sub
        mbolEvents = True
        Dim bolRes As MsgBoxResult = MsgBoxResult.No
        Dim strMsg As String = "リバースを開始します."
        Dim strSelectSystem As String = ""
        ' An empty list means no .mdb system list was loaded. The handler then does nothing except
        ' reset the buttons.
        If Me.lstSystem.Items.Count = 0 Then
            '-----------------------------------------------------
            '       リバース先のシステムリストがないので表示できない状態
            '-----------------------------------------------------
            ' nop
        ElseIf Me.lstSystem.SelectedIndex = -1 Then
            strMsg = "リバース先のシステム名が選択されていません."
            MessageBox.Show(Me, strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.lstSystem.Focus()
        Else
            '-----------------------------------------------------
            '       フォームのチェック
            '-----------------------------------------------------
            pRetVal = ChkForm()
            ' ChkForm has already shown and logged its own message on failure, so nothing more is
            ' done here.
            If pRetVal = eRetCode.failed Then
            Else
                '-----------------------------------------------------
                '       開始確認
                '-----------------------------------------------------
                bolRes = CType(MessageBox.Show(Me, strMsg, "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question), MsgBoxResult)
                ' Only an explicit No stops here. The dialog result is cast from DialogResult to
                ' MsgBoxResult, whose Yes and No values match.
                If bolRes = MsgBoxResult.No Then
                Else
                    '             ｺﾏﾝﾄﾞﾎﾞﾀﾝ, 戻る  , 終了  , 閉じる
                    pEnabledCommandBoutton(Me, False, False, True)
                    pShowMessageLabel(Me, Me.lblMessage, True, "接続中です...", 3)
                    strSelectSystem = Me.lstSystem.Text
                    ' The reverse routine is chosen by the visible connection panel, which the
                    ' radio handlers keep in step with the selected database. If no panel were
                    ' visible, pRetVal would keep the ChkForm result.
                    If Me.panOracle.Visible Then
                        pRetVal = ORADBtoMDBReverse(Me.txtMDBFull.Text, strSelectSystem)
                    ElseIf Me.panMySQL.Visible Then
                        pRetVal = MySQLDBtoMDBReverse(Me.txtMDBFull.Text, strSelectSystem)
                    ElseIf Me.panSQLServer.Visible Then
                        pRetVal = SQLServerDBtoMDBReverse(Me.txtMDBFull.Text, strSelectSystem)
                    End If
                    '                  前回設定の保存
                    GetSaveReverseSetting(eGetSave.eSave)

                End If
            End If
        End If
        ' The settings were saved above whatever the reverse returned. This reset runs on every
        ' path, including the empty-list and validation-failure paths.
        pEnabledCommandBoutton(Me, True, False, True)
        pShowMessageLabel(Me, Me.lblMessage, False, "接続中です...", 3)

        mbolEvents = False

    End Sub
    Private Sub cmdOpenTb_Click(sender As System.Object, e As System.EventArgs) Handles cmdOpenTb.Click
        ' Fixed install location, and no other path is searched. When pChk_File reports the file
        ' as present, pOpenExplorer is handed the executable path itself.
        Dim strFileName As String = "C:\Program Files (x86)\TableEditor\tableEditor.exe"
        Dim strMsg As String = ""
        pRetVal = pChk_File(strFileName)
        If pRetVal = eRetCode.failed Then
            strMsg = "Table Editorが"
            strMsg &= vbCrLf & "所定のフォルダにインストールされていないようです。"
            strMsg &= vbCrLf & "C:\Program Files (x86)\TableEditor"
            MessageBox.Show(Me, strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            pOpenExplorer(strFileName)
        End If
    End Sub
    Private Sub cmdClose_Click(sender As System.Object, e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
    Private Sub cmdDisConnect_Click(sender As System.Object, e As System.EventArgs) Handles cmdDisConnect.Click
        '------------------------------------------------------------------------------------
        '   ｺﾈｸｼｮﾝ解除
        '------------------------------------------------------------------------------------

        Dim str_Msg As String = ""

        '               前処理
        Me.panOracle.Enabled = True
        ' The UI is put back into the not-connected state before closing, so it is reset even if
        ' Close or Dispose throws. The connection panels and the type selector are enabled again,
        ' and the reverse panel is disabled.
        Me.panMySQL.Enabled = True
        Me.panSQLServer.Enabled = True
        Me.panSelect.Enabled = True
        ' Focus goes to the Oracle host box whichever database was connected.
        Me.txtOraHostName.Focus()
        Me.panRevMDB.Enabled = False

        ' The selected .mdb, its system list and the reverse button are cleared, so a new
        ' connection starts again from file selection.
        Me.txtMDBFile.Text = ""
        Me.txtMDBFull.Text = ""

        Me.cmbAddString.Text = mMSG_NON
        Me.lstSystem.Items.Clear()
        Me.cmdReverse.Visible = False

        AddLog(" >> end >> ", False)

        ' The connection to close is picked by the visible panel, as in cmdReverse_Click. Only
        ' that one connection object is closed and disposed.
        Try
            '               切断処理
            If Me.panOracle.Visible Then
                mOraConn.Close()
                mOraConn.Dispose()
            ElseIf Me.panMySQL.Visible Then
                mMySQLConn.Close()
                mMySQLConn.Dispose()
            ElseIf Me.panSQLServer.Visible Then
                mSQLServerConn.Close()
                mSQLServerConn.Dispose()
            End If
            ' mSelectDBName holds the caption of the radio button checked last, which the rdo
            ' handlers set.
            str_Msg = mSelectDBName & ".接続を解除しました."
            AddLog(str_Msg, True)
        Catch ex As Exception
            ' A failure writes two lines: a dated error line with the database name, then an
            ' undated error line with the exception text.
            str_Msg = mSelectDBName & ".接続解除に失敗しました."
            AddLog(str_Msg, True, True)
            str_Msg = ex.Message
            AddLog(str_Msg, False, True)
        End Try

        ' An empty undated line separates this session's log lines from whatever is logged next.
        AddLog("", False, False)

    End Sub
    ''' <summary>
    ''' Validates the Oracle inputs and then connects. The reverse panel is enabled only when the
    ''' connection succeeds.
    ''' </summary>
    Private Sub cmdOraConnect_Click(sender As System.Object, e As System.EventArgs) Handles cmdOraConnect.Click
        If mbolEvents Then Exit Sub
        mbolEvents = True

        ' Disabled up front so that a failed input check or a failed connection leaves it off.
        Me.panRevMDB.Enabled = False

        pRetVal = ORAChkInput()
        ' When the input check fails, the connect call is skipped and only the panel reset below
        ' runs.
        If pRetVal = eRetCode.failed Then
        Else

            '             ｺﾏﾝﾄﾞﾎﾞﾀﾝ,  戻る , 終了, 閉じる
            pEnabledCommandBoutton(Me, False, False, True)
            pShowMessageLabel(Me, Me.lblMessage, True, "Oracle.接続中です...", 3)

            pRetVal = ORADbConnection()
            If pRetVal = eRetCode.failed Then
                Me.panRevMDB.Enabled = False
            Else
                Me.panRevMDB.Enabled = True
            End If
        End If
        pEnabledCommandBoutton(Me, True, False, True)
        pShowMessageLabel(Me, Me.lblMessage, False, "接続中です...", 3)
        ' These two lines make the Oracle panel and the database-type selector the inverse of the
        ' reverse panel. On success panRevMDB is True and panOracle and panSelect are False, so
        ' neither the connection fields nor the database type can change while connected. A
        ' failure gives the opposite.
        Me.panOracle.Enabled = Not (Me.panRevMDB.Enabled)
        Me.panSelect.Enabled = (Me.panOracle.Enabled)
        mbolEvents = False
    End Sub
    ''' <summary>
    ''' Same flow as cmdOraConnect_Click, using the MySQL input check, connection routine and panel.
    ''' </summary>
    Private Sub cmdMySQLConnect_Click(sender As System.Object, e As System.EventArgs) Handles cmdMySQLConnect.Click
        If mbolEvents Then Exit Sub
        mbolEvents = True

        Me.panRevMDB.Enabled = False
        pRetVal = MySQLChkInput()
        If pRetVal = eRetCode.failed Then
        Else
            '             ｺﾏﾝﾄﾞﾎﾞﾀﾝ,  戻る , 終了, 閉じる
            pEnabledCommandBoutton(Me, False, False, True)
            pShowMessageLabel(Me, Me.lblMessage, True, "MySQL.接続中です...", 3)

            pRetVal = MySQLDbConnection()
            If pRetVal = eRetCode.failed Then
                Me.panRevMDB.Enabled = False
            Else
                Me.panRevMDB.Enabled = True
            End If
        End If
        pEnabledCommandBoutton(Me, True, False, True)
        pShowMessageLabel(Me, Me.lblMessage, False, "接続中です...", 3)
        ' Locks the MySQL panel and the type selector while connected, as in the Oracle handler.
        Me.panMySQL.Enabled = Not (Me.panRevMDB.Enabled)
        Me.panSelect.Enabled = (Me.panMySQL.Enabled)
        mbolEvents = False
    End Sub
    ''' <summary>
    ''' Same flow as cmdOraConnect_Click, using the SQL Server input check, connection routine and
    ''' panel.
    ''' </summary>
    Private Sub cmdSQLServerConnect_Click(sender As System.Object, e As System.EventArgs) Handles cmdSQLServerConnect.Click
        If mbolEvents Then Exit Sub
        mbolEvents = True

        Me.panRevMDB.Enabled = False
        pRetVal = SQLServerChkInput()
        If pRetVal = eRetCode.failed Then
        Else
            '             ｺﾏﾝﾄﾞﾎﾞﾀﾝ,  戻る , 終了, 閉じる
            pEnabledCommandBoutton(Me, False, False, True)
            pShowMessageLabel(Me, Me.lblMessage, True, "SQLServer.接続中です...", 3)
            pRetVal = SQLServerDbConnection()
            If pRetVal = eRetCode.failed Then
                Me.panRevMDB.Enabled = False
            Else
                Me.panRevMDB.Enabled = True
            End If
        End If
        pEnabledCommandBoutton(Me, True, False, True)
        pShowMessageLabel(Me, Me.lblMessage, False, "接続中です...", 3)
        ' Locks the SQL Server panel and the type selector while connected, as in the Oracle
        ' handler.
        Me.panSQLServer.Enabled = Not (Me.panRevMDB.Enabled)
        Me.panSelect.Enabled = (Me.panSQLServer.Enabled)
        mbolEvents = False
    End Sub
    ''' <summary>
    ''' Toggles the saved MySQL connection list. Closing it returns focus to the host box and also
    ''' hides the .mdb file list.
    ''' </summary>
    Private Sub cmdMySQLOpenDBlist_Click(sender As System.Object, e As System.EventArgs) Handles cmdMySQLOpenDBlist.Click
        Me.lstMySQLDbList.Visible = Not Me.lstMySQLDbList.Visible
        If Me.lstMySQLDbList.Visible Then
            Me.lstMySQLDbList.Focus()
        Else
            Me.txtMySQLHostName.Focus()
            '            通常のテキストになれた状態(これからコマンドで使用)
            Me.lstMDBFile.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Toggles the saved SQL Server connection list. Closing it returns focus to the host box and
    ''' also hides the .mdb file list.
    ''' </summary>
    Private Sub cmdSQLServerOpenDBlist_Click(sender As System.Object, e As System.EventArgs) Handles cmdSQLServerOpenDBlist.Click
        Me.lstSQLServerList.Visible = Not Me.lstSQLServerList.Visible
        If Me.lstSQLServerList.Visible Then
            Me.lstSQLServerList.Focus()
        Else
            Me.txtSQLServerHostName.Focus()
            '            通常のテキストになれた状態(これからコマンドで使用)
            Me.lstMDBFile.Visible = False
        End If
    End Sub
    Private Sub cmdOraOpenDBlist_Click(sender As System.Object, e As System.EventArgs) Handles cmdOraOpenDBlist.Click
        '---------------------------------------------------------------
        '       droplist表示⇔テキスト表示
        '---------------------------------------------------------------
        Me.lstOraDbList.Visible = Not Me.lstOraDbList.Visible
        ' Closing the Oracle list returns focus to the host box and also hides the .mdb file list.
        If Me.lstOraDbList.Visible Then
            Me.lstOraDbList.Focus()
        Else
            Me.txtOraHostName.Focus()
            '            通常のテキストになれた状態(これからコマンドで使用)
            Me.lstMDBFile.Visible = False
        End If
    End Sub

    Private Sub cmdOpenMDBList_Click(sender As System.Object, e As System.EventArgs) Handles cmdOpenMDBList.Click
        '---------------------------------------------------------------
        '       droplist表示⇔テキスト表示
        '---------------------------------------------------------------
        Me.lstMDBFile.Visible = Not Me.lstMDBFile.Visible
        ' Closing the .mdb list hides the Oracle list only; the MySQL and SQL Server lists are
        ' left as they are.
        If Me.lstMDBFile.Visible Then
            Me.lstMDBFile.Focus()
        Else
            Me.txtMDBFile.Focus()
            '            通常のテキストになれた状態(これからコマンドで使用)
            Me.lstOraDbList.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Each of the three clear buttons passes True, so the chosen .mdb, its system list and the
    ''' reverse button are cleared as well.
    ''' </summary>
    Private Sub cmdOraClear_Click(sender As System.Object, e As System.EventArgs) Handles cmdOraClear.Click
        OraControlDefault(True)
    End Sub
    Private Sub cmdMySQLClear_Click(sender As System.Object, e As System.EventArgs) Handles cmdMySQLClear.Click
        MySQLControlDefault(True)
    End Sub
    Private Sub cmdSQLServerClear_Click(sender As System.Object, e As System.EventArgs) Handles cmdSQLServerClear.Click
        SQLServerControlDefault(True)
    End Sub
    ''' <summary>
    ''' Fills the Oracle fields from a saved entry and connects at once. The mbolShown check ignores
    ''' double-clicks that arrive before the form has been shown.
    ''' </summary>
    Private Sub lstOraDbList_DoubleClick(sender As System.Object, e As System.EventArgs) Handles lstOraDbList.DoubleClick
        If mbolShown = False Then Exit Sub

        If lstOraDbList.Items.Count = 0 Then
            Exit Sub
        End If
        If lstOraDbList.SelectedIndex = -1 Then
            Exit Sub
        End If
        ' Entries are tab-separated with five fields in the order host, user, password, instance,
        ' port. For example, "h1<TAB>u<TAB>p<TAB>orcl<TAB>1521" puts 1521 into txtOraPort. Any
        ' other field count leaves the boxes untouched, but the connect below still runs with
        ' their current values.
        Dim strBuf() As String = Me.lstOraDbList.Text.Split(CChar(vbTab))
        If strBuf.Length <> 5 Then
            '          nop
        Else
            Me.txtOraHostName.Text = strBuf(0).Trim
            Me.txtOraPort.Text = strBuf(4).Trim
            Me.txtOraInstance.Text = strBuf(3).Trim
            Me.txtOraUserName.Text = strBuf(1).Trim
            Me.txtOraPassword.Text = strBuf(2).Trim

        End If
        Me.txtOraHostName.Focus()
        Me.lstOraDbList.Visible = False
        ' Called directly, so mbolEvents still applies: if another long-running handler is active,
        ' the connect is skipped.
        cmdOraConnect_Click(sender, e)
    End Sub
    Private Sub lstMySQLDbList_DoubleClick(sender As System.Object, e As System.EventArgs) Handles lstMySQLDbList.DoubleClick
        If mbolShown = False Then Exit Sub

        If lstMySQLDbList.Items.Count = 0 Then
            Exit Sub
        End If
        If lstMySQLDbList.SelectedIndex = -1 Then
            Exit Sub
        End If
        ' MySQL entries order their five tab-separated fields as host, schema, user, password,
        ' port, which differs from the Oracle layout. Any other field count keeps the current box
        ' values and still connects.
        Dim strBuf() As String = Me.lstMySQLDbList.Text.Split(CChar(vbTab))
        If strBuf.Length <> 5 Then
            '          nop
        Else
            Me.txtMySQLHostName.Text = strBuf(0).Trim
            Me.txtMySQLPort.Text = strBuf(4).Trim
            Me.txtMySQLUserName.Text = strBuf(2).Trim
            Me.txtMySQLPassword.Text = strBuf(3).Trim
            Me.txtMySQLSchema.Text = strBuf(1).Trim
        End If
        Me.txtMySQLHostName.Focus()
        Me.lstMySQLDbList.Visible = False
        ' Connects through the button handler, under the same guard and panel locking.
        cmdMySQLConnect_Click(sender, e)
    End Sub
    Private Sub lstSQLServerList_DoubleClick(sender As System.Object, e As System.EventArgs) Handles lstSQLServerList.DoubleClick
        If mbolShown = False Then Exit Sub

        If lstSQLServerList.Items.Count = 0 Then
            Exit Sub
        End If
        If lstSQLServerList.SelectedIndex = -1 Then
            Exit Sub
        End If
        ' SQL Server entries order their five tab-separated fields as host, user, password,
        ' database name, port. Any other count keeps the current values and still connects.
        Dim strBuf() As String = Me.lstSQLServerList.Text.Split(CChar(vbTab))
        If strBuf.Length <> 5 Then
            '          nop
        Else
            Me.txtSQLServerHostName.Text = strBuf(0).Trim
            Me.txtSQLServerPort.Text = strBuf(4).Trim
            Me.txtSQLServerUserName.Text = strBuf(1).Trim
            Me.txtSQLServerPassword.Text = strBuf(2).Trim
            Me.txtSQLServerDBname.Text = strBuf(3).Trim
        End If
        Me.txtSQLServerHostName.Focus()
        Me.lstSQLServerList.Visible = False

        cmdSQLServerConnect_Click(sender, e)
    End Sub
    Private Sub lstMDBFile_DoubleClick(sender As System.Object, e As System.EventArgs) Handles lstMDBFile.DoubleClick
        If mbolShown = False Then Exit Sub

        If lstMDBFile.Items.Count = 0 Then
            Exit Sub
        End If
        If lstMDBFile.SelectedIndex = -1 Then
            Exit Sub
        End If
        ' Entries hold two tab-separated fields: the short file name, then the full path. Any
        ' other count keeps the current boxes and still reloads the system list from txtMDBFull.
        Dim strBuf() As String = Me.lstMDBFile.Text.Split(CChar(vbTab))
        If strBuf.Length <> 2 Then
            '          nop
        Else
            Me.txtMDBFile.Text = strBuf(0).Trim
            Me.txtMDBFull.Text = strBuf(1).Trim
        End If
        Me.txtMDBFile.Focus()
        Me.lstMDBFile.Visible = False
        ' Reuses the button handler, so the same guard, system-list read and settings restore
        ' apply here.
        cmdGetMDBSystemList_Click(sender, e)
    End Sub
    '   http://technet.microsoft.com/ja-jp/library/system.windows.forms.listbox.selectioncolor(v=vs.71).aspx
    Private Sub lstLog_DrawItem(sender As System.Object, e As System.Windows.Forms.DrawItemEventArgs) Handles lstLog.DrawItem
        ' Owner-draw callback. An index of -1 comes through when there is no item to draw, and it
        ' is skipped.
        If e.Index = -1 Then
            Return
        End If

        ' Any drawing error is swallowed, so one bad item cannot stop the rest of the list from
        ' painting.
        Try
            ' The default brush uses the list's fore colour. It is created for each item and
            ' disposed after drawing.
            Dim foreBrush As New SolidBrush(lstLog.ForeColor)
            Dim brush As Brush = foreBrush
            Dim targetText As String = CType(lstLog.Items(e.Index), String)

            e.DrawBackground()
            ' Lines containing mMSG_INFO get black text on light blue whether selected or not.
            ' Lines containing mMSG_ERROR get red text on light gray only while unselected, so a
            ' selected error line keeps the normal selection background. The info test runs first,
            ' so a line with both markers is drawn as info.
            If targetText.IndexOf(mMSG_INFO) > -1 Then
                brush = Brushes.Black
                e.Graphics.FillRectangle(Brushes.LightBlue, New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))

            ElseIf targetText.IndexOf(mMSG_ERROR) > -1 And (e.State And DrawItemState.Selected) = 0 Then
                brush = Brushes.Red
                e.Graphics.FillRectangle(Brushes.LightGray, New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))
            End If

            ' The text is drawn straight from the item over whichever background was chosen above.
            e.Graphics.DrawString(CType(lstLog.Items(e.Index), String), e.Font, brush, New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))
            e.DrawFocusRectangle()
            foreBrush.Dispose()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Shared by every connection text box. Enter and Escape are marked handled, so the text box
    ''' does not process these two characters.
    ''' </summary>
    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOraPort.KeyPress, txtOraPassword.KeyPress,
                                                                                                    txtOraInstance.KeyPress, txtOraHostName.KeyPress, txtOraUserName.KeyPress,
                                                                                                    txtMySQLUserName.KeyPress, txtMySQLSchema.KeyPress, txtMySQLPort.KeyPress,
                                                                                                    txtMySQLPassword.KeyPress, txtMySQLHostName.KeyPress,
                                                                                                    txtSQLServerUserName.KeyPress, txtSQLServerPort.KeyPress, txtSQLServerPassword.KeyPress,
                                                                                                    txtSQLServerHostName.KeyPress, txtSQLServerDBname.KeyPress
        'テキストボックスだったら、押されたキーはEnter(Chr(13))か
        'Esc(Chr(27))か
        If e.KeyChar = Chr(Keys.Return) OrElse e.KeyChar = Chr(Keys.Escape) Then
            '押されたキーを、Handledプロパティを使って消去する
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Accepts one .mdb file dropped onto the name box and loads its system list. strMsg starts as
    ''' the folder message, so a dropped directory shows that text without reassigning it.
    ''' </summary>
    Private Sub txtMDBFile_DragDrop(sender As System.Object, e As System.Windows.Forms.DragEventArgs) Handles txtMDBFile.DragDrop
        Dim files As String() = CType(e.Data.GetData(DataFormats.FileDrop), String())

        Dim att As IO.FileAttributes = IO.FileAttributes.Normal
        Dim strMsg As String = "フォルダは追加できません."
        Dim strExtend As String = ""
        Dim intAdd As Integer = 0

        ' Lets pending window messages run before the work below, so the form can repaint after
        ' the drop.
        Application.DoEvents()

        ' Each rejection sets strMsg and leaves intAdd at 0. intAdd becomes 1 only when a file
        ' that is not a folder and has extension mdb is taken.
        If files.Length > 1 Then
            strMsg = "複数のファイルは追加できません."
            MessageBox.Show(Me, strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            att = IO.File.GetAttributes(files(0))
            If (att And IO.FileAttributes.Directory) = IO.FileAttributes.Directory Then
            Else
                ' The extension is compared lower-cased, so an upper-case MDB extension is
                ' accepted too.
                strExtend = pGetFileName2ExtendNameNet(files(0)).ToLower
                If strExtend <> "mdb" Then
                    strMsg = "拡張子.mdb 以外は追加でききません."
                Else
                    Me.txtMDBFile.Text = pGetFilePathName2FileNameNet(files(0))
                    Me.txtMDBFull.Text = files(0)
                    intAdd = 1
                End If
            End If
            If intAdd = 0 Then
                MessageBox.Show(Me, strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                '             ｺﾏﾝﾄﾞﾎﾞﾀﾝ,  戻る , 終了, 閉じる
                pEnabledCommandBoutton(Me, False, False, True)
                pShowMessageLabel(Me, Me.lblMessage, True, "取得中です...", 3)

                ' This path only shows or hides cmdReverse. Unlike cmdGetMDBSystemList_Click, it
                ' neither restores saved settings nor checks mbolEvents.
                pRetVal = MDBGetSystemList(Me.txtMDBFull.Text.Trim)
                If pRetVal = eRetCode.failed Then
                    '　取得に失敗した?? 
                    Me.cmdReverse.Visible = False
                Else
                    Me.cmdReverse.Visible = True
                End If
            End If
        End If

        ' The reset runs for every outcome, including the rejection paths where nothing was
        ' disabled.
        pEnabledCommandBoutton(Me, True, False, True)
        pShowMessageLabel(Me, Me.lblMessage, False, "取得中です...", 3)
        Application.DoEvents()
    End Sub

    Private Sub txtMDBFile_DragEnter(sender As System.Object, e As System.Windows.Forms.DragEventArgs) Handles txtMDBFile.DragEnter
        ' Only file drops get the Copy effect. Anything else keeps the default effect, so DragDrop
        ' is not raised for it.
        If Not e.Data.GetDataPresent(DataFormats.FileDrop) Then Exit Sub

        e.Effect = DragDropEffects.Copy
    End Sub
    Private Sub rdoOra_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rdoOra.CheckedChanged
        ' Checking a database type shows only its panel and stores its caption in mSelectDBName
        ' for log messages. The button being unchecked only has its colour reset and leaves panel
        ' visibility to the newly checked one.
        If Me.rdoOra.Checked Then
            Me.rdoOra.BackColor = Color.LightGreen
            mSelectDBName = Me.rdoOra.Text
            Me.panOracle.Visible = True
            Me.panMySQL.Visible = False
            Me.panSQLServer.Visible = False
        Else
            Me.rdoOra.BackColor = Me.BackColor
        End If
    End Sub
    Private Sub rdoMySQL_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rdoMySQL.CheckedChanged
        ' Same as the Oracle radio handler, for the MySQL panel.
        If Me.rdoMySQL.Checked Then
            Me.rdoMySQL.BackColor = Color.LightGreen
            mSelectDBName = Me.rdoMySQL.Text
            Me.panOracle.Visible = False
            Me.panMySQL.Visible = True
            Me.panSQLServer.Visible = False
        Else
            Me.rdoMySQL.BackColor = Me.BackColor
        End If
    End Sub
    Private Sub rdoSQLServer_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rdoSQLServer.CheckedChanged
        ' Same as the Oracle radio handler, for the SQL Server panel.
        If Me.rdoSQLServer.Checked Then
            Me.rdoSQLServer.BackColor = Color.LightGreen
            mSelectDBName = Me.rdoSQLServer.Text
            Me.panOracle.Visible = False
            Me.panMySQL.Visible = False
            Me.panSQLServer.Visible = True
        Else
            Me.rdoSQLServer.BackColor = Me.BackColor
        End If
    End Sub
#Region "共通関数"
    '==========================================================================================================
    '   [機能]      リバース開始時の判定を行う
    '               
    '   [返値]      
    '               
    '   [機能説明]  
    '   [備考]      
    '   [機能改訂]  
    '==========================================================================================================
    Private Function ChkForm() As eRetCode
        ' Validates the add-string before a reverse. It returns ok when the box shows mMSG_NON;
        ' otherwise the first failing rule produces the message that is shown and logged below.
        Dim ret As eRetCode = eRetCode.ok
        Dim strMsg As String = ""
        Dim strAdd As String = Me.cmbAddString.Text.Trim
        Dim intLen As Integer = strAdd.Length

        Try
            ' This compares the untrimmed box text, while the rules below use the trimmed strAdd.
            If Me.cmbAddString.Text = mMSG_NON Then
                '                   nop
            Else

                ' Checks run in this order and only the first failure is reported: empty, no "_",
                ' longer than 10 after trimming, then the position of "_". Example: before the
                ' name "ABC_" passes and "_ABC" fails; after the name "_ABC" passes and "ABC_"
                ' fails. The offered "@" needs no "_".
                If intLen = 0 Then
                    strMsg = "追加文字が未設定です."
                ElseIf strAdd.IndexOf("_") = -1 And strAdd <> mMSG_AT Then
                    strMsg = "「" & Me.cmbAddPos.Text.Trim & "」の文字には、_ が必要です."
                ElseIf strAdd.Length > 10 Then
                    strMsg = "追加文字は、10文字以内で."
                Else
                    If Me.cmbAddPos.Text = mMSG_BEFORE Then
                        '                        IndexOf(): 文字列の左から検索し、検索文字列の位置を返却。

                        '                        存在しない場合は「-1」を返却。
                        If strAdd.IndexOf("_") = 0 Then
                            strMsg = "「前に」で、最初の文字に _ は使えません."
                        Else
                            '                           nop
                        End If
                    Else
                        ' Strings.Right takes the last character, so an after-position value such
                        ' as "_ABC_" fails on its trailing underscore even though it also has a
                        ' leading one.
                        If Strings.Right(strAdd, 1) = "_" Then
                            strMsg = "「後に」で、後ろの最後の文字に _ は使えません."
                        Else
                            '                           nop
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any exception becomes a failure message, so ChkForm returns failed instead of
            ' throwing.
            strMsg = "ChkForm.でエラーがありました."
            strMsg &= vbCrLf & " " & ex.Message
        End Try


        If strMsg.Length = 0 Then
        Else

            ' The message box shows the text with its line breaks, and the log copy joins them
            ' into one line with a dot.
            MessageBox.Show(Me, strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ret = eRetCode.failed
            AddLog(strMsg.Replace(vbCrLf, "."), False, True)
        End If
        Return ret
    End Function
    '==========================================================================================================
    '   [機能]      リストへの追加（結果)
    '               
    '   [返値]      
    '               
    '   [機能説明]  
    '   [備考]      
    '   [機能改訂]  
    '==========================================================================================================
    Private Sub AddLog(strMsg As String, bolDateSet As Boolean, Optional bolErr As Boolean = False, Optional strHeaderAdd As String = "")
        ' Appends one line to lstLog. With bolErr, a marker is added: mMSG_INFO when strHeaderAdd
        ' is non-empty, otherwise mMSG_ERROR. The text of strHeaderAdd itself is never added.
        ' lstLog_DrawItem colours lines by these markers.
        Dim strHead As String = ""
        Dim strAdd As String = Now.ToString("yyyy/MM/dd HH:mm:ss")
        If bolErr Then
            If strHeaderAdd.Length > 0 Then
                strHead = mMSG_INFO
            Else
                strHead = mMSG_ERROR
            End If
        End If
        ' Dated lines start with the time followed by " : ", and undated lines are indented five
        ' spaces. For example, AddLog("x", False, True) gives five spaces, then mMSG_ERROR, then
        ' "x".
        If bolDateSet Then
            Me.lstLog.Items.Add(strAdd & " : " & strHead & strMsg)
        Else
            Me.lstLog.Items.Add(Space(5) & strHead & strMsg)
        End If

        ' Selecting the last item keeps the newest line in view.
        Me.lstLog.SelectedIndex = Me.lstLog.Items.Count - 1
    End Sub
    '==========================================================================================================
    '   [機能]      リバースの設定を保存、取得する
    '               
    '   [返値]      
    '               
    '   [機能説明]  
    '   [備考]      
    '   [機能改訂]  
    '==========================================================================================================
    Private Sub GetSaveReverseSetting(bolGet As eGetSave)
        ' Settings are kept per connection in a file under the application setting folder. Its
        ' name is built from the database type, host, user, and schema or database name.
        Dim strPath As String = pGetPath2GalratecAppSettingExeRoute()
        Dim strFile As String = ""
        Dim strFull As String = ""
        Dim strLine As String
        Dim intPos As Integer = 0
        Dim strTitle As String
        Dim strValue As String = ""
        Dim bolValue As Boolean = False

        Dim strDBSysWith As String = ""
        Dim strDBIpAddr As String = ""
        Dim strSchema As String = ""
        Dim strDBname As String = ""

        If Me.rdoOra.Checked Then
            strDBSysWith = "Oracle_"
            strDBIpAddr = Me.txtOraHostName.Text.Trim
            strSchema = Me.txtOraUserName.Text.Trim
            strDBname = Me.txtOraUserName.Text.Trim
        ElseIf Me.rdoSQLServer.Checked Then
            strDBSysWith = "SQLServer_"
            strDBIpAddr = Me.txtSQLServerHostName.Text
            strSchema = Me.txtSQLServerUserName.Text.Trim
            strDBname = Me.txtSQLServerDBname.Text.Trim
        ElseIf Me.rdoMySQL.Checked Then
            strDBSysWith = "MySQL_"
            strDBIpAddr = Me.txtMySQLHostName.Text.Trim
            strSchema = Me.txtMySQLUserName.Text.Trim
            strDBname = Me.txtMySQLSchema.Text.Trim
        End If
        ' For example, Oracle host "db1" and user "USR" give "Oracle__db1_USR_USR.ini". The name
        ' has a double underscore because the prefix already ends in one, and Oracle uses the user
        ' name for both the schema part and the database part.
        strFile = strDBSysWith & "_" & strDBIpAddr & "_" & strSchema & "_" & strDBname & ".ini"
        strFile = pReplaceInvalidCharA(strFile)

        strFull = pAdd_PathFile(strPath, strFile)
        Try
            ' Loading first resets the options to their defaults, so a missing or partial file
            ' leaves those defaults in place.
            If bolGet = eGetSave.eGet Then
                Me.cmbAddString.Text = mMSG_NON
                Me.chkNameJPN.Checked = True
                Me.chkGetCount.Checked = True
                Me.chkTypeUpper.Checked = False

                If IO.File.Exists(strFull) = False Then Exit Sub

                ' Read in Shift-JIS, the same encoding the save branch writes with.
                Dim sr As New System.IO.StreamReader(strFull, System.Text.Encoding.GetEncoding("Shift-JIS"))
                Try
                    Do
                        strLine = sr.ReadLine()

                        ' ReadLine returns Nothing at end of file, and Nothing equals "" in this
                        ' comparison. The last pass therefore does nothing, and the loop test then
                        ' ends the loop.
                        If strLine = "" Then
                        Else
                            ' Lines are read as TITLE:value, and the title keeps its colon because
                            ' Mid takes everything up to and including the first colon. For
                            ' example, "CMB_ADD_POS:x" gives title "CMB_ADD_POS:" and value "x".
                            ' Only the first colon splits, so a value may itself contain colons.
                            intPos = InStr(strLine, ":")
                            If intPos > 0 Then
                                strTitle = Mid(strLine, 1, intPos)
                                strValue = Mid(strLine, intPos + 1)
                                ' Boolean.ToString writes True or False, and the upper-case
                                ' comparison accepts any case. Any other value counts as False.
                                If UCase(strValue) = "TRUE" Then
                                    bolValue = True
                                Else
                                    bolValue = False
                                End If
                                Select Case strTitle
                                    Case "REVERSE_TO_SYSTEM:"
                                        ' The saved target system is applied only when lstSystem
                                        ' already has items.
                                        If Me.lstSystem.Items.Count = 0 Then
                                            '--------------------------------------------------------
                                            '       まだ取得してない場合がある
                                            '--------------------------------------------------------
                                        Else
                                            Me.lstSystem.Text = strValue
                                        End If
                                    Case "CMB_ADD_POS:"
                                        Me.cmbAddPos.Text = strValue

                                    Case "CMB_ADD_STRING:"
                                        Me.cmbAddString.Text = strValue

                                    Case "CHK_NAMEJPN:"
                                        Me.chkNameJPN.Checked = bolValue
                                    Case "CHK_GET_COUNT:"
                                        Me.chkGetCount.Checked = bolValue
                                    Case "CHK_TYPE_UPPER:"
                                        Me.chkTypeUpper.Checked = bolValue
                                End Select
                            End If
                        End If
                    Loop Until strLine Is Nothing
                    ' Read errors are swallowed, and options read before the error stay applied.
                    sr.Close()
                Catch ex As Exception

                End Try

            Else
                ' Saving replaces the file: it is deleted first, and if it still exists afterwards
                ' nothing is written.
                If IO.File.Exists(strFull) Then
                    '            削除
                    Try
                        IO.File.Delete(strFull)
                    Catch ex As Exception

                    End Try
                    If IO.File.Exists(strFull) Then
                        '           削除できない
                        Exit Sub
                    End If
                End If

                Dim sw As New System.IO.StreamWriter(strFull, False, System.Text.Encoding.GetEncoding("Shift-JIS"))
                Try
                    ' These header lines carry no recognised title, so loading skips them. The
                    ' date line contains a colon, but its title matches no case.
                    sw.WriteLine("------------------------------------------------------")
                    sw.WriteLine("# File Make Date:" & Format(Now, "yyyy/MM/dd HH:mm:ss"))
                    sw.WriteLine("------------------------------------------------------")

                    ' Each value is written trimmed after its title, matching the titles the load
                    ' branch looks for.
                    sw.WriteLine("REVERSE_TO_SYSTEM:" & Me.lstSystem.Text.Trim)
                    sw.WriteLine("CMB_ADD_POS:" & Me.cmbAddPos.Text.Trim)
                    sw.WriteLine("CMB_ADD_STRING:" & Me.cmbAddString.Text.Trim)
                    sw.WriteLine("CHK_NAMEJPN:" & Me.chkNameJPN.Checked.ToString)
                    sw.WriteLine("CHK_GET_COUNT:" & Me.chkGetCount.Checked.ToString)
                    sw.WriteLine("CHK_TYPE_UPPER:" & Me.chkTypeUpper.Checked.ToString)
                    sw.Close()
                Catch ex As Exception

                End Try
            End If
        Catch ex As Exception

        End Try
    End Sub
    '==========================================================================================================
    '   [機能]      Oracle接続欄を初期値に戻す
    '==========================================================================================================
    Private Sub OraControlDefault(bolAll As Boolean)
        ' Resets the Oracle fields. 1521 below, like 3306 and 1433 in the other two resets, is the
        ' usual default port of that database.
        Me.txtOraHostName.Text = ""
        Me.txtOraPort.Text = "1521"
        Me.txtOraInstance.Text = "orcl"
        Me.txtOraUserName.Text = ""
        Me.txtOraPassword.Text = ""
        Me.txtOraHostName.Focus()
        ' With bolAll, the chosen .mdb and its system list are also cleared, and cmdReverse is
        ' hidden.
        If bolAll = False Then
        Else
            Me.txtMDBFile.Text = ""
            Me.txtMDBFull.Text = ""
            Me.lstSystem.Items.Clear()
            Me.cmdReverse.Visible = False
        End If
    End Sub
    '==========================================================================================================
    '   [機能]      MySQL接続欄を初期値に戻す
    '==========================================================================================================
    Private Sub MySQLControlDefault(bolAll As Boolean)
        ' Resets the MySQL fields, with the same bolAll behaviour as OraControlDefault.
        Me.txtMySQLHostName.Text = ""
        Me.txtMySQLPort.Text = "3306"
        Me.txtMySQLUserName.Text = ""
        Me.txtMySQLPassword.Text = ""
        Me.txtMySQLSchema.Text = ""
        Me.txtMySQLHostName.Focus()
        If bolAll = False Then
        Else
            Me.txtMDBFile.Text = ""
            Me.txtMDBFull.Text = ""
            Me.lstSystem.Items.Clear()
            Me.cmdReverse.Visible = False
        End If
    End Sub
    '==========================================================================================================
    '   [機能]      SQLServer接続欄を初期値に戻す
    '==========================================================================================================
    Private Sub SQLServerControlDefault(bolAll As Boolean)
        ' Resets the SQL Server fields, with the same bolAll behaviour as OraControlDefault.
        Me.txtSQLServerHostName.Text = ""
        Me.txtSQLServerPort.Text = "1433"
        Me.txtSQLServerUserName.Text = ""
        Me.txtSQLServerPassword.Text = ""
        Me.txtSQLServerDBname.Text = ""
        Me.txtSQLServerHostName.Focus()
        If bolAll = False Then
        Else
            Me.txtMDBFile.Text = ""
            Me.txtMDBFull.Text = ""
            Me.lstSystem.Items.Clear()
            Me.cmdReverse.Visible = False
        End If
    End Sub

#End Region
End Class

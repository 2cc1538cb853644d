' Loads the system list of an Access catalog file into the form. MDBGetSystemList opens the file
' through MDBConnect, reads the names of the MAS_SYSTEM rows whose 出力しない flag is false into
' lstSystem, records the catalog in lstMDBFile and writes the outcome to the log. Both functions
' gather a failure reason in strMsg and show it in one message box at their end, returning failed;
' an empty strMsg ends in ok. Each step overwrites the shared pRetVal, so it holds the result of
' the latest step.
Partial Public Class frmDBtoTb
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' MDBに接続する.
    ''' </summary>
    Private Function MDBConnect(ByVal strFileFull As String, _
                                ByRef rMDBConn As System.Data.OleDb.OleDbConnection) _
                                As eRetCode
        MDBConnect = eRetCode.failed

        Dim strMsg As String = ""

        ' lstMDBFile is hidden before every connect attempt, whatever the outcome.
        lstMDBFile.Visible = False

        'MDBファイルの存在確認
        pRetVal = pChk_File(strFileFull)
        ' A missing file is reported without trying to open it, so the two messages tell a missing
        ' file from one that exists but cannot be opened.
        If pRetVal = eRetCode.failed Then
            strMsg = "指定のファイルが存在していません."
            strMsg &= vbCrLf & "管理者に連絡してください."
        Else
            pRetVal = pOLEDBConnectDB(strFileFull, rMDBConn, "", "", False, "")
            If pRetVal = eRetCode.failed Then
                strMsg = "データベースに接続できませんでした."
                strMsg &= vbCrLf & "管理者に連絡してください."
            Else
                MDBConnect = eRetCode.ok
            End If
        End If

        If strMsg.Length = 0 Then
            MDBConnect = eRetCode.ok
        Else
            MessageBox.Show(Me, strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return eRetCode.failed
        End If

    End Function

    ''' <summary>
    ''' システムを取得する
    ''' </summary>
    Private Function MDBGetSystemList(ByVal strFileFull As String) _
                                               As eRetCode
        MDBGetSystemList = eRetCode.failed

        Dim strMsg As String = ""

        Dim cn As System.Data.OleDb.OleDbConnection = Nothing
        Dim cmd As New System.Data.OleDb.OleDbCommand()
        Dim reader As System.Data.OleDb.OleDbDataReader = Nothing

        Dim strSQL As String = ""

        Dim strFileWork As String = ""
        Dim strWork As String = ""

        lstSystem.Items.Clear()

        ' On a failed connection, MDBConnect has already shown its own message box, and this
        ' branch adds none.
        pRetVal = MDBConnect(strFileFull, cn)
        If pRetVal = eRetCode.failed Then
        Else

            Try
                cmd.Connection = cn
                strSQL = "SELECT "
                strSQL &= " * "
                strSQL &= " FROM MAS_SYSTEM"
                strSQL &= " WHERE 出力しない = false"
                strSQL &= " ORDER BY システム名"

                cmd.CommandText = strSQL

                reader = cmd.ExecuteReader()
                If reader.HasRows = False Then
                Else
                    Do While (reader.Read())
                        lstSystem.Items.Add(pIn2String(reader("システム名"), False, "", False))
                    Loop

                    MDBGetSystemList = eRetCode.ok

                    'ListBox へ
                    strFileWork = txtMDBFile.Text.Trim
                    ' The entry joins the short name, a tab, mSPACE100 and the full path.
                    ' pAddListBoxItem skips text that is already listed, so opening the same
                    ' catalog again adds no second entry.
                    strWork = strFileWork & vbTab & mSPACE100 & txtMDBFull.Text
                    pAddListBoxItem(strWork, lstMDBFile, True, False, True, False, False, False, True)

                End If
                reader.Close()

                ' When the table has no matching rows, strMsg is set here, so the function ends
                ' with a message box and returns failed.
                If lstSystem.Items.Count = 0 Then
                    strMsg = "リバース先のシステムがありませんでした."
                    AddLog(strMsg, True, True, "")

                    AddLog(txtMDBFile.Text.Trim, False, True, "")

                Else
                    AddLog(txtMDBFile.Text.Trim & "に接続しました.", True, False, "")

                    MDBGetSystemList = eRetCode.ok
                End If

            Catch ex As Exception
                ' The message is upper-cased so that MAS_SYSTEM matches in any case. A
                ' missing-table error that names MAS_SYSTEM and contains 見つかり means the file is
                ' not a TableEditor file, and it gets that short message instead of the raw error.
                strMsg = ex.Message.ToUpper()
                Dim strWk As String = ""
                If strMsg.IndexOf("MAS_SYSTEM") > -1 Then
                    If strMsg.IndexOf("見つかり") > -1 Then
                        strWk = "TableEditorのファイルではないようです."
                    End If
                End If

                If strWk.Length = 0 Then
                    strMsg = "MDBGetSysemList.でエラーがありました."
                    strMsg = strMsg & vbCrLf & " " & ex.Message
                Else
                    strMsg = strWk
                End If

                ' Each log entry is a single line, so line breaks become dots.
                AddLog(strMsg.Replace(vbCrLf, "."), True, True, "")
                AddLog(txtMDBFile.Text.Trim, False, True, "")

            Finally
                ' This runs after success and after an error alike, releasing the catalog file.
                cn.Close()
                cn.Dispose()
            End Try

        End If

        If strMsg.Length = 0 Then
            MDBGetSystemList = eRetCode.ok
        Else
            MessageBox.Show(Me, strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return eRetCode.failed
        End If

    End Function

End Class

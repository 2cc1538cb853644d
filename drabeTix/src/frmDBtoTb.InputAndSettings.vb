Imports aldafenLib.basComm, aldafenLib.basFile
Imports aldafenLibForm.basCommForm
Imports MySql.Data.MySqlClient

Partial Public Class frmDBtoTb
    Inherits System.Windows.Forms.Form

#Region "入力チェック"
    ''' <summary>
    ''' Oracle入力チェック
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ORAChkInput() As eRetCode
        ' Returns eRetCode.ok only when every check below passes; otherwise a dialog explains the
        ' first failed rule, focus moves to that text box, and eRetCode.failed is returned.
        Dim iRc As eRetCode = eRetCode.ok
        Dim msg As String = ""

        Dim strHostName As String = pIn2String(txtOraHostName.Text.Trim, False, "", False)
        ' The port is kept as the text of the converted number. The comparisons with 0 below
        ' convert it back to a number, and the raw box text is tested separately to tell an empty
        ' box from one holding text that converts to 0.
        Dim strPort As String = CStr(pIn2Number(txtOraPort.Text.Trim))
        Dim strInstance As String = pIn2String(txtOraInstance.Text.Trim, False, "", False)
        Dim strUserName As String = pIn2String(txtOraUserName.Text.Trim, False, "", False)
        Dim strPassWord As String = pIn2String(txtOraPassword.Text.Trim, False, "", False)

        Try
            ' Checks run in this fixed order and the first failure wins. So an empty host name is
            ' reported before a bad port, and the host is only tested as an IP address once every
            ' required field is present.
            If strHostName.Length = 0 Then
                msg = "Host Name.が未設定です."
                txtOraHostName.Focus()
            ElseIf strPort = 0 And txtOraPort.Text.Trim.Length = 0 Then
                msg = "Port.が未設定です."
                txtOraPort.Focus()
            ElseIf strPort = 0 And txtOraPort.Text.Trim.Length > 0 Then
                msg = "Port.が正しくありません."
                txtOraPort.Focus()
            ElseIf strInstance.Length = 0 Then
                msg = "Instance.が未設定です."
                txtOraInstance.Focus()
            ElseIf strUserName.Length = 0 Then
                msg = "User Name.が未設定です."
                txtOraUserName.Focus()
            ElseIf strPassWord.Length = 0 Then
                msg = "Password.が未設定です."
                txtOraPassword.Focus()
            ElseIf pIsIpAddress(strHostName) = eRetCode.failed Then
                msg = "Host Name.がIPAddressとして正しくありません."
                txtOraHostName.Focus()
            End If

        Catch ex As Exception
            msg = "ORAChkInput.でエラーがありました."
            msg = msg & vbCrLf & " " & ex.Message
        End Try

        ' An empty message is the only success signal; the empty branch leaves iRc at ok.
        If msg.Length = 0 Then

        Else
            MessageBox.Show(Me, msg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            iRc = eRetCode.failed
        End If
        Return iRc
    End Function
    ''' <summary>
    ''' MySQL入力チェック
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MySQLChkInput() As eRetCode
        ' Follows the same order-and-first-failure rules as ORAChkInput, but with a schema field
        ' instead of an instance.
        Dim iRc As eRetCode = eRetCode.ok
        Dim msg As String = ""

        Dim strHostName As String = pIn2String(txtMySQLHostName.Text.Trim, False, "", False)
        Dim strPort As String = CStr(pIn2Number(txtMySQLPort.Text.Trim))
        Dim strUserName As String = pIn2String(txtMySQLUserName.Text.Trim, False, "", False)
        Dim strPassWord As String = pIn2String(txtMySQLPassword.Text.Trim, False, "", False)
        Dim strSchema As String = pIn2String(txtMySQLSchema.Text.Trim, False, "", False)

        Try
            If strHostName.Length = 0 Then
                msg = "Host Name.が未設定です."
                txtMySQLHostName.Focus()
            ElseIf strPort = 0 And txtMySQLPort.Text.Trim.Length = 0 Then
                msg = "Port.が未設定です."
                txtMySQLPort.Focus()
            ElseIf strPort = 0 And txtMySQLPort.Text.Trim.Length > 0 Then
                msg = "Port.が正しくありません."
                txtMySQLPort.Focus()
            ElseIf strUserName.Length = 0 Then
                msg = "User Name.が未設定です."
                txtMySQLUserName.Focus()
            ElseIf strPassWord.Length = 0 Then
                msg = "Password.が未設定です."
                txtMySQLPassword.Focus()
            ElseIf strSchema.Length = 0 Then
                msg = "Schema.が未設定です."
                txtMySQLSchema.Focus()
            ElseIf pIsIpAddress(strHostName) = eRetCode.failed Then
                msg = "Host Name.がIPAddressとして正しくありません."
                txtMySQLHostName.Focus()
            End If

        Catch ex As Exception
            msg = "MySQLChkInput.でエラーがありました."
            msg = msg & vbCrLf & " " & ex.Message
        End Try

        ' Success is decided only by the message staying empty, and the dialog plus failed code
        ' follow any failure.
        If msg.Length = 0 Then

        Else
            MessageBox.Show(Me, msg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            iRc = eRetCode.failed
        End If
        Return iRc
    End Function
    ''' <summary>
    ''' SQLServer入力チェック
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SQLServerChkInput() As eRetCode
        ' The port rule here differs from the other two checks. An empty port box is never
        ' rejected, and non-empty text is rejected only when its converted value is above 65535 or
        ' below 0.
        Dim iRc As eRetCode = eRetCode.ok
        Dim msg As String = ""

        Dim strHostName As String = pIn2String(txtSQLServerHostName.Text.Trim, False, "", False)
        Dim strPort As String = CStr(pIn2Number(txtSQLServerPort.Text.Trim))
        Dim strDBname As String = pIn2String(txtSQLServerDBname.Text.Trim, False, "", False)
        Dim strUserName As String = pIn2String(txtSQLServerUserName.Text.Trim, False, "", False)
        Dim strPassWord As String = pIn2String(txtSQLServerPassword.Text.Trim, False, "", False)

        Try
            If strHostName.Length = 0 Then
                msg = "Host Name.が未設定です."
                txtSQLServerHostName.Focus()
            ElseIf strPort > 65535 And txtSQLServerPort.Text.Trim.Length > 0 Then
                msg = "Port.が正しくありません."
                txtSQLServerPort.Focus()
            ElseIf strPort < 0 And txtSQLServerPort.Text.Trim.Length > 0 Then
                msg = "Port.が正しくありません."
                txtSQLServerPort.Focus()
            ElseIf strDBname.Length = 0 Then
                msg = "DB Name.が未設定です."
                txtSQLServerDBname.Focus()
            ElseIf strUserName.Length = 0 Then
                msg = "User Name.が未設定です."
                txtSQLServerUserName.Focus()
            ElseIf strPassWord.Length = 0 Then
                msg = "Password.が未設定です."
                txtSQLServerPassword.Focus()
            ElseIf pIsIpAddress(strHostName) = eRetCode.failed Then
                msg = "Host Name.がIPAddressとして正しくありません."
                txtSQLServerHostName.Focus()
            End If

        Catch ex As Exception
            msg = "SQLServerChkInput.でエラーがありました."
            msg = msg & vbCrLf & " " & ex.Message
        End Try

        ' Returns ok when no rule failed; otherwise the dialog is shown over this form and failed
        ' is returned.
        If msg.Length = 0 Then

        Else
            MessageBox.Show(Me, msg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            iRc = eRetCode.failed
        End If
        Return iRc
    End Function
#End Region

#Region "日付（文字列）"
    ''' <summary>
    ''' Date
    ''' </summary>
    ''' <param name="datDate"></param>
    ''' <param name="strFormat"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function pDBDateSQL(
                                ByVal datDate As Date _
                     , Optional ByVal strFormat As String = "yyyy/MM/dd HH:mm:ss") As String
        ' mDATE_QUOTE is placed on both sides of the formatted date. The "/" and ":" in the
        ' default format are .NET custom-format separators, so they follow the current culture's
        ' date and time separators.
        Return mDATE_QUOTE & datDate.ToString(strFormat) & mDATE_QUOTE
    End Function
#End Region

#Region "SetComboBox"
    ''' <summary>
    ''' SetComboBox
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetComboBox()
        '文字列挿入
        cmbAddString.Sorted = False
        ' Sorted is turned off before the items are added, so the list keeps insertion order:
        ' mMSG_NON, "@", then mMSG_RV.
        cmbAddString.Items.Clear()
        cmbAddString.Items.Add(mMSG_NON)
        cmbAddString.Items.Add("@")
        cmbAddString.Items.Add(mMSG_RV)
        ' Setting Text makes mMSG_NON the initial choice.
        cmbAddString.Text = mMSG_NON
        '位置
        cmbAddPos.Sorted = False
        ' The position list keeps the order mMSG_BEFORE, mMSG_REAR, and mMSG_REAR is preselected.
        cmbAddPos.Items.Clear()
        cmbAddPos.Items.Add(mMSG_BEFORE)
        cmbAddPos.Items.Add(mMSG_REAR)
        cmbAddPos.Text = mMSG_REAR
    End Sub
#End Region

#Region "GetSaveFormDBListMySQL"
    ''' <summary>
    '''  GetSaveFormDBListMySQL
    ''' </summary>
    ''' <param name="bolGet"></param>
    ''' <remarks></remarks>
    Private Sub GetSaveFormDBListMySQL(ByVal bolGet As eGetSave)
        ' In get mode the MySQL list box is filled from a per-form file; in save mode the list box
        ' contents are written back to that file.
        Dim strIniFile As String = ""
        Dim strPath As String = pGetPath2GalratecAppSettingExeRoute()
        Dim strTemp As String = ""
        Dim lngI As Integer = 0

        ' The file name is built from the form's Name plus a fixed suffix, so each form keeps its
        ' own list in the settings folder.
        strIniFile = pAdd_PathFileNet(strPath, Name & ".DbListMySQL.ini")

        If bolGet = eGetSave.eGet Then
            lstMySQLDbList.Items.Clear()
            ' Sorting stays off while loading and is switched on only after the file is read, so
            ' the loaded items are sorted once at the end.
            lstMySQLDbList.Sorted = False
            If IO.File.Exists(strIniFile) Then
                ' StreamReader(path) defaults to UTF-8 with byte-order-mark detection, unlike the
                ' Shift-JIS settings file handled further down.
                Dim objReader As New System.IO.StreamReader(strIniFile) 'create
                Try
                    Do
                        strTemp = objReader.ReadLine()
                        ' ReadLine returns Nothing at end of file, and that is the only normal way
                        ' out of the loop.
                        If strTemp Is Nothing Then
                            Exit Do
                        End If
                        strTemp = pIn2String(strTemp, False, "", False)
                        '未入力,#行である時は読み飛ばす
                        If strTemp.IndexOf("#") > -1 Then
                        ElseIf strTemp.Length = 0 Then
                            'nop
                        Else
                            lstMySQLDbList.Items.Add(strTemp)
                        End If
                    Loop

                Catch ex As Exception
                Finally
                    objReader.Close()
                End Try
                ' Setting Sorted to True sorts the items already loaded.
                lstMySQLDbList.Sorted = True
            End If

        Else
            '***********
            '保存処理
            '***********
            If IO.File.Exists(strIniFile) Then
                ' The old file is removed and the list is written out in full, so the file always
                ' mirrors the current list box.
                IO.File.Delete(strIniFile)
            End If

            ' The writer is created outside the Try. An error opening the file reaches the caller,
            ' while errors during writing are swallowed and Finally closes the writer.
            Dim objWriter As New System.IO.StreamWriter(strIniFile)
            Try
                ' Every header line starts with "#" and the blank line is empty, so a later load
                ' skips all of them and reads back only the list entries.
                objWriter.WriteLine("#-----------------------------------")
                objWriter.WriteLine("# App Name    : " & pGetAppExeName())
                objWriter.WriteLine("# App Version : " & pGetAppVersion(True))
                objWriter.WriteLine("#-----------------------------------")
                objWriter.WriteLine("")
                For lngI = 0 To lstMySQLDbList.Items.Count - 1
                    ' Each item is written on its own line in the list's current order, which is
                    ' sorted order after a load.
                    objWriter.WriteLine(lstMySQLDbList.Items(lngI))
                Next
            Catch ex As Exception
            Finally
                objWriter.Close()
            End Try
        End If
    End Sub
#End Region

#Region "GetSaveFormDBList"
    ''' <summary>
    '''  GetSaveFormDBListOra
    ''' </summary>
    ''' <param name="bolGet"></param>
    ''' <remarks></remarks>
    Private Sub GetSaveFormDBListOra(ByVal bolGet As eGetSave)
        ' Same load/save scheme as the MySQL list, but for the Oracle list box and its own file
        ' suffix.
        Dim strIniFile As String = ""
        Dim strPath As String = pGetPath2GalratecAppSettingExeRoute()
        Dim strTemp As String = ""
        Dim lngI As Integer = 0

        strIniFile = pAdd_PathFileNet(strPath, Name & ".DbListORA.ini")

        If bolGet = eGetSave.eGet Then
            lstOraDbList.Items.Clear()
            lstOraDbList.Sorted = False
            If IO.File.Exists(strIniFile) Then
                Dim objReader As New System.IO.StreamReader(strIniFile) 'create
                Try
                    Do
                        strTemp = objReader.ReadLine()
                        If strTemp Is Nothing Then
                            Exit Do
                        End If
                        strTemp = pIn2String(strTemp, False, "", False)
                        '未入力,#行である時は読み飛ばす
                        If strTemp.IndexOf("#") > -1 Then
                        ElseIf strTemp.Length = 0 Then
                            'nop
                        Else
                            lstOraDbList.Items.Add(strTemp)
                        End If
                    Loop

                Catch ex As Exception
                Finally
                    objReader.Close()
                End Try
                ' The list is sorted only after every line is added, and only when the file
                ' existed.
                lstOraDbList.Sorted = True
            End If

        Else
            '***********
            '保存処理
            '***********
            If IO.File.Exists(strIniFile) Then
                IO.File.Delete(strIniFile)
            End If

            ' An error opening the file propagates to the caller; write errors inside the Try are
            ' ignored.
            Dim objWriter As New System.IO.StreamWriter(strIniFile)
            Try
                objWriter.WriteLine("#-----------------------------------")
                objWriter.WriteLine("# App Name    : " & pGetAppExeName())
                objWriter.WriteLine("# App Version : " & pGetAppVersion(True))
                objWriter.WriteLine("#-----------------------------------")
                objWriter.WriteLine("")
                For lngI = 0 To lstOraDbList.Items.Count - 1
                    objWriter.WriteLine(lstOraDbList.Items(lngI))
                Next
            Catch ex As Exception
            Finally
                objWriter.Close()
            End Try
        End If
    End Sub
    ''' <summary>
    ''' SQLServer
    ''' </summary>
    ''' <param name="bolGet"></param>
    ''' <remarks></remarks>
    Private Sub GetSaveFormDBListSQLServer(ByVal bolGet As eGetSave)
        ' Same load/save scheme for the SQL Server list box, stored in a separate file named from
        ' the form's Name.
        Dim strIniFile As String = ""
        Dim strPath As String = pGetPath2GalratecAppSettingExeRoute()
        Dim strTemp As String = ""
        Dim lngI As Integer = 0

        strIniFile = pAdd_PathFileNet(strPath, Name & ".DbListSQLServer.ini")

        If bolGet = eGetSave.eGet Then
            lstSQLServerList.Items.Clear()
            lstSQLServerList.Sorted = False
            If IO.File.Exists(strIniFile) Then
                Dim objReader As New System.IO.StreamReader(strIniFile) 'create
                Try
                    Do
                        strTemp = objReader.ReadLine()
                        ' The loop ends only when ReadLine returns Nothing at end of file.
                        If strTemp Is Nothing Then
                            Exit Do
                        End If
                        strTemp = pIn2String(strTemp, False, "", False)
                        '未入力,#行である時は読み飛ばす
                        If strTemp.IndexOf("#") > -1 Then
                        ElseIf strTemp.Length = 0 Then
                            'nop
                        Else
                            lstSQLServerList.Items.Add(strTemp)
                        End If
                    Loop

                Catch ex As Exception
                Finally
                    objReader.Close()
                End Try
                lstSQLServerList.Sorted = True
            End If

        Else
            '***********
            '保存処理
            '***********
            If IO.File.Exists(strIniFile) Then
                ' The existing file is deleted first, so the header and the current items replace
                ' its contents completely.
                IO.File.Delete(strIniFile)
            End If

            Dim objWriter As New System.IO.StreamWriter(strIniFile)
            Try
                objWriter.WriteLine("#-----------------------------------")
                objWriter.WriteLine("# App Name    : " & pGetAppExeName())
                objWriter.WriteLine("# App Version : " & pGetAppVersion(True))
                objWriter.WriteLine("#-----------------------------------")
                objWriter.WriteLine("")
                For lngI = 0 To lstSQLServerList.Items.Count - 1
                    objWriter.WriteLine(lstSQLServerList.Items(lngI))
                Next
            Catch ex As Exception
            Finally
                objWriter.Close()
            End Try
        End If
    End Sub
#End Region

#Region "GetSaveFormMDBList"
    ''' <summary>
    ''' GetSaveFormMDBList
    ''' </summary>
    ''' <param name="bolGet"></param>
    ''' <remarks></remarks>
    Private Sub GetSaveFormMDBList(ByVal bolGet As eGetSave)
        ' Same load/save scheme for the file list box. On load, entries are added through
        ' pAddListBoxItem rather than Items.Add.
        Dim strIniFile As String = ""
        Dim strPath As String = pGetPath2GalratecAppSettingExeRoute()
        Dim strTemp As String = ""
        Dim lngI As Integer = 0

        strIniFile = pAdd_PathFileNet(strPath, Name & ".MDbList.ini")

        If bolGet = eGetSave.eGet Then
            lstMDBFile.Items.Clear()
            lstMDBFile.Sorted = False
            If IO.File.Exists(strIniFile) Then
                Dim objReader As New System.IO.StreamReader(strIniFile) 'create
                Try
                    Do
                        strTemp = objReader.ReadLine()
                        If strTemp Is Nothing Then
                            Exit Do
                        End If
                        strTemp = pIn2String(strTemp, False, "", False)
                        '未入力,#行である時は読み飛ばす
                        If strTemp.IndexOf("#") > -1 Then
                        ElseIf strTemp.Length = 0 Then
                            'nop
                        Else
                            ' Each kept line is passed to pAddListBoxItem with these flags; header
                            ' and empty lines never reach it.
                            pAddListBoxItem(strTemp, lstMDBFile, True, False, True, False, False, False, True)
                        End If
                    Loop

                Catch ex As Exception
                Finally
                    objReader.Close()
                End Try
                ' Sorting is enabled only after every entry has been added.
                lstMDBFile.Sorted = True
            End If

        Else
            '***********
            '保存処理
            '***********
            If IO.File.Exists(strIniFile) Then
                IO.File.Delete(strIniFile)
            End If

            Dim objWriter As New System.IO.StreamWriter(strIniFile)
            Try
                objWriter.WriteLine("#-----------------------------------")
                objWriter.WriteLine("# App Name    : " & pGetAppExeName())
                objWriter.WriteLine("# App Version : " & pGetAppVersion(True))
                objWriter.WriteLine("#-----------------------------------")
                objWriter.WriteLine("")
                For lngI = 0 To lstMDBFile.Items.Count - 1
                    ' Each list item is written on its own line after the "#" header, so the next
                    ' load reads back exactly these entries unless one contains "#".
                    objWriter.WriteLine(lstMDBFile.Items(lngI))
                Next
            Catch ex As Exception
            Finally
                objWriter.Close()
            End Try
        End If
    End Sub
#End Region

#Region "GetSaveFormSetting"
    ''' <summary>
    ''' 画面項目の取得
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetSaveFormSetting(ByVal bolGet As eGetSave)

        ' Unlike the list files, this file is named from pGetApp2RouteExecuteName, an underscore
        ' and the form's Name, joined to the folder by pAdd_PathFile, and it is read and written
        ' as Shift-JIS.
        Dim strPath As String = pGetPath2GalratecAppSettingExeRoute()
        Dim strWorkFile As String
        Dim strText As String
        Dim intPosi As Integer = 0
        Dim strField As String
        Dim strTemp As String = ""
        Dim dblVal As Double = 0
        Dim bolVal As Boolean = False

        strWorkFile = pAdd_PathFile(strPath, pGetApp2RouteExecuteName() & "_" & Me.Name & ".ini")

        If bolGet = eGetSave.eGet Then
            '************
            '画面項目設定
            '************
            If IO.File.Exists(strWorkFile) = False Then
                ' With no settings file, get mode changes nothing.
                Exit Sub
            End If
            '－－－－－－－－
            'ファイルオープン
            '－－－－－－－－
            Dim objReader As New System.IO.StreamReader(strWorkFile, System.Text.Encoding.GetEncoding("Shift-JIS"))
            Try
                Do
                    ' At end of file strText is Nothing. VB string comparison treats Nothing as
                    ' equal to "", so the parse block is skipped and the Nothing test below ends
                    ' the loop.
                    strText = objReader.ReadLine()
                    If strText <> "" Then
                        ' Each line is split at its first colon. For "Abc:True", intPosi is 4,
                        ' strField is "Abc:" with the colon kept, strTemp is "True", and bolVal
                        ' becomes True.
                        intPosi = InStr(strText, ":")
                        If intPosi > 0 Then
                            strField = Mid(strText, 1, intPosi)
                            strTemp = Mid(strText, intPosi + 1)
                            ' UCase makes the test case-insensitive, so "true" and "TRUE" both
                            ' give True; any other text gives False.
                            If UCase(strTemp) = "TRUE" Then bolVal = True Else bolVal = False
                            dblVal = pIn2Number(strTemp)
                        End If
                    End If
                    If strText Is Nothing Then
                        Exit Do
                    End If
                Loop
                objReader.Close()
            Catch ex As Exception
            End Try
        Else
            '****************
            '画面項目保存処理
            '****************
            If IO.File.Exists(strWorkFile) Then
                Try
                    ' A failed delete is ignored here; the check just below catches it.
                    IO.File.Delete(strWorkFile)
                Catch ex As Exception
                End Try
                ' If the old file still exists after the delete attempt, the save stops without
                ' writing, so the file is never partly overwritten.
                If IO.File.Exists(strWorkFile) Then
                    Exit Sub
                End If
            End If
            'ファイル作成
            '========
            '見出し部
            '========
            Dim objWriter As New System.IO.StreamWriter(strWorkFile _
                                                      , False _
                                                        , System.Text.Encoding.GetEncoding("Shift-JIS"))
            Try
                objWriter.WriteLine("------------------------------------------------------")
                ' This header line contains a colon, so a later load splits it into the field "#
                ' File Make Date:" and the timestamp text.
                objWriter.WriteLine("# File Make Date:" & Format(Now, "yyyy/MM/dd HH:mm:ss"))
                objWriter.WriteLine("------------------------------------------------------")
                ' The writer is closed inside the Try, after the three header lines are written.
                objWriter.Close()

            Catch ex As Exception
            End Try
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Maps a table name to a Japanese category label by its prefix, returning "その他" when no prefix
    ''' matches.
    ''' </summary>
    Private Function GetTableNameTo分類(ByVal strTableNm As String) As String
        Dim strBunrui As String = "その他"

        ' Upper-casing makes the prefix tests case-insensitive, so "mas_item" becomes "MAS_ITEM"
        ' and is classed as マスタ. Passing Nothing throws here.
        strTableNm = strTableNm.ToUpper
        ' IndexOf(...) = 0 means the name starts with that prefix. The branches are tried in order
        ' and the first match decides the label.
        If strTableNm.IndexOf("M_") = 0 OrElse strTableNm.IndexOf("MAS_") = 0 Then
            strBunrui = "マスタ"
        ElseIf strTableNm.IndexOf("KBN_") = 0 OrElse strTableNm.IndexOf("K_") = 0 Then
            strBunrui = "区分"
        ElseIf strTableNm.IndexOf("INI_") = 0 OrElse strTableNm.IndexOf("PARA_") = 0 Then
            strBunrui = "管理データ"
        ElseIf strTableNm.IndexOf("S_") = 0 OrElse strTableNm.IndexOf("SUM_") = 0 Then
            strBunrui = "集計データ"
        ElseIf strTableNm.IndexOf("T_") = 0 OrElse strTableNm.IndexOf("TRN") = 0 Then
            strBunrui = "トランザクション"
        ElseIf strTableNm.IndexOf("R_") = 0 OrElse strTableNm.IndexOf("HIS_") = 0 Then
            strBunrui = "履歴"
        Else
            ' Names with none of the listed prefixes, including an empty string, get "その他", the
            ' same value as the initial default.
            strBunrui = "その他"
        End If
        Return strBunrui
    End Function

End Class

' Copies table and column definitions from a PostgreSQL database into an Access MDB, under a
' system chosen from that MDB's MAS_SYSTEM list. The connect button checks the inputs with
' PostgreSQLChkInput and opens mNpgSQLConn with PostgreSQLDbConnection, which enables the MDB
' panel. Picking or dropping an MDB runs MDBGetSystemList to fill lstSystem. The reverse button
' runs ChkForm, then PostgreSQLDBtoMDBReverse, which reads pg_stat_user_tables, writes or updates
' one MAS_TABLEINFO row per table and rebuilds its MAS_TABLEDETAILES rows. Click handlers share
' mbolEvents so that one cannot start while another is running. Connection history, MDB history
' and per-connection reverse options are read from ini files and written back.
Option Strict On
Option Explicit On

Imports Npgsql
Imports NpgsqlTypes
Imports System.IO
'**********************************************************************
' Class        : frmPostgreSQLtoTB.vb
' Title        : Postgre Data Base to access
' Date         : 2022/06/03 ～
' Update       : 2022/06/08 09:43
'**********************************************************************
''' <summary>
''' Reads PostgreSQL table and column definitions and writes them into the MAS_TABLEINFO and
''' MAS_TABLEDETAILES tables of a Table Editor MDB, under a system listed in MAS_SYSTEM.
''' </summary>
Public Class frmPostgreSQLtoTB
'**********************************************************************
' Method Name  : mbolShown     : Formが既に表示されているか
'              : mbolEvents    : 同じEVENTを実行しないため(再帰防止) 
'              : mNpgSQLConn   : PostgreSQL.用接続変数
' Date         : 2022/06/03 ～
' Update       : 2022/06/08 09:43
'**********************************************************************
  Private mbolShown As Boolean = False                      'Formが既に表示されているか
  ''' <summary>
  ''' Each guarded click handler exits at once while this is True, and sets it back to False at its
  ''' end. lstPostgreSQLList_DoubleClick and lstMDBFile_DoubleClick call guarded handlers directly,
  ''' which works because the flag is False at that point.
  ''' </summary>
  Private mbolEvents As Boolean = False                     '同じEVENTを実行しないため(再帰防止) 

  ''' <summary>
  ''' Load applies this fixed size before it restores the saved form settings.
  ''' </summary>
  Private Const mFORM_W As Integer = 638
  Private Const mFORM_H As Integer = 432

  '<<PostgreSQL.用変数>> 
  Private mNpgSQLConn As New NpgsqlConnection               'PostgreSQL.用接続変数
  ''' <summary>
  ''' Set to False before every connection attempt and to True only after Open succeeds.
  ''' </summary>
  Private mbolConnectDB As Boolean = False                  'PostgreSQLのDBへの接続(Open した)

  ''' <summary>
  ''' Filled on the first Shown event and written as 作成者 into each MAS_TABLEINFO row that the
  ''' reverse inserts.
  ''' </summary>
  Private mUserName As String = ""                          'ユーザー名
  Private mComputerName As String = ""                      'ローカルコンピュータ名
  ''' <summary>
  ''' Holds the selected radio button's text, which prefixes the disconnect messages in the log.
  ''' </summary>
  Private mSelectDBName As String = ""                      '選択されているDB名

  '<<固定値>>
  Private Const mMSG_NON As String = "<なし>"
  ''' <summary>
  ''' ChkForm accepts this value as the added text even though it has no underscore.
  ''' </summary>
  Private Const mMSG_AT As String = "@"
  Private Const mMSG_RV As String = "_rv"
  ''' <summary>
  ''' ChkForm and PostgreSQLDBtoMDBReverse compare cmbAddPos.Text only with this value, so any other
  ''' text counts as 後に.
  ''' </summary>
  Private Const mMSG_BEFORE As String = "前に"          'コンボの表示値
  Private Const mMSG_REAR As String = "後に"            'コンボの表示値
  ''' <summary>
  ''' AddLog puts these headers in front of a line, and lstLog_DrawItem searches each line for them
  ''' to pick its colours.
  ''' </summary>
  Private Const mMSG_ERROR As String = "[ERROR] : "     'メッセージ表示時のヘッダー.
  Private Const mMSG_INFO As String = "[INFO]  : "      'メッセージ表示時のヘッダー.

  ''' <summary>
  ''' pDBDateSQL places this quote on both sides of a formatted date when it builds MDB SQL text.
  ''' </summary>
  Private mDATE_QUOTE As String = "'"

  ''' <summary>
  ''' Put between tab-separated fields of list entries so that only the first field is visible in
  ''' the list box. Readers call Trim to remove it again.
  ''' </summary>
  Private mSPACE100 As String = Space(100)

  '************************************************************
  '    Define
  '************************************************************
  Private Structure minfTable                           'データベース内のテーブル定義情報
    '<<PostgreSQL>>
    Dim strTableOWNER As String                         'PostgreSQL ::TableOwner
    ''' <summary>
    ''' The raw PostgreSQL name. Added text is applied later and is never stored here.
    ''' </summary>
    Dim strTableName As String                          'PostgreSQL ::TableName
    Dim strComment As String                            'PostgreSQL ::日本語名
    ''' <summary>
    ''' Filled from n_live_tup, and replaced by COUNT(*) only when chkGetCount is checked.
    ''' </summary>
    Dim dblTableRows As Double                          'PostgreSQL ::レコード件数
    ''' <summary>
    ''' The table's relid, used to limit the column query to this one table.
    ''' </summary>
    Dim lngObjectID As Long                             'PostgreSQL ::ObjectID
  End Structure

#Region "Private Events"
  ''' <summary>
  ''' Form layout, both history lists and the form settings are written before mNpgSQLConn is
  ''' disposed, so the whole save runs even if disposal fails.
  ''' </summary>
  Private Sub frmPostgreSQLtoTB_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
    Call basCommForm.pGetSaveFormSetting(basComm.eGetSave.eSave, Me, False, False, True, False, False, False, False, False)
    Call GetSaveFormDBListPostgreSQL(basComm.eGetSave.eSave)
    Call GetSaveFormMDBList(basComm.eGetSave.eSave)

    Call GetSaveFormSetting(basComm.eGetSave.eSave)
    ' Closes the connection if one is still open.
    mNpgSQLConn.Dispose()
  End Sub

  ''' <summary>
  ''' SetComboBox runs before the saved settings are loaded, so the combo boxes already have items
  ''' and defaults when saved values are applied.
  ''' </summary>
  Private Sub frmPostgreSQLtoTB_Load(sender As Object, e As EventArgs) Handles Me.Load
    Me.Width = mFORM_W
    Me.Height = mFORM_H

    Call SetComboBox()

    Call basCommForm.pGetSaveFormSetting(basComm.eGetSave.eGet, Me, False, False, True, False, False, False, False, False)
    Call GetSaveFormSetting(basComm.eGetSave.eGet)

    Me.Text = Me.Text & " ver : " & basComm.pGetAppVersion(True)
    Me.AllowDrop = True
    Me.KeyPreview = True

    objProgressBar.Visible = False

    lblMessage.Visible = False                          'メッセージラベル
    lblMessageStatus.Visible = False                    'メッセージラベル
    lblMessageCount.Visible = False                     'メッセージラベル

    txtMDBFile.AllowDrop = True

    lstLog.Sorted = False                               'ソート
    lstLog.DrawMode = DrawMode.OwnerDrawFixed           '色分けに必要な記述

    lstMDBFile.Visible = False
    lstPostgreSQLList.Visible = False

    panRevMDB.Enabled = False

    ' Passing True also clears the MDB side (file fields, lstSystem) and hides cmdReverse until an
    ' MDB is read.
    Call PostgreSQLControlDefault(True)

    mSelectDBName = rdoPostgreSQL.Text

  End Sub
  ''' <summary>
  ''' The history lists and user names are loaded on the first Shown event only, after the form is
  ''' on screen. The double-click handlers do nothing until mbolShown is set, so a list item can't
  ''' be used while its list is still loading. Buttons are re-enabled on every Shown event.
  ''' </summary>
  Private Sub frmPostgreSQLtoTB_Shown(sender As Object, e As EventArgs) Handles Me.Shown
    If mbolShown Then
    Else
      mbolShown = True
      Call basCommForm.pEnabledCommandBoutton(Me, False, False, True)
      Call basCommForm.pShowMessageLabel(Me, lblMessage, True, "準備中です...", 3)
      Call GetSaveFormDBListPostgreSQL(basComm.eGetSave.eGet)
      Call GetSaveFormMDBList(basComm.eGetSave.eGet)

      mUserName = basComm.pGetUserName()               'ユーザー名
      mComputerName = basComm.pGetComputerName()      'ローカルコンピュータ名
    End If
    Call basCommForm.pEnabledCommandBoutton(Me, True, False, True)
    Call basCommForm.pShowMessageLabel(Me, lblMessage, False, "接続中です...", 3)
  End Sub
  ''' <summary>
  ''' KeyPreview is set in Load so the form sees Enter before the focused control does. Enter moves
  ''' focus forward and Shift+Enter moves it back, wrapping at the end of the tab order.
  ''' </summary>
  Private Sub frmPostgreSQLtoTB_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
    If e.KeyCode = Keys.Enter Then
      Dim bolForward As Boolean = Not (e.Modifiers = Keys.Shift)
      Me.SelectNextControl(Me.ActiveControl, bolForward, True, True, True)
      e.Handled = True
    Else
    End If
  End Sub

  ''' <summary>
  ''' Checks the short name in txtMDBFile but reads from the full path in txtMDBFull. After a
  ''' successful read, the reverse settings for the current connection are restored, and this has to
  ''' follow MDBGetSystemList because the saved system can only be selected in a filled lstSystem.
  ''' </summary>
  Private Sub cmdGetMDBSystemList_Click(sender As Object, e As EventArgs) Handles cmdGetMDBSystemList.Click
    If mbolEvents Then Exit Sub
    mbolEvents = True

    If txtMDBFile.Text.Length = 0 Then
      '← チェックのみ
    Else
      Call basCommForm.pEnabledCommandBoutton(Me, False, False, True)
      Call basCommForm.pShowMessageLabel(Me, lblMessage, True, "取得中です...", 3)
      basComm.pRetVal = MDBGetSystemList(txtMDBFull.Text.Trim)
      If basComm.pRetVal = basComm.eRetCode.failed Then
        cmdReverse.Visible = False
      Else
        cmdReverse.Visible = True
        Call GetSaveReverseSetting(basComm.eGetSave.eGet)
      End If
    End If

    Call basCommForm.pEnabledCommandBoutton(Me, True, False, True)
    Call basCommForm.pShowMessageLabel(Me, lblMessage, False, "接続中です...", 3)

    mbolEvents = False
  End Sub

  'DB名を追加する
  Private Sub cmdAddStringDbName_Click(sender As Object, e As EventArgs) Handles cmdAddStringDbName.Click

    ' Builds suggested added text from the DB name. For DB "sales", 前に gives "sales_" and 後に gives
    ' "_sales", and both pass ChkForm's underscore position rule, but ChkForm still rejects the
    ' result if it is longer than 10 characters.
    If cmbAddPos.Text = mMSG_BEFORE Then
      cmbAddString.Text = txtNpgSQLDbName.Text.Trim & "_"
    Else
      cmbAddString.Text = "_" & txtNpgSQLDbName.Text.Trim
    End If

  End Sub
  ''' <summary>
  ''' Highlights the option in green while it is checked and resets it to the panel colour when
  ''' unchecked.
  ''' </summary>
  Private Sub chkNameJPN_CheckedChanged(sender As Object, e As EventArgs) Handles chkNameJPN.CheckedChanged
    If chkNameJPN.Checked Then
      chkNameJPN.BackColor = Color.LightGreen
    Else
      chkNameJPN.BackColor = panRevMDB.BackColor
    End If
  End Sub

  ''' <summary>
  ''' Nothing happens if lstSystem is empty. With a system selected, ChkForm must pass and the user
  ''' must answer Yes before PostgreSQLDBtoMDBReverse runs. The current options are saved to the
  ''' per-connection ini file after the reverse whatever its result, so the next session sees the
  ''' same choices.
  ''' </summary>
  Private Sub cmdReverse_Click(sender As Object, e As EventArgs) Handles cmdReverse.Click
    If mbolEvents Then Exit Sub
    mbolEvents = True

    Dim rBtn1 As MsgBoxResult = MsgBoxResult.No
    Dim msgDsp As String = "リバースを開始します."

    If lstSystem.Items.Count = 0 Then
      '← チェックのみ
    ElseIf lstSystem.SelectedIndex = -1 Then
      msgDsp = "リバース先のシステム名が選択されていません."
      MessageBox.Show(Me, msgDsp, "確認",
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      lstSystem.Focus()
    Else
      '** チェック **
      basComm.pRetVal = ChkForm()
      If basComm.pRetVal = basComm.eRetCode.failed Then
      Else
        rBtn1 = CType(MessageBox.Show(Me, msgDsp, "確認",
                          MessageBoxButtons.YesNo, MessageBoxIcon.Question), MsgBoxResult)
        If rBtn1 = MsgBoxResult.No Then
        Else
          Call basCommForm.pEnabledCommandBoutton(Me, False, False, True)             'コマンドボタン制御
          Call basCommForm.pShowMessageLabel(Me, lblMessage, True, "接続中です...", 3)

          Dim strSystemNm As String = lstSystem.Text

          basComm.pRetVal = PostgreSQLDBtoMDBReverse(txtMDBFull.Text, strSystemNm)
          Call GetSaveReverseSetting(basComm.eGetSave.eSave)
        End If
      End If
    End If

    Call basCommForm.pEnabledCommandBoutton(Me, True, False, True)             'コマンドボタン制御
    Call basCommForm.pShowMessageLabel(Me, lblMessage, False, "接続中です...", 3)

    mbolEvents = False

  End Sub

  'Table Editorを起動
  Private Sub cmdOpenTb_Click(sender As Object, e As EventArgs) Handles cmdOpenTb.Click
    ' The path is fixed. pChk_File decides whether to launch it with pOpenExplorer or to show
    ' where it was expected.
    Dim strFileNmFull As String = "C:\Program Files (x86)\TableEditor\tableEditor.exe"
    Dim msg As String = ""

    basComm.pRetVal = basFile.pChk_File(strFileNmFull)
    If basComm.pRetVal = basComm.eRetCode.failed Then
      msg = "Table Editorが"
      msg &= vbNewLine & "所定のフォルダにインストールされていないようです。"
      msg &= vbNewLine & "C:\Program Files (x86)\TableEditor"
      Call MessageBox.Show(Me, msg, "確認",
                      MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    Else
      Call basFile.pOpenExplorer(strFileNmFull)
    End If
  End Sub
  Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
    Close()
  End Sub
  ''' <summary>
  ''' Unlocks the connection panel, clears the MDB side and closes the connection.
  ''' PostgreSQLDbConnection builds a new NpgsqlConnection for each connect, so disposing this one
  ''' does not block a reconnect. SetComboBox puts the added-text options back to their defaults.
  ''' </summary>
  Private Sub cmdDisConnect_Click(sender As Object, e As EventArgs) Handles cmdDisConnect.Click
    Dim msg As String = ""

    panPostgreSQL.Enabled = True
    panSelect.Enabled = True
    txtNpgSQLHostName.Focus()

    panRevMDB.Enabled = False
    txtMDBFile.Text = ""
    txtMDBFull.Text = ""
    lstSystem.Items.Clear()
    cmdReverse.Visible = False

    Call AddLog(" >> end >> ", False)

    Try
      mNpgSQLConn.Close() : mNpgSQLConn.Dispose()
      msg = mSelectDBName & ".接続を解除しました."
      Call AddLog(msg, True)

      Call SetComboBox()

    Catch ex As Exception
      msg = mSelectDBName & ".接続解除に失敗しました."
      Call AddLog(msg, True, True)
      msg = ex.Message
      Call AddLog(msg, False, True)

    End Try

    Call AddLog("", False)

  End Sub

  'DB接続
  Private Sub cmdPostgreSQLConnect_Click(sender As Object, e As EventArgs) Handles cmdPostgreSQLConnect.Click
    ' panRevMDB is enabled only when PostgreSQLDbConnection succeeds. panPostgreSQL always takes
    ' the opposite state, so the connection fields are locked while connected and editable after a
    ' failure.
    If mbolEvents Then Exit Sub
    mbolEvents = True

    panRevMDB.Enabled = False

    '**チェック*
    basComm.pRetVal = PostgreSQLChkInput()
    If basComm.pRetVal = basComm.eRetCode.failed Then
    Else
      Call basCommForm.pEnabledCommandBoutton(Me, False, False, True)
      Call basCommForm.pShowMessageLabel(Me, lblMessage, True, "PostgreSQL.接続中です...", 3)
      basComm.pRetVal = PostgreSQLDbConnection()
      If basComm.pRetVal = basComm.eRetCode.failed Then
        panRevMDB.Enabled = False
      Else
        panRevMDB.Enabled = True
      End If
    End If

    panPostgreSQL.Enabled = Not panRevMDB.Enabled

    Call basCommForm.pEnabledCommandBoutton(Me, True, False, True)
    Call basCommForm.pShowMessageLabel(Me, lblMessage, False, "接続中です...", 3)

    mbolEvents = False

  End Sub
  'リストの表示/非表示
  Private Sub cmdPostgreSQLOpenDBlist_Click(sender As Object, e As EventArgs) Handles cmdPostgreSQLOpenDBlist.Click
    ' Toggles the history list. Hiding it moves focus back to the host name box.
    lstPostgreSQLList.Visible = Not lstPostgreSQLList.Visible
    If lstPostgreSQLList.Visible Then
      lstPostgreSQLList.Focus()
    Else
      txtNpgSQLHostName.Focus()
      lstPostgreSQLList.Visible = False
    End If
  End Sub
  Private Sub cmdOpenMDBList_Click(sender As Object, e As EventArgs) Handles cmdOpenMDBList.Click
    lstMDBFile.Visible = Not lstMDBFile.Visible
    If lstMDBFile.Visible Then
      lstMDBFile.Focus()
    Else
      txtMDBFile.Focus()
      lstPostgreSQLList.Visible = False
    End If
  End Sub


  '入力値クリア
  Private Sub cmdPostgreSQLClear_Click(sender As Object, e As EventArgs) Handles cmdPostgreSQLClear.Click
    Call PostgreSQLControlDefault(True)
  End Sub

  'ダブルクリック時、検索開始
  Private Sub lstPostgreSQLList_DoubleClick(sender As Object, e As EventArgs) Handles lstPostgreSQLList.DoubleClick
    If mbolShown = False Then
      Exit Sub
    ElseIf lstPostgreSQLList.Items.Count = 0 Then
      Exit Sub
    ElseIf lstPostgreSQLList.SelectedIndex = -1 Then
      Exit Sub
    End If

    ' Each entry holds five tab-separated fields: host, user, password, DB name, port. Trim
    ' removes the padding in front of the fields. If the field count is not five, the text boxes
    ' are left as they are, but the connect handler still runs on their current values.
    Dim strItem() As String = lstPostgreSQLList.Text.Split(ControlChars.Tab)
    If strItem.Length <> 5 Then
    Else
      txtNpgSQLHostName.Text = strItem(0).Trim
      txtNpgSQLPort.Text = strItem(4).Trim

      txtNpgSQLUserName.Text = strItem(1).Trim
      txtNpgSQLPassword.Text = strItem(2).Trim
      txtNpgSQLDbName.Text = strItem(3).Trim

    End If

    txtNpgSQLHostName.Focus()
    lstPostgreSQLList.Visible = False

    Call cmdPostgreSQLConnect_Click(sender, e)
  End Sub
  'ダブルクリック時、検索開始
  Private Sub lstMDBFile_DoubleClick(sender As Object, e As EventArgs) Handles lstMDBFile.DoubleClick
    If mbolShown = False Then
      Exit Sub
    ElseIf lstMDBFile.Items.Count = 0 Then
      Exit Sub
    ElseIf lstMDBFile.SelectedIndex = -1 Then
      Exit Sub
    End If

    ' This expects "file<TAB>padded full path" as built in MDBGetSystemList.
    Dim strItem() As String = lstMDBFile.Text.Split(ControlChars.Tab)
    ' An entry that does not split into exactly two fields leaves both text boxes unchanged, but
    ' the system list is still read from whatever txtMDBFull holds.
    If strItem.Length <> 2 Then
    Else
      txtMDBFile.Text = strItem(0).Trim
      txtMDBFull.Text = strItem(1).Trim
    End If

    txtMDBFile.Focus()
    lstPostgreSQLList.Visible = False

    Call cmdGetMDBSystemList_Click(sender, e)
  End Sub

  'メッセージボックスの色とフォントをコントロール
  Private Sub lstLog_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lstLog.DrawItem
    ' An index of -1 is passed when there is no item to draw.
    If e.Index = -1 Then Exit Sub

    Try
      Dim strMsg As String
      Dim objForeBrush As New SolidBrush(lstLog.ForeColor)
      Dim objBrush As Brush = objForeBrush
      strMsg = CType(lstLog.Items(e.Index), String)

      e.DrawBackground()                              '背景色描画

      ' Info lines always get a light blue background. Error lines turn red on gray only when not
      ' selected, so the normal selection highlight still shows on a selected error line. Other
      ' lines keep the background drawn by DrawBackground.
      If strMsg.IndexOf(mMSG_INFO) > -1 Then
        objBrush = Brushes.Black
        e.Graphics.FillRectangle(Brushes.LightBlue, New RectangleF(e.Bounds.X, e.Bounds.Y,
                                                                 e.Bounds.Width, e.Bounds.Height))
      ElseIf strMsg.IndexOf(mMSG_ERROR) > -1 And (e.State And DrawItemState.Selected) = 0 Then
        objBrush = Brushes.Red
        e.Graphics.FillRectangle(Brushes.LightGray, New RectangleF(e.Bounds.X, e.Bounds.Y,
                                                                 e.Bounds.Width, e.Bounds.Height))
      End If

      ' objBrush starts as the list's ForeColor brush and is replaced only for info and error
      ' lines. Only objForeBrush is disposed, because the Brushes members are shared system
      ' brushes.
      e.Graphics.DrawString(CType(lstLog.Items(e.Index), String), e.Font, objBrush,
                                                New RectangleF(e.Bounds.X, e.Bounds.Y,
                                                                 e.Bounds.Width, e.Bounds.Height))
      e.DrawFocusRectangle()
      objForeBrush.Dispose()
    Catch ex As Exception
    End Try
  End Sub

  ''' <summary>
  ''' Marking Enter and Escape as handled stops the text boxes from beeping. The form's KeyDown
  ''' handler still moves the focus on Enter.
  ''' </summary>
  Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                       Handles txtNpgSQLPort.KeyPress, txtNpgSQLUserName.KeyPress, _
                               txtNpgSQLPassword.KeyPress, txtNpgSQLDbName.KeyPress,
                               txtNpgSQLHostName.KeyPress

    'エンターかエスケープ
    If e.KeyChar = Chr(Keys.Return) OrElse e.KeyChar = Chr(Keys.Escape) Then
      'ビープ音を消す
      e.Handled = True
    End If
  End Sub

  'ドラッグ&ドロップ
  Private Sub txtMDBFile_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtMDBFile.DragDrop
    ' GetData with FileDrop returns an array of full paths, one for each dropped item.
    Dim strFileName() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())
    Dim attr As FileAttributes = FileAttributes.Normal
    Dim strMsg As String = "フォルダは追加できません."
    Dim strExtend As String = ""
    Dim intGet As Integer = 0

    Application.DoEvents()

    ' Only a single item is accepted. strMsg begins as the folder message, so a dropped folder
    ' falls through to the message box with that text.
    If strFileName.Length > 1 Then
      strMsg = "複数のファイルは追加できません."
      Call MessageBox.Show(Me, strMsg, "確認",
                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    Else
      attr = File.GetAttributes(strFileName(0))
      If (attr And FileAttributes.Directory) = FileAttributes.Directory Then
        'フォルダ
      Else
        ' The extension is lower-cased before the comparison, so "DB.MDB" is accepted in the same
        ' way as "db.mdb".
        strExtend = basFile.pGetFileName2ExtendNameNet(strFileName(0)).ToLower
        If strExtend <> "mdb" Then
          strMsg = "拡張子.mdb 以外は追加でききません."
        Else
          txtMDBFile.Text = basFile.pGetFilePathName2FileNameNet(strFileName(0))
          txtMDBFull.Text = strFileName(0)
          intGet = 1
        End If
      End If
      ' intGet is 1 only when a single .mdb file was taken. In that case the system list is read,
      ' but unlike cmdGetMDBSystemList_Click the saved reverse options are not restored here.
      If intGet = 0 Then
        Call MessageBox.Show(Me, strMsg, "確認",
                             MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      Else
        Call basCommForm.pEnabledCommandBoutton(Me, False, False, True)
        Call basCommForm.pShowMessageLabel(Me, lblMessage, True, "取得中です...", 3)

        basComm.pRetVal = MDBGetSystemList(txtMDBFull.Text.Trim)
        If basComm.pRetVal = basComm.eRetCode.failed Then
          cmdReverse.Visible = False
        Else
          cmdReverse.Visible = True
        End If
      End If
    End If
    Call basCommForm.pEnabledCommandBoutton(Me, True, False, True)
    Call basCommForm.pShowMessageLabel(Me, lblMessage, False, "取得中です...", 3)
    Application.DoEvents()
  End Sub
  ''' <summary>
  ''' Only file drops get the Copy effect. Other data keeps DragDropEffects.None, so DragDrop is
  ''' never raised for it.
  ''' </summary>
  Private Sub txtMDBFile_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtMDBFile.DragEnter
    If Not e.Data.GetDataPresent(DataFormats.FileDrop) Then
      Return
    End If
    e.Effect = DragDropEffects.Copy
  End Sub

  ''' <summary>
  ''' Sets the highlight and mSelectDBName for the checked button and shows the PostgreSQL panel. An
  ''' unchecked button only loses its highlight.
  ''' </summary>
  Private Sub rdoPostgreSQL_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoPostgreSQL.CheckedChanged
    If rdoPostgreSQL.Checked Then
      rdoPostgreSQL.BackColor = Color.LightGreen
      mSelectDBName = rdoPostgreSQL.Text

      panPostgreSQL.Visible = True
    Else
      rdoPostgreSQL.BackColor = Me.BackColor
    End If
  End Sub

#End Region

#Region "Private Method"

  '**********************************************************************
  ' Function name : ChkForm
  ' Description   : 入力内容のチェック
  ' Parameter     : 
  '                                
  ' Return        : eRet.failed  : NG
  '                 eRet.Normal  : OK
  ' Date          : 2022/05/09
  ' Update        : 2022/05/09
  '**********************************************************************
  Private Function ChkForm() As basComm.eRetCode
    ' Anything except <なし> must contain "_" and be at most 10 characters after trimming. With 前に
    ' it may not start with "_", and with 後に it may not end with "_". For example, "_rv" passes
    ' with 後に but fails with 前に. The offered "@" needs no underscore.
    ChkForm = basComm.eRetCode.ok

    Dim msg As String = ""

    Dim strAddString As String = cmbAddString.Text.Trim
    Dim intLen As Integer = strAddString.Length

    Try

      ' Compared with the text as typed, not trimmed, so " <なし>" with a leading space fails the
      ' underscore check rather than being skipped.
      If cmbAddString.Text = mMSG_NON Then
      ElseIf intLen = 0 Then
        msg = "追加文字が未設定です."
      ElseIf strAddString.IndexOf("_") = -1 And strAddString <> mMSG_AT Then
        msg = "「" & cmbAddPos.Text.Trim & "」の文字には、_ が必要です."
      ElseIf strAddString.Length > 10 Then
        msg = "追加文字は、10文字以内で."
      Else
        ' Reached only when the text has an underscore (or is "@") and is at most 10 characters
        ' long. Only the underscore position is checked here.
        If cmbAddPos.Text = mMSG_BEFORE Then
          If strAddString.IndexOf("_") = 0 Then
            msg = "「" & mMSG_BEFORE & "」で、最初の文字に _ は使えません."
          End If
        Else
          If Strings.Right(strAddString, 1) = "_" Then
            msg = "「" & mMSG_REAR & "」で、後ろの最後の文字に _ は使えません."
          End If
        End If
      End If
    Catch ex As Exception
      msg = "ChkForm.でエラーがありました."
      msg &= vbCrLf & " " & ex.Message
    End Try

    ' An empty msg means every check passed. Otherwise the message box is shown and the log gets
    ' the same text, with line breaks replaced by dots to keep it on one line.
    If msg.Length = 0 Then
    Else
      Call MessageBox.Show(Me, msg, "確認",
                  MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      ChkForm = basComm.eRetCode.failed
      Call AddLog(msg.Replace(vbCrLf, "."), False, True)
    End If

  End Function

  '**********************************************************************
  ' Function name : AddLog
  ' Description   : 処理ログリストへの追加
  ' Parameter     : strMsg       : メッセージ
  '                 bolDateSet   : 日付をつけるとき(True)
  '                 bolErr       : エラー時、True.
  '                 strHeaderAdd : エラー時のヘッダー.
  ' Return        : String       :　なし(Empty)
  ' Date          : 2022/06/03
  ' Update        : 2022/06/08
  '**********************************************************************
  Private Sub AddLog(strMsg As String, bolDateSet As Boolean,
                     Optional bolErr As Boolean = False, Optional strHeaderAdd As String = "")

    ' The timestamp is taken on every call but used only when bolDateSet is True.
    Dim msgHead As String = ""
    Dim strDateValue As String = Now.ToString("yyyy/MM/dd HH:mm:ss")

    ' A header is added only for errors. strHeaderAdd replaces the default error header, so
    ' passing mMSG_INFO gives a light blue line in lstLog_DrawItem instead of a red one.
    If bolErr Then
      If strHeaderAdd.Length > 0 Then
        msgHead = strHeaderAdd
      Else
        msgHead = mMSG_ERROR
      End If
    End If

    ' Lines without a date are indented by five spaces. For example, AddLog("x", False, True) adds
    ' "     [ERROR] : x", and with bolDateSet True the line starts "yyyy/MM/dd HH:mm:ss : ".
    If bolDateSet = False Then
      lstLog.Items.Add(Space(5) & msgHead & strMsg)
    Else
      lstLog.Items.Add(strDateValue & " : " & msgHead & strMsg)
    End If

    ' Selecting the last item scrolls the list so the newest line is visible.
    lstLog.SelectedIndex = lstLog.Items.Count - 1

  End Sub

  'ComboBoxの値作成
  Private Sub SetComboBox()
    '追加文字
    cmbAddString.Sorted = False
    ' The lists are cleared first because this runs both at Load and on disconnect, and adding
    ' again would duplicate the items.
    cmbAddString.Items.Clear()
    cmbAddString.Items.Add(mMSG_NON)
    cmbAddString.Items.Add(mMSG_AT)
    cmbAddString.Items.Add(mMSG_RV)
    cmbAddString.Text = mMSG_NON             'デフォルト値

    '追加場所
    cmbAddPos.Sorted = False
    cmbAddPos.Items.Clear()
    cmbAddPos.Items.Add(mMSG_BEFORE)
    cmbAddPos.Items.Add(mMSG_REAR)
    ' The defaults are no added text and position 後に, which GetSaveReverseSetting may then
    ' override.
    cmbAddPos.Text = mMSG_REAR                  'デフォルト値

  End Sub

  '**********************************************************************
  ' Function name : GetSaveFormDBListPostgreSQL
  ' Description   : フォームのListBoxをGet/Save
  ' Parameter     : bolGet : True.Get/False.Save
  ' Return        : String : なし(Empty)
  ' Date          : 2022/06/03
  ' Update        : 2022/06/08
  '**********************************************************************
  Private Sub GetSaveFormDBListPostgreSQL(bolGet As basComm.eGetSave)
    ' The history file is named after the form and stored under the app's settings folder.
    Dim strPath As String = ""
    Dim strRoot As String = basFile.pGetPath2GalratecAppSettingExeRoute()
    Dim strLine As String = ""
    Dim I As Integer = 0

    strPath = basFile.pAdd_PathFileNet(strRoot, Me.Name & ".DbListPostgreSQL.ini")

    If bolGet = basComm.eGetSave.eGet Then
      'Load時
      lstPostgreSQLList.Items.Clear()
      ' Sorting is off while the file loads and is turned on afterwards, so the list is sorted
      ' once after loading.
      lstPostgreSQLList.Sorted = False

      If IO.File.Exists(strPath) Then
        Dim objReader As IO.StreamReader = New IO.StreamReader(strPath) '読み込みファイルオープン
        Try
          Do
            strLine = objReader.ReadLine()
            If strLine Is Nothing Then Exit Do
            strLine = basComm.pIn2String(strLine, False, "", False)
            ' Any line with "#" anywhere is skipped, which drops the header lines this method
            ' writes on save. An entry containing "#" in one of its fields is skipped as well.
            If strLine.IndexOf("#") > -1 Then Continue Do
            If strLine.Length = 0 Then Continue Do
            lstPostgreSQLList.Items.Add(strLine)
          Loop Until strLine Is Nothing
        Catch ex As Exception

        Finally
          objReader.Close()                                     'ファイルのクローズ
        End Try
        lstPostgreSQLList.Sorted = True
      End If
    Else
      'Terminate時
      If IO.File.Exists(strPath) Then
        ' The file is deleted and written again from the list, with "#" header lines followed by
        ' one entry per line. Exceptions while writing are caught, and Finally closes the writer.
        IO.File.Delete(strPath)
      End If

      Dim objWriter As IO.StreamWriter = New IO.StreamWriter(strPath)
      Try
        objWriter.WriteLine("#-----------------------------------")
        objWriter.WriteLine("# App Name    : " & basFile.pGetAppExeName)
        objWriter.WriteLine("# App Version : " & _
                basComm.pGetAppVersion(True))               'File.をバージョン
        objWriter.WriteLine("#-----------------------------------")
        objWriter.WriteLine("")
        For I = 0 To lstPostgreSQLList.Items.Count - 1
          objWriter.WriteLine(lstPostgreSQLList.Items(I))
        Next
      Catch ex As Exception

      Finally
        objWriter.Close()                                     'ファイルのクローズ
      End Try
    End If

  End Sub
  '**********************************************************************
  ' Function name : GetSaveFormMDBList
  ' Description   : フォームのListBoxをGet/Save
  ' Parameter     : bolGet : True.Get/False.Save
  ' Return        : String : なし(Empty)
  ' Date          : 2022/05/18
  ' Update        : 2022/06/08
  '**********************************************************************
  Private Sub GetSaveFormMDBList(bolGet As basComm.eGetSave)
    Dim strPath As String = ""
    Dim strRoot As String = basFile.pGetPath2GalratecAppSettingExeRoute()
    Dim strLine As String = ""
    Dim I As Integer = 0

    ' Same layout as the PostgreSQL history, but in a separate file, and entries are added through
    ' pAddListBoxItem.
    strPath = basFile.pAdd_PathFileNet(strRoot, Me.Name & ".MDbList.ini")

    If bolGet = basComm.eGetSave.eGet Then
      'Load時
      lstMDBFile.Items.Clear()
      lstMDBFile.Sorted = False

      If IO.File.Exists(strPath) Then
        Dim objReader As IO.StreamReader = New IO.StreamReader(strPath) '読み込みファイルオープン
        Try
          Do
            strLine = objReader.ReadLine()
            If strLine Is Nothing Then Exit Do
            strLine = basComm.pIn2String(strLine, False, "", False)
            If strLine.IndexOf("#") > -1 Then
              Continue Do
            End If

            If strLine.Length = 0 Then
              Continue Do
            Else
              ' Entries have the form "file<TAB>padding+full path", as MDBGetSystemList builds
              ' them.
              Call basCommForm.pAddListBoxItem(strLine, lstMDBFile, True, False, True, False, False, False, True)
            End If
          Loop Until strLine Is Nothing
        Catch ex As Exception

        Finally
          objReader.Close()                                     'ファイルのクローズ
        End Try
        lstMDBFile.Sorted = True
      End If
    Else
      'Terminate時
      If IO.File.Exists(strPath) Then
        IO.File.Delete(strPath)
      End If

      Dim objWriter As IO.StreamWriter = New IO.StreamWriter(strPath)
      Try
        objWriter.WriteLine("#-----------------------------------")
        objWriter.WriteLine("# App Name    : " & basFile.pGetAppExeName)
        objWriter.WriteLine("# App Version : " & _
                basComm.pGetAppVersion(True))               'File.をバージョン
        objWriter.WriteLine("#-----------------------------------")
        objWriter.WriteLine("")
        For I = 0 To lstMDBFile.Items.Count - 1
          objWriter.WriteLine(lstMDBFile.Items(I))
        Next
      Catch ex As Exception

      Finally
        objWriter.Close()                                     'ファイルのクローズ
      End Try
    End If
  End Sub
  '**********************************************************************
  ' Function name : GetSaveFormSetting
  ' Description   : フォームの設定値の保存
  ' Parameter     : bolGet : True.Get/False.Save
  ' Return        : String : なし(Empty)
  ' Date          : 2022/06/03
  ' Update        : 2022/06/08
  '**********************************************************************
  Private Sub GetSaveFormSetting(bolGet As basComm.eGetSave)
    Dim strPath As String = basFile.pGetPath2GalratecAppSettingExeRoute()
    Dim strFile As String = ""
    Dim strLine As String
    Dim lngChk As Integer = 0
    Dim strTagName As String
    Dim strDataValue As String = ""
    Dim dblValue As Double = 0
    Dim bolValue As Boolean = False

    ' The file name joins the executable's name, "_", the form name and ".ini". The file is read
    ' and written as Shift-JIS.
    strFile = basFile.pAdd_PathFile(strPath, basFile.pGetApp2RouteExecuteName() & "_" & Me.Name & ".ini")

    If bolGet = basComm.eGetSave.eGet Then 'Load時
      If Not IO.File.Exists(strFile) Then Exit Sub

      ' --- -
      '前回の設定を読み込む
      Dim stReader As New System.IO.StreamReader(strFile, System.Text.Encoding.GetEncoding("Shift-JIS"))
      Try
        Do
          strLine = stReader.ReadLine
          ' Each line is split at its first colon, and the colon stays in the tag. For example,
          ' "ADD_STRING:abc" gives tag "ADD_STRING:" and value "abc".
          If strLine = "" Then Continue Do
          lngChk = InStr(strLine, ":")
          If lngChk > 0 Then
            strTagName = Mid(strLine, 1, lngChk)
            strDataValue = Mid(strLine, lngChk + 1)
            If UCase(strDataValue) = "TRUE" Then
              bolValue = True
            Else
              bolValue = False
            End If
            dblValue = basComm.pIn2Number(strDataValue)

            If strTagName = "ADD_STRING:" Then
            End If
          End If
        Loop Until strLine Is Nothing
        stReader.Close()
      Catch ex As Exception
        ' 何もしない;
      End Try
    Else
      '  'Terminate時
      If IO.File.Exists(strFile) Then
        Try
          IO.File.Delete(strFile)
        Catch ex As Exception
        End Try
        ' If the old file could not be deleted, the method returns without writing, so the
        ' existing settings stay as they were.
        If IO.File.Exists(strFile) Then Exit Sub
      End If
      ' --- -
      ' 今回の設定を書き込む
      Dim stWriter As New System.IO.StreamWriter(strFile, False, System.Text.Encoding.GetEncoding("Shift-JIS"))
      Try
        stWriter.WriteLine("------------------------------------------------------")
        stWriter.WriteLine("# File Make Date:" & _
                Format(Now, "yyyy/MM/dd HH:mm:ss"))
        stWriter.WriteLine("------------------------------------------------------")

        stWriter.WriteLine("ADD_STRING:")

        stWriter.Close()
      Catch ex As Exception
        ' 何もしない;
      End Try
    End If

  End Sub
  '**********************************************************************
  ' Function name : GetSaveReverseSetting
  ' Description   : リバース時のDB設定値の保存
  ' Parameter     : bolGet : True.Get/False.Save
  ' Return        : String : なし(Empty)
  ' Date          : 2022/05/19
  ' Update        : 2022/05/19
  '**********************************************************************
  Private Sub GetSaveReverseSetting(bolGet As basComm.eGetSave)
    Dim strPath As String = basFile.pGetPath2GalratecAppSettingExeRoute()
    Dim strFile As String = ""
    Dim strLine As String
    Dim lngChk As Integer = 0
    Dim strTagName As String
    Dim strDataValue As String = ""
    Dim bolValue As Boolean = False
    Dim strHostName As String = ""
    Dim strUserName As String = ""
    Dim strDBName As String = ""

    strHostName = txtNpgSQLHostName.Text.Trim
    strUserName = txtNpgSQLUserName.Text.Trim
    strDBName = txtNpgSQLDbName.Text.Trim

    ' Reverse options are kept per connection in a file named host_user_db.ini.
    ' pReplaceInvalidCharA replaces characters that are invalid in a file name, such as ":" in a
    ' host.
    strFile = (strHostName & "_" & strUserName & "_" & strDBName) & ".ini"
    strFile = basFile.pReplaceInvalidCharA(strFile)
    strFile = basFile.pAdd_PathFile(strPath, strFile)
    Try
      If bolGet = basComm.eGetSave.eGet Then 'Load時

        ' Defaults are set before reading, so a missing file or missing keys give no added text
        ' with both checkboxes on.
        cmbAddString.Text = mMSG_NON
        chkNameJPN.Checked = True
        chkGetCount.Checked = True

        If Not IO.File.Exists(strFile) Then
        Else
          ' --- -
          '前回の設定を読み込む
          Dim stReader As New System.IO.StreamReader(strFile, System.Text.Encoding.GetEncoding("Shift-JIS"))
          Try
            Do
              strLine = stReader.ReadLine
              If strLine = "" Then Continue Do
              lngChk = InStr(strLine, ":")
              If lngChk > 0 Then
                ' Tags keep their trailing colon, as in GetSaveFormSetting. A value is "TRUE" in
                ' any letter case only for the checkbox keys.
                strTagName = Mid(strLine, 1, lngChk)
                strDataValue = Mid(strLine, lngChk + 1)
                If UCase(strDataValue) = "TRUE" Then
                  bolValue = True
                Else
                  bolValue = False
                End If

                If strTagName = "REVERSE_TO_SYSTEM:" Then
                  ' The saved system can be selected only when lstSystem is already filled.
                  ' Callers therefore run MDBGetSystemList first.
                  If lstSystem.Items.Count = 0 Then
                  Else
                    lstSystem.Text = strDataValue
                  End If
                ElseIf strTagName = "CMB_ADD_POS:" Then
                  ' Assigns the saved text directly, whether or not it is one of the combo's
                  ' items.
                  cmbAddPos.Text = strDataValue
                ElseIf strTagName = "CMB_ADD_STRING:" Then
                  cmbAddString.Text = strDataValue
                ElseIf strTagName = "CHK_NAMEJPN:" Then
                  chkNameJPN.Checked = bolValue
                ElseIf strTagName = "CHK_GET_COUNT:" Then
                  chkGetCount.Checked = bolValue
                End If
              End If
            Loop Until strLine Is Nothing
            stReader.Close()
          Catch ex As Exception
            ' 何もしない;
          End Try
        End If
      Else
        '  'Terminate時
        If IO.File.Exists(strFile) Then
          Try
            IO.File.Delete(strFile)
          Catch ex As Exception
          End Try
          If IO.File.Exists(strFile) Then Exit Sub
        End If
        ' --- -
        ' 今回の設定を書き込む
        Dim stWriter As New System.IO.StreamWriter(strFile, False, System.Text.Encoding.GetEncoding("Shift-JIS"))
        Try
          stWriter.WriteLine("------------------------------------------------------")
          stWriter.WriteLine("# File Make Date:" & _
                  Format(Now, "yyyy/MM/dd HH:mm:ss"))
          stWriter.WriteLine("------------------------------------------------------")

          ' Writes five keys, each as "TAG:value". Checkbox states are written with
          ' Boolean.ToString, so they come back as "True"/"False" and match the upper-case "TRUE"
          ' test when read.
          stWriter.WriteLine("REVERSE_TO_SYSTEM:" & lstSystem.Text.Trim)
          stWriter.WriteLine("CMB_ADD_POS:" & cmbAddPos.Text.Trim)
          stWriter.WriteLine("CMB_ADD_STRING:" & cmbAddString.Text.Trim)
          stWriter.WriteLine("CHK_NAMEJPN:" & chkNameJPN.Checked.ToString)
          stWriter.WriteLine("CHK_GET_COUNT:" & chkGetCount.Checked.ToString)

          stWriter.Close()
        Catch ex As Exception
        End Try
      End If
    Catch ex As Exception
    End Try
  End Sub

  'テーブル名から、分類を推測します
  Private Function GetTableNameTo分類(ByVal strTableNm As String) As String
    ' Only the start of the upper-cased name is compared, and the first match in this order wins.
    ' For example, "T_ORDER" gives トランザクション and "SUM_SALES" gives 集計データ.
    Dim strRtn As String = "その他"

    strTableNm = strTableNm.ToUpper
    ' "M_" is checked before "MAS_", "K_" after "KBN_" and "S_" before "SUM_", and each pair gives
    ' the same category. "TRN" has no underscore, so "TRNHEAD" is also a トランザクション. A name matching
    ' none of the prefixes falls to その他.
    If strTableNm.IndexOf("M_") = 0 Then
      strRtn = "マスタ"
    ElseIf strTableNm.IndexOf("MAS_") = 0 Then
      strRtn = "マスタ"
    ElseIf strTableNm.IndexOf("KBN_") = 0 Then
      strRtn = "区分"
    ElseIf strTableNm.IndexOf("K_") = 0 Then
      strRtn = "区分"
    ElseIf strTableNm.IndexOf("INI_") = 0 Then
      strRtn = "管理データ"
    ElseIf strTableNm.IndexOf("PARA_") = 0 Then
      strRtn = "管理データ"
    ElseIf strTableNm.IndexOf("S_") = 0 Then
      strRtn = "集計データ"
    ElseIf strTableNm.IndexOf("SUM_") = 0 Then
      strRtn = "集計データ"
    ElseIf strTableNm.IndexOf("T_") = 0 Then
      strRtn = "トランザクション"
    ElseIf strTableNm.IndexOf("TRN") = 0 Then
      strRtn = "トランザクション"
    ElseIf strTableNm.IndexOf("R_") = 0 Then
      strRtn = "履歴"
    ElseIf strTableNm.IndexOf("HIS_") = 0 Then
      strRtn = "履歴"
    Else
      strRtn = "その他"
    End If

    GetTableNameTo分類 = strRtn
  End Function

  'SQL文字列リテラル用に ' をエスケープする
  Private Function SqlText(ByVal strValue As String) As String
    ' Nothing gives an empty string. Each single quote is doubled so the value can sit inside a
    ' '...' SQL literal, for example "it's" becomes "it''s".
    If strValue Is Nothing Then Return ""
    Return strValue.Replace("'", "''")
  End Function
#End Region

#Region "PostgreSQL"  'PostgreSQL処理

  'Postgre SQL.のコントロールを初期化
  Private Sub PostgreSQLControlDefault(ByVal bolAll As Boolean)

    txtNpgSQLHostName.Text = ""
    ' 5432 is PostgreSQL's standard port.
    txtNpgSQLPort.Text = "5432"
    txtNpgSQLUserName.Text = ""
    txtNpgSQLPassword.Text = ""
    txtNpgSQLDbName.Text = ""

    ' With False only the connection fields are cleared, and the MDB file and system list are
    ' kept.
    If bolAll = False Then
    Else
      txtMDBFile.Text = ""
      txtMDBFull.Text = ""
      lstSystem.Items.Clear()
      cmdReverse.Visible = False
    End If

  End Sub

  '**********************************************************************
  ' Function name : PostgreSQLChkInput
  ' Description   : Input値のチェック
  ' Parameter     : 
  '                                
  ' Return        : eRet.failed  : NG
  '                 eRet.Normal  : OK
  ' Date          : 2022/06/03
  ' Update        : 2022/06/08
  '**********************************************************************
  Private Function PostgreSQLChkInput() As basComm.eRetCode
    ' The checks run in this order, and the first failure decides the message and focus. An empty
    ' or non-numeric port reads as 0 and is refused. The host must pass pIsIpAddress, so host names
    ' are rejected.
    PostgreSQLChkInput = basComm.eRetCode.ok

    Dim msg As String = ""
    Dim strHostName As String = basComm.pIn2String(txtNpgSQLHostName.Text.Trim, False, "", False)
    Dim dblPort As Double = basComm.pIn2Number(txtNpgSQLPort.Text.Trim)
    Dim strDbName As String = basComm.pIn2String(txtNpgSQLDbName.Text.Trim, False, "", False)
    Dim strUserName As String = basComm.pIn2String(txtNpgSQLUserName.Text.Trim, False, "", False)
    Dim strPassword As String = basComm.pIn2String(txtNpgSQLPassword.Text.Trim, False, "", False)

    Try
      If strHostName.Length = 0 Then
        msg = "Host Name.が未設定です."
        txtNpgSQLHostName.Focus()
      ElseIf dblPort > 65535 And txtNpgSQLPort.Text.Trim.Length > 0 Then
        msg = "Port.が正しくありません."
        txtNpgSQLPort.Focus()
      ElseIf dblPort <= 0 Then
        msg = "Port.が正しくありません."
        txtNpgSQLPort.Focus()
      ElseIf strDbName.Length = 0 Then
        msg = "DB Name.が未設定です."
        txtNpgSQLDbName.Focus()
      ElseIf strUserName.Length = 0 Then
        msg = "User Name.が未設定です."
        txtNpgSQLUserName.Focus()
      ElseIf strPassword.Length = 0 Then
        msg = "Password.が未設定です."
        txtNpgSQLPassword.Focus()
      ElseIf basComm.pIsIpAddress(strHostName) = basComm.eRetCode.failed Then
        msg = "Host Name.がIPAddressとして正しくありません."
        txtNpgSQLHostName.Focus()
      End If
    Catch ex As Exception
      msg = "PostgreSQLChkInput.でエラーがありました."
      msg &= vbCrLf & " " & ex.Message
    End Try

    If msg.Length = 0 Then
    Else
      Call MessageBox.Show(Me, msg, "確認",
                              MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      PostgreSQLChkInput = basComm.eRetCode.failed
      Call AddLog(msg.Replace(vbCrLf, "."), False, True)
    End If
  End Function

  ''' <summary>
  ''' Wraps the date in mDATE_QUOTE quotes in the given format for Access SQL text.
  ''' </summary>
  Private Function pDBDateSQL(ByVal datDate As Date, Optional ByVal strFormat As String = "yyyy/MM/dd HH:mm:ss") As String
    ' For example, with the default format a date becomes 'yyyy/MM/dd HH:mm:ss' between
    ' mDATE_QUOTE quotes, written straight into the INSERT's value list.
    pDBDateSQL = mDATE_QUOTE & datDate.ToString(strFormat) & mDATE_QUOTE
  End Function

  '**********************************************************************
  ' Function name : PostgreSQLDbConnection
  ' Description   : PostgreSQLへ接続
  ' Parameter     : 
  '                                
  ' Return        : eRet.failed      : NG
  '                 eRet.Normal      : OK
  ' Date          : 2022/06/03
  ' Update        : 2022/06/08
  '**********************************************************************
  Private Function PostgreSQLDbConnection() As basComm.eRetCode
    ' Stays failed unless Open succeeds.
    PostgreSQLDbConnection = basComm.eRetCode.failed

    Dim msg As String = ""

    Dim strHostName As String = basComm.pIn2String(txtNpgSQLHostName.Text.Trim, False, "", False)
    ' PostgreSQLChkInput has already limited the port to 1 through 65535, so CInt cannot overflow
    ' here.
    Dim intPort As Integer = CInt(basComm.pIn2Number(txtNpgSQLPort.Text.Trim))
    Dim strUserName As String = basComm.pIn2String(txtNpgSQLUserName.Text.Trim, False, "", False)
    Dim strPassword As String = basComm.pIn2String(txtNpgSQLPassword.Text.Trim, False, "", False)
    Dim strDbName As String = basComm.pIn2String(txtNpgSQLDbName.Text.Trim, False, "", False)

    Dim npgSqlCsb As New NpgsqlConnectionStringBuilder()
    Dim strAdd As String = ""

    ' The history list is hidden so it doesn't cover the form while the connection is being made.
    lstPostgreSQLList.Visible = False
    mbolConnectDB = False

    ' The entry layout is host, user, password, DB name, port, separated by tabs. The password
    ' field stays empty: the list is saved as plain text.
    ' lstPostgreSQLList_DoubleClick relies on exactly five fields in this order. The host is
    ' padded to 20 characters. The entry is added only after Open succeeds.
    strAdd = basComm.pAddRightSpace(strHostName, 20)
    strAdd += vbTab & strUserName
    strAdd += vbTab & mSPACE100
    strAdd += vbTab & mSPACE100 & strDbName
    strAdd += vbTab & mSPACE100 & intPort.ToString

    ' Timeout is Npgsql's connection timeout in seconds, so an unreachable host can block this
    ' call for up to ten minutes.
    With npgSqlCsb
      .Host = strHostName
      .Port = intPort
      .Username = strUserName
      .Password = strPassword
      .Timeout = 600
      .Database = strDbName
    End With

    Try
      ' A new connection object is created on every connect, and the reverse reads mNpgSQLConn
      ' when it runs, so it uses the latest one.
      mNpgSQLConn = New NpgsqlConnection(npgSqlCsb.ConnectionString)
      Call mNpgSQLConn.Open()

      mbolConnectDB = True
      PostgreSQLDbConnection = basComm.eRetCode.ok

      ' The history entry is added only after a successful Open.
      Call basCommForm.pAddListBoxItem(strAdd, lstPostgreSQLList, True, False, True, False, False, False, True)
      Call AddLog("PostgreSQL.に接続しました.", True)
      Call AddLog(strHostName & " : " & strDbName, False)

    Catch ex As NpgsqlException
      'データベース関連
      msg = "PostgreSQLDbConnection.でエラーがありました."
      msg &= vbCrLf & " " & ex.Message

      Call MessageBox.Show(Me, msg, "確認",
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      Call AddLog(msg.Replace(vbCrLf, ""), True, True)
      Call AddLog(strHostName & " : " & strUserName, False)

    Catch ex As Exception
      'データベース関連
      msg = "PostgreSQLDbConnection.でエラーがありました."
      msg &= vbCrLf & " " & ex.Message

      Call MessageBox.Show(Me, msg, "確認",
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      Call AddLog(msg.Replace(vbCrLf, ""), True, True)
      Call AddLog(strHostName & " : " & strUserName, False)

    End Try

  End Function

  '**********************************************************************
  ' Function name : PostgreSQLDBtoMDBReverse
  ' Description   : PostgreSQLのデータベースの情報を、MDBへリバースする
  ' Parameter     : 
  '                                
  ' Return        : eRet.failed  : NG
  '                 eRet.Normal  : OK
  ' Date          : 2022/06/03
  ' Update        : 2022/06/08
  '**********************************************************************
  Private Function PostgreSQLDBtoMDBReverse(strFileFull As String, strSystemNm As String) As basComm.eRetCode
    ' Set to ok only after every table has been processed. An early stop or an exception leaves
    ' failed.
    PostgreSQLDBtoMDBReverse = basComm.eRetCode.failed

    Dim msg As String = ""
    Dim I As Integer = 0
    Dim strObjectName As String = ""
    Dim strTableName As String = ""
    Dim strShortName As String = ""                                         '略名
    Dim strDspLog As String = ""
    Dim intLenHead As Integer = 0

    Dim pCmd As New NpgsqlCommand                                       'PostgreSQL
    Dim pDR As NpgsqlDataReader = Nothing                               'PostgreSQL

    'Table情報
    Dim strTB_DBNAME As String = txtNpgSQLDbName.Text.Trim
    Dim objTableInfo As New List(Of minfTable)
    Dim objInfTableTmp As New minfTable
    Dim strCOLUMN_NAME As String = ""
    Dim intOrdinalPos As Integer = 0
    Dim strPKey As String = ""
    Dim strDataType As String = ""
    Dim bolTableExist As Boolean = False
    Dim strTableComment As String = ""
    Dim lngID As Long = 0                         'ID用
    Dim intDIGIT As Integer = 0                                           '数字型用
    Dim intDIGIT_T As Integer = 0                                         '数字型用
    Dim intDIGIT_K As Integer = 0                                         '数字型用
    Dim intDIGIT_Length As Integer = 0                                    '数字型用
    Dim strDATA_DEFAULT As String = ""
    Dim strNULLABLE As String = ""                                        'NULL定義
    Dim strCOMMENTS As String = ""                                        'コメント
    Dim dblTableCount As Double = 0
    ' Table and column comments are cut to this many characters before they are inserted.
    Dim intMaxLenComment As Integer = 254
    Dim strAddStringPos_Before As String = ""                           '追加文字位置(前)
    Dim strAddStringPos_After As String = ""                            '追加文字位置(後)

    'MDB.への接続等
    Dim pMDBConn As System.Data.OleDb.OleDbConnection = Nothing
    Dim pMDBCmd As New System.Data.OleDb.OleDbCommand
    Dim pMDBDR As System.Data.OleDb.OleDbDataReader = Nothing
    Dim strSQL As String = ""

    Dim bolReverseDB As Boolean = False
    Dim intReverseDB As Integer = 0

    '<< メイン処理 >>
    lblMessageStatus.Visible = True
    objProgressBar.Visible = True
    Application.DoEvents()

    lblMessageCount.Text = " レコード件数取得中です..."

    '追加文字の設定
    Select Case cmbAddString.Text
      Case mMSG_NON           '<なし>
        strAddStringPos_Before = ""
        strAddStringPos_After = ""
      Case Else
        If cmbAddPos.Text = mMSG_BEFORE Then
          strAddStringPos_Before = cmbAddString.Text.Trim
          strAddStringPos_After = ""
        Else
          strAddStringPos_Before = ""
          strAddStringPos_After = cmbAddString.Text.Trim
        End If
    End Select

    Try
      ' --- -
      'MDBファイルの接続
      basComm.pRetVal = MDBConnect(strFileFull, pMDBConn)
      If basComm.pRetVal = basComm.eRetCode.failed Then
        msg = "MDBファイルに接続できませんでした."
        Call AddLog(msg.Replace(vbCrLf, "."), True, True)
        msg = txtMDBFile.Text
        Call AddLog(msg.Replace(vbCrLf, "."), False, True)
      Else
        msg = strTB_DBNAME & " から " & _
                          txtMDBFile.Text & "." & strSystemNm & " へ"
        Call AddLog(msg, False)

        ' One command object runs every PostgreSQL query. Npgsql allows only one open reader per
        ' connection, so each reader must be closed before the next ExecuteReader. MDB commands
        ' use their own connection and may run while a PostgreSQL reader is open.
        pCmd.Connection = mNpgSQLConn
        pMDBCmd.Connection = pMDBConn

        '******************
        '<<< TABLE読み込み >>>
        '******************
        strSQL = " SELECT"
        strSQL &= "  t.relname  as TABLE_NAME"
        strSQL &= " ,d.description as COMMENTS"
        strSQL &= " ,t.relid as tableid"
        ' n_live_tup is PostgreSQL's statistics estimate of live rows. It stays as the stored
        ' count unless the exact COUNT(*) below replaces it.
        strSQL &= " ,t.n_live_tup as tablerows"
        strSQL &= " FROM pg_stat_user_tables as t"
        strSQL &= " LEFT OUTER JOIN pg_description as d"
        strSQL &= " ON t.relid = d.objoid"
        ' objsubid = 0 selects the comment on the table itself. Column comments use the column
        ' number, as in the column query below.
        strSQL &= " AND d.objsubid = 0"
        ' Tables are processed in name order, so the log and progress bar follow that order.
        strSQL &= " ORDER BY relname "

        pCmd.CommandText = strSQL
        pDR = pCmd.ExecuteReader()

        ' With no tables the reader is closed and the result stays failed.
        If pDR.HasRows = False Then
          '処理なし
          msg = strTB_DBNAME & ".にテーブルはありませんでした."
          Call AddLog(msg, False, True)
          pDR.Close()
        Else
          Do While pDR.Read
            ' Owner is not read from PostgreSQL and stays blank.
            objInfTableTmp.strTableOWNER = ""                         'NULL
            objInfTableTmp.strTableName = pIn2String(pDR("TABLE_NAME"), False, "", False)
            objInfTableTmp.strComment = pIn2String(pDR("COMMENTS"), False, "", False)
            objInfTableTmp.dblTableRows = pIn2Number(pDR("tablerows"))
            objInfTableTmp.lngObjectID = CLng(pIn2Number(pDR("tableid")))

            ' minfTable is a Structure, so Add stores a copy and reusing objInfTableTmp does not
            ' change entries already added.
            objTableInfo.Add(objInfTableTmp)

          Loop
          pDR.Close()

          If objTableInfo.Count = 0 Then
            '取得なし
            msg = strTB_DBNAME & ".にテーブルはありませんでした."
            Call AddLog(msg, False, True)
          Else
            msg = strTB_DBNAME & ".に " & objTableInfo.Count.ToString("#,0")
            msg &= " のテーブルがありました."

            Call AddLog(msg, False)

            ' The maximum is one more than the table count and Value is set to the index before
            ' each table, so the bar never reaches its end; it is hidden when the method ends.
            objProgressBar.Maximum = objTableInfo.Count + 1
            objProgressBar.Minimum = 0
            objProgressBar.Value = 0

            For I = 0 To objTableInfo.Count - 1
              '******************************
              ' Table Loop
              '******************************
              strTableName = objTableInfo(I).strTableName.Trim
              ' 画面名等 and 日本語名 use the raw PostgreSQL name held in strTableName, while テーブル名 uses the
              ' name with the extra text added. For example, "orders" with "_rv" set to 後に becomes
              ' "orders_rv". The lookups below use the raw name, so the extra text can
              ' change between runs without creating a second row.
              strObjectName = strAddStringPos_Before & objTableInfo(I).strTableName.Trim & strAddStringPos_After

              ' Invalid characters are replaced first, then the text is cut at intMaxLenComment,
              ' so the cut is measured on the cleaned text.
              strTableComment = objTableInfo(I).strComment
              If strTableComment.Length > 0 Then
                strTableComment = basComm.pReplaceDbInvalidChar(strTableComment, 0)
              End If

              dblTableCount = objTableInfo(I).dblTableRows

              '------------------------
              ' MDB.へインサート実行
              '------------------------
              If strTableComment.Length > intMaxLenComment Then
                ' Comments longer than intMaxLenComment are cut to that length after
                ' pReplaceDbInvalidChar has run.
                strTableComment = strTableComment.Substring(0, intMaxLenComment)
              End If

              '----------------
              ' 略名取得
              '----------------
              intLenHead = strObjectName.Length
              If intLenHead > 20 Then intLenHead = 20
              strShortName = strObjectName.Substring(0, intLenHead).Trim
              lblMessageStatus.Text = " " & strTableName & " 処理中です..."
              Call AddLog(" Reverse : " & strTableName, False)
              objProgressBar.Value = I
              Application.DoEvents()

              ' ----------
              '件数の取得　
              ' ----------
              If chkGetCount.Checked = False Then
              Else
                lblMessageCount.Visible = True
                Application.DoEvents()

                strSQL = " SELECT "
                strSQL &= " COUNT(*) as CNT"
                ' The name is quoted as an identifier with embedded double quotes doubled, so
                ' mixed-case names keep their case. For example, my"tab becomes "my""tab". The
                ' name has no schema, so PostgreSQL resolves it through the search path.
                strSQL &= " FROM """ & strTableName.Replace("""", """""") & """"

                pCmd.CommandText = strSQL
                pDR = pCmd.ExecuteReader()
                If pDR.HasRows = False Then
                  'data.not.exist.
                Else
                  pDR.Read()
                  dblTableCount = pIn2Number(pDR("CNT"))
                End If
                pDR.Close()
              End If
              lblMessageCount.Visible = False
              Application.DoEvents()

              ' ----------
              ' 項目の取得　
              ' ----------
              strSQL = " SELECT "
              strSQL &= " c.column_name as COLUMN_NAME"
              strSQL &= " ,c.data_type  as DATA_TYPE"                         'データ型
              strSQL &= " ,c.ordinal_position "                               '序数
              strSQL &= " ,c.NUMERIC_PRECISION        as NUM_PRECISION"
              strSQL &= " ,c.NUMERIC_SCALE            as NUM_SCALE"
              strSQL &= " ,c.CHARACTER_MAXIMUM_LENGTH as DATA_LENGTH"
              strSQL &= " ,0  as DATA_SCALE"                                                    '<<PostgreSQL>>ない
              strSQL &= " ,c.IS_NULLABLE    as NULLABLE"
              strSQL &= " ,c.COLUMN_DEFAULT as DATA_DEFAULT "
              strSQL &= " ,pk.column_name  as PK_NAME"
              ' Column comments are stored in pg_description with objsubid set to the column
              ' number, so the subquery matches it against ordinal_position.
              strSQL &= " ,( SELECT d.description "
              strSQL &= "   FROM pg_description as d "
              strSQL &= "   WHERE d.objoid   = t.relid "
              strSQL &= "   AND   d.objsubid = c.ordinal_position "
              strSQL &= "  ) as COMMENTS "
              strSQL &= " FROM pg_stat_user_tables as t"

              ' Columns are joined on table name only. The WHERE on relid restricts the
              ' result to one table. The primary-key joins leave pk.column_name NULL for every
              ' column that is not in the key.
              strSQL &= "  LEFT OUTER JOIN information_schema.columns as c"
              strSQL &= "    ON  t.relname= c.table_name"

              strSQL &= "  LEFT OUTER JOIN information_schema.table_constraints as tc"
              strSQL &= "    ON  tc.table_name       = '" & SqlText(strTableName) & "' "
              strSQL &= "    AND tc.constraint_type  = 'PRIMARY KEY'"

              strSQL &= "  LEFT OUTER JOIN information_schema.constraint_column_usage as pk"
              strSQL &= "    ON  tc.table_catalog    = pk.table_catalog "
              strSQL &= "    AND tc.table_schema     = pk.table_schema "
              strSQL &= "    AND tc.table_name       = '" & SqlText(strTableName) & "' "
              strSQL &= "    AND tc.constraint_name  = pk.constraint_name "
              strSQL &= "    AND c.column_name       = pk.column_name  "

              strSQL &= " WHERE t.relid = " & objTableInfo(I).lngObjectID.ToString
              strSQL &= " ORDER BY c.ordinal_position"

              pCmd.CommandText = strSQL
              pDR = pCmd.ExecuteReader()

              ' A table that returns no rows is logged, and bolReverseDB is set to False so its
              ' details are skipped.
              If pDR.HasRows = False Then
                bolTableExist = False
                bolReverseDB = False

                '処理なし
                msg = strTB_DBNAME & ".にテーブルはありませんでした."
                Call AddLog(msg, False, True)
                pDR.Close()
              Else
                ' ----------
                ' 既存MDBの確認
                ' ----------
                lngID = 0
                strSQL = "Select "
                strSQL &= " * "
                strSQL &= " FROM MAS_TABLEINFO "
                strSQL &= " WHERE 画面名等   = '" & SqlText(strTableName) & "'"           'テーブル名 = ID
                strSQL &= " AND   システム名 = '" & SqlText(strSystemNm) & "'"
                pMDBCmd.CommandText = strSQL
                pMDBDR = pMDBCmd.ExecuteReader()
                If Not pMDBDR.HasRows Then
                  bolTableExist = False
                Else
                  pMDBDR.Read()
                  bolTableExist = True
                  lngID = CLng(pIn2Number(pMDBDR("ID")))
                  ' A nonzero REVERSE_DB marks a row created by a reverse. Access stores True as
                  ' -1, which is what the insert below writes.
                  intReverseDB = CInt(pIn2Number(pMDBDR("REVERSE_DB")))
                  If intReverseDB = 0 Then bolReverseDB = False Else bolReverseDB = True
                End If
                pMDBDR.Close()

                If bolTableExist Then
                  ' ------------
                  'テーブルが既存の時、件数のみ更新
                  ' ------------
                  strSQL = "UPDATE MAS_TABLEINFO"
                  strSQL &= " SET "
                  ' A row entered by hand only gets its count refreshed. A reverse row also gets
                  ' its 日本語名, using the raw or the affixed name according to chkNameJPN.
                  If bolReverseDB = False Then
                    strSQL &= "  現在数       =  " & Trim(CStr(dblTableCount))
                  Else
                    If chkNameJPN.Checked = False Then
                      strSQL &= " 日本語名  = '" & SqlText(strTableName) & "'"
                    Else
                      strSQL &= " 日本語名  = '" & SqlText(strObjectName) & "'"
                    End If
                    strSQL &= " ,現在数       =  " & Trim(CStr(dblTableCount))
                  End If

                  ' Both kinds of existing row are marked as held (現在保持 = 1) with file type
                  ' PostgreSQL.
                  strSQL &= " ,現在保持       = 1"
                  strSQL &= " ,ファイル種別  = 'PostgreSQL'"
                  strSQL &= " WHERE ID       =  " & lngID.ToString
                  pMDBCmd.CommandText = strSQL
                  pMDBCmd.ExecuteNonQuery()
                Else
                  ' ----------
                  ' MAS_TABLE.Insert
                  ' ----------
                  strSQL = " InSert Into MAS_TABLEINFO ( "
                  strSQL &= "  システム名"
                  strSQL &= " ,画面名等 "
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

                  strSQL &= "  '" & SqlText(strSystemNm) & "'"
                  strSQL &= " ,'" & SqlText(strTableName) & "'"
                  strSQL &= " ,'" & SqlText(strObjectName) & "'"

                  If chkNameJPN.Checked = False Then
                    strSQL &= " ,'" & SqlText(strTableName) & "'"            '日本語名
                  Else
                    strSQL &= " ,'" & SqlText(strObjectName) & "'"     '日本語名(+追加文字)
                  End If

                  ' The category is guessed from the raw name, so added text never changes it.
                  strSQL &= " ,'" & GetTableNameTo分類(strTableName) & "'"        '分類

                  ' Without a table comment, 概要 becomes "Reverse : " followed by the raw name.
                  If strTableComment.Length = 0 Then
                    strSQL &= " ,'Reverse : " & SqlText(strTableName) & "'"
                  Else
                    strSQL &= " ,'" & SqlText(strTableComment) & "'"
                  End If
                  strSQL &= " ,'Server'"                                        '格納先.PostgreSQLは、Server
                  strSQL &= " ,'PostgreSQL'"                                    'ファイル種別
                  strSQL &= " , " & pDBDateSQL(Now)                           '作成年月日
                  strSQL &= " , " & pDBDateSQL(Now)                           '更新年月日
                  strSQL &= " ,'" & SqlText(mUserName) & "'"                                '作成者
                  strSQL &= " ,0"                                '修正許可.0
                  strSQL &= " ,0"                                '削除フラグ=0
                  strSQL &= " ,-1"
                  strSQL &= " ,'" & SqlText(strShortName) & "'"                          '略名
                  strSQL &= " ,'適時'"                                 '作成間隔
                  ' The count comes either from n_live_tup or from COUNT(*), depending on
                  ' chkGetCount.
                  strSQL &= " , " & Trim(CStr(dblTableCount))                            '初期値=count
                  strSQL &= " , 1"                                '現在保持
                  strSQL &= " ) "

                  pMDBCmd.CommandText = strSQL
                  pMDBCmd.ExecuteNonQuery()

                  '----------------
                  ' ID取得
                  '----------------
                  strSQL = "Select "
                  strSQL &= " * "
                  strSQL &= " FROM MAS_TABLEINFO"
                  strSQL &= " WHERE 画面名等   = '" & SqlText(strTableName) & "'"           'テーブル名 = ID
                  strSQL &= " AND   システム名 = '" & SqlText(strSystemNm) & "'"
                  pMDBCmd.CommandText = strSQL
                  pMDBDR = pMDBCmd.ExecuteReader()
                  If Not pMDBDR.HasRows Then
                    'unknown
                  Else
                    pMDBDR.Read()
                    lngID = CLng(pIn2Number(pMDBDR("ID")))
                  End If
                  pMDBDR.Close()
                  ' A row inserted here is always a reverse row, so its details are written.
                  bolReverseDB = True
                End If

                ' Details are written only for reverse rows with a known ID. A hand-entered row
                ' keeps its own details and gets an info line (light blue) in the log.
                If bolReverseDB = False Then
                  ' ---------
                  'レコードが、標準と同じ時、詳細を更新できないため.
                  ' ---------
                  msg = strObjectName & ".は、標準(リバースでない)として登録されています."
                  Call AddLog(msg, False, True, mMSG_INFO)

                ElseIf lngID = 0 Then
                  '取得できていない
                  msg = strObjectName & ".は、TableIDが取得できませんでした."
                  Call AddLog(msg, False, True)
                Else

                  ' ----------------------------------------
                  'リバース時、一旦既存フィールド詳細レコード削除
                  ' ----------------------------------------
                  strSQL = "Delete FROM MAS_TABLEDETAILES"
                  strSQL &= " WHERE ID = " & lngID.ToString
                  pMDBCmd.CommandText = strSQL
                  pMDBCmd.ExecuteNonQuery()

                  '************************************************************
                  ' フィールドレコードのループ
                  '************************************************************

                  While pDR.Read()
                    '***********************************************************************************
                    '* 列ループ.
                    'FEILD_ID,FEILD_NAME,COLUMN_ID,DATA_TYPE,DATA_SCALE,DATA_LENGTH,DATA_PRECISION,NULLABLE,DATA_DEFAULT,PK_NAME
                    '***********************************************************************************

                    strCOLUMN_NAME = pIn2String(pDR("COLUMN_NAME"), False, "", False)
                    intOrdinalPos = CInt(pIn2Number(pDR("ordinal_position")))         '序数
                    ' PK_NAME is filled only for columns in the table's primary key, so a
                    ' non-empty value marks a key column.
                    strPKey = pIn2String(pDR("PK_NAME"), False, "", False).ToLower          'PrimaryKey
                    strDataType = pIn2String(pDR("DATA_TYPE"), False, "", False)             'nvarchar2

                    ' Only "character varying" is shortened to "varchar". Other PostgreSQL type
                    ' names such as "integer" or "numeric" are kept as reported.
                    Select Case strDataType.ToLower
                      Case "character varying"
                        strDataType = "varchar"
                      Case Else
                    End Select


                    intDIGIT_T = CInt(pIn2Number(pDR("NUM_PRECISION")))               'NUMBER型の整数部
                    intDIGIT_K = CInt(pIn2Number(pDR("NUM_SCALE")))                      'NUMBER型の少数部
                    intDIGIT_Length = CInt(pIn2Number(pDR("DATA_LENGTH")))               '文字型の長さ

                    ' numeric(10,2) reports precision 10, giving 10 digits and scale 2.
                    ' varchar(50) has no positive numeric precision, so the character length 50 is
                    ' used and the scale is forced to 0.
                    If intDIGIT_T > 0 Then
                      intDIGIT = intDIGIT_T
                    Else
                      intDIGIT = intDIGIT_Length                                          'nvarchar2などのため.
                      intDIGIT_K = 0
                    End If

                    ' ----------
                    'MAS_TABLEDETAILES.Insert
                    ' ---------
                    strDATA_DEFAULT = pIn2String(pDR("DATA_DEFAULT"), False, "", False)             'デフォルト値
                    strNULLABLE = pIn2String(pDR("NULLABLE"), False, "", False)                'NOT NULL / NULL
                    strCOMMENTS = pIn2String(pDR("COMMENTS"), False, "", False)

                    If strCOMMENTS.Length > 0 Then
                      'Null値は、空白 
                      strCOMMENTS = basComm.pReplaceDbInvalidChar(strCOMMENTS, 0)
                    End If

                    ' Column comments are cleaned and cut to the same limit as table comments.
                    If strCOMMENTS.Length > intMaxLenComment Then
                      strCOMMENTS = strCOMMENTS.Substring(0, intMaxLenComment)
                    End If

                    strSQL = " InSert Into MAS_TABLEDETAILES ( "
                    strSQL &= "   ID"
                    strSQL &= " , ROWNO"
                    strSQL &= " , 表示順"
                    strSQL &= " , 日本語名"
                    strSQL &= " , 項目名"
                    strSQL &= " ,[KEY]"                                   'PrimaryKey
                    strSQL &= " ,[INDEX]"
                    strSQL &= " , 型"
                    strSQL &= " , 整数桁数"
                    strSQL &= " , 少数桁数"
                    strSQL &= " , 長さ"
                    strSQL &= " , 備考"
                    strSQL &= " ,[Null値] "                             'NOT NULL or NULL
                    strSQL &= " , DomainID"
                    strSQL &= " , REVERSE_DB"                           '-1:Reverse
                    strSQL &= " , 初期値"                               '初期値
                    strSQL &= " , 項目分類"                             'NUll
                    strSQL &= " ) Values ("
                    strSQL &= "   " & lngID.ToString
                    ' ROWNO and 表示順 both take the PostgreSQL ordinal position, so the columns keep
                    ' the table's order.
                    strSQL &= " , " & intOrdinalPos.ToString                    'rowno
                    strSQL &= " , " & intOrdinalPos.ToString                    'Display
                    strSQL &= " ,'" & SqlText(strCOLUMN_NAME) & "'"              '日本語名
                    strSQL &= " ,'" & SqlText(strCOLUMN_NAME) & "'"        '項目名=英字名)

                    If strPKey.Length > 0 Then
                      strSQL &= " ,-1 "                           'PrimaryKey
                    Else
                      strSQL &= " ,0 "                           'PrimaryKey
                    End If
                    strSQL &= " ,0"                           'Index
                    strSQL &= " ,'" & SqlText(strDataType) & "'"           '型
                    ' 整数桁数 and 長さ both get intDIGIT. Only 少数桁数 is different, taking the numeric
                    ' scale.
                    strSQL &= " ,  " & intDIGIT.ToString              '長さ(Integer)
                    strSQL &= " ,  " & intDIGIT_K.ToString            '少数部(小数点)
                    strSQL &= " ,  " & intDIGIT.ToString              'length same
                    strSQL &= " ,'" & SqlText(strCOMMENTS) & "'"           'Remark
                    ' information_schema reports "YES" or "NO". Anything other than "YES" is
                    ' written as NOT NULL.
                    If strNULLABLE.ToUpper = "YES" Then
                      strSQL &= " ,'NULL'"                         'NULL
                    Else
                      strSQL &= " ,'NOT NULL'"                         'NULL
                    End If
                    strSQL &= " , 0"                          'DomainID
                    strSQL &= " ,-1"                          'Reverse_DB
                    ' A column with no default stores NULL. Otherwise the default expression is
                    ' cleaned and its quotes are doubled before it is quoted.
                    If strDATA_DEFAULT.Length = 0 Then
                      strSQL &= " , NULL"                 'Default
                    Else
                      strSQL &= " ,'" & SqlText(basComm.pReplaceDbInvalidChar(strDATA_DEFAULT, 0)) & "'"         '初期値
                    End If
                    strSQL &= " , NULL"                 '項目分類
                    strSQL &= " ) "

                    pMDBCmd.CommandText = strSQL
                    pMDBCmd.ExecuteNonQuery()
                  End While
                End If
              End If
              ' Closing the column reader before the next table lets the next COUNT(*) or column
              ' query run on mNpgSQLConn.
              pDR.Close()
            Next I
            PostgreSQLDBtoMDBReverse = basComm.eRetCode.ok
          End If
        End If
      End If

    Catch ex As Exception
      ' A reader left open here would block the next command on mNpgSQLConn.
      If pDR IsNot Nothing Then pDR.Close()
      ' After the message box, the log shows the table and column in progress, where known, so a
      ' failed run can be traced to the definition being read.
      msg = "PostgreSQLDBtoMDBReverse.でエラーがありました."
      msg &= vbCrLf & " " & ex.Message

      Call MessageBox.Show(Me, msg, "確認",
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      Call AddLog(msg.Replace(vbCrLf, "."), True, True)

      strDspLog = ""
      If strTableName.Length = 0 Then
      Else
        strDspLog = "TB : " & strTableName
      End If
      If strCOLUMN_NAME.Length = 0 Then
      Else
        strDspLog &= "FD : " & strCOLUMN_NAME
      End If

      Call AddLog(strDspLog, True, True)

    Finally
      'MDB.の接続破棄
      If pMDBConn IsNot Nothing Then
        pMDBConn.Close()
        pMDBConn.Dispose()
      End If

    End Try

    ' The progress controls are hidden on every path, including failure.
    lblMessageStatus.Visible = False
    lblMessageCount.Visible = False
    objProgressBar.Visible = False

    Application.DoEvents()

  End Function

#End Region


#Region " MDB 補助処理 "
  '**********************************************************************
  ' Function name : MDBConnect
  ' Description   : MDBファイルに接続
  ' Parameter     : 
  '                                
  ' Return        : eRet.failed  : NG
  '                 eRet.Normal  : OK
  ' Date          : 2022/05/05
  ' Update        : 2022/05/09
  '**********************************************************************
  Private Function MDBConnect(strFileFull As String, ByRef rMDBConn As System.Data.OleDb.OleDbConnection) As basComm.eRetCode
    ' Checks that the file exists, then opens it through pOLEDBConnectDB. Any failure shows a
    ' message box. rMDBConn is set for the caller, who must close it.
    MDBConnect = basComm.eRetCode.failed
    Dim msg As String = ""
    lstMDBFile.Visible = False
    basComm.pRetVal = basFile.pChk_File(strFileFull)
    If basComm.pRetVal = basComm.eRetCode.failed Then
      msg = "指定のファイルが存在していません."
      msg &= vbCrLf & "管理者に連絡してください."
    Else
      basComm.pRetVal = basAccessDB.pOLEDBConnectDB(strFileFull, rMDBConn, "", "", False, "")
      If basComm.pRetVal = basComm.eRetCode.failed Then
        msg = "データベースに接続できませんでした."
        msg &= vbCrLf & "管理者に連絡してください."
      Else
        MDBConnect = basComm.eRetCode.ok
      End If
    End If

    ' An empty msg means both steps succeeded, so the result is ok either way.
    If msg.Length = 0 Then
      MDBConnect = basComm.eRetCode.ok
    Else
      Call MessageBox.Show(Me, msg, "確認",
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      MDBConnect = basComm.eRetCode.failed
    End If

  End Function

  '**********************************************************************
  ' Function name : MDBGetSystemList
  ' Description   : MDBファイルからシステム一覧を取得
  ' Parameter     : strFileFull  : ファイル名(フル)
  ' Return        : eRet.failed  : NG
  '                 eRet.Normal  : OK
  ' Date          : 2022/05/05
  ' Update        : 2022/05/05
  '**********************************************************************
  Private Function MDBGetSystemList(strFileFull As String) As basComm.eRetCode
    MDBGetSystemList = basComm.eRetCode.failed
    Dim msg As String = ""
    Dim pMDBConn As System.Data.OleDb.OleDbConnection = Nothing
    Dim pMDBCmd As New System.Data.OleDb.OleDbCommand
    Dim pMDBDR As System.Data.OleDb.OleDbDataReader = Nothing
    Dim strSQL As String = ""
    Dim strAdd As String = ""
    Dim strMsgSub As String = ""

    ' The list is cleared first, so any failure leaves it empty and callers then hide cmdReverse.
    lstSystem.Items.Clear()

    '************************************************************
    'MDBファイルに接続
    ' pMDBConn       : 登録先DB
    ' strFileFull    : 登録先MDB.
    '************************************************************
    basComm.pRetVal = MDBConnect(strFileFull, pMDBConn)
    If basComm.pRetVal = basComm.eRetCode.failed Then
      Exit Function
    End If

    Try
      pMDBCmd.Connection = pMDBConn

      '********************************************************
      '<<< システム ドメインマスタ読み込み >>>
      '* 出力しない=0のシステムを表示
      '********************************************************
      strSQL = "SELECT "
      strSQL &= " * "
      strSQL &= " FROM MAS_SYSTEM"
      ' Only systems whose 出力しない flag is false are listed, sorted by name.
      strSQL &= " WHERE 出力しない = false"
      strSQL &= " ORDER BY システム名"

      pMDBCmd.CommandText = strSQL
      pMDBDR = pMDBCmd.ExecuteReader()

      If pMDBDR.HasRows = False Then
        'レコードなし
      Else
        Do While pMDBDR.Read
          lstSystem.Items.Add(pIn2String(pMDBDR("システム名"), False, "", False))
        Loop

        MDBGetSystemList = basComm.eRetCode.ok

        ' A successful read adds the file to the MDB history in the "file<TAB>padding+full path"
        ' form that lstMDBFile_DoubleClick splits.
        strAdd = txtMDBFile.Text.Trim & vbTab & mSPACE100 & txtMDBFull.Text

        Call basCommForm.pAddListBoxItem(strAdd, lstMDBFile, True, False, True, False, False, False, True)

      End If
      pMDBDR.Close()

      ' An MAS_SYSTEM with no listed rows sets msg here, so the final check below returns failed
      ' and shows a message box even though the read itself worked.
      If lstSystem.Items.Count = 0 Then
        msg = "リバース先のシステムがありませんでした."
        Call AddLog(msg, True, True)
        Call AddLog(txtMDBFile.Text.Trim, False, True)
      Else
        Call AddLog(txtMDBFile.Text.Trim & "に接続しました.", True)
        MDBGetSystemList = basComm.eRetCode.ok
      End If

    Catch ex As Exception
      'データベース関連
      msg = ex.Message.ToUpper
      strMsgSub = ""
      If msg.IndexOf("MAS_SYSTEM") > -1 Then
        If msg.IndexOf("見つかり") > -1 Then
          'テーブルがない.
          strMsgSub = "TableEditorのファイルではないようです."
        End If
      End If
      If strMsgSub.Length = 0 Then
        msg = "MDBGetSysemList.でエラーがありました."
        msg &= vbCrLf & " " & ex.Message
      Else
        msg = strMsgSub
      End If

      Call AddLog(msg.Replace(vbCrLf, "."), True, True)
      Call AddLog(txtMDBFile.Text.Trim, False, True)

    Finally
      'MDB.の接続破棄
      pMDBConn.Close()
      pMDBConn.Dispose()

    End Try

    ' The result depends only on msg, so any logged problem above, including an empty system list,
    ' ends as failed with a message box.
    If msg.Length = 0 Then
      MDBGetSystemList = basComm.eRetCode.ok
    Else
      Call MessageBox.Show(Me, msg, "確認",
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      MDBGetSystemList = basComm.eRetCode.failed
    End If


  End Function

#End Region

End Class

' Windows form for choosing a database type (Oracle, MySQL or SQL Server) or an mdb file, with
' saved lists of databases and file names read and written through the GetSaveForm* calls in eGet
' or eSave mode. Load sets the base size and restores saved settings. It stacks the per-database
' panels and lists in one spot and hides them. Shown then loads the saved lists once and captures
' the user and computer names. FormClosing saves the form settings and lists back before disposing
' the connections. KeyDown, enabled by KeyPreview, turns Enter into focus movement between
' controls.
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmDBtoTb
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This is set on the first Shown call so the one-time loading in frmDBtoTb_Shown is never
    ''' repeated.
    ''' </summary>
    Private mbolShown As Boolean = False
    Private mbolEvents As Boolean = False
    ''' <summary>
    ''' The width and height are set in Load before the saved form setting is read back, so any size
    ''' that read restores replaces them.
    ''' </summary>
    Private Const mFORM_W As Integer = 638   '初期フォームサイズ（幅）
    Private Const mFORM_H As Integer = 432   '初期フォームサイズ（高さ）

    'Oracleの変数宣言
    Private mOraConn As New Oracle.ManagedDataAccess.Client.OracleConnection    'DB接続オブジェクト
    'MySQLの変数宣言
    Private mMySQLConn As MySql.Data.MySqlClient.MySqlConnection = Nothing       'DB接続オブジェクト
    'SQLServerの変数宣言
    Private mSQLServerConn As System.Data.SqlClient.SqlConnection = Nothing      'DB接続オブジェクト

    ''' <summary>
    ''' The connection flag and the user, computer and database-kind fields are module state shared
    ''' by every handler of this form instance.
    ''' </summary>
    Private mbolConnectDB As Boolean = False '接続中（True）か切断中（False）を表します
    Private mUserName As String = ""                        'ユーザー名の保存用
    Private mComputerName As String = ""                    'コンピュータ名の保存用
    Private mSelectDBName As String = ""                    'データベースの種類

    Private Const mMSG_NON As String = "<なし>"
    Private Const mMSG_AT As String = "@"
    Private Const mMSG_RV As String = "_rv"
    Private Const mMSG_BEFORE As String = "前に"
    Private Const mMSG_REAR As String = "後に"

    Private Const mMSG_ERROR As String = "[ERROR] : "
    Private Const mMSG_INFO As String = "[INFO ] : "

    Private mDATE_QUOTE As String = "'"
    ''' <summary>
    ''' Builds a string of 100 spaces once, when the form is created.
    ''' </summary>
    Private mSPACE100 As String = Space(100)

    ''' <summary>
    ''' Groups a table's owner, name, comment and object id into one record.
    ''' </summary>
    Private Structure minfTable
        Public strTableOWNER As String
        Public strTableName As String
        Public strComment As String
        Public lngObjectID As Long
    End Structure
    Private Structure minfIndex
        Public strTableName As String
        Public strIndexName As String
        Public intIndexRowNo As Integer
        Public strColumnName As String
        Public strUNIQUENESS As String
        Public intOrderNum As Integer
    End Structure

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' InitializeComponent must run before any handler touches the designer-created controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    '**************************************************************************************
    '**
    '** 機能        : フォームクローズ
    '** 引数        :
    '** 戻り値      :
    '** 備考        : なし
    '**
    '**************************************************************************************
    Private Sub frmDBtoTb_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '位置情報の保存
        Call basCommForm.pGetSaveFormSetting(basComm.eGetSave.eSave, Me, False, False, True, False, False, False, False, False)
        'リストの内容を保存
        Call GetSaveFormDBListOra(basComm.eGetSave.eSave)                ''OraのデータベースをiniファイルへSAVE
        ' Each database kind's list is saved separately in the same eSave mode. All four saves and
        ' the form settings finish before any connection is disposed.
        Call GetSaveFormDBListMySQL(basComm.eGetSave.eSave)              ''MySQLのデータベースをiniファイルへSAVE
        Call GetSaveFormDBListSQLServer(basComm.eGetSave.eSave)          ''SQLServerのデータベースをiniファイルへSAVE
        Call GetSaveFormMDBList(basComm.eGetSave.eSave)                  ''mdbファイル名をiniファイルへSAVE
        Call GetSaveFormSetting(basComm.eGetSave.eSave)
        ' Closes whichever connection is still open.
        mOraConn.Dispose()
        ' The MySQL and SQL Server fields start as Nothing, so they are disposed only if one was
        ' assigned.
        If mMySQLConn IsNot Nothing Then mMySQLConn.Dispose()
        If mSQLServerConn IsNot Nothing Then mSQLServerConn.Dispose()
    End Sub

    '**************************************************************************************
    '**
    '** 機能        : フォームロード
    '** 引数        :
    '** 戻り値      :
    '** 備考        : なし
    '**
    '**************************************************************************************
    Private Sub frmDBtoTb_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'フォームの基本サイズを指定
        Me.Width = mFORM_W
        Me.Height = mFORM_H

        'コンボボックス初期設定
        Call SetComboBox()
        ''フォームの位置を復元
        Call basCommForm.pGetSaveFormSetting(basComm.eGetSave.eGet, Me, False, False, True, False, False, False, False, False)
        ''画面設定取得
        Call GetSaveFormSetting(basComm.eGetSave.eGet)

        '■アプリケーション名にバージョンを追加
        Me.Text = Me.Text & " ver : " & basComm.pGetAppVersion(True)

        '■フォームのキープレビュー
        Me.AllowDrop = True             'FORMにドラッグ＆ドロップを許可する
        ' KeyPreview lets the form's KeyDown see keys before the focused control does, which the
        ' Enter-navigation handler below depends on.
        Me.KeyPreview = True            'キープレビュー

        objProgressBar.Visible = False          'ステータスバーをOFF
        lblMessage.Visible = False              'メッセージラベルを非表示
        lblMessageStatus.Visible = False        'メッセージラベルを非表示
        lblMessageCount.Visible = False         'メッセージラベルを非表示
        lblMessageCount.Text = "レコード件数を取得中です..."

        txtMDBFile.AllowDrop = True             'ファイルのドラッグ＆ドロップを許可
        lstLog.Sorted = False                   'ソートはしない
        ' OwnerDrawFixed passes the painting of each lstLog item to the DrawItem event, with every
        ' item the same height.
        lstLog.DrawMode = DrawMode.OwnerDrawFixed   '文字色を自由に描画するため

        lstOraDbList.Visible = False            'リストボックス非表示
        lstMDBFile.Visible = False              'リストボックス非表示

        ' The MySQL and SQL Server panels and lists are moved onto the Oracle panel's and list's
        ' coordinates, so they share one screen slot. Each starts hidden.
        panMySQL.Left = panOracle.Left
        panMySQL.Top = panOracle.Top
        panMySQL.Visible = False

        lstMySQLDbList.Left = lstOraDbList.Left
        lstMySQLDbList.Top = lstOraDbList.Top
        lstMySQLDbList.Visible = False

        panSQLServer.Left = panOracle.Left
        panSQLServer.Top = panOracle.Top
        panSQLServer.Visible = False

        lstSQLServerList.Left = lstOraDbList.Left
        lstSQLServerList.Top = lstOraDbList.Top
        lstSQLServerList.Visible = False

        '■接続部
        panRevMDB.Enabled = False

        ' Each database kind gets its default control state, with the argument True.
        Call OraControlDefault(True)                            'Oracle関連の初期設定
        Call MySQLControlDefault(True)                          'MySQL  関連の初期設定
        Call SQLServerControlDefault(True)                      'SQLServer関連の初期設定

        ' Oracle is the starting database kind. It is stored as the radio button's caption text,
        ' so later comparisons against mSelectDBName compare captions.
        mSelectDBName = rdoOra.Text                             'デフォルト

    End Sub

    '**************************************************************************************
    '**
    '** 機能        : フォーム表示後、値設定等の処理を行う
    '** 引数        :
    '** 戻り値      :
    '** 備考        : なし
    '**
    '**************************************************************************************
    Private Sub frmDBtoTb_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' The guard limits list loading and name capture to the first Shown. The button enabling
        ' and message hiding after End If run on every Shown.
        If Me.mbolShown = False Then
            Me.mbolShown = True

            'メニューの制御(サブ)
            basCommForm.pEnabledCommandBoutton(Me, False, False, True)
            'メッセージの表示
            basCommForm.pShowMessageLabel(Me, lblMessage, True, "準備中です...", 3)

            ''リストの内容を読込
            Call GetSaveFormDBListOra(basComm.eGetSave.eGet)
            ''MySQLのデータベースをiniファイルから読込
            Call GetSaveFormDBListMySQL(basComm.eGetSave.eGet)
            ''SQLServerのデータベースをiniファイルから読込
            Call GetSaveFormDBListSQLServer(basComm.eGetSave.eGet)
            'mdbファイル名をiniファイルからGET
            Call GetSaveFormMDBList(basComm.eGetSave.eGet)

            ' ユーザー名とコンピュータ名を取得して保持
            mUserName = basComm.pGetUserName()
            mComputerName = basComm.pGetComputerName()

        End If
        'メニューの制御(サブ)
        basCommForm.pEnabledCommandBoutton(Me, True, False, True)
        'メッセージの表示
        basCommForm.pShowMessageLabel(Me, lblMessage, False, "接続中です...", 3)
    End Sub

    '**************************************************************************************
    '**
    '** 機能        : フォーム上でEnterキーが押された場合、次のコントロールにフォーカスを移動する
    '**               シフトキーと同時に押された場合は、前のコントロールにフォーカスを移動する
    '** 引数        :
    '** 戻り値      :
    '** 備考        : なし
    '**
    '**************************************************************************************
    Private Sub frmDBtoTb_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' e.Modifiers is compared for equality with Keys.Shift, so only Shift+Enter goes backward.
        ' Ctrl+Shift+Enter has Control|Shift, which is not equal, so it goes forward.
        ' SelectNextControl is called with tabStopOnly, nested and wrap all True, so focus skips
        ' non-tab-stop controls, enters containers and wraps from the last control to the first.
        ' Setting Handled keeps the focused control's KeyDown from also processing the Enter.
        If e.KeyCode = Keys.Enter Then              ' Enterキーが押されたかを調べる
            Dim bolForward As Boolean               '次のコントロールへフォーカスを移動する or 前のコントロールへフォーカスを移動する

            '何れかしのキーが押されているかを調べる
            If e.Modifiers = Keys.Shift Then
                'シフトキーが押されていれば、前のコントロールへフォーカスを移動する
                bolForward = False

            Else
                '上記以外であれば、次のコントロールへフォーカスを移動する
                bolForward = True

            End If

            ' 次のコントロールにフォーカスを移動
            Me.SelectNextControl(Me.ActiveControl, bolForward, True, True, True)

            'キー入力を解除する
            e.Handled = True
        End If

    End Sub

End Class

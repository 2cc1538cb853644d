Partial Class frmDBtoTb
    Inherits System.Windows.Forms.Form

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

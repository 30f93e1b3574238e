''' <summary>
''' Edits the ORCA connection settings kept in the shared module fields: Load shows them, and OK
''' stores them in those fields and in section ORCA of the INI file, trimmed except for the
''' password.
''' </summary>
Public Class frmORCASetting2_2

    Private Sub frmORCASetting2_2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '現在の設定を表示する
        txtIPAddress.Text = strORCAIPAddress
        txtPort.Text = strORCAPort
        txtDBName.Text = strORCADBName
        txtUser.Text = strORCAUser
        txtPassword.Text = strORCAPassword
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim strIniFile As String = Get_IniFileName()
        Dim i As Integer

        strORCAIPAddress = txtIPAddress.Text.Trim
        strORCAPort = txtPort.Text.Trim
        strORCADBName = txtDBName.Text.Trim
        strORCAUser = txtUser.Text.Trim
        strORCAPassword = txtPassword.Text

        'INIファイルに保存する
        i = WritePrivateProfileString("ORCA", "IPAddress", strORCAIPAddress, strIniFile)
        i = WritePrivateProfileString("ORCA", "Port", strORCAPort, strIniFile)
        i = WritePrivateProfileString("ORCA", "DBName", strORCADBName, strIniFile)
        i = WritePrivateProfileString("ORCA", "User", strORCAUser, strIniFile)
        i = WritePrivateProfileString("ORCA", "Password", strORCAPassword, strIniFile)

        '次の検索で新しい設定により接続する
        If NpgsqlConn IsNot Nothing Then
            ' Execute_QueryNpgSQL builds a new connection string only for a connection that is not
            ' open, so closing here makes the next query use the new settings.
            NpgsqlConn.Close()
        End If

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class

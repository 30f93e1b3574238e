Imports System.Text

''' <summary>
''' Decides at start-up whether the program runs registered, as a trial or not at all, and keeps its
''' state in section KaniPass of the INI file. Load records the first start day and accepts stored
''' credentials that pass Check_Password. Otherwise it shows the trial days left, and the buttons
''' then register or continue the trial. The outcome goes to the shared intUserComplet: 1
''' registered, 0 trial, and -1 when the form closes any other way. intFreeDay, strProductID1,
''' strProductID2 and intPassHoushiki must be set before the form loads.
''' </summary>
Public Class frmKaniPass

    ''' <summary>
    ''' Set by Load when the stored credentials pass; the form is then closed in Shown, once it has
    ''' been displayed.
    ''' </summary>
    Private blnWWPassed As Boolean = False

    Private Sub frmKaniPass_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim buf As New StringBuilder
        Dim strIniFile As String = Get_IniFileName()
        Dim strWWStart As String
        Dim dtWWStart As Date
        Dim intWWLeft As Integer
        Dim i As Integer

        buf.Capacity = 256

        '閉じるボタンなどで閉じたときは終了
        intUserComplet = -1

        '初回起動日を記録する
        i = GetPrivateProfileString("KaniPass", "StartDay", "", buf, buf.Capacity, strIniFile)
        strWWStart = buf.ToString
        ' A missing or unreadable StartDay starts the trial today and writes today as yyyyMMdd, so
        ' later starts count from this one.
        If Date.TryParseExact(strWWStart, "yyyyMMdd", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dtWWStart) = False Then
            dtWWStart = Date.Today
            i = WritePrivateProfileString("KaniPass", "StartDay", dtWWStart.ToString("yyyyMMdd", Globalization.CultureInfo.InvariantCulture), strIniFile)
        End If

        '登録済みのパスワードを確認する
        i = GetPrivateProfileString("KaniPass", "UserID", "", buf, buf.Capacity, strIniFile)
        txtUserID.Text = buf.ToString
        i = GetPrivateProfileString("KaniPass", "Password", "", buf, buf.Capacity, strIniFile)
        If Check_Password(txtUserID.Text, buf.ToString) = True Then
            intUserComplet = 1
            blnWWPassed = True
            Exit Sub
        End If

        '試用期間の残り日数
        intWWLeft = intFreeDay - (Date.Today - dtWWStart).Days
        ' With intFreeDay 7, a start 3 days ago leaves 7 - 3 = 4 days; a start 7 or more days ago
        ' gives 0 or less, which is held at 0 and ends the trial.
        If intWWLeft > 0 Then
            lblMessage.Text = "試用期間は残り" & intWWLeft.ToString & "日です。" & vbCrLf & "パスワードを入力して登録して下さい。"
        Else
            intWWLeft = 0
            lblMessage.Text = "試用期間が終了しました。" & vbCrLf & "パスワードを入力して登録して下さい。"
        End If
        cmdTrial.Enabled = (intWWLeft > 0)

    End Sub

    Private Sub frmKaniPass_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        '登録済みなら自動で閉じる
        If blnWWPassed = True Then
            Me.Close()
        End If
    End Sub

    Private Sub cmdEntry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEntry.Click
        Dim strIniFile As String = Get_IniFileName()
        Dim i As Integer

        If Check_Password(txtUserID.Text, txtPassword.Text) = False Then
            Call MessageBox.Show("ユーザーIDまたはパスワードが正しくありません。", "登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' Both are trimmed as Check_Password trims them, so the stored pair passes again on the
        ' next load.
        i = WritePrivateProfileString("KaniPass", "UserID", txtUserID.Text.Trim, strIniFile)
        i = WritePrivateProfileString("KaniPass", "Password", txtPassword.Text.Trim, strIniFile)
        intUserComplet = 1
        Me.Close()
    End Sub

    Private Sub cmdTrial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTrial.Click
        intUserComplet = 0
        Me.Close()
    End Sub

    Private Sub lnkMember_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkMember.LinkClicked
        System.Diagnostics.Process.Start(strMemberHP)
    End Sub

    ''' <summary>
    ''' Checks the password by method intPassHoushiki against the user ID. Method 1: the first 12
    ''' hexadecimal digits of the SHA-256 of strProductID1, the user ID and strProductID2.
    ''' </summary>
    Private Function Check_Password(ByVal strUserID As String, ByVal strPassword As String) As Boolean
        Dim bytWWHash() As Byte

        ' Only method 1 is known here; any other method, or a blank user ID or password, is
        ' refused.
        If intPassHoushiki <> 1 OrElse strUserID.Trim.Length = 0 OrElse strPassword.Trim.Length = 0 Then
            Return False
        End If

        Using objWWSha As New System.Security.Cryptography.SHA256Managed()
            bytWWHash = objWWSha.ComputeHash(Encoding.UTF8.GetBytes(strProductID1 & strUserID.Trim & strProductID2))
        End Using
        ' The first 6 hash bytes print as six dash-joined hex pairs; without the dashes they are
        ' the 12 digits, compared ignoring case.
        Return String.Compare(BitConverter.ToString(bytWWHash, 0, 6).Replace("-", ""), strPassword.Trim, True) = 0
    End Function

End Class

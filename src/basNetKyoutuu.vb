Imports System.IO
Imports System.Text
Imports Npgsql

Module basNetKyoutuu

    '簡易パスワード
    Public intFreeDay As Integer
    Public strProductID1 As String
    Public strProductID2 As String
    Public intPassHoushiki As Integer
    Public strMemberHP As String
    Public intUserComplet As Integer = -1
    Public intDedbugMode As Integer = 0
    Public strStartUpCommand As String = ""

    'ORCAの接続設定
    Public strORCAIPAddress As String = ""
    Public strORCAPort As String = "5432"
    Public strORCADBName As String = "orca"
    Public strORCAUser As String = "orca"
    Public strORCAPassword As String = ""

    Public strNpgsqlConnection As String
    Public NpgsqlConn As NpgsqlConnection
    Public NpgsqlCmd As NpgsqlCommand
    Public NpgsqlConnOpen As Boolean
    Public NpgsqlDataRdr As NpgsqlDataReader

    Public strUpdateURL As String = ""

#Region "起動ディレクトリ・INIファイル"

    ''' <summary>
    ''' The folder of the program's own assembly, with no separator at the end.
    ''' </summary>
    Public Function Get_AppPath2() As String
        Return Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
    End Function

    ''' <summary>
    ''' The program's own assembly name without extension.
    ''' </summary>
    Public Function Get_AppExeName2() As String
        Return Path.GetFileNameWithoutExtension(System.Reflection.Assembly.GetExecutingAssembly().Location)
    End Function

    ''' <summary>
    ''' The INI file beside the program, named as Get_Sys and Put_Sys name it.
    ''' </summary>
    Public Function Get_IniFileName() As String
        Return Get_AppPath2() & "\" & Get_AppExeName2() & ".ini"
    End Function

    ''' <summary>
    ''' The command line after the program's name.
    ''' </summary>
    Public Function Get_CommandLine() As String
        Return String.Join(" ", Environment.GetCommandLineArgs().Skip(1))
    End Function

    ''' <summary>
    ''' Reads lpKeyName of section lpAppName into lpReturnedString, cut to nSize - 1 characters.
    ''' A missing file, section or key gives lpDefault. Returns the length copied.
    ''' </summary>
    Public Function GetPrivateProfileString(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As StringBuilder, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
        Dim strWWValue As String = lpDefault
        Dim strWWSection As String = ""
        Dim intWWPos As Integer

        If File.Exists(lpFileName) Then
            For Each strWWLine As String In File.ReadAllLines(lpFileName)
                strWWLine = strWWLine.Trim
                intWWPos = strWWLine.IndexOf("=")
                If strWWLine.StartsWith("[") AndAlso strWWLine.EndsWith("]") Then
                    strWWSection = strWWLine.Substring(1, strWWLine.Length - 2).Trim
                ElseIf intWWPos > 0 AndAlso String.Compare(strWWSection, lpAppName, True) = 0 AndAlso String.Compare(strWWLine.Substring(0, intWWPos).Trim, lpKeyName, True) = 0 Then
                    strWWValue = strWWLine.Substring(intWWPos + 1).Trim
                    Exit For
                End If
            Next
        End If

        If strWWValue.Length > nSize - 1 Then
            strWWValue = strWWValue.Substring(0, nSize - 1)
        End If
        lpReturnedString.Length = 0
        lpReturnedString.Append(strWWValue)
        Return strWWValue.Length
    End Function

    ''' <summary>
    ''' Writes lpKeyName=lpString into section lpAppName, adding the file, section or key as
    ''' needed and keeping all else. Returns 0 when the file could not be written.
    ''' </summary>
    Public Function WritePrivateProfileString(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
        Dim objWWLines As New List(Of String)
        Dim strWWSection As String = ""
        Dim strWWLine As String
        Dim intWWInsert As Integer = -1
        Dim intWWPos As Integer
        Dim i As Integer

        Try
            If File.Exists(lpFileName) Then
                objWWLines.AddRange(File.ReadAllLines(lpFileName))
            End If

            For i = 0 To objWWLines.Count - 1
                strWWLine = objWWLines(i).Trim
                intWWPos = strWWLine.IndexOf("=")
                If strWWLine.StartsWith("[") AndAlso strWWLine.EndsWith("]") Then
                    strWWSection = strWWLine.Substring(1, strWWLine.Length - 2).Trim
                    If String.Compare(strWWSection, lpAppName, True) = 0 Then
                        intWWInsert = i + 1
                    End If
                ElseIf String.Compare(strWWSection, lpAppName, True) = 0 Then
                    If intWWPos > 0 AndAlso String.Compare(strWWLine.Substring(0, intWWPos).Trim, lpKeyName, True) = 0 Then
                        intWWInsert = i
                        objWWLines.RemoveAt(i)
                        Exit For
                    End If
                    If strWWLine.Length > 0 Then
                        intWWInsert = i + 1
                    End If
                End If
            Next

            '無いセクションは最後に追加する
            If intWWInsert < 0 Then
                objWWLines.Add("[" & lpAppName & "]")
                intWWInsert = objWWLines.Count
            End If
            objWWLines.Insert(intWWInsert, lpKeyName & "=" & lpString)

            File.WriteAllLines(lpFileName, objWWLines)
            Return 1
        Catch ex As Exception
            Return 0
        End Try
    End Function

#End Region

#Region "ORCA接続"

    ''' <summary>
    ''' Reads the connection settings from section ORCA of the INI file beside the program.
    ''' </summary>
    Public Function Get_Sys_ORCA2() As Integer
        Dim buf As New StringBuilder
        Dim strIniFile As String = Get_IniFileName()
        Dim i As Integer

        buf.Capacity = 256

        i = GetPrivateProfileString("ORCA", "IPAddress", "", buf, buf.Capacity, strIniFile)
        strORCAIPAddress = buf.ToString
        i = GetPrivateProfileString("ORCA", "Port", "5432", buf, buf.Capacity, strIniFile)
        strORCAPort = buf.ToString
        i = GetPrivateProfileString("ORCA", "DBName", "orca", buf, buf.Capacity, strIniFile)
        strORCADBName = buf.ToString
        i = GetPrivateProfileString("ORCA", "User", "orca", buf, buf.Capacity, strIniFile)
        strORCAUser = buf.ToString
        i = GetPrivateProfileString("ORCA", "Password", "", buf, buf.Capacity, strIniFile)
        strORCAPassword = buf.ToString

        Return 0
    End Function

    ''' <summary>
    ''' The Npgsql connection string made from the current settings.
    ''' </summary>
    Public Function Create_Connection_Npgsql2() As String
        Dim objWWBuilder As New NpgsqlConnectionStringBuilder()

        objWWBuilder.Host = strORCAIPAddress
        objWWBuilder.Port = strORCAPort
        objWWBuilder.Database = strORCADBName
        objWWBuilder.Username = strORCAUser
        objWWBuilder.Password = strORCAPassword

        Return objWWBuilder.ConnectionString
    End Function

    ''' <summary>
    ''' Runs strSQL on NpgsqlConn and leaves the reader in NpgsqlDataRdr. A closed connection is
    ''' opened with the current settings first. On an error the message is shown, NpgsqlDataRdr
    ''' is Nothing and -1 is returned.
    ''' </summary>
    Public Function Execute_QueryNpgSQL(ByVal strSQL As String, ByVal intMode As Integer) As Integer
        Try
            '前回の検索で開いたままのリーダーを閉じる
            If NpgsqlDataRdr IsNot Nothing AndAlso NpgsqlDataRdr.IsClosed = False Then
                NpgsqlDataRdr.Close()
            End If
            NpgsqlDataRdr = Nothing

            If NpgsqlConn Is Nothing Then
                NpgsqlConn = New NpgsqlConnection()
            End If
            If NpgsqlConn.State <> ConnectionState.Open Then
                NpgsqlConn.Close()
                NpgsqlConn.ConnectionString = Create_Connection_Npgsql2()
                NpgsqlConn.Open()
            End If

            If NpgsqlCmd Is Nothing Then
                NpgsqlCmd = New NpgsqlCommand()
            End If
            NpgsqlCmd.Connection = NpgsqlConn
            NpgsqlCmd.CommandText = strSQL
            NpgsqlDataRdr = NpgsqlCmd.ExecuteReader()

            Return 0
        Catch ex As Exception
            NpgsqlDataRdr = Nothing
            Call MessageBox.Show(ex.Message, "ORCA接続エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return -1
        End Try
    End Function

#End Region

#Region "変換"

    ''' <summary>
    ''' An 8-digit date yyyymmdd becomes yyyy/MM/dd; anything else gives strDefault.
    ''' </summary>
    Public Function CovertData_YYYYMMDD(ByVal strData As String, ByVal strDefault As String) As String
        Dim dtWWDate As Date

        If Date.TryParseExact(strData.Trim, "yyyyMMdd", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dtWWDate) Then
            Return dtWWDate.ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture)
        End If
        Return strDefault
    End Function

    ''' <summary>
    ''' Keeps the first intKeep characters and puts strMark in place of each later one.
    ''' </summary>
    Public Function Convert_Tokumei(ByVal strData As String, ByVal intKeep As Integer, ByVal strMark As String) As String
        If strData.Length <= intKeep Then
            Return strData
        End If
        Return strData.Substring(0, intKeep) & StrDup(strData.Length - intKeep, strMark)
    End Function

    ''' <summary>
    ''' The date in the Japanese era form, e.g. 令和8年12月15日.
    ''' </summary>
    Public Function Convert_Date_Wareki(ByVal dtDate As Date, ByVal intMode As Integer) As String
        Dim strWWEra() As String = {"令和", "平成", "昭和", "大正", "明治"}
        Dim dtWWStart() As Date = {New Date(2019, 5, 1), New Date(1989, 1, 8), New Date(1926, 12, 25), New Date(1912, 7, 30), New Date(1868, 9, 8)}
        Dim i As Integer

        For i = 0 To strWWEra.Length - 1
            If dtDate.Date >= dtWWStart(i) Then
                Return strWWEra(i) & (dtDate.Year - dtWWStart(i).Year + 1).ToString & "年" & dtDate.Month.ToString & "月" & dtDate.Day.ToString & "日"
            End If
        Next
        Return dtDate.Year.ToString & "年" & dtDate.Month.ToString & "月" & dtDate.Day.ToString & "日"
    End Function

#End Region

#Region "ファイル出力"

    ''' <summary>
    ''' Shows a save dialog and returns the chosen path, or "" when cancelled.
    ''' </summary>
    Public Function Save_FileName(ByVal strFileName As String, ByVal strFolder As String, ByVal strFilter As String, ByVal strTitle As String) As String
        Using objWWDialog As New SaveFileDialog()
            objWWDialog.FileName = strFileName
            objWWDialog.InitialDirectory = strFolder
            objWWDialog.Filter = strFilter
            objWWDialog.Title = strTitle
            If objWWDialog.ShowDialog() = DialogResult.OK Then
                Return objWWDialog.FileName
            End If
        End Using
        Return ""
    End Function

    ''' <summary>
    ''' Writes the header texts and each row's cells as the grid shows them, comma separated, in
    ''' Shift_JIS. Returns 0 when written, -1 on an error.
    ''' </summary>
    Public Function DGV2CSV(ByVal dgv As DataGridView, ByVal strPath As String) As Integer
        Try
            Using objWWWriter As New StreamWriter(strPath, False, Encoding.GetEncoding("shift_jis"))
                objWWWriter.WriteLine(String.Join(",", dgv.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.HeaderText)))
                For Each objWWRow As DataGridViewRow In dgv.Rows
                    objWWWriter.WriteLine(String.Join(",", objWWRow.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.FormattedValue.ToString)))
                Next
            End Using
            Return 0
        Catch ex As Exception
            Return -1
        End Try
    End Function

#End Region

#Region "バージョンアップ確認"

    ''' <summary>
    ''' Reads the page at strUpdateURL and compares the version it announces ("Ver" and a dotted
    ''' number) with the program's. Returns -1 when the page could not be read, else 0.
    ''' </summary>
    Public Function Auto_Update() As Integer
        Dim strWWPage As String
        Dim objWWMatch As System.Text.RegularExpressions.Match

        Try
            Using objWWClient As New System.Net.WebClient()
                objWWClient.Encoding = Encoding.UTF8
                strWWPage = objWWClient.DownloadString(strUpdateURL)
            End Using
        Catch ex As Exception
            Call MessageBox.Show("バージョンアップ確認のページに接続できませんでした。", "バージョンアップ確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return -1
        End Try

        objWWMatch = System.Text.RegularExpressions.Regex.Match(strWWPage, "Ver\s*(\d+(\.\d+)+)")
        If objWWMatch.Success AndAlso New Version(objWWMatch.Groups(1).Value) > System.Reflection.Assembly.GetExecutingAssembly().GetName().Version Then
            If MessageBox.Show("新しいバージョン(Ver" & objWWMatch.Groups(1).Value & ")があります。" & vbCrLf & "入手するページを開きますか？", "バージョンアップ確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                System.Diagnostics.Process.Start(strUpdateURL)
            End If
        Else
            Call MessageBox.Show("お使いのバージョンは最新です。", "バージョンアップ確認", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        Return 0
    End Function

#End Region

End Module

''' <summary>
''' Checks the main form's search, its re-entry guard, connection errors, option settings and CSV
''' output against a dataset of two patients and four payments. Row_Text joins a grid row's cell
''' values with bars so that whole rows can be compared. Change_Port saves a new port through
''' frmORCASetting2_2, which also closes the open connection.
''' </summary>
Public Class SearchTests
    Inherits UiTest

    Public Sub New()
        Clear_Orca()
        Add_Patient(1, "00001", "山田 太郎", "ﾔﾏﾀﾞ ﾀﾛｳ", "1")
        Add_Patient(2, "00002", "佐藤 花子", "ｻﾄｳ ﾊﾅｺ", "2")
        Add_Payment(1, "2", 1, "20261110", "20261110", "01", 12000)
        Add_Payment(1, "2", 2, "20261111", "20261115", "02", 3000)
        Add_Payment(2, "1", 3, "20261112", "20261112", "09", 50000)
        Add_Payment(2, "1", 4, "20261112", "20261201", "01", 8000)
    End Sub

    Private Function Row_Text(ByVal objMain As frmMain, ByVal intRow As Integer) As String
        Return String.Join("|", objMain.dgvData.Rows(intRow).Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value.ToString))
    End Function

    Private Sub Change_Port(ByVal strPort As String)
        Dim objForm As New frmORCASetting2_2
        objForm.Show()
        objForm.txtPort.Text = strPort
        objForm.cmdOK.PerformClick()
    End Sub

    <Fact>
    Public Sub Search_lists_payments_by_method_same_day_and_later()
        Dim objMain As frmMain = Open_Main()
        Assert.Equal("ORCA 入金種別一覧発行 - 試用中", objMain.Text)

        objMain.cmdSearch.PerformClick()

        ' Payment 4 is paid 2026/12/01 and is expected to be left out, so 3 of the 4 payments
        ' show.
        Assert.Equal("検索結果  3件", objMain.GroupBox2.Text)
        ' Columns 7 to 11 hold same-day payments and 12 to 16 later ones, one column per method
        ' group. Code 01 lands in 7, code 02 paid later in 13, and code 09, in no group, in 11.
        Assert.Equal("00001|山田 太郎|ﾔﾏﾀﾞ ﾀﾛｳ|男|2026/11/10|外来|2026/11/10|12000|||||||||", Row_Text(objMain, 0))
        Assert.Equal("00001|山田 太郎|ﾔﾏﾀﾞ ﾀﾛｳ|男|2026/11/11|外来|2026/11/15|||||||3000|||", Row_Text(objMain, 1))
        Assert.Equal("00002|佐藤 花子|ｻﾄｳ ﾊﾅｺ|女|2026/11/12|入院|2026/11/12|||||50000|||||", Row_Text(objMain, 2))

        objMain.cmbGainyu.Text = "外来のみ"
        ' 外来のみ keeps only the two outpatient rows of patient 00001.
        objMain.cmdSearch.PerformClick()
        Assert.Equal("検索結果  2件", objMain.GroupBox2.Text)

        objMain.cmdEnd.PerformClick()
        Assert.False(objMain.Visible)
    End Sub

    <Fact>
    Public Sub Search_clicked_again_while_the_rows_load_is_not_run_twice()
        Dim objMain As frmMain = Open_Main()
        Dim blnClicked As Boolean = False
        ' The second click is posted on the first row, so the load's DoEvents handles it.
        AddHandler objMain.dgvData.RowsAdded, Sub(sender, e)
                                                  If blnClicked = False Then
                                                      blnClicked = True
                                                      ' Only the first RowsAdded posts a click, so at most
                                                      ' one extra search is asked for during the load.
                                                      objMain.BeginInvoke(New MethodInvoker(AddressOf objMain.cmdSearch.PerformClick))
                                                  End If
                                              End Sub

        objMain.cmdSearch.PerformClick()

        Assert.True(blnClicked)
        Assert.Empty(strMessages)
        ' Three rows rather than six, with no message, show the second click did not start another
        ' load; the button is enabled again at the end.
        Assert.Equal(3, objMain.dgvData.Rows.Count)
        Assert.True(objMain.cmdSearch.Enabled)
    End Sub

    <Fact>
    Public Sub Search_without_a_server_shows_an_error_until_the_settings_are_mended()
        Dim objMain As frmMain = Open_Main()
        objMain.cmdSearch.PerformClick()

        ' Port 1 is saved and the open connection closed, so the next search reconnects there and
        ' fails with one connection error and an empty grid.
        Change_Port("1")
        objMain.cmdSearch.PerformClick()
        Assert.Equal(0, objMain.dgvData.Rows.Count)
        Assert.Single(strMessages, Function(m) m.StartsWith("ORCA接続エラー:"))
        Assert.Contains("Port=1", File.ReadAllLines(Get_IniFileName()))

        Change_Port("5432")
        objMain.cmdSearch.PerformClick()
        Assert.Equal(3, objMain.dgvData.Rows.Count)
    End Sub

    <Fact>
    Public Sub Option_codes_and_anonymous_display_reach_the_next_search()
        Dim objMain As frmMain = Open_Main()
        Dim objOption As New frmOption
        objOption.Show()
        objOption.txtNyukinCode(3, 1).Text = "09"
        objOption.chkTokumei.Checked = True
        objOption.cmdOK.PerformClick()

        Assert.Contains("Nyukin3_1=09", File.ReadAllLines(Get_IniFileName()))
        objMain.cmdSearch.PerformClick()
        ' The expected text keeps 3 digits of 00001, giving 000XX, 1 character of the
        ' five-character name and 2 of the eight half-width kana, and marks the rest.
        Assert.StartsWith("000XX|山〇〇〇〇|ﾔﾏ◎◎◎◎◎◎|男|", Row_Text(objMain, 0))
        ' With 09 made the first code of group 3, the 50000 moves from column 11 to column 9.
        Assert.Equal("||50000||", String.Join("|", Row_Text(objMain, 2).Split("|"c).Skip(7).Take(5)))
    End Sub

    <Fact>
    Public Sub Csv_holds_the_header_and_each_row_without_separators()
        Dim objMain As frmMain = Open_Main()
        objMain.cmdSearch.PerformClick()
        strSavePath = Path.Combine(Path.GetTempPath(), "nyukin_test.csv")
        File.Delete(strSavePath)

        objMain.cmdOut.PerformClick()

        Dim strLines() As String = File.ReadAllLines(strSavePath, System.Text.Encoding.GetEncoding("shift_jis"))
        ' One header line plus the 3 result rows.
        Assert.Equal(4, strLines.Length)
        Assert.StartsWith("患者番号,氏名,フリガナ,性,発生日,外入,入金日,当日現金,", strLines(0))
        Assert.Equal("00001,山田 太郎,ﾔﾏﾀﾞ ﾀﾛｳ,男,2026/11/10,外来,2026/11/10,12000,,,,,,,,,", strLines(1))
        Assert.Equal({"CSV出力:" & strSavePath & "で保存しました。"}, strMessages)
    End Sub

    <Fact>
    Public Sub Csv_to_a_path_that_cannot_be_written_shows_an_error()
        Dim objMain As frmMain = Open_Main()
        objMain.cmdSearch.PerformClick()
        ' A file cannot be created under /proc, so DGV2CSV fails and only the error message is
        ' expected.
        strSavePath = "/proc/nyukin_test.csv"

        objMain.cmdOut.PerformClick()

        Assert.Equal({"エラー:エラーが発生しました。"}, strMessages)
    End Sub

End Class

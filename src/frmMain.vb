' Lists payment records for a chosen billing-date range, payment-date range and
' inpatient/outpatient filter, reading them from a PostgreSQL database through Npgsql into a grid.
' Each amount goes into one of ten columns, chosen by its payment group and by whether it was paid
' on the occurrence date. Load runs a simple password dialog and reads settings. It then builds
' the grid with Set_Grid and opens the shared connection. Search builds the SQL and hands it to
' Set_Data, which fills dgvData from the shared reader. Printing (Print_Ichiran via Set_One_Data
' and the shared strPrintData array) and CSV export both read the grid back by fixed column index,
' so the column order Set_Grid creates must match what they expect.
Imports System.IO


Public Class frmMain
#Region "終了処理など"
    ''' <summary>
    ''' Both the button and the menu item close through Me.Close, so the form's normal closing path
    ''' runs either way.
    ''' </summary>
    Private Sub cmdEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEnd.Click
        Me.Close()
    End Sub

    Private Sub mnuFileEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileEnd.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' The order matters here. The password dialog and command line decide first whether the
    ''' program continues at all, and only then are settings, grid and combo boxes prepared and the
    ''' connection opened. Any exception stops the remaining steps but leaves the form open.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim intWWResult As Integer
        Dim strWWCommand As String


        Try


            '簡易パスワードの確認と初期処理
            intFreeDay = 7
            ' These globals are set before the password dialog is shown; the outcome is read back
            ' afterwards from intUserComplet.
            strProductID1 = "L"
            strProductID2 = "K"
            intPassHoushiki = 1
            strMemberHP = "http://www.vendor.example/pass/member_orca_nyukin_ichiran.htm"

            'フォームの生成
            Dim myForm As New frmKaniPass
            'フォームの表示
            myForm.ShowInTaskbar = False
            ' ShowDialog blocks until the dialog closes, so the checks below see the state it
            ' left.
            myForm.ShowDialog(Me)
            'フォームSubFormの破棄
            myForm.Dispose()

            'コマンドラインで起動しているか？     Debug55
            strWWCommand = Get_CommandLine()
            ' A command line containing Debug55 marks the user as complete and turns on debug
            ' mode. The token is then removed, so " Debug55 abc" leaves "abc" in
            ' strStartUpCommand.
            If strWWCommand.Length > 0 AndAlso strWWCommand.IndexOf("Debug55") >= 0 Then
                intUserComplet = 1
                intDedbugMode = 1
                '独自コマンドは置き換えておく
                strWWCommand = strWWCommand.Replace("Debug55", "").Trim
            End If
            strStartUpCommand = strWWCommand

            '簡易パスワードの認証ができなかった場合は終了
            If intUserComplet = -1 Then
                End
            End If

            ' A value of -1 has already ended the process through End, so only 0 (trial) or other
            ' values reach this point; 0 adds the trial suffix to the title.
            If intUserComplet = 0 Then
                Me.Text = Me.Text & " - 試用中"
            End If


            'INIファイルから各種設定を読み出す
            intWWResult = Get_Sys()
            'スプレッドの設定
            intWWResult = Set_Grid()
            'データセット済みのコンボボックスを生成する
            intWWResult = Get_Sys_ORCA2()

            'マニュアルの有無
            mnuHelpManual.Enabled = File.Exists(Get_AppPath2() & "\manual.pdf")

            '初期値としてシステム日付をセットする
            txtSDay1.Value = Date.Today
            ' All four pickers start at today, so a search without changes lists only records
            ' dated today in both ranges.
            txtSDay2.Value = Date.Today
            txtNDay1.Value = Date.Today
            txtNDay2.Value = Date.Today

            'ORCAの接続先が未設定なら設定を促す
            If strORCAIPAddress.Length = 0 Then
                ' When no server address is configured, the settings dialog opens before the
                ' connection string is built, so Create_Connection_Npgsql2 sees the values just
                ' entered.
                Call MessageBox.Show("ORCAの接続設定を行って下さい。", "初回起動", MessageBoxButtons.OK, MessageBoxIcon.Information)
                frmORCASetting2_2.ShowDialog(Me)
            End If

            ' NpgsqlConn and NpgsqlCmd are fields rather than locals, so the connection opened
            ' here stays available to the query helper after Load returns.
            strNpgsqlConnection = Create_Connection_Npgsql2()

            '接続する
            NpgsqlConn = New Npgsql.NpgsqlConnection(strNpgsqlConnection)

            'コマンド・オブジェクトの生成
            NpgsqlCmd = New Npgsql.NpgsqlCommand()

            'Open()メソッドを呼び出して接続する
            NpgsqlConn.Open()

        Catch ex As Exception
            ' Failures whose message contains the connection-failure phrase get a fixed message
            ' and clear NpgsqlConnOpen; any other error shows its raw message.
            If ex.Message.IndexOf("接続の確立に失敗") > 0 Then
                Call MessageBox.Show("ORCAに接続できません。", "ORCA接続エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                NpgsqlConnOpen = False
            Else
                Call MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    Private Sub mnuHelpAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpAbout.Click
        Dim myForm As frmAbout2 = New frmAbout2()
        'フォームの表示
        myForm.ShowInTaskbar = False
        myForm.ShowDialog(Me)
        'フォームSubFormの破棄
        myForm.Dispose()
    End Sub

    ''' <summary>
    ''' Each dialog is created per click and disposed after ShowDialog returns, because a form shown
    ''' modally is hidden, not disposed, when it closes.
    ''' </summary>
    Private Sub mnuToolORCA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolORCA.Click

        'フォームの生成
        Dim myForm As New frmORCASetting2_2()
        'フォームの表示
        myForm.ShowInTaskbar = False
        myForm.ShowDialog(Me)
        'フォームSubFormの破棄
        myForm.Dispose()


    End Sub

    Private Sub mnuToolOption_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolOption.Click
        'フォームの生成
        Dim myForm As New frmOption()
        'フォームの表示
        myForm.ShowInTaskbar = False
        myForm.ShowDialog(Me)
        'フォームSubFormの破棄
        myForm.Dispose()
    End Sub

    Private Sub mnuHelpVerUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpVerup.Click
        Dim intWWResult As Integer = 0

        ' strUpdateURL is assigned just before Auto_Update is called; the returned result is not
        ' used.
        strUpdateURL = "http://www.vendor.example/update/ORCA_Nyukin_Ichiran.html"

        intWWResult = Auto_Update()
    End Sub

#End Region


#Region "共通処理"


    ''' <summary>
    ''' Process.Start opens the PDF with whatever viewer the system associates with the file type.
    ''' The menu item was enabled in Load only if the file existed then.
    ''' </summary>
    Private Sub mnuHelpManual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpManual.Click
        '　ファイル名を指定して、起動ディレクトリのファイルを起動する
        ' 第1引数・・・ファイル名
        System.Diagnostics.Process.Start(Get_AppPath2() & "\manual.pdf")
    End Sub

#End Region

#Region "検索・出力など"
    ''' <summary>
    ''' Builds the search SQL from the pickers, combo box and sort option, then fills the grid
    ''' through Set_Data.
    ''' </summary>
    Private Sub cmdSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSearch.Click
        Dim intWWResult As Integer
        Dim strWHERE As String = ""
        Dim strORDER As String = ""

        Dim strWWSql1 As String
        Dim strWWSql2 As String
        Dim strWWSql3 As String

        Dim sday1 As String
        Dim sday2 As String
        Dim nday1 As String
        Dim nday2 As String
        Dim strWWGainyu As String = ""

        ' The pickers' text loses its slashes, so yyyy/MM/dd becomes yyyyMMdd, the form compared
        ' against the database columns below.
        sday1 = txtSDay1.Text.Replace("/", "").Trim
        sday2 = txtSDay2.Text.Replace("/", "").Trim

        nday1 = txtNDay1.Text.Replace("/", "").Trim
        nday2 = txtNDay2.Text.Replace("/", "").Trim

        'データ取得SQL
        strWWSql1 = "SELECT DISTINCT " _
                & "tbl_ptnum.ptnum, " _
                & "tbl_ptinf.kananame, " _
                & "tbl_ptinf.name, " _
                & "tbl_ptinf.sex, " _
                & "tbl_ptinf.birthday," _
                & "CASE WHEN tbl_syunou_main.nyugaikbn='2' THEN tbl_syunou_main.skystymd ELSE tbl_syunou_main.skyedymd END AS HasseiDay, " _
                & "tbl_syunou_main.nyugaikbn, " _
                & "tbl_syunou_main.sryka, " _
                & "tbl_syunou_main.denpnum, " _
                & "tbl_syunou_main.denpjtikbn, " _
                & "tbl_syunou_main.createkbn, " _
                & "tbl_syunou_main.hkntekmoney, " _
                & "tbl_syumei.nyuhen_kbn, " _
                & "tbl_syumei.joutaikbn, " _
                & "tbl_syumei.nyuhen_ymd, " _
                & "tbl_syumei.nyukin_hoho, " _
                & "tbl_syumei.nyuhen_money"
        ' Every join matches on hospnum and ptid. The detail table also matches nyugaikbn and
        ' denpnum, so each detail row is paired with its own slip header; DISTINCT drops repeated
        ' rows.
        strWWSql2 = " FROM " _
            & "tbl_ptnum INNER JOIN tbl_ptinf ON tbl_ptnum.ptid = tbl_ptinf.ptid AND tbl_ptnum.hospnum = tbl_ptinf.hospnum " _
            & "INNER JOIN tbl_syunou_main ON tbl_ptinf.hospnum = tbl_syunou_main.hospnum AND tbl_ptinf.ptid = tbl_syunou_main.ptid " _
            & "INNER JOIN tbl_syumei ON tbl_syunou_main.hospnum = tbl_syumei.hospnum AND tbl_syunou_main.ptid = tbl_syumei.ptid AND tbl_syunou_main.nyugaikbn = tbl_syumei.nyugaikbn AND tbl_syunou_main.denpnum = tbl_syumei.denpnum"

        ' The occurrence date is skystymd when nyugaikbn is '2' and skyedymd otherwise, the same
        ' expression selected as HasseiDay. Both ranges are compared as fixed-width yyyyMMdd text,
        ' where text order equals date order, and both ends are inclusive.
        strWWSql3 = " WHERE " _
            & "CASE WHEN tbl_syunou_main.nyugaikbn='2' THEN tbl_syunou_main.skystymd ELSE tbl_syunou_main.skyedymd END " _
            & "Between '" & sday1 & "' And '" & sday2 & "' " _
            & "AND tbl_syumei.nyuhen_ymd Between '" & nday1 & "' And '" & nday2 & "' " _
            & "AND (tbl_syunou_main.denpjtikbn='1' Or tbl_syunou_main.denpjtikbn='2') " _
            & "AND tbl_syunou_main.createkbn<>'3' " _
            & "AND tbl_syumei.nyuhen_kbn='1' " _
            & "AND (tbl_syumei.joutaikbn='1' Or tbl_syumei.joutaikbn='2')"

        ' strWHERE stays empty; the only optional condition is carried by strWWGainyu.
        strWHERE = ""

        strWWGainyu = ""

        '外入の条件を作成
        If cmbGainyu.Text = "外来のみ" Then
            ' Outpatient-only limits nyugaikbn to '2' and inpatient-only to '1'. Any other combo
            ' text adds nothing, so both kinds are listed.
            strWWGainyu = " AND tbl_syunou_main.nyugaikbn='2'"
        ElseIf cmbGainyu.Text = "入院のみ" Then
            strWWGainyu = " AND tbl_syunou_main.nyugaikbn='1'"
        End If

        'ORDER条件を作成

        If optSort1.Checked = True Then
            ' Both orders sort nyugaikbn descending first, so outpatient ('2') rows precede
            ' inpatient ('1'), then by occurrence date and payment date. optSort1 adds patient
            ' number before kana name.
            strORDER = " ORDER BY " _
            & "tbl_syunou_main.nyugaikbn DESC," _
            & "CASE WHEN tbl_syunou_main.nyugaikbn='2' THEN tbl_syunou_main.skystymd ELSE tbl_syunou_main.skyedymd END," _
            & "tbl_syumei.nyuhen_ymd," _
            & "ptnum" _
            & " ,kananame"
        Else
            strORDER = " ORDER BY " _
            & "tbl_syunou_main.nyugaikbn DESC," _
            & "CASE WHEN tbl_syunou_main.nyugaikbn='2' THEN tbl_syunou_main.skystymd ELSE tbl_syunou_main.skyedymd END," _
            & "tbl_syumei.nyuhen_ymd," _
            & "kananame"

        End If
        'SQL

        'DataGridViewに値を設定
        ' The button stays disabled while Set_Data reads, so a click handled by its DoEvents
        ' cannot start a second search on the same connection.
        cmdSearch.Enabled = False
        ' The parts are joined in the order SELECT, FROM, WHERE, extra filter, ORDER BY, so each
        ' must begin with a space.
        intWWResult = Me.Set_Data(strWWSql1 & strWWSql2 & strWWSql3 & strWHERE & strWWGainyu & strORDER)
        cmdSearch.Enabled = True

    End Sub

    ''' <summary>
    ''' An empty grid prints nothing. Otherwise the preview checkbox picks preview (1) or direct
    ''' printing (0).
    ''' </summary>
    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        Dim intWWRet As Integer
        Dim intWWPrev As Integer = 0

        If dgvData.Rows.Count = 0 Then
            Exit Sub
        End If

        If chkPreview.Checked = True Then
            intWWPrev = 1
        End If

        '照会結果を印刷する
        intWWRet = Print_Ichiran(intWWPrev)

    End Sub

    Private Sub cmdOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOut.Click
        Dim strWWFlter As String = "CSVファイル(*.csv)|*.csv|すべてのファイル(*.*)|*.*"
        Dim strWWCSVF As String

        Dim intWWResult As Integer

        Dim intWWClm As Integer

        If dgvData.Rows.Count = 0 Then
            Exit Sub
        End If

        'CSVでは","をそのまま出力する
        intWWClm = 7
        ' Amount columns 7 to 16 are switched to a format without the thousands separator while
        ' the file is written, so 12345 formats as 12345 rather than 12,345, whose comma is also
        ' the CSV field separator.
        Do While intWWClm < 17
            dgvData.Columns(intWWClm).DefaultCellStyle.Format = "###0"
            intWWClm = intWWClm + 1
        Loop

        'ファイル名を取得する(ファイル保存画面を表示する)
        strWWCSVF = Save_FileName("入金種別一覧" & Date.Today.ToString("yyyyMMdd") & ".csv", Get_AppPath2(), strWWFlter, "保存するファイル名")

        ' An empty name skips writing; the loop below restores the grid format either way.
        If strWWCSVF.Length > 0 Then
            '取得したファイル名にDataGridViewの内容を保存する
            intWWResult = DGV2CSV(dgvData, strWWCSVF)
            If intWWResult = 0 Then
                Call MessageBox.Show(strWWCSVF & "で保存しました。", "CSV出力", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                Call MessageBox.Show("エラーが発生しました。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If

        ' Puts back the display format Set_Grid gives the amount columns.
        intWWClm = 7
        Do While intWWClm < 17
            dgvData.Columns(intWWClm).DefaultCellStyle.Format = "#,##0"
            intWWClm = intWWClm + 1
        Loop

    End Sub

#End Region

#Region "自分で作ったメソッド・関数"


    ''' <summary>
    ''' Appends the 17 grid columns, so it runs once from Load. Set_Data, Set_One_Data and the CSV
    ''' export address cells 0 to 16 by these positions. Returns 0, or -1 after showing the error.
    ''' </summary>
    Private Function Set_Grid() As Integer

        Dim intWWClm As Integer

        'エラーの時は-1を返す
        Set_Grid = 0

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Try
            'CELL内で改行をする場合、
            '　DataGridView.Multiline = Trueプロパティをセットする
            '　CellTemplate.
            '　CellStyle.WrapMode = DataGridViewTriState.Trueプロパティをセットする
            With Me.dgvData
                ' The grid stays hidden while columns are added and is shown again at the end.
                .Visible = False


                '列を追加
                .RowHeadersWidth = 24
                .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns.Add("column1", "患者番号")
                .Columns(0).HeaderText = "患者番号"
                .Columns(0).Width = 75
                .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column2", "氏名")
                .Columns(1).HeaderText = "氏名"
                .Columns(1).Width = 110
                .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column3", "フリガナ")
                .Columns(2).HeaderText = "フリガナ"
                .Columns(2).Width = 110
                .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column4", "性別")
                .Columns(3).HeaderText = "性"
                .Columns(3).Width = 30
                .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                .Columns.Add("column5", "発生日")
                .Columns(4).HeaderText = "発生日"
                .Columns(4).Width = 95
                .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                .Columns.Add("column6", "外入")
                .Columns(5).HeaderText = "外入"
                .Columns(5).Width = 50
                .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                .Columns.Add("column7", "入金日")
                .Columns(6).HeaderText = "入金日"
                .Columns(6).Width = 95
                .Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                ' Columns 7 to 11 hold amounts paid on the occurrence date and columns 12 to 16
                ' amounts paid on a different date. By their headers, each group of five is cash,
                ' transfer, debit, salary and other, in the order Set_Data's group offset relies
                ' on.
                .Columns.Add("column8", "当日現金")
                .Columns(7).HeaderText = "当日現金"
                .Columns(7).Width = 80
                .Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns.Add("column9", "当日振込")
                .Columns(8).HeaderText = "当日振込"
                .Columns(8).Width = 80
                .Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns.Add("column10", "当日ﾃﾞﾋﾞｯﾄ")
                .Columns(9).HeaderText = "当日ﾃﾞﾋﾞｯﾄ"
                .Columns(9).Width = 80
                .Columns(9).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns.Add("column11", "当日給与")
                .Columns(10).HeaderText = "当日給与"
                .Columns(10).Width = 80
                .Columns(10).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns.Add("column12", "当日　他")
                .Columns(11).HeaderText = "当日　他"
                .Columns(11).Width = 80
                .Columns(11).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns.Add("column13", "過日現金")
                .Columns(12).HeaderText = "過日現金"
                .Columns(12).Width = 80
                .Columns(12).DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight

                .Columns.Add("column14", "過日振込")
                .Columns(13).HeaderText = "過日振込"
                .Columns(13).Width = 80
                .Columns(13).DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight

                .Columns.Add("column15", "過日ﾃﾞﾋﾞｯﾄ")
                .Columns(14).HeaderText = "過日ﾃﾞﾋﾞｯﾄ"
                .Columns(14).Width = 80
                .Columns(14).DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight

                .Columns.Add("column16", "過日給与")
                .Columns(15).HeaderText = "過日給与"
                .Columns(15).Width = 80
                .Columns(15).DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight

                .Columns.Add("column17", "過日　他")
                .Columns(16).HeaderText = "過日　他"
                .Columns(16).Width = 80
                .Columns(16).DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight

                ' Amount columns show a thousands separator; cmdOut swaps this format out
                ' temporarily while exporting.
                intWWClm = 7
                Do While intWWClm < 17
                    dgvData.Columns(intWWClm).DefaultCellStyle.Format = "#,##0"
                    intWWClm = intWWClm + 1
                Loop

            End With

            '各列でソート可能かを設定
            Dim objWWClm As DataGridViewColumn
            ' Header-click sorting is off, so the grid keeps the SQL order that printing and
            ' export read row by row.
            For Each objWWClm In dgvData.Columns
                objWWClm.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            dgvData.SelectionMode = DataGridViewSelectionMode.FullRowSelect

            Me.dgvData.Visible = True

        Catch ex As Exception
            Call MessageBox.Show(ex.Message, "エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return -1
        End Try

    End Function


    ''' <summary>
    ''' Empties the grid, runs the query and adds one grid row per kept reader row, placing the
    ''' amount by payment group and date match. The result count goes into the group box caption.
    ''' </summary>
    Private Function Set_Data(ByVal strWWSQL As String) As Integer

        Dim intWWResult As Integer

        Dim intWWGyoCnt As Integer = 0
        Dim intWWKen As Integer = 0

        Dim intWWKikan As Integer = 0
        Dim intWWKBN As Integer = 0

        Dim intWWCnt As Integer = 0
        Dim intWWClm As Integer = 0

        Dim intWWSex As Integer = 0
        Dim strWWSex As String
        Dim strWWDelimiter As String = ""

        Dim objWWDGV As DataGridView


        Try
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            With Me.dgvData
                .Visible = False
                ' Rows.Count is read once when the For loop starts, so removing row 0 that many
                ' times empties the grid.
                If .Rows.Count > 0 Then
                    For intWWCnt = 1 To .Rows.Count
                        .Rows.RemoveAt(0)
                    Next
                End If
                .Visible = True
            End With

            ' The rows are read afterwards from the shared NpgsqlDataRdr rather than from the
            ' returned value.
            intWWResult = Execute_QueryNpgSQL(strWWSQL, 1)

            If NpgsqlDataRdr IsNot Nothing AndAlso NpgsqlDataRdr.HasRows = True Then
                ' intWWGyoCnt is the index of the row just added, so starting at -1 makes the
                ' first row index 0. intWWKen counts the rows shown.
                intWWGyoCnt = -1
                intWWKen = 0

                objWWDGV = Me.dgvData
                objWWDGV.Visible = False

                Do While NpgsqlDataRdr.Read()
                    ' Rows whose joutaikbn is "8" with a skymoney of "0", and inpatient rows whose
                    ' joutaikbn is a single space, are read but not added.
                    If NpgsqlDataRdr.Item("joutaikbn").ToString.Trim = "8" AndAlso NpgsqlDataRdr.Item("skymoney").ToString.Trim = "0" Then
                        '除外
                    ElseIf NpgsqlDataRdr.Item("joutaikbn").ToString.Trim = " " AndAlso NpgsqlDataRdr.Item("nyugaikbn").ToString = "1" Then
                        'データの始めの空白行のときはスキップ
                    Else
                        intWWGyoCnt = intWWGyoCnt + 1
                        With objWWDGV
                            .Rows.Add()

                            ' strTokumeiMode "0" shows number and names as stored. Any other value
                            ' passes each through Convert_Tokumei with its own mode number and
                            ' mask character.
                            If strTokumeiMode = "0" Then
                                .Rows(intWWGyoCnt).Cells(0).Value = NpgsqlDataRdr.Item("ptnum").ToString.Trim
                                .Rows(intWWGyoCnt).Cells(1).Value = NpgsqlDataRdr.Item("name").ToString.Trim
                                .Rows(intWWGyoCnt).Cells(2).Value = NpgsqlDataRdr.Item("kananame").ToString.Trim
                            Else
                                .Rows(intWWGyoCnt).Cells(0).Value = Convert_Tokumei(NpgsqlDataRdr.Item("ptnum").ToString.Trim, 3, "X")
                                .Rows(intWWGyoCnt).Cells(1).Value = Convert_Tokumei(NpgsqlDataRdr.Item("name").ToString.Trim, 1, "〇")
                                .Rows(intWWGyoCnt).Cells(2).Value = Convert_Tokumei(NpgsqlDataRdr.Item("kananame").ToString.Trim, 2, "◎")
                            End If

                            ' Only "2" gives 女; every other sex value, empty included, gives 男.
                            strWWSex = "男"
                            If NpgsqlDataRdr.Item("sex").ToString = "2" Then
                                strWWSex = "女"
                            End If
                            .Rows(intWWGyoCnt).Cells(3).Value = strWWSex

                            ' Both dates are formatted the same way, so the check below compares
                            ' two strings in one format.
                            .Rows(intWWGyoCnt).Cells(4).Value = CovertData_YYYYMMDD(NpgsqlDataRdr.Item("HasseiDay").ToString, "")
                            If NpgsqlDataRdr.Item("nyugaikbn").ToString = "1" Then
                                .Rows(intWWGyoCnt).Cells(5).Value = "入院"
                            Else
                                .Rows(intWWGyoCnt).Cells(5).Value = "外来"
                            End If
                            .Rows(intWWGyoCnt).Cells(6).Value = CovertData_YYYYMMDD(NpgsqlDataRdr.Item("nyuhen_ymd").ToString, "")


                            ' All ten amount cells start empty, so only one holds a value. Empty
                            ' cells are what Print_Ichiran's Length > 0 checks skip when
                            ' totalling.
                            intWWKBN = Get_Nyukin_Group(NpgsqlDataRdr.Item("nyukin_hoho").ToString)
                            .Rows(intWWGyoCnt).Cells(7).Value = ""
                            .Rows(intWWGyoCnt).Cells(8).Value = ""
                            .Rows(intWWGyoCnt).Cells(9).Value = ""
                            .Rows(intWWGyoCnt).Cells(10).Value = ""
                            .Rows(intWWGyoCnt).Cells(11).Value = ""
                            .Rows(intWWGyoCnt).Cells(12).Value = ""
                            .Rows(intWWGyoCnt).Cells(13).Value = ""
                            .Rows(intWWGyoCnt).Cells(14).Value = ""
                            .Rows(intWWGyoCnt).Cells(15).Value = ""
                            .Rows(intWWGyoCnt).Cells(16).Value = ""

                            ' For a group number g, a payment on the occurrence date lands in
                            ' column g + 6 and a payment on another date in g + 11. Group 2 paid
                            ' on the same day goes to column 8 (当日振込); paid later, it goes to
                            ' column 13 (過日振込).
                            If .Rows(intWWGyoCnt).Cells(4).Value = .Rows(intWWGyoCnt).Cells(6).Value Then
                                .Rows(intWWGyoCnt).Cells(intWWKBN + 6).Value = NpgsqlDataRdr.Item("nyuhen_money")
                            Else
                                .Rows(intWWGyoCnt).Cells(intWWKBN + 11).Value = NpgsqlDataRdr.Item("nyuhen_money")
                            End If

                            intWWKen = intWWKen + 1

                        End With
                    End If

                    ' DoEvents lets the form repaint and handle input while many rows are read.
                    System.Windows.Forms.Application.DoEvents()
                Loop

                objWWDGV.Visible = True
                objWWDGV = Nothing

                NpgsqlDataRdr.Close()

            End If

            ' The caption shows 0 when nothing matched, because intWWKen is only raised for added
            ' rows.
            GroupBox2.Text = "検索結果  " + intWWKen.ToString + "件"

            Set_Data = 0

        Catch ex As Exception
            ' On error the grid is made visible again and the cursor reset, since the hidden state
            ' set before reading would otherwise remain.
            Me.dgvData.Visible = True
            Cursor.Current = System.Windows.Forms.Cursors.Default
            Call MessageBox.Show(ex.Message, "エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        Cursor.Current = System.Windows.Forms.Cursors.Default

    End Function

    ''' <summary>
    ''' Copies one grid row into strPrintData for printing. Entries 1 to 50 are cleared first, then
    ''' cell n goes into entry n + 1, so amount cell 7 becomes strPrintData(8). Set_Data sets all
    ''' cells 0 to 16, so none is Nothing here.
    ''' </summary>
    Private Function Set_One_Data(ByVal intWRow As Integer) As Integer
        Dim intWWClm As Integer

        Dim objWWDGV As DataGridView

        Set_One_Data = 0

        intWWClm = 1
        Do While intWWClm <= 50
            strPrintData(intWWClm) = ""
            intWWClm = intWWClm + 1
        Loop

        objWWDGV = Me.dgvData

        intWWClm = 0
        Do While intWWClm <= 16

            strPrintData(intWWClm + 1) = objWWDGV.Rows(intWRow).Cells(intWWClm).Value.ToString

            intWWClm = intWWClm + 1
        Loop

        objWWDGV = Nothing

    End Function

    ''' <summary>
    ''' Fills the Excel template in the program folder with one line per grid row and prints or
    ''' previews it. intWWFlag 1 means preview; anything else prints. intWWGokei(0) counts rows and
    ''' entries 1 to 10 sum the ten amount columns for the closing total line.
    ''' </summary>
    Private Function Print_Ichiran(ByVal intWWFlag As Integer) As Integer

        Dim intWWResult As Integer
        Dim sDrName As String
        Dim strWWFileName As String

        Dim intWWRow As Integer
        Dim intWWCount As Integer

        Dim intWWPage As Integer

        Dim intWWKenNumUse As Integer
        Dim intWWTblMaxLine As Integer
        Dim intWWOneKen As Integer
        Dim intWWLine As Integer

        Dim strWWRowNum As String

        Dim intWWTemp As Integer

        Dim intWWGokei(10) As Integer

        Dim myReport As VBReport.XlsReportCtrl.XlsReportCtrl


        '-------------------------------------------------------------------------------
        Print_Ichiran = 0
        '-------------------------------------------------------------------------------

        'テンプレートエクセルファイルのフルパス
        strWWFileName = Get_AppPath2() & "\入金一覧.xls"
        '各種変数の初期化
        intWWPage = 0           '用紙枚数
        ' Each page holds 37 detail rows: intWWLine runs from 1 to 37, and a row that reaches 38
        ' starts a new page.
        intWWTblMaxLine = 38    '明細最大行数
        ' Starting above intWWTblMaxLine makes the first detail row take the page-setup branch and
        ' write the header cells.
        intWWLine = 40
        For intWWTemp = 0 To 10
            intWWGokei(intWWTemp) = 0
        Next

        ' This is the last row index, and the loop runs 0 to it. cmdPrint does not call this with
        ' an empty grid.
        intWWKenNumUse = dgvData.Rows.Count - 1  '件数
        intWWCount = 0

        'エクセルレポートコントロールの初期設定
        myReport = XlsReportCtrl1
        With myReport

            '読込ワークシート名を指定する
            .FileName = strWWFileName

            '処理開始
            .Start.File()

            sDrName = "入金一覧"
            ' The first page is begun here, which is why the first page-break check does not call
            ' Page.End.
            .Page.Begin(sDrName, "1")
        End With

        With myReport
            For intWWOneKen = 0 To intWWKenNumUse
                intWWResult = Set_One_Data(intWWOneKen)

                intWWLine = intWWLine + 1

                '改ページの判定
                If intWWLine >= intWWTblMaxLine Then
                    If intWWPage <> 0 Then
                        .Page.End()
                        .Page.Begin(sDrName, "1")
                    End If

                    intWWPage = intWWPage + 1
                    intWWLine = 1

                    '用紙の日付を設定する
                    .Cell("N1").Value = Convert_Date_Wareki(Date.Today, 1)
                    .Cell("B2").Value = txtSDay1.Text + "～" + txtSDay2.Text
                    .Cell("G2").Value = txtNDay1.Text + "～" + txtNDay2.Text
                    .Cell("N2").Value = cmbGainyu.Text

                End If

                ' Detail rows start at sheet row 5. intWWLine 1 gives row 5 and 37 gives row 41.
                intWWRow = intWWLine + 4  '明細行数
                strWWRowNum = intWWRow.ToString

                '現在の行を印刷する

                .Cell("A" + strWWRowNum).Value = strPrintData(1)
                .Cell("B" + strWWRowNum).Value = strPrintData(2)
                .Cell("C" + strWWRowNum).Value = strPrintData(4)
                .Cell("D" + strWWRowNum).Value = strPrintData(6)
                .Cell("E" + strWWRowNum).Value = strPrintData(5)
                .Cell("F" + strWWRowNum).Value = strPrintData(7)

                .Cell("G" + strWWRowNum).Value = strPrintData(8)
                .Cell("H" + strWWRowNum).Value = strPrintData(9)
                .Cell("I" + strWWRowNum).Value = strPrintData(10)
                .Cell("J" + strWWRowNum).Value = strPrintData(11)
                .Cell("K" + strWWRowNum).Value = strPrintData(12)
                .Cell("L" + strWWRowNum).Value = strPrintData(13)
                .Cell("M" + strWWRowNum).Value = strPrintData(14)
                .Cell("N" + strWWRowNum).Value = strPrintData(15)
                .Cell("O" + strWWRowNum).Value = strPrintData(16)
                .Cell("P" + strWWRowNum).Value = strPrintData(17)

                ' Amounts are parsed from the grid's stored values as text, and empty cells add
                ' nothing.
                intWWGokei(0) = intWWGokei(0) + 1

                If strPrintData(8).Length > 0 Then
                    intWWGokei(1) = intWWGokei(1) + Integer.Parse(strPrintData(8))
                End If

                If strPrintData(9).Length > 0 Then
                    intWWGokei(2) = intWWGokei(2) + Integer.Parse(strPrintData(9))
                End If

                If strPrintData(10).Length > 0 Then
                    intWWGokei(3) = intWWGokei(3) + Integer.Parse(strPrintData(10))
                End If

                If strPrintData(11).Length > 0 Then
                    intWWGokei(4) = intWWGokei(4) + Integer.Parse(strPrintData(11))
                End If

                If strPrintData(12).Length > 0 Then
                    intWWGokei(5) = intWWGokei(5) + Integer.Parse(strPrintData(12))
                End If
                If strPrintData(13).Length > 0 Then
                    intWWGokei(6) = intWWGokei(6) + Integer.Parse(strPrintData(13))
                End If
                If strPrintData(14).Length > 0 Then
                    intWWGokei(7) = intWWGokei(7) + Integer.Parse(strPrintData(14))
                End If
                If strPrintData(15).Length > 0 Then
                    intWWGokei(8) = intWWGokei(8) + Integer.Parse(strPrintData(15))
                End If
                If strPrintData(16).Length > 0 Then
                    intWWGokei(9) = intWWGokei(9) + Integer.Parse(strPrintData(16))
                End If
                If strPrintData(17).Length > 0 Then
                    intWWGokei(10) = intWWGokei(10) + Integer.Parse(strPrintData(17))
                End If

            Next

            'その他集計行
            intWWLine = intWWLine + 1
            If intWWLine >= intWWTblMaxLine Then
                .Page.End()
                .Page.Begin(sDrName, "1")
                intWWPage = intWWPage + 1
                intWWLine = 1

                '用紙の日付を設定する
                .Cell("N1").Value = Convert_Date_Wareki(Date.Today, 1)
                .Cell("B2").Value = txtSDay1.Text + "～" + txtSDay2.Text
                .Cell("G2").Value = txtNDay1.Text + "～" + txtNDay2.Text
                .Cell("N2").Value = cmbGainyu.Text

            End If

            intWWRow = intWWLine + 4
            strWWRowNum = intWWRow.ToString
            ' Columns A to E are blanked on the total line, and F carries the row count.
            .Cell("A" + strWWRowNum).Value = ""
            .Cell("B" + strWWRowNum).Value = ""
            .Cell("C" + strWWRowNum).Value = ""
            .Cell("D" + strWWRowNum).Value = ""
            .Cell("E" + strWWRowNum).Value = ""
            .Cell("F" + strWWRowNum).Value = "件数：" + intWWGokei(0).ToString
            .Cell("G" + strWWRowNum).Value = intWWGokei(1)
            .Cell("H" + strWWRowNum).Value = intWWGokei(2)
            .Cell("I" + strWWRowNum).Value = intWWGokei(3)
            .Cell("J" + strWWRowNum).Value = intWWGokei(4)
            .Cell("K" + strWWRowNum).Value = intWWGokei(5)
            .Cell("L" + strWWRowNum).Value = intWWGokei(6)
            .Cell("M" + strWWRowNum).Value = intWWGokei(7)
            .Cell("N" + strWWRowNum).Value = intWWGokei(8)
            .Cell("O" + strWWRowNum).Value = intWWGokei(9)
            .Cell("P" + strWWRowNum).Value = intWWGokei(10)

            '処理終了
            .Page.End()

            '印刷設定
            .Page.Attr.Center = VBReport.XlsReportCtrl.xlPageCenter.xlCenter      'ページセット
            ' These options only affect how the finished report is shown and saved.
            .Option.ViewCaption = sDrName                           '表示タイトル
            .Option.ViewWindowState = System.Windows.Forms.FormWindowState.Maximized    '表示モード
            .Option.SaveName = sDrName & "控え.xls"                 '名前を付けて保存時のデフォルト名
            .Option.ViewZoom = VBReport.XlsReportCtrl.xlViewZoom.xlFitToWindow          'ウインドウに合わせる

            'プレビューか印刷か
            If intWWFlag = 1 Then      'プレビューのとき
                ' Preview shows the report on screen; the other branch chooses a printer through
                ' SetPrinter and prints directly under the report name.
                .Out.PreView()              'プレビュー表示
            Else                                'プリンタのとき
                intWWResult = .Option.SetPrinter(False, "")
                .Out.DoPrint(sDrName)       '印刷実行
            End If
        End With

        myReport = Nothing

    End Function


#End Region


End Class

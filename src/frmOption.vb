''' <summary>
''' Edits the payment method codes in strNyukinCode and the anonymous display switch strTokumeiMode.
''' Load builds five group boxes of four text boxes, one box per code. OK copies the trimmed texts
''' back, saves them through Put_Sys and only then sets strTokumeiMode.
''' </summary>
Public Class frmOption

    ''' <summary>
    ''' Code boxes indexed (group, slot) as strNyukinCode, groups 1-5 and slots 1-4.
    ''' </summary>
    Friend txtNyukinCode(5, 4) As TextBox

    Private Sub frmOption_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Index 0 is blank so that the names line up with the 1-based group index.
        Dim strWWGroup() As String = {"", "現金", "振込", "ﾃﾞﾋﾞｯﾄ", "給与", "他"}
        Dim objWWGroupBox As GroupBox
        Dim i As Integer
        Dim i2 As Integer

        '入金方法のグループごとにコードの入力欄を作る
        For i = 1 To 5
            objWWGroupBox = New GroupBox()
            objWWGroupBox.Text = strWWGroup(i)
            ' Groups sit 100 pixels apart from x 12, so group 5 is at 412; the boxes inside them
            ' are 40 pixels apart from y 25.
            objWWGroupBox.Location = New Point(12 + (i - 1) * 100, 35)
            objWWGroupBox.Size = New Size(92, 195)
            For i2 = 1 To 4
                txtNyukinCode(i, i2) = New TextBox()
                txtNyukinCode(i, i2).Location = New Point(10, 25 + (i2 - 1) * 40)
                txtNyukinCode(i, i2).Size = New Size(72, 22)
                txtNyukinCode(i, i2).Text = strNyukinCode(i, i2)
                objWWGroupBox.Controls.Add(txtNyukinCode(i, i2))
            Next i2
            Me.Controls.Add(objWWGroupBox)
        Next i

        chkTokumei.Checked = (strTokumeiMode = "1")
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim intWWResult As Integer
        Dim i As Integer
        Dim i2 As Integer

        For i = 1 To 5
            For i2 = 1 To 4
                strNyukinCode(i, i2) = txtNyukinCode(i, i2).Text.Trim
            Next i2
        Next i

        'INIファイルに保存する
        intWWResult = Put_Sys()

        '匿名表示はこの起動の間だけ
        If chkTokumei.Checked = True Then
            strTokumeiMode = "1"
        Else
            strTokumeiMode = "0"
        End If

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class

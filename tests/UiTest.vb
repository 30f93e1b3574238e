Imports System.Reflection
Imports Npgsql

'フォームとINIファイルを共有するので、テストは順に実行する
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Base of the tests: a fresh INI beside the program (ORCA on this machine, code 01 cash and 02
''' transfer), and a timer that answers the program's modal dialogs as a user would: 試用 in the
''' trial dialog, No in message boxes (whose caption and text it keeps), and the path in
''' strSavePath in the save dialog.
''' </summary>
Public Class UiTest
    Implements IDisposable

    Protected strMessages As New List(Of String)
    Protected strSavePath As String = ""
    Private WithEvents objWatcher As New Timer With {.Interval = 50}

    Public Sub New()
        File.WriteAllText(Get_IniFileName(), "[ORCA]" & vbLf & "IPAddress=127.0.0.1" & vbLf & "Password=orca" & vbLf & "[Option]" & vbLf & "Nyukin1_1=01" & vbLf & "Nyukin2_1=02" & vbLf)
        strTokumeiMode = "0"
        objWatcher.Start()
    End Sub

    Private Sub objWatcher_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles objWatcher.Tick
        For Each objForm As Form In Application.OpenForms.Cast(Of Form).ToArray
            If objForm.Modal = False Then
                Continue For
            End If
            If TypeOf objForm Is frmKaniPass Then
                CType(objForm, frmKaniPass).cmdTrial.PerformClick()
            ElseIf objForm.GetType.Name = "MessageBoxForm" Then
                strMessages.Add(objForm.Text & ":" & objForm.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(objForm).ToString)
                objForm.DialogResult = DialogResult.No
            ElseIf TypeOf objForm.AcceptButton Is Button Then
                Find_Controls(objForm).OfType(Of ComboBox).First(Function(c) c.Text.EndsWith(".csv")).Text = strSavePath
                CType(objForm.AcceptButton, Button).PerformClick()
            End If
        Next
    End Sub

    Private Function Find_Controls(ByVal objParent As Control) As IEnumerable(Of Control)
        Return objParent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(Find_Controls(c)))
    End Function

    ''' <summary>
    ''' Starts the main window as the program does, behind the trial dialog, with both date ranges
    ''' set to November 2026.
    ''' </summary>
    Protected Function Open_Main() As frmMain
        Dim objForm As New frmMain
        objForm.Show()
        objForm.txtSDay1.Value = New Date(2026, 11, 1)
        objForm.txtSDay2.Value = New Date(2026, 11, 30)
        objForm.txtNDay1.Value = New Date(2026, 11, 1)
        objForm.txtNDay2.Value = New Date(2026, 11, 30)
        Return objForm
    End Function

    ''' <summary>
    ''' Runs SQL on the ORCA stand-in with the values as parameters @p0, @p1 ...
    ''' </summary>
    Protected Sub Execute_Orca(ByVal strSQL As String, ByVal ParamArray objValues() As Object)
        Using objConn As New NpgsqlConnection("Host=127.0.0.1;Username=orca;Password=orca;Database=orca")
            objConn.Open()
            Using objCmd As New NpgsqlCommand(strSQL, objConn)
                For i As Integer = 0 To objValues.Length - 1
                    objCmd.Parameters.AddWithValue("p" & i, objValues(i))
                Next
                objCmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Protected Sub Add_Patient(ByVal intPtid As Integer, ByVal strPtnum As String, ByVal strName As String, ByVal strKana As String, ByVal strSex As String)
        Execute_Orca("INSERT INTO tbl_ptnum VALUES (1, @p0, @p1)", intPtid, strPtnum)
        Execute_Orca("INSERT INTO tbl_ptinf VALUES (1, @p0, @p1, @p2, @p3, '19700101')", intPtid, strKana, strName, strSex)
    End Sub

    ''' <summary>
    ''' A bill of day strDay (outpatients by its start date, inpatients by its end date; the
    ''' other date lies outside November) paid on strPaid by method strCode.
    ''' </summary>
    Protected Sub Add_Payment(ByVal intPtid As Integer, ByVal strGainyu As String, ByVal intDenp As Integer, ByVal strDay As String, ByVal strPaid As String, ByVal strCode As String, ByVal intMoney As Integer)
        Execute_Orca("INSERT INTO tbl_syunou_main VALUES (1, @p0, @p1, @p2, @p3, @p4, '01', '1', '1', 0, @p5)", intPtid, strGainyu, intDenp, If(strGainyu = "2", strDay, "20261001"), If(strGainyu = "2", "20261001", strDay), intMoney)
        Execute_Orca("INSERT INTO tbl_syumei VALUES (1, @p0, @p1, @p2, '1', '1', @p3, @p4, @p5)", intPtid, strGainyu, intDenp, strPaid, strCode, intMoney)
    End Sub

    Protected Sub Clear_Orca()
        Execute_Orca("TRUNCATE tbl_ptnum, tbl_ptinf, tbl_syunou_main, tbl_syumei")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        objWatcher.Stop()
        For Each objForm As Form In Application.OpenForms.Cast(Of Form).ToArray
            objForm.Dispose()
        Next
    End Sub

End Class

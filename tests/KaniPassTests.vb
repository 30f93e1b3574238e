''' <summary>
''' Drives frmKaniPass through a first trial start, refused registrations and an expired trial,
''' checking intUserComplet, the form and the INI file. Open_KaniPass sets the shared values the
''' form reads on load: a seven-day trial and password method 1.
''' </summary>
Public Class KaniPassTests
    Inherits UiTest

    Private Function Open_KaniPass() As frmKaniPass
        intFreeDay = 7
        strProductID1 = "L"
        strProductID2 = "K"
        intPassHoushiki = 1
        Dim objForm As New frmKaniPass
        objForm.Show()
        Return objForm
    End Function

    <Fact>
    Public Sub First_start_runs_as_a_trial()
        Dim objForm As frmKaniPass = Open_KaniPass()

        Assert.Contains("残り7日", objForm.lblMessage.Text)
        objForm.cmdTrial.PerformClick()

        Assert.Equal(0, intUserComplet)
        Assert.Contains("StartDay=" & Date.Today.ToString("yyyyMMdd"), File.ReadAllLines(Get_IniFileName()))
    End Sub

    <Fact>
    Public Sub Refused_passwords_change_nothing()
        Dim objForm As frmKaniPass = Open_KaniPass()

        objForm.txtUserID.Text = "user01"
        ' A blank password and a wrong 12-digit one are each expected to be refused with one
        ' message, leaving the form open and nothing saved.
        For Each strPassword As String In {"", "0123456789AB"}
            objForm.txtPassword.Text = strPassword
            objForm.cmdEntry.PerformClick()
        Next

        Assert.Equal(2, strMessages.Count)
        Assert.Equal(-1, intUserComplet)
        Assert.True(objForm.Visible)
        Assert.DoesNotContain(File.ReadAllLines(Get_IniFileName()), Function(l) l.StartsWith("UserID="))
    End Sub

    <Fact>
    Public Sub Expired_trial_can_only_end_the_program()
        ' A start seven days back with intFreeDay 7 leaves 7 - 7 = 0 days, so the trial button is
        ' off.
        File.AppendAllText(Get_IniFileName(), "[KaniPass]" & vbLf & "StartDay=" & Date.Today.AddDays(-7).ToString("yyyyMMdd") & vbLf)
        Dim objForm As frmKaniPass = Open_KaniPass()

        Assert.False(objForm.cmdTrial.Enabled)
        objForm.Close()

        Assert.Equal(-1, intUserComplet)
    End Sub

End Class

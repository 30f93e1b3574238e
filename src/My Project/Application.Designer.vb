Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.ORCA_Nyukin_Ichiran.frmMain
        End Sub
    End Class
End Namespace

''' <summary>
''' Checks the payment-code settings: one test fills strNyukinCode with "11" to "54", saves with
''' Put_Sys, clears the array and reloads with Get_Sys, expecting the same codes and the untouched
''' ORCA section. The other loads the base INI, also puts "02" in group 4, and expects group 2, with
''' 5 for an unlisted code.
''' </summary>
Public Class SettingsTests
    Inherits UiTest

    <Fact>
    Public Sub Codes_round_trip_through_the_ini_beside_the_program()
        Dim i As Integer
        Dim i2 As Integer

        For i = 1 To 5
            For i2 = 1 To 4
                strNyukinCode(i, i2) = i.ToString & i2.ToString
            Next i2
        Next i
        Put_Sys()
        Array.Clear(strNyukinCode, 0, strNyukinCode.Length)
        Get_Sys()

        For i = 1 To 5
            For i2 = 1 To 4
                Assert.Equal(i.ToString & i2.ToString, strNyukinCode(i, i2))
            Next i2
        Next i
        '他のセクションはそのまま残る
        Assert.Contains("IPAddress=127.0.0.1", File.ReadAllLines(Get_IniFileName()))
    End Sub

    <Fact>
    Public Sub Nyukin_group_takes_the_lower_group_and_puts_unlisted_codes_in_group_5()
        Get_Sys()
        strNyukinCode(4, 2) = "02"

        Assert.Equal(1, Get_Nyukin_Group("01"))
        Assert.Equal(2, Get_Nyukin_Group("02"))
        Assert.Equal(5, Get_Nyukin_Group("77"))
    End Sub

End Class

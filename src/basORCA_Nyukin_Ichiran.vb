' Keeps a 5-by-4 table of codes in public module arrays, loads it from and saves it to the
' "Option" section of an .ini file named after the running executable, and sorts a code into one
' of five groups by finding it in that table. Get_Sys fills strNyukinCode from keys Nyukin1_1
' through Nyukin5_4. Put_Sys writes the same cells back under the same keys. Get_Nyukin_Group only
' reads the table, so it should run after Get_Sys.
Imports Screen = System.Windows.Forms.Screen
Imports Npgsql
Imports System.Text
Imports Microsoft.VisualBasic.ControlChars
Module basORCA_Nyukin_Ichiran

	Public strTokumeiMode As String = "0"
	Public strPrintData(50) As String
	Public strJihiName(10) As String
	''' <summary>
	''' Only indices 1–5 by 1–4 are loaded, saved and searched; row i holds the codes that belong to
	''' group i.
	''' </summary>
	Public strNyukinCode(5, 5) As String

	''' <summary>
	''' Walks rows 1 to 5 and columns 1 to 4 in order and returns the first row with a cell equal to
	''' strWCode, so a code listed in both rows 2 and 4 gives 2. VB string "=" treats Nothing as "",
	''' so before Get_Sys has run, or when a key is blank, an empty strWCode matches the first empty
	''' cell: with an unloaded table it returns 1.
	''' </summary>
	Public Function Get_Nyukin_Group(ByVal strWCode As String) As Integer
		Dim IntBuf As Integer = 0
		Dim i As Integer = 0
		Dim i2 As Integer = 0
		Try
			For i = 1 To 5
				For i2 = 1 To 4
					If (strNyukinCode(i, i2) = strWCode) Then
						Return i
					End If
				Next i2
			Next i
			' A code in no row, or any exception in the scan, gives 5, which cannot be told apart
			' from a real match in row 5.
			Return 5
		Catch ex As Exception
			Return 5
		End Try
	End Function

	''' <summary>
	''' Builds the .ini path, then reads 20 keys with a default of "", so a missing key leaves its
	''' cell as an empty string rather than Nothing. It has no Return statement, so it yields the
	''' Integer default of 0.
	''' </summary>
	Public Function Get_Sys() As Integer

		Dim IntBuf As Integer = 0
		Dim buf As New StringBuilder
		Dim strIniFile As String
		Dim strSection As String = ""
		Dim strKey As String
		Dim strPath As String
		Dim strDefault As String = ""
		Dim i As Integer

		buf.Capacity = 256

		' The trailing backslash is added only when missing, so a directory "D:\app" and "D:\app\"
		' both give "D:\app\<exe name>.ini".
		strPath = basNetKyoutuu.Get_AppPath2()
		If strPath.EndsWith("\") = False Then
			strPath = strPath & "\"
		End If

		strIniFile = strPath & basNetKyoutuu.Get_AppExeName2() & ".ini"

		' One StringBuilder with capacity 256 is reused for every key. Each ToString right after
		' its call takes the text of that key before the next read replaces it.
		i = basNetKyoutuu.GetPrivateProfileString("Option", "Nyukin1_1", "", buf, buf.Capacity, strIniFile)
		strNyukinCode(1, 1) = buf.ToString
		i = basNetKyoutuu.GetPrivateProfileString("Option", "Nyukin1_2", "", buf, buf.Capacity, strIniFile)
		strNyukinCode(1, 2) = buf.ToString
		i = basNetKyoutuu.GetPrivateProfileString("Option", "Nyukin1_3", "", buf, buf.Capacity, strIniFile)
		strNyukinCode(1, 3) = buf.ToString
		i = basNetKyoutuu.GetPrivateProfileString("Option", "Nyukin1_4", "", buf, buf.Capacity, strIniFile)
		strNyukinCode(1, 4) = buf.ToString

		i = basNetKyoutuu.GetPrivateProfileString("Option", "Nyukin2_1", "", buf, buf.Capacity, strIniFile)
		strNyukinCode(2, 1) = buf.ToString
		i = basNetKyoutuu.GetPrivateProfileString("Option", "Nyukin2_2", "", buf, buf.Capacity, strIniFile)
		strNyukinCode(2, 2) = buf.ToString
		i = basNetKyoutuu.GetPrivateProfileString("Option", "Nyukin2_3", "", buf, buf.Capacity, strIniFile)
		strNyukinCode(2, 3) = buf.ToString
		i = basNetKyoutuu.GetPrivateProfileString("Option", "Nyukin2_4", "", buf, buf.Capacity, strIniFile)
		strNyukinCode(2, 4) = buf.ToString

		i = basNetKyoutuu.GetPrivateProfileString("Option", "Nyukin3_1", "", buf, buf.Capacity, strIniFile)
		strNyukinCode(3, 1) = buf.ToString
		i = basNetKyoutuu.GetPrivateProfileString("Option", "Nyukin3_2", "", buf, buf.Capacity, strIniFile)
		strNyukinCode(3, 2) = buf.ToString
		i = basNetKyoutuu.GetPrivateProfileString("Option", "Nyukin3_3", "", buf, buf.Capacity, strIniFile)
		strNyukinCode(3, 3) = buf.ToString
		i = basNetKyoutuu.GetPrivateProfileString("Option", "Nyukin3_4", "", buf, buf.Capacity, strIniFile)
		strNyukinCode(3, 4) = buf.ToString

		i = basNetKyoutuu.GetPrivateProfileString("Option", "Nyukin4_1", "", buf, buf.Capacity, strIniFile)
		strNyukinCode(4, 1) = buf.ToString
		i = basNetKyoutuu.GetPrivateProfileString("Option", "Nyukin4_2", "", buf, buf.Capacity, strIniFile)
		strNyukinCode(4, 2) = buf.ToString
		i = basNetKyoutuu.GetPrivateProfileString("Option", "Nyukin4_3", "", buf, buf.Capacity, strIniFile)
		strNyukinCode(4, 3) = buf.ToString
		i = basNetKyoutuu.GetPrivateProfileString("Option", "Nyukin4_4", "", buf, buf.Capacity, strIniFile)
		strNyukinCode(4, 4) = buf.ToString

		i = basNetKyoutuu.GetPrivateProfileString("Option", "Nyukin5_1", "", buf, buf.Capacity, strIniFile)
		strNyukinCode(5, 1) = buf.ToString
		i = basNetKyoutuu.GetPrivateProfileString("Option", "Nyukin5_2", "", buf, buf.Capacity, strIniFile)
		strNyukinCode(5, 2) = buf.ToString
		i = basNetKyoutuu.GetPrivateProfileString("Option", "Nyukin5_3", "", buf, buf.Capacity, strIniFile)
		strNyukinCode(5, 3) = buf.ToString
		i = basNetKyoutuu.GetPrivateProfileString("Option", "Nyukin5_4", "", buf, buf.Capacity, strIniFile)
		strNyukinCode(5, 4) = buf.ToString

	End Function

	''' <summary>
	''' Writes the 20 cells under the same key names Get_Sys reads, so a save followed by a load
	''' gives back the same table. The result of each write is kept in IntBuf but never checked, and
	''' the method returns 0 in every case.
	''' </summary>
	Public Function Put_Sys() As Integer

		Dim IntBuf As Integer = 0
		Dim strIniFile As String
		Dim strSection As String = ""
		Dim strKey As String
		Dim strPath As String
		Dim strDefault As String = ""

		strPath = basNetKyoutuu.Get_AppPath2()
		If strPath.EndsWith("\") = False Then
			strPath = strPath & "\"
		End If

		' Must build the same file name as Get_Sys, otherwise saved codes would not be found on
		' the next load.
		strIniFile = strPath & basNetKyoutuu.Get_AppExeName2() & ".ini"

		IntBuf = basNetKyoutuu.WritePrivateProfileString("Option", "Nyukin1_1", strNyukinCode(1, 1), strIniFile)
		IntBuf = basNetKyoutuu.WritePrivateProfileString("Option", "Nyukin1_2", strNyukinCode(1, 2), strIniFile)
		IntBuf = basNetKyoutuu.WritePrivateProfileString("Option", "Nyukin1_3", strNyukinCode(1, 3), strIniFile)
		IntBuf = basNetKyoutuu.WritePrivateProfileString("Option", "Nyukin1_4", strNyukinCode(1, 4), strIniFile)

		IntBuf = basNetKyoutuu.WritePrivateProfileString("Option", "Nyukin2_1", strNyukinCode(2, 1), strIniFile)
		IntBuf = basNetKyoutuu.WritePrivateProfileString("Option", "Nyukin2_2", strNyukinCode(2, 2), strIniFile)
		IntBuf = basNetKyoutuu.WritePrivateProfileString("Option", "Nyukin2_3", strNyukinCode(2, 3), strIniFile)
		IntBuf = basNetKyoutuu.WritePrivateProfileString("Option", "Nyukin2_4", strNyukinCode(2, 4), strIniFile)

		IntBuf = basNetKyoutuu.WritePrivateProfileString("Option", "Nyukin3_1", strNyukinCode(3, 1), strIniFile)
		IntBuf = basNetKyoutuu.WritePrivateProfileString("Option", "Nyukin3_2", strNyukinCode(3, 2), strIniFile)
		IntBuf = basNetKyoutuu.WritePrivateProfileString("Option", "Nyukin3_3", strNyukinCode(3, 3), strIniFile)
		IntBuf = basNetKyoutuu.WritePrivateProfileString("Option", "Nyukin3_4", strNyukinCode(3, 4), strIniFile)

		IntBuf = basNetKyoutuu.WritePrivateProfileString("Option", "Nyukin4_1", strNyukinCode(4, 1), strIniFile)
		IntBuf = basNetKyoutuu.WritePrivateProfileString("Option", "Nyukin4_2", strNyukinCode(4, 2), strIniFile)
		IntBuf = basNetKyoutuu.WritePrivateProfileString("Option", "Nyukin4_3", strNyukinCode(4, 3), strIniFile)
		IntBuf = basNetKyoutuu.WritePrivateProfileString("Option", "Nyukin4_4", strNyukinCode(4, 4), strIniFile)

		IntBuf = basNetKyoutuu.WritePrivateProfileString("Option", "Nyukin5_1", strNyukinCode(5, 1), strIniFile)
		IntBuf = basNetKyoutuu.WritePrivateProfileString("Option", "Nyukin5_2", strNyukinCode(5, 2), strIniFile)
		IntBuf = basNetKyoutuu.WritePrivateProfileString("Option", "Nyukin5_3", strNyukinCode(5, 3), strIniFile)
		IntBuf = basNetKyoutuu.WritePrivateProfileString("Option", "Nyukin5_4", strNyukinCode(5, 4), strIniFile)
		Return 0

	End Function

End Module

Imports NPOI.SS.UserModel

''' <summary>
''' Prints a month's payment list from a fixed ORCA dataset and reads back the .xls workbook that
''' the report control saves in the temp folder. The constructor clears the test database and adds
''' one patient with 40 payments of 1000 each, alternating the codes 01 and 02. Print_Pages opens
''' the main form, searches, prints with or without preview and opens the saved file.
''' </summary>
Public Class PrintTests
    Inherits UiTest

    Public Sub New()
        Clear_Orca()
        Add_Patient(1, "00001", "山田 太郎", "ﾔﾏﾀﾞ ﾀﾛｳ", "1")
        For i As Integer = 1 To 40
            Add_Payment(1, "2", i, "20261110", "20261110", If(i Mod 2 = 1, "01", "02"), 1000)
        Next
    End Sub

    ''' <summary>
    ''' Searches, prints with or without preview, and reads the pages saved as strName.
    ''' </summary>
    Private Function Print_Pages(ByVal blnPreview As Boolean, ByVal strName As String) As IWorkbook
        Dim objMain As frmMain = Open_Main()
        Dim strPath As String = Path.Combine(Path.GetTempPath(), strName)
        ' Deleted first so that a file left by an earlier run cannot satisfy the read below.
        File.Delete(strPath)
        objMain.XlsReportCtrl1.TempPath = Path.GetTempPath()
        objMain.cmdSearch.PerformClick()
        objMain.chkPreview.Checked = blnPreview

        objMain.cmdPrint.PerformClick()

        Using objStream As FileStream = File.OpenRead(strPath)
            Return New NPOI.HSSF.UserModel.HSSFWorkbook(objStream)
        End Using
    End Function

    Private Function Cell_Text(ByVal objSheet As ISheet, ByVal strAddress As String) As String
        Dim objRef As New NPOI.SS.Util.CellReference(strAddress)
        Return objSheet.GetRow(objRef.Row)?.GetCell(objRef.Col)?.ToString
    End Function

    <Fact>
    Public Sub Print_gives_37_rows_a_page_and_the_totals_after_the_last_row()
        Dim objBook As IWorkbook = Print_Pages(False, "入金一覧.xls")

        Assert.Equal(2, objBook.NumberOfSheets)
        For Each objSheet As ISheet In {objBook.GetSheetAt(0), objBook.GetSheetAt(1)}
            ' Reiwa 1 is 2019, so Convert_Date_Wareki gives year - 2019 + 1, which is year - 2018.
            Assert.Equal("令和" & (Date.Today.Year - 2018).ToString & "年" & Date.Today.Month.ToString & "月" & Date.Today.Day.ToString & "日", Cell_Text(objSheet, "N1"))
            Assert.Equal("2026/11/01～2026/11/30", Cell_Text(objSheet, "B2"))
            Assert.Equal("患者番号", Cell_Text(objSheet, "A4"))
        Next
        ' At 37 rows a page from row 5, sheet 1 ends with row 37 at A41 and has no totals. The
        ' last 3 of the 40 rows fill rows 5 to 7 of sheet 2, and the totals go on row 8.
        Assert.Equal("00001", Cell_Text(objBook.GetSheetAt(0), "A41"))
        Assert.Null(Cell_Text(objBook.GetSheetAt(0), "F42"))
        Assert.Equal("00001", Cell_Text(objBook.GetSheetAt(1), "A7"))
        Assert.Equal("件数：40", Cell_Text(objBook.GetSheetAt(1), "F8"))
        ' Row index 7 is row 8, and cells 6 to 8 are G, H and I; each expected sum of 20000 is 20
        ' payments of one code at 1000.
        Assert.Equal(20000, objBook.GetSheetAt(1).GetRow(7).GetCell(6).NumericCellValue)
        Assert.Equal(20000, objBook.GetSheetAt(1).GetRow(7).GetCell(7).NumericCellValue)
        Assert.Equal(0, objBook.GetSheetAt(1).GetRow(7).GetCell(8).NumericCellValue)
    End Sub

    <Fact>
    Public Sub Preview_saves_the_same_pages_under_the_save_name()
        Dim objBook As IWorkbook = Print_Pages(True, "入金一覧控え.xls")

        Assert.Equal(2, objBook.NumberOfSheets)
        Assert.Equal("件数：40", Cell_Text(objBook.GetSheetAt(1), "F8"))
    End Sub

End Class

' Stand-in for the outside report component VBReport.XlsReportCtrl.XlsReportCtrl, which can't be had
' here. It fills copies of a template sheet with NPOI; in place of the preview window and the
' printer it saves the filled pages as an .xls file in TempPath (the system's temp folder when empty).
Imports System.IO
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util

Namespace VBReport.XlsReportCtrl

    Public Enum xlCtrlMode
        xlCtrlRun
    End Enum

    Public Enum xlPageCenter
        xlCenter
    End Enum

    Public Enum xlViewZoom
        xlFitToWindow
    End Enum

    Public Class XlsReportCtrl
        Inherits System.Windows.Forms.Control

        Public Property CtrlMode As xlCtrlMode
        Public Property TempPath As String = ""
        Public Property FileName As String = ""

        Public ReadOnly Property Start As StartPart
        Public ReadOnly Property Page As PagePart
        Public ReadOnly Property [Option] As OptionPart = New OptionPart()
        Public ReadOnly Property Out As OutPart

        Friend Workbook As HSSFWorkbook
        Friend TemplateName As String
        Friend CurrentSheet As ISheet

        Public Sub New()
            Start = New StartPart(Me)
            Page = New PagePart(Me)
            Out = New OutPart(Me)
        End Sub

        Public Function Cell(ByVal strAddress As String) As CellPart
            Return New CellPart(Me, New CellReference(strAddress))
        End Function

        Friend Sub Save(ByVal strName As String)
            If TemplateName IsNot Nothing Then
                Workbook.RemoveSheetAt(Workbook.GetSheetIndex(TemplateName))
                TemplateName = Nothing
            End If
            Dim strFolder As String = If(String.IsNullOrEmpty(TempPath), Path.GetTempPath(), TempPath)
            Using objStream As New FileStream(Path.Combine(strFolder, strName), FileMode.Create)
                Workbook.Write(objStream)
            End Using
        End Sub

        Public Class StartPart
            Private ReadOnly objCtrl As XlsReportCtrl
            Friend Sub New(ByVal ctrl As XlsReportCtrl)
                objCtrl = ctrl
            End Sub
            Public Sub File()
                Using objStream As New FileStream(objCtrl.FileName, FileMode.Open, FileAccess.Read)
                    objCtrl.Workbook = New HSSFWorkbook(objStream)
                End Using
                objCtrl.TemplateName = Nothing
                objCtrl.CurrentSheet = Nothing
            End Sub
        End Class

        Public Class PagePart
            Private ReadOnly objCtrl As XlsReportCtrl
            Public ReadOnly Property Attr As New AttrPart()
            Friend Sub New(ByVal ctrl As XlsReportCtrl)
                objCtrl = ctrl
            End Sub
            Public Sub Begin(ByVal strSheet As String, ByVal strName As String)
                objCtrl.TemplateName = strSheet
                objCtrl.CurrentSheet = objCtrl.Workbook.CloneSheet(objCtrl.Workbook.GetSheetIndex(strSheet))
            End Sub
            Public Sub [End]()
                objCtrl.CurrentSheet = Nothing
            End Sub
        End Class

        Public Class AttrPart
            Public Property Center As xlPageCenter
        End Class

        Public Class CellPart
            Private ReadOnly objCtrl As XlsReportCtrl
            Private ReadOnly objRef As CellReference
            Friend Sub New(ByVal ctrl As XlsReportCtrl, ByVal ref As CellReference)
                objCtrl = ctrl
                objRef = ref
            End Sub
            Public WriteOnly Property Value As Object
                Set(ByVal value As Object)
                    Dim objRow As IRow = If(objCtrl.CurrentSheet.GetRow(objRef.Row), objCtrl.CurrentSheet.CreateRow(objRef.Row))
                    Dim objCell As ICell = If(objRow.GetCell(objRef.Col), objRow.CreateCell(objRef.Col))
                    If TypeOf value Is Integer OrElse TypeOf value Is Long OrElse TypeOf value Is Double OrElse TypeOf value Is Decimal Then
                        objCell.SetCellValue(Convert.ToDouble(value))
                    Else
                        objCell.SetCellValue(Convert.ToString(value))
                    End If
                End Set
            End Property
        End Class

        Public Class OptionPart
            Public Property ViewCaption As String
            Public Property ViewWindowState As System.Windows.Forms.FormWindowState
            Public Property SaveName As String
            Public Property ViewZoom As xlViewZoom
            Public Function SetPrinter(ByVal blnDialog As Boolean, ByVal strPrinter As String) As Integer
                Return 0
            End Function
        End Class

        Public Class OutPart
            Private ReadOnly objCtrl As XlsReportCtrl
            Friend Sub New(ByVal ctrl As XlsReportCtrl)
                objCtrl = ctrl
            End Sub
            Public Sub PreView()
                objCtrl.Save(objCtrl.Option.SaveName)
            End Sub
            Public Sub DoPrint(ByVal strName As String)
                objCtrl.Save(strName & ".xls")
            End Sub
        End Class
    End Class

End Namespace

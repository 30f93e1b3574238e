' Stand-in for the outside control WakoDateTimePicker.WakoDateTimePicker, which can't be had here.
' frmMain's designer uses only members that it inherits from DateTimePicker.
Namespace WakoDateTimePicker
    Public Class WakoDateTimePicker
        Inherits System.Windows.Forms.DateTimePicker
    End Class
End Namespace

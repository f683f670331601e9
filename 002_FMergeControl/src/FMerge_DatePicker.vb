''' <summary>
''' Date picker of the FMerge control family.
''' </summary>
Public Class FMerge_DatePicker
    Inherits System.Windows.Forms.DateTimePicker
End Class

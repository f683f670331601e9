''' <summary>
''' Check box of the FMerge control family.
''' </summary>
Public Class FMerge_CheckBox
    Inherits System.Windows.Forms.CheckBox
End Class

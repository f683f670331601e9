''' <summary>
''' Combo box of the FMerge control family.
''' </summary>
Public Class FMerge_ComboBox
    Inherits System.Windows.Forms.ComboBox
End Class

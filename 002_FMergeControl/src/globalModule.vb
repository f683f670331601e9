Module globalModule

    'Number formats and focus colours the FMerge number box reads.
    Public MimetiaDecimalFormat As String = "###,###,###,###,###,##0.00"
    Public MimetiaIntegerFormat As String = "###,###,###,###,###,##0"
    Public MimetiaFocusColour As Color = Color.FromArgb(255, 255, 192)
    Public MimetiaAwayColour As Color = Color.White

End Module

''' <summary>
''' The settings the wizards share while they run; Field.Product names the product that opens them
''' (the menu sets it before it opens any screen).
''' </summary>
Public Class clsWizard

    Public Class Field
        Public Enum ProductName
            FinDefTax
        End Enum

        Public Shared Product As ProductName
    End Class

End Class

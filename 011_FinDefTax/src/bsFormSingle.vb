''' <summary>
''' Declares an empty class with no members.
''' </summary>
Public Class bsFormSingle

End Class

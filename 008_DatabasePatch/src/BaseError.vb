' Exception type whose three Friend constructors pass an optional message and inner exception
' straight through to Exception.
Option Strict Off
Option Explicit On
Public Class BaseError
    Inherits Exception
#Region " Class Constructor, Destructor "
    Friend Sub New()
        MyBase.New()
    End Sub
    Friend Sub New(ByVal pstrMessage As String)
        MyBase.New(pstrMessage)
    End Sub
    Friend Sub New(ByVal pstrMessage As String, ByVal pInnerException As Exception)
        MyBase.New(pstrMessage, pInnerException)
    End Sub
#End Region

End Class

' Declares a class with no members here, compiled with Option Strict Off so late binding is
' allowed.
Option Strict Off
Imports Microsoft.VisualBasic
Imports System.Security.Cryptography
Public Class clsFinDeferTaxPatch_history
End Class

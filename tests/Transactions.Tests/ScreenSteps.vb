Imports System.Runtime.CompilerServices
Imports System.Windows.Forms

''' <summary>Steps on a screen the shared Screen class leaves out.</summary>
Public Module ScreenSteps
    ''' <summary>Ticks (or clears) a check box of the screen, as a click on it does.</summary>
    <Extension>
    Public Sub Check(ByVal scr As Screen, ByVal sBox As String, Optional ByVal blnChecked As Boolean = True)
        CType(scr.Control(sBox), CheckBox).Checked = blnChecked
        Application.DoEvents()
    End Sub
End Module

Imports System.Reflection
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

    ''' <summary>Runs a handler of the screen whose question (Yes / No / Cancel) is answered with sAnswer.</summary>
    <Extension>
    Public Sub Answer(ByVal scr As Screen, ByVal sHandler As String, ByVal sAnswer As String)
        Using tmrAnswer As New Timer With {.Interval = 50}
            AddHandler tmrAnswer.Tick, Sub()
                                           For Each frmOpen As Form In Application.OpenForms.Cast(Of Form).ToList
                                               If frmOpen IsNot scr.Form AndAlso frmOpen.Visible Then
                                                   Dim btnReply As Button = frmOpen.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = sAnswer)
                                                   If btnReply IsNot Nothing Then btnReply.PerformClick()
                                               End If
                                           Next
                                       End Sub
            tmrAnswer.Start()
            scr.Press(sHandler)
        End Using
    End Sub

    ''' <summary>The error the screen marks on a field (the main window's ErrorProvider).</summary>
    <Extension>
    Public Function ErrorOn(ByVal scr As Screen, ByVal sName As String) As String
        Dim flg As BindingFlags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic
        Dim objForms As Object = GetType(FinDefTax.clsData).Assembly.GetType("FinDefTax.My.MyProject").GetProperty("Forms", flg).GetValue(Nothing)
        Dim objMain As Object = objForms.GetType.GetProperty("mdiMain", flg).GetValue(objForms)
        Return CType(objMain.GetType.GetProperty("ErrorProvider", flg).GetValue(objMain), ErrorProvider).GetError(scr.Control(sName))
    End Function

    ''' <summary>The rows of the screen's summary grid, one column's values.</summary>
    <Extension>
    Public Function SummaryValues(ByVal scr As Screen, ByVal sColumn As String) As String()
        Return CType(scr.Control("dgvSummary"), DrateTix.FMerge_DataGridView_Ext).dgvData.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(sColumn).Value)).ToArray
    End Function

    ''' <summary>
    ''' Waits until the program's progress window (Animated, which BackgroundProcessBar shows on a thread
    ''' of its own) has closed itself, as it does once the step clears its loading circle, so that no
    ''' second window thread outlives the step (Mono's windowing is shared by every screen).
    ''' </summary>
    Public Sub WaitForProgress()
        Dim dtEnd As Date = Now.AddSeconds(5)
        Threading.Thread.Sleep(100)
        Do
            Dim lstOpen As List(Of FinDefTax.Animated) = Application.OpenForms.OfType(Of FinDefTax.Animated).Where(Function(f) f.Visible).ToList
            If lstOpen.Count = 0 OrElse Now > dtEnd Then Exit Do
            For Each frmProgress As FinDefTax.Animated In lstOpen
                Dim objCircle As Object = GetType(FinDefTax.Animated).GetProperty("LoadingCircle1", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(frmProgress)
                objCircle.Active = False
            Next
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>
    ''' Presses a button of the screen that asks for a rate in a dialog (M_AR_Percent): the dialog's
    ''' boxes are filled (name, text pairs) and its Compute pressed.
    ''' </summary>
    <Extension>
    Public Sub ComputeWithRate(ByVal scr As Screen, ByVal sHandler As String, ParamArray sBoxes() As String)
        Using tmrDialog As New Timer With {.Interval = 50}
            AddHandler tmrDialog.Tick, Sub()
                                           Dim frmRate As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Name = "M_AR_Percent" AndAlso f.Visible)
                                           If frmRate Is Nothing Then Exit Sub
                                           tmrDialog.Stop()
                                           For i As Integer = 0 To sBoxes.Length - 2 Step 2
                                               frmRate.Controls.Find(sBoxes(i), True)(0).Text = sBoxes(i + 1)
                                           Next
                                           CType(frmRate.Controls.Find("btnCompute", True)(0), Button).PerformClick()
                                       End Sub
            tmrDialog.Start()
            scr.Press(sHandler)
        End Using
    End Sub
End Module

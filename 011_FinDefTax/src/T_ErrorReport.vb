''' <summary>
''' Error Tracking Report (the Easy Guide's "3. Error Tracking"): the entries of the current year up to the chosen
''' period whose figures do not tie, from Finproc_Process_ErrorReport. It is the old-generation report screen of
''' Section 108 (the period, Process, Print and Close, the report rights) under its own name, which clsReport runs.
''' </summary>
Public Class T_ErrorReport
    Inherits Rpt_Section108

    Public Sub New()
        MyBase.New()
        Name = "T_ErrorReport"
        Text = "Error Tracking Report"
    End Sub
End Class

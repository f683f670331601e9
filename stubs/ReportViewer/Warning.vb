' Stand-in for Microsoft.Reporting.WinForms.Warning (ReportViewer): the type of the warnings
' LocalReport.Render hands back. The stand-in's rendering raises none.
Namespace Microsoft.Reporting.WinForms

    Public Class Warning
    End Class

End Namespace

' Stand-in for Microsoft.Reporting.WinForms.ReportParameter (ReportViewer): a named report
' parameter with one value.
Namespace Microsoft.Reporting.WinForms

    Public Class ReportParameter

        Friend ReadOnly Name As String
        Friend ReadOnly Value As String

        Public Sub New(ByVal name As String, ByVal value As String)
            Me.Name = name
            Me.Value = value
        End Sub

    End Class

End Namespace

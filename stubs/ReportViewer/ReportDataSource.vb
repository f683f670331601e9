' Stand-in for Microsoft.Reporting.WinForms.ReportDataSource and LocalReport.DataSources
' (ReportViewer): a data table bound to a report under a data set name.
Namespace Microsoft.Reporting.WinForms

    Public Class ReportDataSource

        Friend ReadOnly Name As String
        Friend ReadOnly Value As DataTable

        Public Sub New(ByVal name As String, ByVal dataSourceValue As DataTable)
            Me.Name = name
            Me.Value = dataSourceValue
        End Sub

    End Class

    Public Class ReportDataSourceCollection
        Inherits System.Collections.ObjectModel.Collection(Of ReportDataSource)
    End Class

End Namespace

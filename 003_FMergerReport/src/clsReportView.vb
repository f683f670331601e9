' Runs embedded local reports over a DataSet in two ways. gf_ExecuteReport builds a fresh
' ReportViewer inside a new Rpt_Container form and returns that form for display. gf_ExecuteExcel
' renders through a viewer the caller supplies and writes Excel output to disk. Both bind data and
' set the same two report parameters. Before returning its form, gf_ExecuteReport calls
' gf_LoadSecurity, which fills myLicenseStructure from a license XML file, and the trial flag then
' decides whether the viewer toolbar is shown.
Imports Microsoft.Reporting.WinForms
Imports System.IO


Public Class clsReportView

    Structure LicenseStructure
        Dim CompanyName As String
        Dim CompanyRegister As String
        Dim RegisterUser As String
        Dim RegisterEmail As String
        Dim RegisterUnique As String
        Dim RegisterKey As String
        Dim ProductID As String
        Dim TrialVersion As Boolean
        Dim ActivationKey As String
    End Structure

    ''' <summary>
    ''' Filled by gf_LoadSecurity; holds the last license row it read.
    ''' </summary>
    Public myLicenseStructure As LicenseStructure

    'Function to execute from C.Exe dataset
    Public Function gf_ExecuteReport(ByVal inDataset As DataSet, ByRef sReportName As String, ByRef sDatasetSource As String, _
                ByRef sEmbeddedReportName As String, Optional ByVal sCompanyName As String = "") As Form

        Try

            'Condition Start
            Dim Rptcontainer As New Rpt_Container
            ' The container's own viewer is discarded; a new one is built below and docked in its
            ' place.
            Rptcontainer.RptViewer.Dispose()

            Dim RptView As ReportViewer = New ReportViewer
            Dim ReportParam(1) As ReportParameter

            Rptcontainer.Cursor = Cursors.WaitCursor
            Rptcontainer.WindowState = FormWindowState.Normal
            ' These sizes are replaced by the container's Load handler when the form is first
            ' shown.
            Rptcontainer.Width = Screen.PrimaryScreen.WorkingArea.Width
            Rptcontainer.Height = Screen.PrimaryScreen.WorkingArea.Height

            RptView.Reset()

            ' The resource name must be fully qualified, e.g. sEmbeddedReportName "Sales.rdlc"
            ' becomes "FMergerReport.Sales.rdlc".
            RptView.LocalReport.ReportEmbeddedResource = "FMergerReport." + sEmbeddedReportName
            RptView.Name = sReportName

            ' Only the first table is bound, under the name sDatasetSource, which must match the
            ' data set name in the report definition.
            RptView.LocalReport.DataSources.Add(New ReportDataSource(sDatasetSource, inDataset.Tables(0)))

            ReportParam(0) = New ReportParameter("ReportName", sReportName)
            ReportParam(1) = New ReportParameter("CompanyName", sCompanyName)

            ' The report definition must declare both ReportName and CompanyName, or this throws
            ' and the catch below handles it.
            RptView.LocalReport.SetParameters(New ReportParameter() {ReportParam(0), ReportParam(1)})

            RptView.RefreshReport()
            Rptcontainer.Text = "Reports " + sReportName
            'Condition End                       

            Rptcontainer.Cursor = Cursors.Default

            'Check the License before enable/disable the Navigation Toolbar
            If gf_LoadSecurity() = True Then
                ' Reached only when the license loaded; otherwise the toolbar keeps the viewer's
                ' default.
                If myLicenseStructure.TrialVersion = True Then
                    RptView.ShowToolBar = False
                Else
                    RptView.ShowToolBar = True
                End If
            End If

            'Add and fill the viewer on the container
            Rptcontainer.Controls.Add(RptView)
            RptView.Dock = DockStyle.Fill

            Return Rptcontainer

        Catch ex As Exception
            ' On any failure the error is shown and the function returns Nothing instead of a
            ' form.
            MsgBox(ex.ToString)
        End Try

    End Function

    Private Function gf_LoadSecurity() As Boolean

        Try

            Dim dtrowLicense As DataRow
            Dim dtLicense As Object = New DataTable
            Dim dsLicense As New DataSet

            ' A missing file makes FileMode.Open throw; the outer catch shows it and the function
            ' returns False by default.
            Dim filePath As String = Application.StartupPath + "\LanleTor.lic"
            Dim ourStream As New FileStream(filePath, FileMode.Open)

            ' XML read errors are only shown; the stream is still closed and the table lookup
            ' continues on whatever was read.
            Try
                dsLicense.ReadXml(ourStream)
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try

            ourStream.Close()
            ourStream.Dispose()

            dtLicense = dsLicense.Tables(dsLicense.Tables.IndexOf("M_SecurityInformation"))

            ' Each row overwrites every field, so after two rows the structure holds the second
            ' row's values.
            For i As Integer = 0 To dsLicense.Tables(0).Rows.Count - 1

                dtrowLicense = dtLicense.DataSet.Tables(0).Rows(i)

                With dtrowLicense

                    myLicenseStructure.CompanyName = .Item("CompanyName")
                    myLicenseStructure.CompanyRegister = .Item("CompanyRegister")
                    myLicenseStructure.RegisterUser = .Item("RegisterUser")
                    myLicenseStructure.RegisterEmail = .Item("RegisterEmail")
                    myLicenseStructure.RegisterUnique = .Item("RegisterUnique")
                    myLicenseStructure.RegisterKey = .Item("RegisterKey")
                    myLicenseStructure.ProductID = .Item("ProductID")
                    myLicenseStructure.ActivationKey = .Item("ActivationKey")
                    ' The stored text must convert to Boolean, such as "True" or "False".
                    myLicenseStructure.TrialVersion = CBool(CStr(.Item("TrialVersion")))

                End With
            Next

            Return True

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Function

    'Function to execute to a Excel file
    Public Function gf_ExecuteExcel(ByRef blnSpecial As Boolean, ByRef RptViewer As Microsoft.Reporting.WinForms.ReportViewer, _
        ByVal inDataset As DataSet, _
        ByRef sReportName As String, _
ByRef sDatasetSource As String, _
ByRef sEmbeddedReportName As String, _
ByRef stringName As String, _
Optional ByVal sCompanyName As String = "", _
Optional ByVal sPeriod As String = "", _
Optional ByVal strLocation As String = "", _
Optional ByVal strType As String = "") As Boolean

        Dim bytes As Byte()
        Dim mimeType As String
        Dim encoding As String
        Dim extension As String
        Dim stream As FileStream
        Dim ReportParam(1) As ReportParameter
        Dim streamids As String()
        Dim warnings As Warning()
        Dim fullpath As String

        warnings = Nothing
        streamids = Nothing
        mimeType = ""
        encoding = ""
        extension = ""

        ' For strLocation "Out" and stringName "Sales" this gives "Out\Sales.xls".
        fullpath = strLocation & "\" & stringName & ".xls"

        RptViewer.Reset()

        RptViewer.LocalReport.ReportEmbeddedResource = "FMergerReport." + sEmbeddedReportName
        RptViewer.Name = sReportName

        If inDataset.Tables.Count > 0 Then
            For idxTable As Integer = 0 To inDataset.Tables.Count - 1
                ' Each table is bound under its own TableName, so table names must match the
                ' report's data set names.
                RptViewer.LocalReport.DataSources.Add(New ReportDataSource(inDataset.Tables(idxTable).TableName, inDataset.Tables(idxTable)))
            Next
        Else
            ' With no tables the caller's viewer is left undisposed and no file is written.
            Return False
        End If

        ReportParam(0) = New ReportParameter("ReportName", sReportName)
        ReportParam(1) = New ReportParameter("CompanyName", sCompanyName)

        RptViewer.LocalReport.SetParameters(New ReportParameter() {ReportParam(0), ReportParam(1)})

        RptViewer.Refresh()

        ' Render sits outside the Try, so its exceptions reach the caller and skip the cleanup
        ' below.
        bytes = RptViewer.LocalReport.Render("Excel", Nothing, mimeType, encoding, extension, streamids, warnings)

        ' FileMode.Create overwrites any existing file at that path.
        stream = New FileStream(fullpath, FileMode.Create)

        Try
            stream.Write(bytes, 0, bytes.Length)
            Return True
        Catch ex As Exception
            Return False
        Finally
            ' The caller's viewer is disposed whether or not the write succeeded, so it cannot be
            ' reused afterwards.
            stream.Flush()
            stream.Dispose()
            RptViewer.Dispose()
        End Try

    End Function

End Class

Imports System.IO
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Generate template (T_GenerateTemplate, clsGenerateTemplate) as the user runs it: the chosen template copied
''' from the Template folder beside the program (Application.StartupPath, here the test host's folder, where the
''' test places the shipped workbook and removes it again) to the chosen folder and file name, then opened.
''' </summary>
<Collection("Tools")>
Public Class TemplateTests
    Private ReadOnly dbTools As ToolsDatabase

    Public Sub New(ByVal dbFixture As ToolsDatabase)
        dbTools = dbFixture
        dbTools.LogIn()
    End Sub

    <Fact>
    Public Sub GenerateTemplateCopiesTheCapitalAllowanceWorkbook()
        Dim sShipped As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Template", "ImportCapitalAllowanceDetail.xls")
        Dim sTemplate As String = Path.Combine(Application.StartupPath, "Template", "ImportCapitalAllowanceDetail.xls")
        Dim blnPlaced As Boolean = Not File.Exists(sTemplate)
        Dim sFolder As String = Path.Combine(dbTools.Folder, "Templates")
        Try
            If blnPlaced Then
                Directory.CreateDirectory(Path.GetDirectoryName(sTemplate))
                File.Copy(sShipped, sTemplate)
            End If
            Using scrTemplate As New ToolWindow(New FinDefTax.T_GenerateTemplate)
                scrTemplate.Field(Of RadioButton)("rdbtnCAD").Checked = True
                scrTemplate.Type("txtLocation", sFolder)
                scrTemplate.Type("txtFileName", "CA detail")
                scrTemplate.Run(Sub() scrTemplate.Field(Of ToolStrip)("tsExport").Items("GenerateToolStripButton").PerformClick())

                ' Opening the copy goes to this machine's default handler; where it has none, the code's own message follows.
                Assert.Equal("The template has been generated.", scrTemplate.Messages(0))
            End Using
        Finally
            If blnPlaced Then File.Delete(sTemplate)
        End Try
        Assert.Equal(File.ReadAllBytes(sShipped), File.ReadAllBytes(Path.Combine(sFolder, "CA detail.xls")))
    End Sub
End Class

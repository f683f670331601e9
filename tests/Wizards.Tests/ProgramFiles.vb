Imports System.IO
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The files the wizards read beside the program (Application.StartupPath, here the test host's
''' folder): the default lists shipped with the program, and the server settings of a network setup
''' on the SQL Server stand-in. Only what is placed here is removed again.
''' </summary>
Public Class ProgramFiles
    Implements IDisposable

    Private ReadOnly lstPlaced As New List(Of String)

    Public Sub New()
        Dim sDefaults As String = Path.Combine(Application.StartupPath, "DATDefaultValue.xml")
        If Not File.Exists(sDefaults) Then
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "DATDefaultValue.xml"), sDefaults)
            lstPlaced.Add(sDefaults)
        End If

        Dim sTheme As String = Path.Combine(Application.StartupPath, "FMerge_theme.xml")
        If Not File.Exists(sTheme) Then
            Dim ds As New DataSet
            Dim t As DataTable = ds.Tables.Add("M_MimetiaServer")
            t.Columns.Add("IsNetwork", GetType(Boolean))
            t.Columns.Add("ServerName")
            t.Columns.Add("UserId")
            t.Columns.Add("UserPassword")
            t.Rows.Add(True, "127.0.0.1", "sa", "FinDefTax2026")
            ds.WriteXml(sTheme, XmlWriteMode.WriteSchema)
            lstPlaced.Add(sTheme)
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each sFile As String In lstPlaced
            File.Delete(sFile)
        Next
    End Sub
End Class

<CollectionDefinition("Program files")>
Public Class ProgramFilesCollection
    Implements ICollectionFixture(Of ProgramFiles)
End Class

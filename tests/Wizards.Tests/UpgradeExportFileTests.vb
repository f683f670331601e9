Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports System.Xml
Imports FMergeUtilities
Imports Xunit

''' <summary>
''' Upgrade Export File (part 007): the dialog mdiMain opens, run through its Process button.
''' </summary>
Public Class UpgradeExportFileTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets its own file name in the temp
    ''' folder, and Dispose removes that file.
    ''' </summary>
    Private ReadOnly sFile As String = Path.Combine(Path.GetTempPath(), "wiz-export-" & Guid.NewGuid.ToString("N") & ".xml")

    ' An export file of an older version: the tables without the newer columns.
    Private Sub WriteOldExport()
        ' The three tables carry only the older columns. WriteSchema embeds the schema, so
        ' CompanyID and SubCategoryID keep their Integer type when the file is read back.
        Dim ds As New DataSet("NewDataSet")
        Dim t As DataTable = ds.Tables.Add("M_CompanyProfile")
        t.Columns.Add("CompanyID", GetType(Integer))
        t.Columns.Add("CompanyName", GetType(String))
        t.Rows.Add(7, "Old Co")
        t = ds.Tables.Add("M_SubCategory")
        t.Columns.Add("SubCategoryID", GetType(Integer))
        t.Columns.Add("Description", GetType(String))
        t.Rows.Add(1, "Motor Vehicles")
        t = ds.Tables.Add("Trx_CapitalAllowance_Detail")
        t.Columns.Add("SubCategoryID", GetType(Integer))
        t.Rows.Add(1)
        ds.WriteXml(sFile, XmlWriteMode.WriteSchema)
    End Sub

    ' Encrypts the file as the program's export does (the dialog's own Encrypt).
    Private Sub EncryptFile(ByVal sPassword As String)
        ' Encrypt is non-public, so it is called by reflection with the path and the password. It
        ' rewrites sFile, and the encrypted tests show the result has an EncryptedData root. The
        ' class is given a RecordingError, so anything it reports is recorded and not shown.
        Dim cls As New clsUFormatImportXML
        cls.gclsError = New RecordingError
        GetType(clsUFormatImportXML).GetMethod("Encrypt", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(cls, New Object() {sFile, sPassword})
    End Sub

    ''' <summary>
    ''' The form is never shown. The controls are looked up directly in frm.Controls, so they must
    ''' be top-level controls. The password box is ticked and filled only when a password is given.
    ''' Clicking the toolstrip button starts the upgrade, and the recorder is returned so tests can
    ''' compare the ordered keys.
    ''' </summary>
    Private Function RunUpgrade(ByVal sPassword As String) As RecordingError
        Dim err As New RecordingError
        Using frm As New U_FormatImportXML(Nothing, err)
            frm.Controls("txtLocation").Text = sFile
            If sPassword IsNot Nothing Then
                CType(frm.Controls("chkSetPassword"), CheckBox).Checked = True
                frm.Controls("txtPassword").Text = sPassword
            End If
            CType(frm.Controls("tsImports"), ToolStrip).Items("ImportToolStripButton").PerformClick()
        End Using
        Return err
    End Function

    ''' <summary>
    ''' ReadXml picks up an inline schema when one is present. The comparisons with 12.0, True and
    ''' False pass only if the columns come back typed and not as strings, because they compare
    ''' boxed values.
    ''' </summary>
    Private Function ReadBack() As DataSet
        Dim ds As New DataSet
        ds.ReadXml(sFile)
        Return ds
    End Function

    <Fact>
    Public Sub UpgradeAddsTheNewerColumnsWithTheirDefaults()
        WriteOldExport()

        Dim err As RecordingError = RunUpgrade(Nothing)

        ' Exactly one key is expected, the success key; any extra key recorded fails the test.
        Assert.Equal({"XMLUpgradeSuccess"}, err.Keys.ToArray)
        Dim ds As DataSet = ReadBack()
        With ds.Tables("M_CompanyProfile")
            Assert.Equal("Old Co", .Rows(0)("CompanyName"))
            ' The existing value is kept, and each added column is expected to hold its default.
            Assert.Equal("", .Rows(0)("AuditFile"))
            Assert.Equal(12.0, .Rows(0)("CAValue1"))
            Assert.Equal(True, .Rows(0)("DepAsset"))
            Assert.Equal(False, .Rows(0)("DepDisposal"))
        End With
        Assert.Equal(False, ds.Tables("M_SubCategory").Rows(0)("NetBookValueRestriction"))
        Assert.Equal(True, ds.Tables("Trx_CapitalAllowance_Detail").Rows(0)("UseFormula"))
    End Sub

    <Fact>
    Public Sub EncryptedFileIsUpgradedAndStaysEncrypted()
        WriteOldExport()
        ' The file is encrypted with the same password the upgrade is then given.
        EncryptFile("pass1")

        Dim err As RecordingError = RunUpgrade("pass1")

        Assert.Equal({"XMLUpgradeSuccess"}, err.Keys.ToArray)
        Dim doc As New XmlDocument
        doc.Load(sFile)
        ' A root named EncryptedData shows the upgraded file was encrypted again after being
        ' written.
        Assert.Equal("EncryptedData", doc.DocumentElement.LocalName)
        ' Upgrading again with the password finds every column present.
        Dim ds As DataSet
        Dim cls As New clsUFormatImportXML
        cls.gclsError = New RecordingError
        ' Decrypt is reached by reflection like Encrypt. ReadBack then loads sFile as plain XML,
        ' so the test relies on Decrypt rewriting the file in place.
        GetType(clsUFormatImportXML).GetMethod("Decrypt", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(cls, New Object() {sFile, "pass1"})
        ds = ReadBack()
        Assert.True(cls.ReformatXMLDataColumn(New ProgressBar, ds, False))
    End Sub

    <Fact>
    Public Sub WrongPasswordIsRefusedAndLeavesTheFile()
        WriteOldExport()
        EncryptFile("right")
        ' The bytes are kept so the test can show the refused attempt writes nothing.
        Dim before As Byte() = File.ReadAllBytes(sFile)

        Dim err As RecordingError = RunUpgrade("wrong")

        ' The order of the keys matters: three keys are recorded for a wrong password, ending in
        ' the failure key.
        Assert.Equal({"ImportPasswordWrong", "InvalidImportPassword", "XMLUpgradeFailed"}, err.Keys.ToArray)
        Assert.Equal(before, File.ReadAllBytes(sFile))
    End Sub

    <Fact>
    Public Sub EncryptedFileThatFailsToReadIsLeftEncrypted()
        WriteOldExport()
        ' Text in an Integer column makes the decrypted file fail to load even though the password
        ' is right. The expected keys therefore lack ImportPasswordWrong.
        File.WriteAllText(sFile, File.ReadAllText(sFile).Replace("<CompanyID>7</CompanyID>", "<CompanyID>seven</CompanyID>"))
        EncryptFile("pass1")

        Dim err As RecordingError = RunUpgrade("pass1")

        Assert.Equal({"InvalidImportPassword", "XMLUpgradeFailed"}, err.Keys.ToArray)
        Dim doc As New XmlDocument
        doc.Load(sFile)
        Assert.Equal("EncryptedData", doc.DocumentElement.LocalName)
    End Sub

    <Fact>
    Public Sub MissingFileGivesInvalidFile()
        ' No file is written, so sFile does not exist, and InvalidFile is the only key.
        Dim err As RecordingError = RunUpgrade(Nothing)

        Assert.Equal({"InvalidFile"}, err.Keys.ToArray)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The check covers tests such as MissingFileGivesInvalidFile that never create the file.
        If File.Exists(sFile) Then File.Delete(sFile)
    End Sub
End Class

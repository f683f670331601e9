''' <summary>
''' Values the licence forms share: the licence table and file, this machine's keys, the licence
''' row read at start and the profile of the application being licensed.
''' </summary>
Module globalModule

    ''' <summary>M_SecurityInformation of LanleTor.lic (the first table of its DataSet).</summary>
    Public drSecurity As DataTable
    ''' <summary>The licence file: LanleTor.lic in the program folder.</summary>
    Public ExportPath As String
    ''' <summary>This machine's unique key (clsSecurity.gf_LoadUniqueKey).</summary>
    Public sUniqueKey As String
    ''' <summary>The serial ID shown by the registration, from this machine's registered row.</summary>
    Public sActivationKey As String = ""
    Public myLicenseStructure As New LicenseStructure
    Public myApplicationProfile As New ApplicationProfile("Mimetia Technologies", "http://licensing.example", "DET")
    ''' <summary>The version pair written into M_Version with a new licence row.</summary>
    Public DetVer As String = "3.1.0"
    Public patchVer As String = "3.1.0"
    Public gclsRegsiterUser As New clsM_RegisterUser

    ''' <summary>
    ''' One M_SecurityInformation row of the licence file.
    ''' </summary>
    Public Structure LicenseStructure
        Public CompanyName As String
        Public CompanyRegister As String
        Public RegisterUser As String
        Public RegisterEmail As String
        Public RegisterUnique As String
        Public RegisterKey As String
        Public ProductID As String
        Public TrialVersion As Boolean
        Public ActivationKey As String
    End Structure

    ''' <summary>
    ''' The licensed application: its maker, the maker's web address and the code that starts
    ''' every key plain text ("DET", as the network upgrade's server keys).
    ''' </summary>
    Public Structure ApplicationProfile
        Public CompanyName As String
        Public CompanyWeb As String
        Public ApplicationCode As String
        Public Sub New(ByVal sCompanyName As String, ByVal sCompanyWeb As String, ByVal sApplicationCode As String)
            CompanyName = sCompanyName
            CompanyWeb = sCompanyWeb
            ApplicationCode = sApplicationCode
        End Sub
    End Structure

End Module

Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Xml
Imports System.Text
Imports System.Security.Cryptography
Imports System.Security.Cryptography.Xml


Public Class clsUFormatImportXML


    ''' <summary>
    ''' Declared As Object, so calls such as gf_ExecuteDataset are bound at run time under Option
    ''' Strict Off. A plain Object has no such member, so a caller must assign a real connection
    ''' object before gf_IntializeForm runs.
    ''' </summary>
    Public clsConnection As Object = New Object()
    ''' <summary>
    ''' Also late bound: every method here calls gf_ErrorHandler, either with an exception and a
    ''' flag or with a message key plus MessageBox buttons and icon. It must be replaced with a real
    ''' handler before any error path is reached.
    ''' </summary>
    Public gclsError As Object = New Object()


    ''' <summary>
    ''' Resets the import form to its starting state and takes the window caption from M_Menu,
    ''' looked up by the form's Name. Any failure, including a result with no Tables(0), goes to the
    ''' error handler.
    ''' </summary>
    Public Function gf_IntializeForm(ByRef inForm As U_FormatImportXML) As Boolean
        Dim ds As DataSet
        Dim sSql As String

        Try

            inForm.tsImports.Items("CloseToolStripButton").Enabled = True
            ' The location box starts at the program folder, not at a file. ImportData opens
            ' whatever path this box holds, so a file must be chosen before importing.
            inForm.txtLocation.Text = Application.StartupPath

            inForm.OpenFileDialog.InitialDirectory = System.Windows.Forms.Application.StartupPath & "\Export"
            inForm.OpenFileDialog.Filter = "XML Files|*.xml"
            inForm.OpenFileDialog.DefaultExt = "xml"
            inForm.OpenFileDialog.FilterIndex = 2
            inForm.OpenFileDialog.RestoreDirectory = True

            ' Password entry starts switched off. ImportData reads chkSetPassword to choose
            ' between the encrypted read and the plain read.
            inForm.chkSetPassword.Checked = False
            inForm.txtPassword.Enabled = False

            ' Single quotes in the form name are doubled so the SQL literal stays well formed.
            ' When no row matches, the caption keeps its designer value.
            sSql = "SELECT Description FROM M_Menu WHERE Code= '" & Replace(inForm.Name, "'", "''") & "'"
            ds = clsConnection.gf_ExecuteDataset(sSql)
            With ds.Tables(0)
                If .Rows.Count > 0 Then
                    inForm.Text = .Rows(0).Item("Description")
                End If
            End With

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Reads the chosen file into DS_XML through readXmlFile, which returns the company ID.
    ''' ReformatXMLDataColumn then adds any missing columns, and WriteXml overwrites the same path.
    ''' When a password is set, Encrypt wraps the file again. The order matters because each step
    ''' works on the file on disk.
    ''' </summary>
    Public Function ImportData(ByRef inForm As U_FormatImportXML, ByRef ProgressBar As ProgressBar) As Boolean

        Dim DS_XML As DataSet
        Dim sCompanyCode As String

        Try

            DS_XML = New DataSet

            ' Both branches pass the password text; only the flag decides whether readXmlFile
            ' decrypts first.
            If inForm.chkSetPassword.Checked = True Then
                sCompanyCode = readXmlFile(DS_XML, inForm.txtLocation.Text, inForm.txtPassword.Text, True)
            Else
                sCompanyCode = readXmlFile(DS_XML, inForm.txtLocation.Text, inForm.txtPassword.Text, False)
            End If

            ' readXmlFile returns "" for every failure it meets: a wrong password, an unreadable
            ' file, a missing M_CompanyProfile table or first row, or a blank CompanyID. All of
            ' these surface as the same invalid-password message.
            If sCompanyCode = "" Then

                gclsError.gf_ErrorHandler("InvalidImportPassword", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ImportData = False
                Exit Function
            Else
                '----------
                ' added for new field from database

                If ReformatXMLDataColumn(ProgressBar, DS_XML, True) Then
                    ' WriteSchema stores the column types, including the new columns, in the file
                    ' so the next read restores them. The write must come before Encrypt, because
                    ' Encrypt loads from disk and not from DS_XML.
                    DS_XML.WriteXml(inForm.txtLocation.Text, XmlWriteMode.WriteSchema)
                    ' On the password path readXmlFile has already re-encrypted the file, and
                    ' WriteXml then replaced it with plain XML, so this call leaves the rewritten
                    ' file encrypted again.
                    If inForm.chkSetPassword.Checked = True Then Encrypt(inForm.txtLocation.Text, inForm.txtPassword.Text)
                End If
                ' Reaching here means the file was read. True is returned whether or not the
                ' rewrite above took place.
                ImportData = True

            End If

        Catch ex As Exception
            ImportData = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Function

    ''' <summary>
    ''' Walks a fixed list of 19 table/column pairs in two modes. With bCreateCol True, each missing
    ''' column is added with a default value, and the bar advances only for added columns. With
    ''' False, nothing changes: the bar advances for each column already present, and the first
    ''' missing column returns False. Example: for a file lacking only the three NetBookValue
    ''' columns, create mode moves the bar 3 of 19 steps, while check mode reaches 16 and then
    ''' returns False.
    ''' </summary>
    Public Function ReformatXMLDataColumn(ByRef ProgressBar As ProgressBar, ByRef lDataset As DataSet, Optional ByRef bCreateCol As Boolean = True) As Boolean

        Dim tempTable As DataTable
        Dim sDatatype As String
        Dim iValLen As Integer
        Dim sCurTableName As String
        Dim sNewColName As String
        Dim sNewColDefVal As Object

        Try

            ' The maximum equals the number of checks below, so a check-only run over a complete
            ' file ends with a full bar.
            ProgressBar.Maximum = 19

            tempTable = lDataset.Tables("M_CompanyProfile")

            '---- Company Profile 
            If Not CheckIsColumnExits(lDataset, "M_CompanyProfile", "AuditFile") Then
                If bCreateCol Then
                    ' Every block follows this pattern. A failed create stops the walk with False,
                    ' and columns added before it stay in the DataSet. A missing table makes both
                    ' CheckIsColumnExits and CreateNewDataColumn report an error, so the walk ends
                    ' there.
                    If Not CreateNewDataColumn(lDataset, "M_CompanyProfile", "AuditFile", "System.String", "") Then Return False
                    ProgressBar.Increment(1)
                Else
                    Return False
                End If
            Else
                If Not bCreateCol Then
                    ProgressBar.Increment(1)
                End If
            End If

            If Not CheckIsColumnExits(lDataset, "M_CompanyProfile", "CAValue1") Then
                If bCreateCol Then
                    ' Existing rows get 12 in CAValue1, CAValue2, DepValue1 and DepValue2. Every
                    ' other Double column added here starts at 0.
                    If Not CreateNewDataColumn(lDataset, "M_CompanyProfile", "CAValue1", "System.Double", 12) Then Return False
                    ProgressBar.Increment(1)
                Else
                    Return False
                End If
            Else
                If Not bCreateCol Then
                    ProgressBar.Increment(1)
                End If
            End If


            If Not CheckIsColumnExits(lDataset, "M_CompanyProfile", "CAValue2") Then
                If bCreateCol Then
                    If Not CreateNewDataColumn(lDataset, "M_CompanyProfile", "CAValue2", "System.Double", 12) Then Return False
                    ProgressBar.Increment(1)
                Else
                    Return False
                End If
            Else
                If Not bCreateCol Then
                    ProgressBar.Increment(1)
                End If
            End If

            If Not CheckIsColumnExits(lDataset, "M_CompanyProfile", "DepValue1") Then
                If bCreateCol Then
                    If Not CreateNewDataColumn(lDataset, "M_CompanyProfile", "DepValue1", "System.Double", 12) Then Return False
                    ProgressBar.Increment(1)
                Else
                    Return False
                End If
            Else
                If Not bCreateCol Then
                    ProgressBar.Increment(1)
                End If
            End If


            If Not CheckIsColumnExits(lDataset, "M_CompanyProfile", "DepValue2") Then
                If bCreateCol Then
                    If Not CreateNewDataColumn(lDataset, "M_CompanyProfile", "DepValue2", "System.Double", 12) Then Return False
                    ProgressBar.Increment(1)
                Else
                    Return False
                End If
            Else
                If Not bCreateCol Then
                    ProgressBar.Increment(1)
                End If
            End If


            If Not CheckIsColumnExits(lDataset, "M_CompanyProfile", "DepAsset") Then
                If bCreateCol Then
                    ' Boolean defaults differ per column. DepAsset, ShowQly, ShowCADetails and
                    ' UseFormula get True; DepDisposal, UseThreshold, RestrictCarryForward and
                    ' NetBookValueRestriction get False.
                    If Not CreateNewDataColumn(lDataset, "M_CompanyProfile", "DepAsset", "System.Boolean", True) Then Return False
                    ProgressBar.Increment(1)
                Else
                    Return False
                End If
            Else
                If Not bCreateCol Then
                    ProgressBar.Increment(1)
                End If
            End If



            If Not CheckIsColumnExits(lDataset, "M_CompanyProfile", "DepDisposal") Then
                If bCreateCol Then
                    If Not CreateNewDataColumn(lDataset, "M_CompanyProfile", "DepDisposal", "System.Boolean", False) Then Return False

                    ProgressBar.Increment(1)
                Else
                    Return False
                End If
            Else
                If Not bCreateCol Then
                    ProgressBar.Increment(1)
                End If
            End If


            '---- Company Profile 
            If Not CheckIsColumnExits(lDataset, "M_CompanyProfile", "ShowQly") Then
                If bCreateCol Then
                    If Not CreateNewDataColumn(lDataset, "M_CompanyProfile", "ShowQly", "System.Boolean", True) Then Return False
                    ProgressBar.Increment(1)
                Else
                    Return False
                End If
            Else
                If Not bCreateCol Then
                    ProgressBar.Increment(1)
                End If
            End If

            If Not CheckIsColumnExits(lDataset, "M_CompanyProfile", "ShowCADetails") Then
                If bCreateCol Then
                    If Not CreateNewDataColumn(lDataset, "M_CompanyProfile", "ShowCADetails", "System.Boolean", True) Then Return False
                    ProgressBar.Increment(1)
                Else
                    Return False
                End If
            Else
                If Not bCreateCol Then
                    ProgressBar.Increment(1)
                End If
            End If

            '------------------------ M_SubCategory -----------------------
            If Not CheckIsColumnExits(lDataset, "M_SubCategory", "DepreciationRatePercentage") Then
                If bCreateCol Then
                    ' The M_SubCategory checks depend on that table existing in the file. The walk
                    ' never reaches them if any M_CompanyProfile step failed.
                    If Not CreateNewDataColumn(lDataset, "M_SubCategory", "DepreciationRatePercentage", "System.Double", 0) Then Return False
                    ProgressBar.Increment(1)
                Else
                    Return False
                End If
            Else
                If Not bCreateCol Then
                    ProgressBar.Increment(1)
                End If
            End If

            If Not CheckIsColumnExits(lDataset, "M_SubCategory", "DepreciationRateDenominator") Then
                If bCreateCol Then
                    If Not CreateNewDataColumn(lDataset, "M_SubCategory", "DepreciationRateDenominator", "System.Double", 0) Then Return False
                    ProgressBar.Increment(1)
                Else
                    Return False
                End If
            Else
                If Not bCreateCol Then
                    ProgressBar.Increment(1)
                End If
            End If

            If Not CheckIsColumnExits(lDataset, "M_SubCategory", "DepreciationRateNumerator") Then
                If bCreateCol Then
                    If Not CreateNewDataColumn(lDataset, "M_SubCategory", "DepreciationRateNumerator", "System.Double", 0) Then Return False
                    ProgressBar.Increment(1)
                Else
                    Return False
                End If
            Else
                If Not bCreateCol Then
                    ProgressBar.Increment(1)
                End If
            End If

            If Not CheckIsColumnExits(lDataset, "M_SubCategory", "ThresholdAmount") Then
                If bCreateCol Then
                    If Not CreateNewDataColumn(lDataset, "M_SubCategory", "ThresholdAmount", "System.Double", 0) Then Return False
                    ProgressBar.Increment(1)
                Else
                    Return False
                End If
            Else
                If Not bCreateCol Then
                    ProgressBar.Increment(1)
                End If
            End If

            If Not CheckIsColumnExits(lDataset, "M_SubCategory", "UseThreshold") Then
                If bCreateCol Then
                    If Not CreateNewDataColumn(lDataset, "M_SubCategory", "UseThreshold", "System.Boolean", False) Then Return False
                    ProgressBar.Increment(1)
                Else
                    Return False
                End If
            Else
                If Not bCreateCol Then
                    ProgressBar.Increment(1)
                End If
            End If

            If Not CheckIsColumnExits(lDataset, "M_SubCategory", "RestrictCarryForward") Then
                If bCreateCol Then
                    If Not CreateNewDataColumn(lDataset, "M_SubCategory", "RestrictCarryForward", "System.Boolean", False) Then Return False
                    ProgressBar.Increment(1)
                Else
                    Return False
                End If
            Else
                If Not bCreateCol Then
                    ProgressBar.Increment(1)
                End If
            End If

            '----------------Trx_CapitalAllowance_Detail -------------

            If Not CheckIsColumnExits(lDataset, "Trx_CapitalAllowance_Detail", "UseFormula") Then
                If bCreateCol Then
                    If Not CreateNewDataColumn(lDataset, "Trx_CapitalAllowance_Detail", "UseFormula", "System.Boolean", True) Then Return False
                    ProgressBar.Increment(1)
                Else
                    Return False
                End If
            Else
                If Not bCreateCol Then
                    ProgressBar.Increment(1)
                End If
            End If


            tempTable = Nothing


            '------ for  importing U Online  0 7 September 2006

            If Not CheckIsColumnExits(lDataset, "M_SubCategory", "NetBookValueRestriction") Then
                If bCreateCol Then
                    If Not CreateNewDataColumn(lDataset, "M_SubCategory", "NetBookValueRestriction", "System.Boolean", False) Then Return False
                    ProgressBar.Increment(1)
                Else
                    Return False
                End If
            Else
                If Not bCreateCol Then
                    ProgressBar.Increment(1)
                End If
            End If

            If Not CheckIsColumnExits(lDataset, "M_SubCategory", "NetBookValueRestrictionType") Then
                If bCreateCol Then
                    If Not CreateNewDataColumn(lDataset, "M_SubCategory", "NetBookValueRestrictionType", "System.String", "") Then Return False
                    ProgressBar.Increment(1)
                Else
                    Return False
                End If
            Else
                If Not bCreateCol Then
                    ProgressBar.Increment(1)
                End If
            End If

            If Not CheckIsColumnExits(lDataset, "M_SubCategory", "NetBookValueRestrictionAmt") Then
                If bCreateCol Then
                    ' The default is passed as the string "0", which is converted when it is
                    ' stored in the Double column, so existing rows hold 0.
                    If Not CreateNewDataColumn(lDataset, "M_SubCategory", "NetBookValueRestrictionAmt", "System.Double", "0") Then Return False
                    ProgressBar.Increment(1)
                Else
                    Return False
                End If
            Else
                If Not bCreateCol Then
                    ProgressBar.Increment(1)
                End If
            End If

            ' Reached only after all 19 checks passed: each column either existed or was created,
            ' depending on the mode.
            Return True

        Catch ex As Exception
            ReformatXMLDataColumn = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try


    End Function

    ''' <summary>
    ''' Type.GetType resolves core type names such as "System.Double". Existing rows then receive
    ''' sDefaultVal converted to that type. DefaultValue is never set, so rows added later hold
    ''' DBNull. A duplicate column name, an unknown type name or a missing table throws, which is
    ''' reported and returns False.
    ''' </summary>
    Private Function CreateNewDataColumn(ByRef lDataset As DataSet, ByRef sTableName As String, ByRef sNewField As String, ByRef sDataType As String, ByRef sDefaultVal As Object) As Boolean

        Dim lTable As DataTable
        Dim lColumn As DataColumn
        Dim iRowCount As Integer

        Try

            lTable = lDataset.Tables(sTableName)

            lColumn = New DataColumn(sNewField, Type.GetType(sDataType))
            lTable.Columns.Add(lColumn)

            ' Needed because a newly added column holds DBNull in every existing row until it is
            ' filled.
            For iRowCount = 0 To lTable.Rows.Count - 1
                lTable.Rows(iRowCount).Item(sNewField) = sDefaultVal
            Next

            CreateNewDataColumn = True

            lTable = Nothing

        Catch ex As Exception
            CreateNewDataColumn = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try


    End Function

    ''' <summary>
    ''' Returns True only when the named table exists and already has the column. A missing table
    ''' makes Tables(sTableName) return Nothing, so the Columns access throws. That is reported to
    ''' the error handler and comes back as False, which callers read as a missing column.
    ''' </summary>
    Public Function CheckIsColumnExits(ByRef lDataset As DataSet, ByRef sTableName As String, ByRef sNewField As String) As Boolean
        Dim lTable As DataTable
        Try

            lTable = lDataset.Tables(sTableName)
            If Not lTable.Columns.Contains(sNewField) Then
                CheckIsColumnExits = False
            Else
                CheckIsColumnExits = True
            End If

            lTable = Nothing

        Catch ex As Exception
            CheckIsColumnExits = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Function

    ''' <summary>
    ''' Loads the file into lDataset and returns CompanyID from the first M_CompanyProfile row, or
    ''' "" on any caught exception. On the password path Decrypt first rewrites the file as plain
    ''' XML in place. If Decrypt returns False nothing is read, the table count stays 0 and "" is
    ''' returned.
    ''' </summary>
    Private Function readXmlFile(ByRef lDataset As DataSet, ByVal sImportLocation As String, ByVal sPassword As String, ByVal sPassStatus As Boolean) As String
        Dim tempTable As DataTable
        Dim fsReadXml As System.IO.FileStream
        tempTable = New DataTable

        Try

            If sPassStatus = True Then
                If Decrypt(sImportLocation, sPassword) = True Then
                    fsReadXml = New System.IO.FileStream(sImportLocation, IO.FileMode.Open)
                    Try
                        lDataset.ReadXml(fsReadXml)
                    Finally
                        fsReadXml.Close()
                        ' Runs in Finally so the file is encrypted again even when ReadXml throws.
                        ' The stream must be closed first because Encrypt reopens and saves the
                        ' same path.
                        Encrypt(sImportLocation, sPassword)
                    End Try
                End If
            Else
                fsReadXml = New System.IO.FileStream(sImportLocation, IO.FileMode.Open)
                lDataset.ReadXml(fsReadXml)
                fsReadXml.Close()
            End If

            If lDataset.Tables.Count > 0 Then
                ' IndexOf gives -1 when the table is missing, and Tables(-1) throws; the Catch
                ' below turns that into "".
                tempTable = lDataset.Tables(lDataset.Tables.IndexOf("M_CompanyProfile"))
                readXmlFile = tempTable.Rows(0).Item("CompanyID")
            Else
                readXmlFile = ""
            End If

        Catch ex As Exception
            readXmlFile = ""
        End Try

    End Function

    ''' <summary>
    ''' Decrypts the file in place. It builds a TripleDES key from the padded password, decrypts the
    ''' first EncryptedData element, puts the plaintext in its place and saves over the file. Load
    ''' failures are reported with the exception, and decrypt failures as ImportPasswordWrong. A
    ''' file with no EncryptedData element makes LoadXml receive Nothing; the outer Catch returns
    ''' False without a message.
    ''' </summary>
    Private Function Decrypt(ByVal sLocation As String, ByVal sPassword As String) As Boolean
        Try
            ' Set first so that a run reaching the end returns True; every failure path overwrites
            ' it with False.
            Decrypt = True
            Dim ByteKey() As Byte
            Dim objTripleDESCryptoServiceProvider As New TripleDESCryptoServiceProvider
            Dim objUTF8Encoding As New UTF8Encoding
            Dim objXmlDocument As New XmlDocument
            Dim objEncryptedXml As New EncryptedXml
            Dim objEncryptedData As New EncryptedData
            Dim encElem As XmlElement
            Dim decrementedbytes() As Byte

            ' Uses the same padding as Encrypt, so the same password text always rebuilds the same
            ' key.
            sPassword = CheckPassword(sPassword)

            ' ReDim with upper bound Length gives Length + 1 elements, so a 23-character ASCII
            ' password fills a 24-byte array, a length TripleDES accepts. Characters that encode
            ' to more than one byte overflow the array and GetBytes throws.
            ReDim ByteKey(sPassword.Length)

            objUTF8Encoding.GetBytes(sPassword, 0, sPassword.Length, ByteKey, 0)

            Try
                objTripleDESCryptoServiceProvider.Key = ByteKey
                ' With the resolver set to Nothing, loading the file does not fetch external DTDs
                ' or entities.
                objXmlDocument.XmlResolver = Nothing
                objXmlDocument.Load(sLocation) ' load the xml file
            Catch ex As Exception
                gclsError.gf_ErrorHandler(ex, True)
                Decrypt = False
                Exit Function
            End Try

            'Select the encrypted element
            encElem = objXmlDocument.GetElementsByTagName("EncryptedData")(0)

            'Load the encryptedData object from the encElem XmlElement object
            objEncryptedData.LoadXml(encElem)

            Try
                ' The IV is read back from the front of the cipher bytes, so only the key is
                ' supplied. A wrong key normally fails padding, and output that is not valid XML
                ' fails in ReplaceData; both cases land in the Catch below.
                decrementedbytes = objEncryptedXml.DecryptData(objEncryptedData, objTripleDESCryptoServiceProvider)

                'Replace the childnode with the decrypted node
                objEncryptedXml.ReplaceData(encElem, decrementedbytes)

                'Quick save of the document
                objXmlDocument.Save(sLocation)
            Catch ex As Exception
                ' Every failure inside this block is shown to the user as a wrong password.
                gclsError.gf_ErrorHandler("ImportPasswordWrong", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Decrypt = False
                Exit Function
            End Try

        Catch ex As Exception
            Decrypt = False
        End Try

    End Function

    ''' <summary>
    ''' Loads the file and encrypts the whole NewDataSet root element with a key from the padded
    ''' password. It then wraps the cipher bytes in an EncryptedData element and saves over the
    ''' file. Load errors only go to the console; the root lookup then yields Nothing and
    ''' EncryptData throws out of this Sub to the caller. Only save errors reach the error handler.
    ''' </summary>
    Private Sub Encrypt(ByVal sLocation As String, ByVal sPassword As String)

        Dim ByteKey() As Byte
        Dim objXmlDocument As New System.Xml.XmlDocument
        Dim objEncryptedXml As New System.Security.Cryptography.Xml.EncryptedXml(objXmlDocument)
        Dim objTripleDESCryptoServiceProvider As New TripleDESCryptoServiceProvider
        Dim objUTF8Encoding As New System.Text.UTF8Encoding
        Dim objEncryptedData As New System.Security.Cryptography.Xml.EncryptedData
        Dim xmlElement As XmlElement
        Dim cipherbytes() As Byte


        Try
            objXmlDocument.XmlResolver = Nothing
            objXmlDocument.Load(sLocation) ' load the xml file
        Catch ex As Exception
            Console.WriteLine(ex.Message) ' display any error message
        End Try

        sPassword = CheckPassword(sPassword)

        ReDim ByteKey(sPassword.Length)

        objUTF8Encoding.GetBytes(sPassword, 0, sPassword.Length, ByteKey, 0)

        ' The IV is left as the provider generated it. EncryptData places that IV ahead of the
        ' cipher bytes, and Decrypt reads it back from there.
        objTripleDESCryptoServiceProvider.Key = ByteKey

        'Select the desired XmlElement, which is to be encrypted
        xmlElement = objXmlDocument.SelectSingleNode("/NewDataSet")

        'Let cipherbytes() hold the encrypted data
        cipherbytes = objEncryptedXml.EncryptData(xmlElement, objTripleDESCryptoServiceProvider, False)

        ' The element type, together with ReplaceElement's content flag of False, replaces the
        ' entire root. The saved file therefore has EncryptedData as its root, which is the tag
        ' Decrypt searches for.
        objEncryptedData.Type = EncryptedXml.XmlEncElementUrl

        objEncryptedData.EncryptionMethod = New EncryptionMethod(EncryptedXml.XmlEncTripleDESUrl)

        'Fill the CipherValue
        objEncryptedData.CipherData = New CipherData
        objEncryptedData.CipherData.CipherValue = cipherbytes

        'Replace the child node with the encrypted sub-tree
        EncryptedXml.ReplaceElement(xmlElement, objEncryptedData, False)

        'Save the xml file
        Try
            objXmlDocument.Save(sLocation)
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Forces the password to exactly 23 characters: longer text is cut, and shorter text is padded
    ''' with digits. For "abc", posVal is 20 and countVal runs 0 to 19, appending the first
    ''' character of each number. That adds 0 through 9, then 1 ten times (from 10 to 19), giving
    ''' "abc01234567891111111111". Passwords that share their first 23 characters produce the same
    ''' key.
    ''' </summary>
    Private Function CheckPassword(ByVal sPassword As String) As String

        If sPassword.Length > 23 Then
            sPassword = sPassword.Substring(0, 23)
        ElseIf sPassword.Length < 23 Then
            Dim posVal As Integer = 23 - sPassword.Length
            Dim countVal As Integer
            ' Only the first character of each count is used, so the padding stays one character
            ' per step past 9.
            For countVal = 0 To posVal - 1
                sPassword = sPassword + countVal.ToString.Substring(0, 1)
            Next countVal
        End If

        Return sPassword

    End Function

End Class

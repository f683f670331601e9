''' <summary>
''' Online activation: asks the licence web service (MimetiaWebServices.Service, address from
''' My.Settings.LanleTor_localhost_Service or the caller's) for the key of a product. The service
''' answers with the key, or refuses; a refusal or an unreachable service gives "".
''' </summary>
Public Class clsM_RegisterUser

    ''' <summary>
    ''' The key of m_RegisterUser's serial ID on this machine, put into its four key boxes.
    ''' </summary>
    Public Function gf_RetrieveInternetKey(ByVal inForm As m_RegisterUser) As String
        Dim sKey As String
        sKey = pf_ProductActivate(myApplicationProfile.ApplicationCode & inForm.txtUniqueKey.Text & sUniqueKey, Nothing)
        If Len(sKey) > 0 Then
            inForm.txtKey1.Text = Mid(sKey, 1, 8)
            inForm.txtKey2.Text = Mid(sKey, 9, 8)
            inForm.txtKey3.Text = Mid(sKey, 17, 8)
            inForm.txtKey4.Text = Mid(sKey, 25, 8)
        End If
        Return sKey
    End Function

    ''' <summary>
    ''' The key of a server licence (network upgrade): product key, secure code and user count.
    ''' </summary>
    Public Function gf_RetrieveServerKey(ByVal sProductKey As String, ByVal sSecureCode As String, ByVal intUserCount As Integer, ByVal sWebService As String) As String
        Return pf_ProductActivate("DET" & sProductKey & sSecureCode & CType(intUserCount, String), sWebService)
    End Function

    Private Function pf_ProductActivate(ByVal sPlainText As String, ByVal sWebService As String) As String
        Try
            Dim wsLicence As New MimetiaWebServices.Service
            If Len(sWebService) > 0 Then wsLicence.Url = sWebService
            Return CStr(wsLicence.ProductActivate(sPlainText))
        Catch ex As Exception
            MessageBox.Show("The product could not be activated online:" & vbCrLf & ex.Message, myApplicationProfile.CompanyName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return ""
        End Try
    End Function

End Class

' A SOAP client for one ProductActivate operation, callable either synchronously or
' asynchronously. The synchronous path sends the key and returns the first result as a string. The
' async path sends the same request through a completion callback that wraps the results in
' ProductActivateCompletedEventArgs and raises ProductActivateCompleted. Url and
' UseDefaultCredentials share a flag, so default credentials switched on automatically for a
' localhost endpoint are switched off again when the URL moves elsewhere.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace MimetiaWebServices
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="ServiceSoap", [Namespace]:="http://licensing.example/webservices/")>  _
    Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Created on the first async call and reused by every later call, so each request shares
        ''' one callback instance.
        ''' </summary>
        Private ProductActivateOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only when the constructor enabled default credentials on its own; any assignment
        ''' through UseDefaultCredentials sets it true.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            Me.Url = Global.LanleTor.My.MySettings.Default.LanleTor_localhost_Service
            ' For a local endpoint, default credentials are turned on but left marked as not
            ' explicit, so the Url setter may undo them later.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Example: after construction with a localhost URL on port 8080, credentials are
                ' on and the flag is false; assigning a remote host URL turns them off. If the
                ' caller had set UseDefaultCredentials, the flag is true and the setting is kept.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Any assignment pins the setting, even one that writes the current value.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event ProductActivateCompleted As ProductActivateCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://licensing.example/webservices/ProductActivate", RequestNamespace:="http://licensing.example/webservices/", ResponseNamespace:="http://licensing.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ProductActivate(ByVal sKey As Object) As String
            ' The key is sent as the single wrapped parameter; element zero of the returned array
            ' carries the response value.
            Dim results() As Object = Me.Invoke("ProductActivate", New Object() {sKey})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ProductActivateAsync(ByVal sKey As Object)
            Me.ProductActivateAsync(sKey, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ProductActivateAsync(ByVal sKey As Object, ByVal userState As Object)
            If (Me.ProductActivateOperationCompleted Is Nothing) Then
                Me.ProductActivateOperationCompleted = AddressOf Me.OnProductActivateOperationCompleted
            End If
            Me.InvokeAsync("ProductActivate", New Object() {sKey}, Me.ProductActivateOperationCompleted, userState)
        End Sub
        
        Private Sub OnProductActivateOperationCompleted(ByVal arg As Object)
            ' ProductActivateCompletedEvent is the backing field that VB creates for the event;
            ' when no handler is attached, the completion result is dropped unread.
            If (Not (Me.ProductActivateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ProductActivateCompleted(Me, New ProductActivateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' A non-empty string that is not a valid absolute URI makes the Uri constructor throw
        ''' here.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Matches only the literal host name, compared case-insensitively, on port 1024 or
            ' above. So localhost:80 returns false, and an IP-address form of the local machine
            ' also returns false.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ProductActivateCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The array is kept as given and read only when Result is requested.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' If the call failed or was cancelled, this throws instead of returning a value,
                ' so handlers should check Error or Cancelled first.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub ProductActivateCompletedEventHandler(ByVal sender As Object, ByVal e As ProductActivateCompletedEventArgs)
    
End Namespace

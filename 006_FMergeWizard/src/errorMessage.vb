' Reports errors to the user through message boxes. The first gf_ErrorHandler overload turns an
' exception into text and shows it only when asked; the second looks up a message by key through
' the nested resourcesError helper and returns the button the user pressed. resourcesError keeps
' one shared ResourceManager over the "FMergeWizard.errorMessage" resources, which
' InitializeResources must create before GetString can find anything. The generated
' My.Resources.errorMessage class reads the same resource set lazily, with one property per key
' and an optional culture.
Option Strict On
Option Explicit On

Imports System.Resources

Public Class clsError
    Public Sub gf_ErrorHandler( _
        ByVal inExeption As Exception, _
        Optional ByVal bDisplayMessage As Boolean = False)
        ' Exception.ToString includes the type, message, stack trace and any inner exceptions, so
        ' the box shows full detail rather than just the message.
        Dim strMessage As String = inExeption.ToString

        ' When bDisplayMessage is left at its default of False, nothing is shown.
        If bDisplayMessage Then
            ' The caption joins the assembly's product name and version with a space.
            MessageBox.Show(strMessage, Application.ProductName & " " & Application.ProductVersion, _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Public Function gf_ErrorHandler( _
                    ByVal errorKey As String, _
                    ByVal msgboxButton As MessageBoxButtons, _
                    ByVal msgBoxIncon As MessageBoxIcon) As DialogResult
        ' The DialogResult is returned so the caller can act on the user's choice. An unknown key
        ' still shows a box, with the bracketed fallback text from GetString.
        Return MessageBox.Show(resourcesError.GetString(errorKey), _
                    Application.ProductName & " " & Application.ProductVersion, _
                    msgboxButton, msgBoxIncon)


    End Function

    Public Class resourcesError
        Private Shared gResourcesManager As System.Resources.ResourceManager
        Public Shared Sub InitializeResources()
            Dim thisAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
            ' This must run before any GetString call. Until then the field is Nothing, the lookup
            ' throws, and every key falls back to the bracketed form.
            gResourcesManager = New ResourceManager("FMergeWizard.errorMessage", thisAssembly)
            ' With IgnoreCase set, "dateerr" and "DateErr" find the same entry.
            gResourcesManager.IgnoreCase = True
        End Sub
        Public Shared Function GetString(ByVal key As String) As String
            Try
                Dim retrival As String = _
                        gResourcesManager.GetString(key)
                ' VB's string = treats Nothing as an empty string, so both a missing key and an
                ' empty resource value take the fallback path.
                If Nothing = retrival Then
                    Throw New System.Exception
                Else
                    Return retrival
                End If
            Catch
                ' For example, an unresolved "ServerBlank" returns "[?:ServerBlank]".
                Return String.Format("[?:{0}]", key)
            End Try
        End Function

    End Class
End Class

#Region "Resources Generated from Embedded Resources file(*.resx)"
Namespace My.Resources
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"), _
     System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Friend Class errorMessage
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
        Friend Sub New()
            MyBase.New()
        End Sub

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                ' The manager is built on first access and reused afterwards.
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("FMergeWizard.errorMessage", GetType(errorMessage).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                ' While this is Nothing, ResourceManager.GetString uses the current UI culture.
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property
        ''' <summary>
        ''' Each property below passes its own key name and the chosen culture. It returns Nothing
        ''' if the key is absent.
        ''' </summary>
        Friend Shared ReadOnly Property CoNameBlank() As String
            Get
                Return ResourceManager.GetString("CoNameBlank", resourceCulture)
            End Get
        End Property
        Friend Shared ReadOnly Property CoRegNoBlank() As String
            Get
                Return ResourceManager.GetString("CoRegNoBlank", resourceCulture)
            End Get
        End Property
        Friend Shared ReadOnly Property DateErr() As String
            Get
                Return ResourceManager.GetString("DateErr", resourceCulture)
            End Get
        End Property
        Friend Shared ReadOnly Property EndDateErr() As String
            Get
                Return ResourceManager.GetString("EndDateErr", resourceCulture)
            End Get
        End Property
        Friend Shared ReadOnly Property InvalidTaxRate() As String
            Get
                Return ResourceManager.GetString("InvalidTaxRate", resourceCulture)
            End Get
        End Property
        Friend Shared ReadOnly Property InvalidUpTo() As String
            Get
                Return ResourceManager.GetString("InvalidUpTo", resourceCulture)
            End Get
        End Property
        Friend Shared ReadOnly Property PercentErr() As String
            Get
                Return ResourceManager.GetString("PercentErr", resourceCulture)
            End Get
        End Property
        Friend Shared ReadOnly Property ServerBlank() As String
            Get
                Return ResourceManager.GetString("ServerBlank", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
#End Region

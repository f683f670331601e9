Option Explicit On
Option Strict On
Imports FinDeferTaxNetwork.clsError

Module globalModule
    Public gclsConnection As clsConnection
    Public gclsError As clsError
    ''' <summary>
    ''' Filled by LoadConnectionInfomation from the settings file.
    ''' </summary>
    Public myServer As ServerInfo

    ''' <summary>
    ''' Must run at startup, before clsConnection reports errors, because it creates gclsError and
    ''' loads the resource manager used for message text.
    ''' </summary>
    Public Sub gf_ApplicationMain()
        Try
            resourcesError.InitializeResources()

            gclsConnection = New clsConnection
            gclsError = New clsError

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Structure ServerInfo
        Public IsNetwork As Boolean
        Public ServerName As String
        Public UserId As String
        Public UserPassword As String
    End Structure
End Module

' Manages one SqlConnection, which is replaced on every open. Opening first closes any existing
' connection and then creates a new one from gclsConnection's string, so the connection
' information must be loaded first. Failures go to gclsError's handler. When opening fails, a
' Retry answer returns False and any other answer ends the application.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient

Public Class clsDatabaseAccess

#Region "Declaration"
    Private pcnDataConnection As SqlConnection
#End Region

#Region "DB Connection Handler"
    Friend Function SQLDBConnectionClose() As Boolean

        SQLDBConnectionClose = False

        ' A missing or already closed connection counts as success, so callers can close without
        ' checking first.
        If pcnDataConnection Is Nothing OrElse pcnDataConnection.State = ConnectionState.Closed Then
            SQLDBConnectionClose = True
            Exit Function
        End If

        Try
            pcnDataConnection.Close()
            SQLDBConnectionClose = True

        Catch excError As Exception
            pcnDataConnection.Close()
            Call gclsError.gf_ErrorHandler(excError, True)

        End Try

    End Function


    Friend Function SQLDBConnectionOpen() As Boolean

        SQLDBConnectionOpen = False

        Try

            Call SQLDBConnectionClose()

            ' The second call returns True at once if the first one closed the connection, so this
            ' exits only when the connection is still open.
            If Not SQLDBConnectionClose() Then
                Exit Function
            End If

            pcnDataConnection = New SqlConnection(gclsConnection.DBConnectionString)

            pcnDataConnection.Open()

            SQLDBConnectionOpen = True

        Catch excErr As Exception

            keyPressed = gclsError.gf_ErrorHandler(excErr, True)

            If keyPressed = Windows.Forms.DialogResult.Retry Then
                SQLDBConnectionOpen = False
            Else
                End
            End If

        End Try

    End Function

#End Region

End Class

Imports System.Data.SqlClient
Module globalModule

    Public gclsConnection As clsConnection
    Public gclsError As clsError
    Public gCompanyID As String
    Public gCompanyName As String
    Public gCurrentYear As String
    Public gDepValue1 As Double
    Public gDepValue2 As Double
    Public gDepAsset As Boolean
    Public gDepDisposal As Boolean
    Public gAllQualifying As Boolean
    Public gAllCapitalAllow As Boolean
    Public gLoginName As String
    Public gTransactionYearType As String
    Public myServer As ServerInfo
    Public gclsReport As FMergerReport.clsReportView
    ''' <summary>
    ''' Starts at 1. SelCompLoadConnectionInfomation sets it to 0 after choosing a named server and
    ''' back to 1 when it falls back to the local SQLEXPRESS instance.
    ''' </summary>
    Public Connser As Integer = 1
    Public gGroupId As String
    Public gLoginId As String
    Public gActivationKey As String
    Public gclsLogin As clsLogin
    Public gclsCloseButtonRemove As clsCloseButtonRemove
    Public gclsTheme As DrateTix.clsLoadTheme
    Public gclsSecurity As LanleTor.clsSecurity
    Public gclsHistoricalAdjPeriod As clsHistoricalAdjPeriod
    Public gclsMasterDetails As ClsMasterDetails

    Public gUserKeyIn As String
    Public gUserPasswrdKeyIn As String
    Public AnimatedSplashFrom As Animated
    ''' <summary>
    ''' Declared as String, so the 15 is stored as the text "15" by implicit conversion.
    ''' </summary>
    Public MaxLenNumberBox As String = 15
    ''' <summary>
    ''' The group separator repeats every three digits and the trailing 0 keeps at least one digit.
    ''' For example, 1234567 becomes "1,234,567" and 0 becomes "0"; with the decimal format, 1234.5
    ''' becomes "1,234.50".
    ''' </summary>
    Public MimetiaIntegerFormat As String = "###,###,###,###,###,##0"
    Public MimetiaDecimalFormat As String = "###,###,###,###,###,##0.00"

    ''' <summary>
    ''' Creates the shared helper objects. Resources are initialised before clsError exists, and
    ''' gclsSecurity receives the theme before LoadTheme runs. If any step throws, only the message
    ''' is shown and the later globals stay Nothing.
    ''' </summary>
    Public Sub gf_ApplicationMain()
        Try

            clsError.resourcesError.InitializeResources()
            gclsConnection = New clsConnection
            gclsReport = New FMergerReport.clsReportView
            gclsError = New clsError
            gclsLogin = New clsLogin
            gclsHistoricalAdjPeriod = New clsHistoricalAdjPeriod
            gclsMasterDetails = New ClsMasterDetails
            gclsCloseButtonRemove = New clsCloseButtonRemove
            gclsTheme = New DrateTix.clsLoadTheme
            gclsSecurity = New LanleTor.clsSecurity
            gclsSecurity.myclsTheme = gclsTheme
            gclsTheme.LoadTheme()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Blocks the calling thread until the modal form closes. The form is not stored in
    ''' AnimatedSplashFrom, so WaitForProcessBar cannot observe it.
    ''' </summary>
    Public Sub BackgroundProcessSaveXML()
        Dim bar As New Animated
        bar.Parent = Nothing
        bar.ShowDialog()
        mdiMain.Refresh()
    End Sub
    Public Sub BackgroundProcessBar()
        Try
            ' Publishing the form in AnimatedSplashFrom lets another thread reach LoadingCircle1
            ' to stop it. ShowDialog then blocks this thread, and any exception is discarded.
            AnimatedSplashFrom = New Animated
            AnimatedSplashFrom.Parent = Nothing
            AnimatedSplashFrom.ShowDialog()
            mdiMain.Refresh()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Called right after a BackgroundProcessBar thread starts: waits until that thread's splash is
    ''' up, so that the caller's AnimatedSplashFrom.LoadingCircle1.Active = False stops this splash and
    ''' not an unset or older one. It returns at once when the thread has ended.
    ''' </summary>
    Public Sub WaitForProcessBar(ByVal lThread As System.Threading.Thread)
        ' Polls every 10 ms. The loop ends when the thread has finished or when the published
        ' splash reports its circle as active.
        Do While lThread.IsAlive AndAlso (AnimatedSplashFrom Is Nothing OrElse Not AnimatedSplashFrom.LoadingCircle1.Active)
            System.Threading.Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>
    ''' Filled from row 0 of M_MimetiaServer by the clsConnection load functions and used to build
    ''' the connection string.
    ''' </summary>
    Public Structure ServerInfo
        Public IsNetwork As Boolean
        Public ServerName As String
        Public UserId As String
        Public UserPassword As String
    End Structure

End Module

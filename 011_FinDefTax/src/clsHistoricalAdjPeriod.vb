Imports System.Data.SqlClient

''' <summary>
''' The historical adjustment boxes of a screen (its controls whose name holds "HistoricalAdj") take
''' entries only in the first period of the year, and not while the company profile locks that
''' screen's data (M_CompanyProfile.&lt;screen&gt;DataLock).
''' </summary>
Public Class clsHistoricalAdjPeriod

    ''' <summary>
    ''' Turns the historical adjustment boxes on when sPeriod is the first period of the current
    ''' year, and off for any other period. The MIN query is an aggregate, so it returns one row
    ''' even when the year has no periods.
    ''' </summary>
    Public Sub gf_CheckHistoricalAdjPeriod(ByVal inForm As Form, ByVal sPeriod As String)
        Dim prmCompanyID, prmFiscalYear As SqlParameter
        Dim dsPeriod As DataSet
        Try
            prmCompanyID = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            prmCompanyID.Value = gCompanyID
            prmFiscalYear = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            prmFiscalYear.Value = gCurrentYear
            dsPeriod = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, _
                "SELECT MIN(FiscalMonth) AS FirstPeriod FROM M_Period WITH (NOLOCK) WHERE CompanyID = @CompanyID AND FiscalYear = @FiscalYear", _
                prmCompanyID, prmFiscalYear)
            If dsPeriod.Tables(0).Rows.Count > 0 Then
                ' Compares the first period as text with sPeriod. Both must be written the same
                ' way for a match, so "1" and "01" do not match.
                SetHistoricalAdj(inForm, clsExtended.IsDBStrNull(dsPeriod.Tables(0).Rows(0)("FirstPeriod")) = sPeriod)
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the lock flag of one screen: sDataLock is the column name, put straight into the
    ''' SELECT list. A non-zero value turns the boxes off. A zero, or no profile row, changes
    ''' nothing, so the result of gf_CheckHistoricalAdjPeriod stands.
    ''' </summary>
    Public Sub gf_CheckHisAdjDataLock(ByVal inForm As Form, ByVal sDataLock As String, ByVal sPeriod As String)
        Dim prmCompanyID As SqlParameter
        Dim dsLock As DataSet
        Try
            prmCompanyID = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            prmCompanyID.Value = gCompanyID
            dsLock = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, _
                "SELECT " & sDataLock & " FROM M_CompanyProfile WITH (NOLOCK) WHERE CompanyID = @CompanyID", prmCompanyID)
            If dsLock.Tables(0).Rows.Count > 0 Then
                ' CBool turns any non-zero number into True. For example, 1 locks the boxes and 0
                ' leaves them as they are.
                If CBool(clsExtended.IsDBNumberNull(dsLock.Tables(0).Rows(0)(0))) Then
                    SetHistoricalAdj(inForm, False)
                End If
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' Walks every nested control, not only direct children. A matching container is switched as
    ''' well as its children. Labels are passed over, so their captions keep their normal look.
    ''' </summary>
    Private Sub SetHistoricalAdj(ByVal inParent As Control, ByVal bEnabled As Boolean)
        For Each ctl As Control In inParent.Controls
            If ctl.Name.Contains("HistoricalAdj") And Not TypeOf ctl Is Label Then
                ctl.Enabled = bEnabled
            End If
            SetHistoricalAdj(ctl, bEnabled)
        Next
    End Sub

End Class

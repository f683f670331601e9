Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The company's AR profile (M_AR_Profile, on bsFormSingle): default business source, location and
''' department with the company's percentages, saved and shown again when the screen opens.
''' </summary>
<Collection("Masters")>
Public Class ProfileTests
    Private ReadOnly dbMasters As MastersDatabase

    Public Sub New(ByVal dbFixture As MastersDatabase)
        dbMasters = dbFixture
        dbMasters.LogIn()
    End Sub

    Private Function Query(ByVal sSQL As String) As DataTable
        Return dbMasters.Database.Query(sSQL)
    End Function

    <Fact>
    Public Sub Profile_SavedAndShownAgain_AndAZeroPercentageIsRefused()
        Try
            Using scr As Screen = ScreenDefaultsChosen()
                ' The percentages are on the Default Value tab.
                scr.Field(Of TabControl)("TabDetails").SelectTab("tabpDefault")
                scr.Type("txtNonDeductExpPercentageOffset", "0")
                scr.Type("txtPioneerStatusPercentage", "70")
                scr.Press("btnSaveNClose")
                Assert.Equal("Please enter the non-deductible expenses offset percentage.", scr.ErrorOn("txtNonDeductExpPercentageOffset"))
                Assert.Equal(0, Query("SELECT * FROM M_AR_Profile").Rows.Count)

                scr.Type("txtNonDeductExpPercentageOffset", "50")
                scr.Field(Of CheckBox)("chkClaimIADispose").Checked = True
                scr.Press("btnSaveNClose")
            End Using
            Dim rowProfile As DataRow = Query("SELECT P.ClaimIADispose, P.NonDeductExpPercentageOffset, P.PioneerStatusPercentage, L.Code FROM M_AR_Profile P " &
                                              "INNER JOIN M_AR_Location L ON P.Fin_AR_Location_Code = L.Fin_AR_Location_Code WHERE P.CompanyID = " & dbMasters.CompanyID).Rows(0)
            Assert.True(CBool(rowProfile("ClaimIADispose")))
            Assert.Equal(50D, CDec(rowProfile("NonDeductExpPercentageOffset")))
            Assert.Equal(70D, CDec(rowProfile("PioneerStatusPercentage")))
            Assert.Equal("L1", rowProfile("Code"))

            Using scr As New Screen(New FinDefTax.M_AR_Profile)
                Assert.Equal("Finance", scr.Field(Of DrateTix.FMerge_LookUp)("cboDepartment").Text)
                Assert.True(scr.Field(Of CheckBox)("chkClaimIADispose").Checked)
            End Using
        Finally
            RemoveProfile()
        End Try
    End Sub

    ''' <summary>
    ''' "Save the changes?" comes only after a change: not on Save And Close, nor on closing the saved profile
    ''' opened again unchanged (Mono's Form.Close validates every box; Windows only the one with the focus).
    ''' </summary>
    <Fact>
    Public Sub Profile_SavedAndClosed_ThenOpenedAndClosedUnchanged_AsksNothing()
        Try
            Using scr As Screen = ScreenDefaultsChosen()
                scr.Press("btnSaveNClose")
                Assert.Empty(scr.Messages.Messages)
                Assert.True(scr.Form.IsDisposed)
            End Using
            Assert.Equal(1, Query("SELECT * FROM M_AR_Profile").Rows.Count)
            Using scr As New Screen(New FinDefTax.M_AR_Profile)
                scr.Press("btnClose")
                Assert.Empty(scr.Messages.Messages)
                Assert.True(scr.Form.IsDisposed)
            End Using
        Finally
            RemoveProfile()
        End Try
    End Sub

    ''' <summary>The profile screen with a business source, location and department of the company chosen.</summary>
    Private Function ScreenDefaultsChosen() As Screen
        Query("INSERT INTO M_AR_BizSource (CompanyID, Code, Description, IsSystem, PioneerStatus) VALUES (" & dbMasters.CompanyID & ", 'B1', 'Trading', 0, 0)")
        Query("INSERT INTO M_AR_Location (CompanyID, Code, Description) VALUES (" & dbMasters.CompanyID & ", 'L1', 'Kuala Lumpur')")
        Query("INSERT INTO M_AR_Department (CompanyID, Code, Description) VALUES (" & dbMasters.CompanyID & ", 'D1', 'Finance')")
        Dim scr As New Screen(New FinDefTax.M_AR_Profile)
        scr.Choose("cboBizSource", "Trading")
        scr.Choose("cboLocation", "Kuala Lumpur")
        scr.Choose("cboDepartment", "Finance")
        Return scr
    End Function

    Private Sub RemoveProfile()
        Query("DELETE FROM M_AR_Profile")
        Query("DELETE FROM M_AR_BizSource")
        Query("DELETE FROM M_AR_Location")
        Query("DELETE FROM M_AR_Department")
    End Sub
End Class

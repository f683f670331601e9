Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The asset setup screens: asset types, their main categories and sub categories (each chosen from the
''' level above), and the classes of capital allowance with their rates.
''' </summary>
<Collection("Masters")>
Public Class AssetSetupTests
    Private ReadOnly dbMasters As MastersDatabase

    Public Sub New(ByVal dbFixture As MastersDatabase)
        dbMasters = dbFixture
        dbMasters.LogIn()
    End Sub

    Private Function Query(ByVal sSQL As String) As DataTable
        Return dbMasters.Database.Query(sSQL)
    End Function

    <Fact>
    Public Sub Categories_EachUnderTheOneAbove_AndAMainCategoryInUseIsNotDeleted()
        Try
            ' The asset type screen uses txtMainCategoryCode for its code box. The type is saved
            ' first because every main category chooses one.
            Using scr As New Screen(New FinDefTax.M_AR_AssetType)
                scr.AddNew()
                scr.Type("txtMainCategoryCode", "PPE")
                scr.Type("txtDescription", "Property, plant and equipment")
                scr.Press("btnSaveNNew")
            End Using
            Using scr As New Screen(New FinDefTax.M_AR_MainCategory)
                ' Two main categories are made so that one (MV) can be in use by a sub category
                ' while the other (OE) stays free for the delete checks below.
                For Each sMain As String In {"MV|Motor vehicles", "OE|Office equipment"}
                    scr.AddNew()
                    scr.Type("txtMainCategoryCode", sMain.Split("|"c)(0))
                    scr.Type("txtDescription", sMain.Split("|"c)(1))
                    scr.Choose("cboType", "Property, plant and equipment")
                    scr.Press("btnSaveNNew")
                Next
                Assert.Empty(scr.Messages.Messages)
                Assert.Equal({"MV", "OE"}, scr.GridValues("Code"))
            End Using
            Using scr As New Screen(New FinDefTax.M_AR_SubCategory)
                scr.AddNew()
                scr.Type("txtSubCategoryCode", "CAR")
                scr.Type("txtDescription", "Passenger cars")
                scr.Choose("cboMainCategory", "Motor vehicles")
                scr.Press("btnSaveNNew")
                Assert.Empty(scr.Messages.Messages)
            End Using
            ' The query follows the sub category to its main category and then to its asset type
            ' through their generated keys, confirming that CAR sits under MV, which sits under
            ' PPE.
            Dim tblSub As DataTable = Query("SELECT T.Code AS TypeCode, M.Code AS MainCode FROM M_AR_SubCategory S " &
                                            "INNER JOIN M_AR_MainCategory M ON S.Fin_AR_MainCategory_Code = M.Fin_AR_MainCategory_Code " &
                                            "INNER JOIN M_AR_AssetsType T ON M.Fin_AR_AssetType_Code = T.Fin_AR_AssetType_Code WHERE S.Code = 'CAR'")
            Assert.Equal("MV", tblSub.Rows(0)("MainCode"))
            Assert.Equal("PPE", tblSub.Rows(0)("TypeCode"))

            Using scr As New Screen(New FinDefTax.M_AR_MainCategory)
                scr.Open("Code", "MV")
                ' MV is refused because CAR uses it. OE, being unused, is deleted, which leaves
                ' only MV in the grid.
                scr.Press("btnDelete", "Yes")
                Assert.Contains("This record is used and cannot be deleted.", String.Join(" ", scr.Messages.Messages))
                scr.Open("Code", "OE")
                scr.Press("btnDelete", "Yes")
                Assert.Equal({"MV"}, scr.GridValues("Code"))
            End Using
        Finally
            ' Levels are cleared from the bottom up, so no sub category still points at a main
            ' category being deleted.
            Query("DELETE FROM M_AR_SubCategory")
            Query("DELETE FROM M_AR_MainCategory")
            Query("DELETE FROM M_AR_AssetsType")
        End Try
    End Sub

    <Fact>
    Public Sub CapitalAllowanceClass_SavedWithItsRates_AndARateOver100IsRefused()
        Try
            Using scr As New Screen(New FinDefTax.M_AR_CAClass)
                scr.AddNew()
                scr.Type("txtCode", "MV")
                scr.Type("txtDescription", "Motor vehicles")
                scr.Type("txtIARate", "20")
                scr.Type("txtAARate", "20")
                scr.Press("btnSaveNNew")
                ' The second class is typed after Save & New has cleared the form. An annual rate
                ' of 140 is over 100, so the save is refused with its error on txtAARate.
                scr.Type("txtCode", "PM")
                scr.Type("txtDescription", "Plant and machinery")
                scr.Type("txtIARate", "20")
                scr.Type("txtAARate", "140")
                scr.Press("btnSaveNNew")
                Assert.Equal("The percentage must be between 0 and 100.", scr.ErrorOn("txtAARate"))
                ' The class list shows the rates cut to whole numbers (dbo.Fin_TruncateNumber).
                Assert.Equal({"MV"}, scr.GridValues("Code"))
            End Using
            ' Only MV is stored, with both of its rates at 20.
            Dim tblClass As DataTable = Query("SELECT Code, InitialAllowanceRate, AnnualAllowanceRate FROM M_AR_RateOfCapitalAllowance")
            Assert.Equal(1, tblClass.Rows.Count)
            Assert.Equal(20.0, CDbl(tblClass.Rows(0)("InitialAllowanceRate")))
            Assert.Equal(20.0, CDbl(tblClass.Rows(0)("AnnualAllowanceRate")))
        Finally
            ' The classes are cleared even after a failed assertion, so later tests start without
            ' them.
            Query("DELETE FROM M_AR_RateOfCapitalAllowance")
        End Try
    End Sub
End Class

Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The asset register and its capital allowance items (of hire-purchase asset items): an asset item needs
''' the company's AR profile, is entered under its sub category, and is kept while a capital allowance item
''' uses it.
''' </summary>
<Collection("Masters")>
Public Class AssetRegisterTests
    Private ReadOnly dbMasters As MastersDatabase

    Public Sub New(ByVal dbFixture As MastersDatabase)
        dbMasters = dbFixture
        dbMasters.LogIn()
    End Sub

    Private Function Query(ByVal sSQL As String) As DataTable
        Return dbMasters.Database.Query(sSQL)
    End Function

    ''' <summary>
    ''' This returns the first column of the first row as a string. It reads back a generated key
    ''' right after an insert, which assumes the table held no other row.
    ''' </summary>
    Private Function Key(ByVal sSQL As String) As String
        Return CStr(Query(sSQL).Rows(0)(0))
    End Function

    ''' <summary>The code lists, categories and class an asset item is entered against.</summary>
    Private Sub AddSetup()
        ' The fixture's company ID is written into every setup row.
        Dim sCo As String = dbMasters.CompanyID
        Query("INSERT INTO M_AR_BizSource (CompanyID, Code, Description, IsSystem, PioneerStatus) VALUES (" & sCo & ", 'B1', 'Trading', 0, 0)")
        Query("INSERT INTO M_AR_Location (CompanyID, Code, Description) VALUES (" & sCo & ", 'L1', 'Kuala Lumpur')")
        Query("INSERT INTO M_AR_Department (CompanyID, Code, Description) VALUES (" & sCo & ", 'D1', 'Finance')")
        Query("INSERT INTO M_AR_AssetsType (CompanyID, Code, Description) VALUES (" & sCo & ", 'PPE', 'Plant')")
        ' The asset type's generated key becomes the main category's parent, and the main
        ' category's key becomes the sub category's parent. Each SELECT takes the only row
        ' present.
        Dim sType As String = Key("SELECT Fin_AR_AssetType_Code FROM M_AR_AssetsType")
        Query("INSERT INTO M_AR_MainCategory (CompanyID, Code, Description, Fin_AR_AssetType_Code) VALUES (" & sCo & ", 'MV', 'Motor vehicles', " & sType & ")")
        Dim sMain As String = Key("SELECT Fin_AR_MainCategory_Code FROM M_AR_MainCategory")
        Query("INSERT INTO M_AR_SubCategory (CompanyID, Code, Description, Fin_AR_MainCategory_Code) VALUES (" & sCo & ", 'CAR', 'Cars', " & sMain & ")")
        ' Class "C20" has an initial and an annual rate of 20, and the CA item later chooses it by
        ' its description "Class 20".
        Query("INSERT INTO M_AR_RateOfCapitalAllowance (CompanyID, Code, Description, InitialAllowanceRate, AnnualAllowanceRate) VALUES (" & sCo & ", 'C20', 'Class 20', 20, 20)")
    End Sub

    Private Sub EnterAssetItem(ByVal scr As Screen)
        scr.AddNew()
        ' Each entry is "control|text to choose", split at the bar. The categories are chosen from
        ' the top down: type, then main, then sub category.
        For Each sChoice As String In {"cboAssetType|Plant", "cboMainCat|Motor vehicles", "cboSubCat|Cars", "cboBizSource|Trading",
                                       "cboLocation|Kuala Lumpur", "cboDepartment|Finance", "cboTypeofFinance|Own/Hire Purchase"}
            scr.Choose(sChoice.Split("|"c)(0), sChoice.Split("|"c)(1))
        Next
        scr.Type("txtAssetCode", "CAR001")
        scr.Type("txtDescription", "Company car")
        ' Depreciation is entered as a percentage, and a rate of 20 is read back below as
        ' DepreciationRatePercentage 20.0.
        scr.Field(Of RadioButton)("rbtnPercentage").Checked = True
        scr.Type("txtDepreciationRate", "20")
        scr.Press("btnSaveNNew")
    End Sub

    ''' <summary>
    ''' The types of financing the asset register offers are the two the program handles: an item owned or on hire
    ''' purchase gets capital allowance items (FINTYPE2), a finance lease its lease entries (FINTYPE3); no other.
    ''' </summary>
    <Fact>
    Public Sub TypeOfFinancing_OffersOwnOrHirePurchaseAndFinanceLeaseOnly()
        Using scr As New Screen(New FinDefTax.M_AR_AssetRegister)
            Dim lkFinance As DrateTix.FMerge_LookUp = scr.Field(Of DrateTix.FMerge_LookUp)("cboTypeofFinance")
            ' The lookup's own query, where clause and order are run together, so the test sees
            ' exactly the rows the screen offers, in its order. Each row is compared as
            ' "ParameterID Description".
            Dim dtOffered As DataTable = Query(lkFinance.SetQuerry & " " & lkFinance.WhereClause & " " & lkFinance.OrderBy)
            Assert.Equal({"FINTYPE2 Own/Hire Purchase", "FINTYPE3 Finance Lease"}, dtOffered.Rows.Cast(Of DataRow).Select(Function(r) r("ParameterID") & " " & r("Description")).ToArray)
        End Using
    End Sub

    <Fact>
    Public Sub AssetItem_NeedsTheProfile_AndIsKeptWhileACAItemUsesIt()
        AddSetup()
        Try
            Using scr As New Screen(New FinDefTax.M_AR_AssetRegister)
                EnterAssetItem(scr)
                ' Without an AR profile, the save is refused with a message and no asset item row
                ' is written.
                Assert.Contains("Please set up the AR profile first.", String.Join(" ", scr.Messages.Messages))
                Assert.Equal(0, Query("SELECT * FROM M_AR_AssetItem").Rows.Count)
            End Using

            ' The profile is inserted directly. The cross join of three one-row tables yields one
            ' row with the only business source, location and department.
            Query("INSERT INTO M_AR_Profile (CompanyID, Fin_AR_BizSource_Code, Fin_AR_Location_Code, Fin_AR_Department_Code, ClaimIADispose, NonDeductExpPercentageOffset, PioneerStatusPercentage) " &
                  "SELECT " & dbMasters.CompanyID & ", B.Fin_AR_BizSource_Code, L.Fin_AR_Location_Code, D.Fin_AR_Department_Code, 0, 50, 70 FROM M_AR_BizSource B, M_AR_Location L, M_AR_Department D")
            Using scr As New Screen(New FinDefTax.M_AR_AssetRegister)
                EnterAssetItem(scr)
                Assert.Empty(scr.Messages.Messages)
                Assert.Equal({"CAR001"}, scr.GridValues("Code"))
            End Using
            Dim rowItem As DataRow = Query("SELECT I.DepreciationRatePercentage, I.TypeOfFinancingCode, S.Code FROM M_AR_AssetItem I " &
                                           "INNER JOIN M_AR_SubCategory S ON I.Fin_AR_SubCategory_Code = S.Fin_AR_SubCategory_Code WHERE I.Code = 'CAR001'").Rows(0)
            Assert.Equal(20.0, CDbl(rowItem("DepreciationRatePercentage")))
            ' Choosing "Own/Hire Purchase" stores the FINTYPE2 code on the item.
            Assert.Equal("FINTYPE2", rowItem("TypeOfFinancingCode"))
            Assert.Equal("CAR", rowItem("Code"))

            ' On the CA item screen, the asset item is chosen by its description after narrowing
            ' by type, main category and sub category.
            Using scr As New Screen(New FinDefTax.M_AR_CAItem)
                scr.AddNew()
                scr.Choose("cboAssetType", "Plant")
                scr.Choose("cboMainCat", "Motor vehicles")
                scr.Choose("cboSubCat", "Cars")
                scr.Choose("cboAssetItem", "Company car")
                scr.Type("txtCAItemCode", "CA001")
                scr.Type("txtDescription", "Company car allowance")
                scr.Choose("cboCAClass", "Class 20")
                scr.Press("btnSaveNNew")
            End Using
            ' This checks the CA item's two links: to the asset item through Fin_AR_Item_Code and
            ' to the class through Fin_Class_Code.
            Dim rowCA As DataRow = Query("SELECT I.Code, R.Code AS ClassCode FROM M_AR_CAItem C INNER JOIN M_AR_AssetItem I ON C.Fin_AR_Item_Code = I.Fin_AR_Item_Code " &
                                         "INNER JOIN M_AR_RateOfCapitalAllowance R ON C.Fin_Class_Code = R.Fin_Class_Code WHERE C.Code = 'CA001'").Rows(0)
            Assert.Equal("CAR001", rowCA("Code"))
            Assert.Equal("C20", rowCA("ClassCode"))

            Using scr As New Screen(New FinDefTax.M_AR_AssetRegister)
                scr.Open("Code", "CAR001")
                ' Deleting CAR001 is refused while CA001 uses it, and the item stays in the grid.
                scr.Press("btnDelete", "Yes")
                Assert.Contains("This record is used and cannot be deleted.", String.Join(" ", scr.Messages.Messages))
                Assert.Equal({"CAR001"}, scr.GridValues("Code"))
            End Using
        Finally
            ' Tables are cleared children first: CA items, asset items and the profile, then the
            ' code lists. A deleted row is never still referenced by a row deleted after it.
            For Each sTable As String In {"M_AR_CAItem", "M_AR_AssetItem", "M_AR_Profile", "M_AR_RateOfCapitalAllowance", "M_AR_SubCategory", "M_AR_MainCategory", "M_AR_AssetsType", "M_AR_Department", "M_AR_Location", "M_AR_BizSource"}
                Query("DELETE FROM " & sTable)
            Next
        End Try
    End Sub
End Class

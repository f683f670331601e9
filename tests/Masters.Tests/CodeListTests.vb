Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The code lists of the asset register (department, location, asset type, business source): code and
''' description entered in the boxes beside their labels on the details tab, saved with Save &amp; New, listed on the summary tab.
''' </summary>
<Collection("Masters")>
Public Class CodeListTests
    ''' <summary>
    ''' The fixture shared by the whole Masters collection: every test class in it works on the same
    ''' database and company, so this test empties the table it filled before the next case runs.
    ''' </summary>
    Private ReadOnly dbMasters As MastersDatabase

    ''' <summary>
    ''' xUnit builds a new instance for each test case; LogIn puts ADMIN's session globals and group
    ''' 2 back in case an earlier test of the collection switched them.
    ''' </summary>
    Public Sub New(ByVal dbFixture As MastersDatabase)
        dbMasters = dbFixture
        dbMasters.LogIn()
    End Sub

    ''' <summary>
    ''' Builds a screen from its type name in the assembly that holds clsData, so one theory can run
    ''' over several screen types; a name with no matching type there leaves GetType with Nothing
    ''' and the instance cannot be created.
    ''' </summary>
    Private Shared Function NewScreen(ByVal sScreen As String) As Form
        Return CType(Activator.CreateInstance(GetType(FinDefTax.clsData).Assembly.GetType("FinDefTax." & sScreen)), Form)
    End Function

    ''' <summary>
    ''' Reads the stored descriptions of one code for the test company straight from the table, so
    ''' the checks below do not depend on what the grid shows; no rows means the code is not stored.
    ''' </summary>
    Private Function Rows(ByVal sTable As String, ByVal sCode As String) As DataTable
        Return dbMasters.Database.Query("SELECT Description FROM " & sTable & " WHERE CompanyID = " & dbMasters.CompanyID & " AND Code = '" & sCode & "'")
    End Function

    ''' <summary>
    ''' Screen and table names differ only for asset types: the screen is M_AR_AssetType and its
    ''' table M_AR_AssetsType.
    ''' </summary>
    <Theory>
    <InlineData("M_AR_Department", "M_AR_Department")>
    <InlineData("M_AR_Location", "M_AR_Location")>
    <InlineData("M_AR_AssetType", "M_AR_AssetsType")>
    <InlineData("M_AR_BizSource", "M_AR_BizSource")>
    Public Sub TwoAdded_OneEdited_OneDeleted_BlankCodeRefused(ByVal sScreen As String, ByVal sTable As String)
        Using scr As New Screen(NewScreen(sScreen))
            scr.AddNew()
            ' Each box where the user sees it: on its label's row, right of the label, below the toolbar.
            For Each sBox As String In {"MainCategoryCode", "Description"}
                Dim lblBox As Control = scr.Field(Of Control)("lbl" & sBox), txtBox As Control = scr.Field(Of Control)("txt" & sBox)
                ' Four conditions: the label has text, the box starts right of the label, the two
                ' tops are less than one box height apart (same row), and the box top is not above
                ' the toolbar's bottom edge; on failure the message gives both locations.
                Assert.True(lblBox.Text <> "" AndAlso txtBox.Left > lblBox.Left AndAlso Math.Abs(txtBox.Top - lblBox.Top) < txtBox.Height AndAlso
                            txtBox.Top >= scr.Field(Of Control)("tlbBsForm").Bottom, sBox & " at " & txtBox.Location.ToString & ", its label at " & lblBox.Location.ToString)
            Next
            scr.Type("txtMainCategoryCode", "HQ")
            scr.Type("txtDescription", "Head office")
            scr.Press("btnSaveNNew")
            scr.Type("txtMainCategoryCode", "BR1")
            scr.Type("txtDescription", "Branch one")
            scr.Press("btnSaveNNew")
            ' Both saves must go through without any message box, since Messages collects every
            ' message shown while the screen runs.
            Assert.Empty(scr.Messages.Messages)
            ' HQ was saved first, yet the grid is expected to list BR1 before it, so its order is
            ' not the order of entry.
            Assert.Equal({"BR1", "HQ"}, scr.GridValues("Code"))

            ' Opening a row loads it on the details tab, and Save & New then stores the edit under
            ' that same code.
            scr.Open("Code", "HQ")
            Assert.Equal("Head office", scr.Field(Of Control)("txtDescription").Text)
            scr.Type("txtDescription", "Head office KL")
            scr.Press("btnSaveNNew")
            Assert.Equal("Head office KL", Rows(sTable, "HQ").Rows(0)(0))

            scr.Open("Code", "BR1")
            ' Press's timer answers the delete question with Yes; the row must then be gone from
            ' both the grid and the table.
            scr.Press("btnDelete", "Yes")
            Assert.Equal({"HQ"}, scr.GridValues("Code"))
            Assert.Equal(0, Rows(sTable, "BR1").Rows.Count)

            scr.AddNew()
            ' A code of one space must be refused like an empty one: the error is marked on the
            ' code box, and neither an empty code nor a space code reaches the table.
            scr.Type("txtMainCategoryCode", " ")
            scr.Type("txtDescription", "No code")
            scr.Press("btnSaveNNew")
            Assert.Equal("Please enter the code.", scr.ErrorOn("txtMainCategoryCode"))
            Assert.Equal(0, Rows(sTable, "").Rows.Count + Rows(sTable, " ").Rows.Count)
        End Using
        ' Empties the whole table, not only the test company's rows, so the next InlineData case
        ' starts with no rows.
        dbMasters.Database.Query("DELETE FROM " & sTable)
    End Sub
End Class

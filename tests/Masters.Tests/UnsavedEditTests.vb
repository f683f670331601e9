Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Edits not yet saved on a master screen are asked about when the screen closes, and saved on Yes.
''' </summary>
<Collection("Masters")>
Public Class UnsavedEditTests
    ''' <summary>
    ''' The collection's shared database; each test removes its own rows in Finally, so a failed
    ''' assertion still leaves the tables empty.
    ''' </summary>
    Private ReadOnly dbMasters As MastersDatabase

    Public Sub New(ByVal dbFixture As MastersDatabase)
        dbMasters = dbFixture
        dbMasters.LogIn()
    End Sub

    Private Function Query(ByVal sSQL As String) As DataTable
        Return dbMasters.Database.Query(sSQL)
    End Function

    <Fact>
    Public Sub MainCategory_OnlyItsDescriptionChanged_IsSavedOnClose()
        Try
            ' A main category needs an asset type, so the type is stored first and its key,
            ' Fin_AR_AssetType_Code, goes into the category row.
            Query("INSERT INTO M_AR_AssetsType (CompanyID, Code, Description) VALUES (" & dbMasters.CompanyID & ", 'PPE', 'Property, plant and equipment')")
            Dim sType As String = CStr(Query("SELECT Fin_AR_AssetType_Code FROM M_AR_AssetsType WHERE Code = 'PPE'").Rows(0)(0))
            Query("INSERT INTO M_AR_MainCategory (CompanyID, Code, Description, Fin_AR_AssetType_Code) VALUES (" & dbMasters.CompanyID & ", 'MV', 'Motor vehicles', " & sType & ")")
            Using scr As New Screen(New FinDefTax.M_AR_MainCategory)
                scr.Open("Code", "MV")
                ' Only the description changes; code and asset type stay as loaded, and the close
                ' must still notice the change.
                scr.Type("txtDescription", "Motor vehicles and lorries")
                ' Closing asks whether to save, and Press answers Yes, which saves and then
                ' closes.
                scr.Press("btnClose", "Yes")
                Assert.True(scr.Form.IsDisposed OrElse Not scr.Form.Visible)
            End Using
            Assert.Equal("Motor vehicles and lorries", Query("SELECT Description FROM M_AR_MainCategory WHERE Code = 'MV'").Rows(0)(0))
        Finally
            ' Categories are removed before the asset types they refer to.
            Query("DELETE FROM M_AR_MainCategory")
            Query("DELETE FROM M_AR_AssetsType")
        End Try
    End Sub

    <Fact>
    Public Sub Location_CloseCancelled_ThenClosedAgain_StillAsksAndSaves()
        Try
            Query("INSERT INTO M_AR_Location (CompanyID, Code, Description) VALUES (" & dbMasters.CompanyID & ", 'PG', 'Penang')")
            Using scr As New Screen(New FinDefTax.M_AR_Location)
                scr.Open("Code", "PG")
                scr.Type("txtDescription", "Penang island")
                ' Cancel on the close question must keep the screen open with the edit still in
                ' place.
                scr.Press("btnClose", "Cancel")
                Assert.False(scr.Form.IsDisposed)
                ' A second close must ask again and save on Yes, so answering Cancel must not have
                ' cleared the changed state.
                scr.Press("btnClose", "Yes")
                Assert.True(scr.Form.IsDisposed OrElse Not scr.Form.Visible)
            End Using
            Assert.Equal("Penang island", Query("SELECT Description FROM M_AR_Location WHERE Code = 'PG'").Rows(0)(0))
        Finally
            Query("DELETE FROM M_AR_Location")
        End Try
    End Sub

    <Fact>
    Public Sub AssetType_CloseAnsweredCancel_KeepsTheEdits_AndTheNextCloseSavesThem()
        Try
            ' A new record that was never saved: the Add label is clicked and the boxes are
            ' filled, but no save is pressed.
            Using scr As New Screen(New FinDefTax.M_AR_AssetType)
                scr.AddNew()
                scr.Type("txtMainCategoryCode", "FA")
                scr.Type("txtDescription", "Fixed assets")

                ' Cancel keeps the screen visible and the typed description still in its box.
                scr.Press("btnClose", "Cancel")
                Assert.True(scr.Form.Visible)
                Assert.Equal("Fixed assets", scr.Field(Of Control)("txtDescription").Text)

                ' Yes on the next close stores FA as a new row, checked below as exactly one row
                ' for the test company.
                scr.Press("btnClose", "Yes")
            End Using
            Assert.Equal(1, Query("SELECT Description FROM M_AR_AssetsType WHERE CompanyID = " & dbMasters.CompanyID & " AND Code = 'FA'").Rows.Count)
        Finally
            Query("DELETE FROM M_AR_AssetsType")
        End Try
    End Sub
End Class

Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The Easy Guide's Opening Balance Adjustments/Additions (M_QualifyingAndNon with clsQualifyingAndNon) kept through
''' its entry tab and toolbar, several times in one opening, as a user keeps it.
''' </summary>
Partial Public Class OldScreensTests

    ''' <summary>The entry tab opened on the sub category, its qualifying additions at cost typed, then Save.</summary>
    Private Shared Sub SaveAdditions(ByVal scr As Screen, ByVal intSubCategory As Integer, ByVal sAdditions As String)
        scr.Run(Sub() CType(scr.Control("tabQualifyingAndNon"), TabControl).SelectedIndex = 1)
        scr.Run(Sub() CType(scr.Control("cmbSubCat"), ComboBox).SelectedValue = intSubCategory)
        scr.Run(Sub() scr.Control("txtQualiACAdditions").Focus())
        scr.Type("txtQualiACAdditions", sAdditions)
        Click(scr, "tsQualifyingAndNon", "SaveToolStripButton")
    End Sub

    ''' <summary>Runs the step with Yes pressed on every question it asks (other messages closed), as a user answers them.</summary>
    Private Shared Sub AnsweringYes(ByVal scr As Screen, ByVal actStep As Action)
        Using tmrYes As New Timer With {.Interval = 50}
            AddHandler tmrYes.Tick, Sub()
                                        For Each frmOpen As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f IsNot scr.Form AndAlso f.Visible AndAlso Not f.InvokeRequired).ToList
                                            Dim btnYes As Button = frmOpen.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Yes")
                                            If btnYes IsNot Nothing Then btnYes.PerformClick() Else frmOpen.Close()
                                        Next
                                    End Sub
            tmrYes.Start()
            scr.Run(actStep)
        End Using
    End Sub

    ''' <summary>Qualifying additions at cost kept: sub category, period, amount.</summary>
    Private Function AdditionsKept() As String()
        Return dbOld.Query("SELECT SubCategoryID, FiscalMonth, Addition FROM M_QualifyingAndNon_Main WHERE CodeType = 'CSR' AND DataType = 'QUALIFYING' ORDER BY SubCategoryID, FiscalMonth") _
            .Rows.Cast(Of DataRow).Select(Function(r) String.Format("{0} {1} {2:0}", r(0), r(1), r(2))).ToArray
    End Function

    <Fact>
    Public Sub QualifyingAndNon_TwoSubCategoriesSavedInOneOpening_BothKept()
        dbOld.Query("INSERT INTO M_SubCategory (CompanyID, CategoryID, Description, TypeOfFinancingCode, DepreciationRatePercentage) VALUES (1, 1, 'Cranes', 'FINTYPE2', 20)")
        Using scr As New Screen(New FinDefTax.M_QualifyingAndNon)
            SaveAdditions(scr, 1, "1000")
            SaveAdditions(scr, 2, "300")
            Assert.Empty(scr.Messages)
        End Using
        Assert.Equal({"1 1 1000", "2 1 300"}, AdditionsKept())
    End Sub

    <Fact>
    Public Sub QualifyingAndNon_SavedThenDeletedThenClosed_NoOtherSubCategoryTouched()
        ' Cranes come first in the entry tab's list: the sub category the cleared tab falls back to.
        dbOld.Query("INSERT INTO M_SubCategory (CompanyID, CategoryID, Description, TypeOfFinancingCode, DepreciationRatePercentage) VALUES (1, 1, 'Cranes', 'FINTYPE2', 20)")
        dbOld.Query("INSERT INTO M_QualifyingAndNon_Main (CompanyID, FiscalYear, FiscalMonth, SubCategoryID, DataType, CodeType, HistoricalAdjustment, Addition, Disposal) VALUES (1, '2026', '1', 2, 'QUALIFYING', 'CSR', 0, 700, 0)")
        BaseDatabase.ProgramGlobal("gclsMasterDetails") = New FinDefTax.ClsMasterDetails
        Using scr As New Screen(New FinDefTax.M_QualifyingAndNon)
            AnsweringYes(scr, Sub()
                                  SaveAdditions(scr, 1, "1000")
                                  ' The summary of every sub category; Machinery opened from it, changed and saved, opened again and deleted.
                                  CType(scr.Control("chkAllSubCat"), CheckBox).Checked = True
                                  CType(scr.Control("chkAllPeriod"), CheckBox).Checked = True
                                  For Each sButton As String In {"SaveToolStripButton", "DeleteToolStripButton", "CloseToolStripButton"}
                                      Dim dgSummary As DataGridView = CType(scr.Control("dgNonDeductibleExpenses"), DataGridView)
                                      If sButton <> "CloseToolStripButton" Then
                                          dgSummary.CurrentCell = dgSummary.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("SubCategory").Value) = "Machinery").Cells("SubCategory")
                                          scr.Press("dgNonDeductibleExpenses_DoubleClick")
                                          If sButton = "SaveToolStripButton" Then scr.Type("txtQualiACAdditions", "1200")
                                      End If
                                      CType(scr.Control("tsQualifyingAndNon"), ToolStrip).Items(sButton).PerformClick()
                                      Application.DoEvents()
                                  Next
                              End Sub)
        End Using
        Assert.Equal({"2 1 700"}, AdditionsKept())
    End Sub

    <Fact>
    Public Sub QualifyingAndNon_FirstMainCategoryWithoutSubCategory_OthersListedAndAnEditSaved()
        ' Buildings, first in the summary's list of main categories, has no sub category yet: the sub category filter is empty.
        dbOld.Query("INSERT INTO M_MainCategory (CompanyID, Description) VALUES (1, 'Buildings')")
        dbOld.Query("INSERT INTO M_QualifyingAndNon_Main (CompanyID, FiscalYear, FiscalMonth, SubCategoryID, DataType, CodeType, HistoricalAdjustment, Addition, Disposal) VALUES (1, '2026', '1', 1, 'QUALIFYING', 'CSR', 0, 700, 0)")
        BaseDatabase.ProgramGlobal("gclsMasterDetails") = New FinDefTax.ClsMasterDetails
        Using scr As New Screen(New FinDefTax.M_QualifyingAndNon)
            ' The entry tab, opened on Buildings: another main category chosen there lists its sub categories.
            scr.Run(Sub() CType(scr.Control("tabQualifyingAndNon"), TabControl).SelectedIndex = 1)
            scr.Run(Sub() CType(scr.Control("cmbMainCat"), ComboBox).SelectedValue = 1)
            Assert.Equal("Machinery", CType(scr.Control("cmbSubCat"), ComboBox).Text)
            scr.Run(Sub() CType(scr.Control("tabQualifyingAndNon"), TabControl).SelectedIndex = 0)
            AnsweringYes(scr, Sub()
                                  CType(scr.Control("chkAllSubCat"), CheckBox).Checked = True
                                  CType(scr.Control("chkAllPeriod"), CheckBox).Checked = True
                                  Dim dgSummary As DataGridView = CType(scr.Control("dgNonDeductibleExpenses"), DataGridView)
                                  dgSummary.CurrentCell = dgSummary.Rows(0).Cells("SubCategory")
                                  scr.Press("dgNonDeductibleExpenses_DoubleClick")
                                  scr.Type("txtQualiACAdditions", "900")
                                  Click(scr, "tsQualifyingAndNon", "SaveToolStripButton")
                              End Sub)
            Assert.False(scr.Form.IsDisposed)
            Assert.Equal("", CType(scr.Control("cboSCat"), ComboBox).Text)
        End Using
        Assert.Equal({"1 1 900"}, AdditionsKept())
    End Sub

    <Fact>
    Public Sub QualifyingAndNon_YearlyCompany_KeptInTheYearsPeriodAndListed()
        ' A yearly company keeps its year in one period, the year's last, as its other screens do.
        BaseDatabase.ProgramGlobal("gTransactionYearType") = "YEAR"
        Using scr As New Screen(New FinDefTax.M_QualifyingAndNon)
            Click(scr, "tsQualifyingAndNon", "NewToolStripButton")
            Assert.Equal("12", CType(scr.Control("cmbPeriod"), ComboBox).Text)
            scr.Type("txtQualiACAdditions", "1000")
            Click(scr, "tsQualifyingAndNon", "SaveToolStripButton")
            Assert.Equal({"12"}, CType(scr.Control("dgNonDeductibleExpenses"), DataGridView).Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("FiscalMonth").Value)).ToArray)
        End Using
        Assert.Equal({"1 12 1000"}, AdditionsKept())
    End Sub
End Class

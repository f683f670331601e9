Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Account codes (M_AR_AccCode) of the income and expense categories: a non-deductible expense may
''' offset against a non-business income code, which is then kept while the expense uses it.
''' </summary>
<Collection("Masters")>
Public Class AccountCodeTests
    ''' <summary>
    ''' This is the shared database of the "Masters" collection; xUnit hands the same fixture
    ''' instance to every class in that collection.
    ''' </summary>
    Private ReadOnly dbMasters As MastersDatabase

    Public Sub New(ByVal dbFixture As MastersDatabase)
        dbMasters = dbFixture
        ' xUnit builds a new instance for each test, so every test logs in again before opening a
        ' screen.
        dbMasters.LogIn()
    End Sub

    Private Function Query(ByVal sSQL As String) As DataTable
        Return dbMasters.Database.Query(sSQL)
    End Function

    ''' <summary>
    ''' This starts a new record and fills in its code, description and category; the caller decides
    ''' when to save.
    ''' </summary>
    Private Sub EnterCode(ByVal scr As Screen, ByVal sCode As String, ByVal sDescription As String, ByVal sCategory As String)
        scr.AddNew()
        scr.Type("txtCode", sCode)
        scr.Type("txtDescription", sDescription)
        scr.Choose("cboType", sCategory)
    End Sub

    <Fact>
    Public Sub ExpenseOffsetAgainstAnIncomeCode_OneOptionOnly_AndTheIncomeCodeIsKept()
        ' The income and expense categories the screen offers are the patch's M_SystemAccCode rows.
        Try
            Using scr As New Screen(New FinDefTax.M_AR_AccCode)
                EnterCode(scr, "NBI1", "Rental income", "Non-business income")
                scr.Press("btnSaveNNew")
                Assert.Empty(scr.Messages.Messages)

                EnterCode(scr, "ND1", "Entertainment", "Non-deductible expenses")
                scr.Field(Of CheckBox)("chkOffSet").Checked = True
                scr.Field(Of CheckBox)("chkDeductAggregateIncome").Checked = True
                scr.Choose("cboBizIncome", "Rental income")
                scr.Press("btnSaveNNew")
                ' Ticking both the offset box and the aggregate-income box is refused, with the
                ' error on chkOffSet and nothing saved. Unticking the second box lets the same
                ' entry save as ND1.
                Assert.Equal("Please tick only one check box.", scr.ErrorOn("chkOffSet"))

                scr.Field(Of CheckBox)("chkDeductAggregateIncome").Checked = False
                scr.Press("btnSaveNNew")
                Assert.Equal({"NBI1", "ND1"}, scr.GridValues("Code"))

                scr.Open("Code", "NBI1")
                ' "Yes" answers the delete confirmation. NBI1 still stays, because ND1 offsets
                ' against it.
                scr.Press("btnDelete", "Yes")
                Assert.Contains("This record is used and cannot be deleted.", String.Join(" ", scr.Messages.Messages))
                Assert.Equal({"NBI1", "ND1"}, scr.GridValues("Code"))
            End Using
            ' The self-join follows the expense's Fin_AR_Offset_AccCode to the key of the income
            ' code it offsets against.
            Dim rowExpense As DataRow = Query("SELECT E.DataType, I.Code FROM M_AR_AccCode E INNER JOIN M_AR_AccCode I ON E.Fin_AR_Offset_AccCode = I.Fin_AR_AccCode WHERE E.Code = 'ND1'").Rows(0)
            Assert.Equal("NonDeductExpensesPD", rowExpense("DataType"))
            Assert.Equal("NBI1", rowExpense("Code"))
        Finally
            ' Every account code is deleted, even after a failed assertion, so later tests on the
            ' shared database start from an empty table.
            Query("DELETE FROM M_AR_AccCode")
        End Try
    End Sub
End Class

Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' One copy of the base database for the master screens: the patch's asset-register tables and columns
''' (010 gf_CreateNewTable, gf_CreateNewColumn), the company-access table 008 creates, and the patch's
''' master procedure scripts run as 010 runs them (the _Create script when the procedure is missing, then
''' the script). The program's globals are those of ADMIN (group 2) with a company open.
''' </summary>
Public Class MastersDatabase
    Implements IDisposable

    Public ReadOnly Database As New BaseDatabase
    Public ReadOnly CompanyID As String

    Public Sub New()
        ' The patch program's globals (its start) and its connection to this database.
        GetType(DatabasePatch.clsConnection).Assembly.GetType("DatabasePatch.globalModule").GetMethod("gf_ApplicationMain").Invoke(Nothing, Nothing)
        DatabasePatch.clsConnection.strConnection = FinDefTax.clsConnection.strConnection
        Database.Query("CREATE TABLE M_SystemNetwork (LogInKey nvarchar(100) NULL, LoginId int NULL, CompanyID int NULL)")
        Dim frmPatch As New DatabasePatch.Fin_DeferTaxPatch
        Dim mwPatch As New MessageWatch(frmPatch)
        ' The patch's table and column steps; what they report of the stand-in is theirs (DatabasePatch.Tests).
        mwPatch.Run(Sub()
                        Dim tblSteps As New DatabasePatch.clsFinDeferTaxPatch_Table
                        Assert.True(tblSteps.gf_CreateNewTable(frmPatch))
                        Assert.True(tblSteps.gf_CreateNewColumn(frmPatch))
                    End Sub)
        Database.Query("CREATE TABLE M_UserGroup_Access (GroupId Int NULL, CompanyId Int NULL, LoginId Int NULL)")
        mwPatch.Messages.Clear()
        Data.SqlClient.SqlConnection.ClearAllPools()
        mwPatch.Run(Sub()
                        Dim dicScripts As New Dictionary(Of String, String)
                        Dim rm As New Resources.ResourceManager("DatabasePatch.Resources", GetType(DatabasePatch.clsConnection).Assembly)
                        For Each de As DictionaryEntry In rm.GetResourceSet(Globalization.CultureInfo.InvariantCulture, True, True)
                            If TypeOf de.Value Is String Then dicScripts(CStr(de.Key)) = CStr(de.Value)
                        Next
                        For Each sName As String In dicScripts.Keys.Where(Function(s) s.StartsWith("Finproc_M_") AndAlso Not s.EndsWith("_Create")).OrderBy(Function(s) s)
                            Dim blnExists As Boolean = DatabasePatch.clsExtended.CheckIsNewStoredProcExits(sName)
                            If Not blnExists AndAlso dicScripts.ContainsKey(sName & "_Create") Then
                                Assert.True(DatabasePatch.clsConnection.gf_ExecuteSQL(dicScripts(sName & "_Create")), sName & "_Create: " & String.Join(" | ", mwPatch.Messages))
                                blnExists = True
                            End If
                            If blnExists Then Assert.True(DatabasePatch.clsConnection.gf_ExecuteSQL(dicScripts(sName)), sName & ": " & String.Join(" | ", mwPatch.Messages))
                        Next
                    End Sub)
        Assert.True(mwPatch.Messages.Count = 0, String.Join(" | ", mwPatch.Messages))
        frmPatch.Dispose()

        FinDefTax.clsError.resourcesError.InitializeResources()
        BaseDatabase.ProgramGlobal("gclsError") = New FinDefTax.clsError
        ' The company, through the procedure the new-company wizard saves it with.
        Dim prmCompanyID As New Data.SqlClient.SqlParameter("@CompanyIDRet", SqlDbType.NVarChar, 50) With {.Direction = ParameterDirection.Output}
        FinDefTax.clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, "Finproc_M_CompanyProfileInsert",
            New Data.SqlClient.SqlParameter("@CompanyNo", "MASTERS"), New Data.SqlClient.SqlParameter("@CompanyName", "Masters Co"),
            New Data.SqlClient.SqlParameter("@CurrentYear", "2026"), prmCompanyID)
        CompanyID = CStr(prmCompanyID.Value)
        Assert.Equal("Masters Co", Database.Query("SELECT CompanyName FROM M_CompanyProfile WHERE CompanyID = " & CompanyID).Rows(0)(0))
        Database.Query("INSERT INTO M_UserGroup_Access (GroupId, CompanyId, LoginId) VALUES (2, " & CompanyID & ", 2)")
        LogIn()
    End Sub

    ''' <summary>The session of ADMIN in the test company, as the log-in and company selection leave it.</summary>
    Public Sub LogIn()
        BaseDatabase.ProgramGlobal("gCompanyID") = CompanyID
        BaseDatabase.ProgramGlobal("gCompanyName") = "Masters Co"
        BaseDatabase.ProgramGlobal("gCurrentYear") = "2026"
        BaseDatabase.ProgramGlobal("gLoginId") = "2"
        BaseDatabase.ProgramGlobal("gGroupId") = "2"
        BaseDatabase.ProgramGlobal("gLoginName") = "Administrator"
        FinDefTax.clsData.UserGroupId = 2
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Database.Dispose()
    End Sub
End Class

<CollectionDefinition("Masters")>
Public Class MastersCollection
    Implements ICollectionFixture(Of MastersDatabase)
End Class

''' <summary>A master screen as the user works it: fields, toolbar buttons, the summary grid.</summary>
Public Class Screen
    Implements IDisposable

    Public ReadOnly Form As Form
    Public ReadOnly Messages As MessageWatch

    Public Sub New(ByVal frmScreen As Form)
        Form = frmScreen
        Messages = New MessageWatch(Form)
        Messages.Run(Sub()
                         Form.Show()
                         Application.DoEvents()
                     End Sub)
    End Sub

    Public Function Field(Of T As Control)(ByVal sName As String) As T
        Return CType(Form.Controls.Find(sName, True)(0), T)
    End Function

    Public Sub Type(ByVal sName As String, ByVal sText As String)
        Field(Of Control)(sName).Text = sText
    End Sub

    ''' <summary>Picks the row of a look-up by the value it shows.</summary>
    Public Sub Choose(ByVal sName As String, ByVal sShown As String)
        Dim lk As DrateTix.FMerge_LookUp = Field(Of DrateTix.FMerge_LookUp)(sName)
        ' As a pick from its list: the row is held before the shown text changes.
        Messages.Run(Sub() lk.ReturnID(sShown, lk.ReturnValue))
    End Sub

    ''' <summary>The grid's Add label.</summary>
    Public Sub AddNew()
        Dim lblAdd As Label = Field(Of DrateTix.FMerge_DataGridView_Ext)("dgvSummary").lblAdd
        Messages.Run(Sub() GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(lblAdd, {EventArgs.Empty}))
    End Sub

    ''' <summary>
    ''' A toolbar button (btnSaveNNew, btnSaveNClose, btnDelete, btnUp, btnDown, btnClose); a question it
    ''' asks is answered with sAnswer (Yes, No), any other message is read and closed.
    ''' </summary>
    Public Sub Press(ByVal sButton As String, Optional ByVal sAnswer As String = Nothing)
        Dim tlb As Control = Field(Of Control)("tlbBsForm")
        Dim btn As Control = tlb.Controls.Find(sButton, True)(0)
        Using tmrAnswer As New Timer With {.Interval = 50}
            AddHandler tmrAnswer.Tick, Sub() AnswerQuestion(sAnswer)
            If sAnswer IsNot Nothing Then tmrAnswer.Start()
            Messages.Run(Sub()
                             btn.GetType.GetMethod("PerformClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(btn, Nothing)
                             Application.DoEvents()
                         End Sub)
        End Using
    End Sub

    Private Sub AnswerQuestion(ByVal sAnswer As String)
        For Each frmOpen As Form In Application.OpenForms.Cast(Of Form).ToList
            If frmOpen IsNot Form AndAlso frmOpen.Visible Then
                For Each btnReply As Button In frmOpen.Controls.OfType(Of Button)()
                    If btnReply.Text.Replace("&", "") = sAnswer Then
                        btnReply.PerformClick()
                        Return
                    End If
                Next
            End If
        Next
    End Sub

    Public ReadOnly Property Grid As DataGridView
        Get
            Return Field(Of DrateTix.FMerge_DataGridView_Ext)("dgvSummary").dgvData
        End Get
    End Property

    ''' <summary>Double-clicks the summary row whose column holds the value (opens it on the details tab).</summary>
    Public Sub Open(ByVal sColumn As String, ByVal sValue As String)
        Dim rowOpen As DataGridViewRow = Grid.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(sColumn).Value) = sValue)
        Grid.CurrentCell = rowOpen.Cells.Cast(Of DataGridViewCell).First(Function(c) c.Visible)
        Messages.Run(Sub() GetType(DataGridView).GetMethod("OnCellDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Grid, {New DataGridViewCellEventArgs(Grid.CurrentCell.ColumnIndex, rowOpen.Index)}))
    End Sub

    Public Function GridValues(ByVal sColumn As String) As String()
        Return Grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(sColumn).Value)).ToArray
    End Function

    ''' <summary>The error the screen marks on a field (the main window's ErrorProvider).</summary>
    Public Function ErrorOn(ByVal sName As String) As String
        Dim flg As BindingFlags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic
        Dim objForms As Object = GetType(FinDefTax.clsData).Assembly.GetType("FinDefTax.My.MyProject").GetProperty("Forms", flg).GetValue(Nothing)
        Dim objMain As Object = objForms.GetType.GetProperty("mdiMain", flg).GetValue(objForms)
        Dim errMain As ErrorProvider = CType(objMain.GetType.GetProperty("ErrorProvider", flg).GetValue(objMain), ErrorProvider)
        Return errMain.GetError(Field(Of Control)(sName))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Messages.Run(Sub() Form.Dispose())
        Messages.Dispose()
    End Sub
End Class

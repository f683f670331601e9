Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' One report screen of the program opened as the menu opens it (shown, its Load run), its period chosen and
''' its Process button pressed. The report windows it opens stay open to be read;
''' the message boxes it shows are read and closed by a timer, as a user reads and closes them.
''' </summary>
Public Class ReportScreen
    Implements IDisposable

    Public ReadOnly Form As Form
    Public ReadOnly Messages As New List(Of String)
    Public ReportWindow As Form
    Private ReadOnly frmMain As Form
    Private WithEvents tmrMessages As New Timer With {.Interval = 200}

    Public Sub New(ByVal frmScreen As Form)
        ' The report windows open inside the program's main window (mdiMain's default instance, which the
        ' program keeps in My.Forms): it is made, not shown, so its start-up (log-in) does not run.
        Dim tyMyProject As Type = GetType(FinDefTax.clsLogin).Assembly.GetType("FinDefTax.My.MyProject")
        Dim oForms As Object = tyMyProject.GetProperty("Forms", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing)
        frmMain = CType(oForms.GetType.GetProperty("mdiMain").GetValue(oForms), Form)
        Form = frmScreen
        Run(Sub() Form.Show())
    End Sub

    Private Sub Run(ByVal actStep As Action)
        tmrMessages.Start()
        Try
            actStep()
            Application.DoEvents()
        Finally
            tmrMessages.Stop()
        End Try
    End Sub

    ''' <summary>Picks the row of a lookup whose key column holds the value, as choosing it in its list does.</summary>
    Public Sub Pick(ByVal sLookup As String, ByVal sValue As String, ByVal sKeyColumn As String)
        Run(Sub() CType(Form.Controls.Find(sLookup, True)(0), DrateTix.FMerge_LookUp).ReturnID(sValue, sKeyColumn))
    End Sub

    ''' <summary>Presses Process and returns the data of the report window it opened in the main window (Nothing when none).</summary>
    Public Function Process() As DataTable
        Dim lstBefore As List(Of Form) = frmMain.MdiChildren.ToList
        Run(Sub() Form.GetType.GetMethod("ProcessClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Form, Nothing))
        ' The progress window runs on a thread of its own: it is stopped and gone before the next step, as a user
        ' waits for it, and is not left spinning when it showed after the screen stopped it.
        Dim dtEnd As Date = Now.AddSeconds(5)
        Threading.Thread.Sleep(100)
        Do While Application.OpenForms.OfType(Of FinDefTax.Animated).Any(Function(f) f.Visible) AndAlso Now < dtEnd
            For Each frmProgress As FinDefTax.Animated In Application.OpenForms.OfType(Of FinDefTax.Animated).ToList
                CallByName(frmProgress.GetType.GetProperty("LoadingCircle1", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(frmProgress), "Active", CallType.Let, False)
            Next
            Threading.Thread.Sleep(20)
        Loop
        For Each frmOpen As Form In frmMain.MdiChildren
            If TypeOf frmOpen Is FMergerReport.Rpt_Container AndAlso Not lstBefore.Contains(frmOpen) Then
                ReportWindow = frmOpen
                Return CType(FindGrid(frmOpen).DataSource, DataTable)
            End If
        Next
        Return Nothing
    End Function

    Private Shared Function FindGrid(ByVal ctlParent As Control) As DataGridView
        For Each ctlChild As Control In ctlParent.Controls
            If TypeOf ctlChild Is DataGridView Then Return DirectCast(ctlChild, DataGridView)
            Dim dgvFound As DataGridView = FindGrid(ctlChild)
            If dgvFound IsNot Nothing Then Return dgvFound
        Next
        Return Nothing
    End Function

    Private Sub tmrMessages_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrMessages.Tick
        For Each frmOpen As Form In Application.OpenForms.Cast(Of Form).ToList
            If frmOpen IsNot Form AndAlso frmOpen.Visible AndAlso Not frmOpen.IsMdiChild AndAlso frmOpen.GetType.Name <> "Animated" Then
                ' Read as MessageWatch reads a message box.
                Messages.Add(CStr(GetType(MessageWatch).GetMethod("MessageText", BindingFlags.Static Or BindingFlags.NonPublic).Invoke(Nothing, {frmOpen})))
                frmOpen.Close()
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If ReportWindow IsNot Nothing Then ReportWindow.Dispose()
        Form.Dispose()
        tmrMessages.Dispose()
    End Sub
End Class

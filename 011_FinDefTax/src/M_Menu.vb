' Menu form: on load it builds the tab menu through clsMenu, once shown it sizes itself to fit
' inside the main MDI window, and closing it exits the whole application.
Imports FMergeControl.Fmrg_constString.gc_constTableName
Imports System.Windows.Forms
Imports DrateTix
Public Class M_Menu
    Dim pclsMenu As New clsMenu
    Dim pclsMain As New clsMain
    Dim Main As mdiMain
    Public iCounter As Integer
    Private m_SortingColumn As ColumnHeader
    Dim ListView As New ListView
    Public Tabpages As Integer

    Private Sub M_Menu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        gf_ApplicationMain()
        pclsMenu.CreateMenu(TabMenu)
    End Sub

    Private Sub M_Menu_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Application.Exit()
    End Sub

    Private Sub M_Menu_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Fits below the parent's menu strip; for example, parent height 900 and strip height 24
        ' give 900 - 24 - 70 = 806.
        Me.Height = My.Forms.mdiMain.Height - My.Forms.mdiMain.MenuStrip.Height - 70
        Me.Width = My.Forms.mdiMain.Width - 15
        Me.Refresh()
        CenterToParent()
    End Sub
End Class

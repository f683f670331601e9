Imports System.Windows.Forms
Imports Xunit

Public Class ThemeTests

    <Fact>
    Public Sub ThemingAFormLeavesItsBackgroundPanelShown()
        ' The background panel, named pnlFormBG, sits two panels deep in the form.
        Using frm As New Form, pnlOuter As New Panel, pnlInner As New Panel, pnlBG As New FMergeControl.FMerge_Panel
            pnlBG.Name = "pnlFormBG"
            pnlInner.Controls.Add(pnlBG)
            pnlOuter.Controls.Add(pnlInner)
            frm.Controls.Add(pnlOuter)
            frm.Show()

            ' The theme is applied to the whole form after it is shown; the test checks that
            ' pnlFormBG is still visible afterwards.
            Call New DrateTix.clsLoadTheme().ControlTheme(frm)

            Assert.True(pnlBG.Visible)
        End Using
    End Sub

End Class
